' Shows one flight simulator entry as a lowercase label, a checkbox and a warning picture with a
' tooltip. The owner assigns FlightSimulator first, then drives visibility, enabled state and
' highlighting through write-only setters. Checkbox toggles are passed back out along with the
' stored simulator, so one handler can tell many such controls apart.
Imports PELVETIX_Typelib

Public Class PELVETIX_FlightSimulatorControl

    Private myFlightSimulator As DORMELIN_flight_simulator

    Public Event CheckBoxChanged(ByVal flightSimulator As DORMELIN_flight_simulator, ByVal newValue As Boolean)

    Public Property FlightSimulator() As DORMELIN_flight_simulator
        Set(ByVal value As DORMELIN_flight_simulator)
            myFlightSimulator = value
            ' The value must not be Nothing, because its SimulatorType is read right after it is
            ' stored.
            Me.LabelSimulator.Text = myFlightSimulator.SimulatorType.ToString.ToLower
        End Set
        Get
            Return myFlightSimulator
        End Get
    End Property

    Public WriteOnly Property CheckboxChecked() As Boolean
        Set(ByVal value As Boolean)
            ' Setting this from code to a different value also fires CheckedChanged, so
            ' CheckBoxChanged is raised for programmatic changes too.
            Me.CheckBoxSimulator.Checked = value
        End Set
    End Property

    Public WriteOnly Property CheckboxEnabled() As Boolean
        Set(ByVal value As Boolean)
            Me.CheckBoxSimulator.Enabled = value
        End Set
    End Property

    Public WriteOnly Property LabelVisible() As Boolean
        Set(ByVal value As Boolean)
            Me.LabelSimulator.Visible = value
        End Set
    End Property

    Public WriteOnly Property CheckboxVisible() As Boolean
        Set(ByVal value As Boolean)
            Me.CheckBoxSimulator.Visible = value
        End Set
    End Property

    Public WriteOnly Property PictureBoxVisible() As Boolean
        Set(ByVal value As Boolean)
            Me.PictureBoxWarning.Visible = value
        End Set
    End Property

    Public WriteOnly Property Tooltip() As String
        Set(ByVal value As String)
            ' The tooltip is attached only to the warning picture, so it appears only while
            ' PictureBoxVisible is True.
            Me.ToolTip1.SetToolTip(Me.PictureBoxWarning, value)
        End Set
    End Property

    Private Sub CheckBoxSimulator_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBoxSimulator.CheckedChanged
        ' The simulator sent here is Nothing if the box is toggled before FlightSimulator is
        ' assigned.
        RaiseEvent CheckBoxChanged(Me.myFlightSimulator, CheckBoxSimulator.Checked)
    End Sub

    ''' <summary>
    ''' The warning picture keeps its own background, since only the control, checkbox and label are
    ''' recoloured.
    ''' </summary>
    Public Sub SelectControl(ByVal value As Boolean)
        If value = True Then
            Me.BackColor = Color.LightGray
            Me.CheckBoxSimulator.BackColor = Color.LightGray
            Me.LabelSimulator.BackColor = Color.LightGray
        Else
            Me.BackColor = Color.White
            Me.CheckBoxSimulator.BackColor = Color.White
            Me.LabelSimulator.BackColor = Color.White
        End If
    End Sub

    Private Sub PELVETIX_FlightSimulatorControl_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub
End Class
