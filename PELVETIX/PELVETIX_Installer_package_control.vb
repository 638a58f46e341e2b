' Shows one scenery package as a selectable row with its picture, name and comment, plus one child
' control per flight simulator that carries a checkbox, label, tooltip and warning icon. Assign
' the simulator list through flightSimulators before the first Package assignment, because the
' Package setter builds the child rows from that list once and then fills them from the package's
' per-simulator data. A checkbox toggled in a child row is written back into the package and
' raised again as CheckBoxChanged. Clicking anywhere on the row toggles selection, which recolours
' it, passes the state to the child rows and raises Selected or Deselected, while a timer keeps
' the warning icons in step with the package.
Imports System.ComponentModel
Imports PELVETIX_Typelib

Public Class PELVETIX_Installer_package_control
    ''' <summary>
    ''' Raised only after the package's IsActive for that simulator has been updated, so handlers
    ''' read the new state from the package.
    ''' </summary>
    Public Event CheckBoxChanged(ByVal package As DORMELIN_scenery_package, ByVal flightSimulator As DORMELIN_flight_simulator, ByVal newValue As Boolean)
    ''' <summary>
    ''' Selected and Deselected are raised on every SelectControl call, including the one during
    ''' Load, which raises Deselected with MouseButtons.None.
    ''' </summary>
    Public Event Selected(ByVal Sender As PELVETIX_Installer_package_control, ByVal Button As System.Windows.Forms.MouseButtons)
    Public Event Deselected(ByVal Sender As PELVETIX_Installer_package_control, ByVal Button As System.Windows.Forms.MouseButtons)

    ''' <summary>
    ''' Read by initUserControls, so it must be assigned before Package is first set.
    ''' </summary>
    Private myFlightSimulators As List(Of DORMELIN_flight_simulator)

    ''' <summary>
    ''' Stays Nothing until the first Package assignment and serves as the flag that rows are built
    ''' only once. SelectControl and sizer(True) loop over it, so Package has to be set before they
    ''' run.
    ''' </summary>
    Private myFlightSimulatorControls As List(Of PELVETIX_FlightSimulatorControl) = Nothing
    Private myPackage As DORMELIN_scenery_package

    Private mySelected As Boolean
    Private myUsercontrolsHeight As Integer

    Public WriteOnly Property flightSimulators() As List(Of DORMELIN_flight_simulator)
        Set(ByVal value As List(Of DORMELIN_flight_simulator))
            myFlightSimulators = value
        End Set
    End Property

    Public ReadOnly Property usercontrolsHeight() As Integer
        Get
            Return myUsercontrolsHeight
        End Get
    End Property

    ''' <summary>
    ''' Stacks rows downward from y = 1 and right-aligns each one with a 1 px margin. For example,
    ''' with a control 500 wide and a row 120 wide, Left = 379, and two rows 20 high sit at Top 1
    ''' and Top 21.
    ''' </summary>
    Private Sub initUserControls()
        myFlightSimulatorControls = New List(Of PELVETIX_FlightSimulatorControl)

        Dim myTop As Single = 1
        For Each flightSimulator As DORMELIN_flight_simulator In myFlightSimulators

            Dim valid = True

            ' When the package asks for a simulator check, a simulator gets a row only if the
            ' package's SimulatorData for its own type reports support. The enum loop only finds
            ' that matching type. Without the check, every simulator in the list gets a row.
            If myPackage.CheckSimulators = True Then
                valid = False
                For Each fs As DORMELIN_enums.FLIGHT_SIMULATORS In System.Enum.GetValues(GetType(DORMELIN_enums.FLIGHT_SIMULATORS))
                    If fs = flightSimulator.SimulatorType AndAlso myPackage.SimulatorData(fs).SimulatorSupported = True Then
                        valid = True
                    End If
                Next
            End If
            If valid = True Then
                Dim uc As New PELVETIX_FlightSimulatorControl
                uc.FlightSimulator = flightSimulator
                uc.Top = myTop
                uc.Left = Me.Width - uc.Width - 1
                ' Sends child checkbox toggles to uc_CheckboxChanged, which updates the package.
                AddHandler uc.CheckBoxChanged, AddressOf uc_CheckboxChanged
                myTop += uc.Height
                Me.Controls.Add(uc)
                myFlightSimulatorControls.Add(uc)
            End If
        Next

        ' myTop still at its start value means no row was added.
        If myTop = 1 Then
            ' The red notice is 180 wide, placed flush with the right edge where the rows would
            ' have been.
            Dim myNoSimulatorsLabel As New Label
            myNoSimulatorsLabel.Text = "No supported Flightsimulators found"
            myNoSimulatorsLabel.ForeColor = Color.Red
            myNoSimulatorsLabel.Top = myTop
            myNoSimulatorsLabel.Width = 180
            myNoSimulatorsLabel.Left = Me.Width - myNoSimulatorsLabel.Width
            Me.Controls.Add(myNoSimulatorsLabel)
        End If
        myUsercontrolsHeight = myTop
        myUsercontrolsHeight = 20 'usercontrol size

    End Sub
    Public ReadOnly Property IsSelected() As Boolean
        Get
            Return mySelected
        End Get
    End Property

    Public Property Package() As DORMELIN_scenery_package
        Get
            Return myPackage
        End Get
        Set(value As DORMELIN_scenery_package)
            myPackage = value
            ' Rows are built only on the first assignment, so a later package reuses the rows from
            ' the first simulator list.
            If myFlightSimulatorControls Is Nothing Then
                Call initUserControls()
            End If

            With myPackage
                Label_Name.Text = .Name

                ' A Title that is Nothing, empty or only whitespace leaves Name on display.
                If IsNothing(.Title) = False AndAlso .Title.Trim <> "" Then
                    Label_Name.Text = .Title
                End If

                Label_description.Text = .Comment

                If .Bmp IsNot Nothing Then
                    ' Disposes the image currently shown before showing a clone of the package
                    ' bitmap.
                    If PictureBox1.Image IsNot Nothing Then PictureBox1.Image.Dispose()
                    PictureBox1.Image = .Bmp.Clone
                End If


                ' For a normal package, a checkbox is ticked when the simulator is both active and
                ' supported, and it is locked when the package is Required, so it can't be
                ' unticked. The later unsupported check runs after either branch, so an
                ' unsupported simulator always ends up disabled. Each set helper does nothing for
                ' a simulator type that has no row.
                If myPackage.IsUpdatePackage = False Then
                    For Each fs As DORMELIN_enums.FLIGHT_SIMULATORS In System.Enum.GetValues(GetType(DORMELIN_enums.FLIGHT_SIMULATORS))
                        If myPackage.SimulatorData(fs).IsActive And myPackage.SimulatorData(fs).SimulatorSupported Then
                            setCheckboxChecked(fs, True)
                            setCheckboxEnabled(fs, .Required = False)
                        Else
                            setCheckboxChecked(fs, False)
                            setCheckboxEnabled(fs, True)
                        End If
                        If Not myPackage.SimulatorData(fs).SimulatorSupported Then
                            setCheckboxEnabled(fs, False)
                        End If

                    Next
                Else
                    ' Update packages hide every per-simulator label and checkbox and disable
                    ' them.
                    For Each fs As DORMELIN_enums.FLIGHT_SIMULATORS In System.Enum.GetValues(GetType(DORMELIN_enums.FLIGHT_SIMULATORS))
                        setLabelVisible(fs, False)
                        setCheckboxEnabled(fs, False)
                        setCheckboxVisible(fs, False)
                    Next
                End If

                Label_size.Text = ""

                Try
                    Dim tip As String
                    ' The tip depends on whether the file name contains "exclude" in any letter
                    ' case. For example, "Airport_EXCLUDE.bgl" gets the "included in the 3D
                    ' package" text. Any exception here is swallowed, and the tooltips keep their
                    ' previous text.
                    If myPackage.FileName.ToLower.Contains("exclude") = False Then
                        tip = "There are two packages active for this airport."
                    Else
                        tip = "This package is included in the 3D package."
                    End If
                    For Each fs As DORMELIN_enums.FLIGHT_SIMULATORS In System.Enum.GetValues(GetType(DORMELIN_enums.FLIGHT_SIMULATORS))
                        setTooltip(fs, tip)
                    Next
                Catch ex As Exception

                End Try


            End With
        End Set
    End Property
    Private Sub setTooltip(flightSimulatorType As DORMELIN_enums.FLIGHT_SIMULATORS, value As String)
        Dim uc As PELVETIX_FlightSimulatorControl = getUc(flightSimulatorType)
        If IsNothing(uc) = False Then uc.Tooltip = value
    End Sub

    Private Sub setLabelVisible(flightSimulatorType As DORMELIN_enums.FLIGHT_SIMULATORS, value As Boolean)
        Dim uc As PELVETIX_FlightSimulatorControl = getUc(flightSimulatorType)
        If IsNothing(uc) = False Then uc.LabelVisible = value
    End Sub
    Private Sub setCheckboxVisible(flightSimulatorType As DORMELIN_enums.FLIGHT_SIMULATORS, value As Boolean)
        Dim uc As PELVETIX_FlightSimulatorControl = getUc(flightSimulatorType)
        If IsNothing(uc) = False Then uc.CheckboxVisible = value
    End Sub
    Private Sub setCheckboxChecked(flightSimulatorType As DORMELIN_enums.FLIGHT_SIMULATORS, value As Boolean)
        Dim uc As PELVETIX_FlightSimulatorControl = getUc(flightSimulatorType)
        If IsNothing(uc) = False Then uc.CheckboxChecked = value
    End Sub
    Private Sub setCheckboxEnabled(flightSimulatorType As DORMELIN_enums.FLIGHT_SIMULATORS, value As Boolean)
        Dim uc As PELVETIX_FlightSimulatorControl = getUc(flightSimulatorType)
        If IsNothing(uc) = False Then uc.CheckboxEnabled = value
    End Sub

    Private Sub setWarningVisible(flightSimulatorType As DORMELIN_enums.FLIGHT_SIMULATORS, value As Boolean)
        Dim uc As PELVETIX_FlightSimulatorControl = getUc(flightSimulatorType)
        If IsNothing(uc) = False Then uc.PictureBoxVisible = value
    End Sub

    ''' <summary>
    ''' Linear search that returns the first row whose simulator type matches, or Nothing when no
    ''' row has that type.
    ''' </summary>
    Private Function getUc(flightSimulatorType As DORMELIN_enums.FLIGHT_SIMULATORS) As PELVETIX_FlightSimulatorControl
        For Each uc As PELVETIX_FlightSimulatorControl In myFlightSimulatorControls
            If uc.FlightSimulator.SimulatorType = flightSimulatorType Then
                Return uc
            End If
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' The control starts deselected, in white, and in the large layout.
    ''' </summary>
    Private Sub PELVETIX_Installer_package_control_Load(sender As Object, e As EventArgs) Handles Me.Load

        SelectControl(False, MouseButtons.None)
        sizer(False)
    End Sub
    ''' <summary>
    ''' Large layout: height is the picture plus 4 px above and below, and the description fills the
    ''' space under the name. For example, a picture 64 high gives a control 72 high. Small layout
    ''' hides the picture, description, size label and every row, and sizes the control to the name
    ''' label plus 4. The large branch does not make these visible again.
    ''' </summary>
    Private Sub sizer(ByVal showSmallControl As Boolean)
        If showSmallControl = False Then
            PictureBox1.Top = 4

            Me.Height = PictureBox1.Height + 8
            Label_Name.Top = PictureBox1.Top
            Label_description.Top = Label_Name.Top + Label_Name.Height + 2

            Label_description.Height = PictureBox1.Height - (Label_Name.Height + 6)

        Else
            PictureBox1.Visible = False
            Me.Height = Label_Name.Height + 4
            Label_Name.Top = 2
            Label_Name.Left = 0

            Label_description.Visible = False
            Label_size.Visible = False
            For Each uc As PELVETIX_FlightSimulatorControl In myFlightSimulatorControls
                uc.Visible = False
            Next
        End If

    End Sub
    Public Sub setSmallControl()
        sizer(True)
    End Sub
    Public Sub setLargeControl()
        sizer(False)
    End Sub
    ''' <summary>
    ''' Ignored when no package is set. Otherwise the package is updated before the event is raised.
    ''' </summary>
    Private Sub uc_CheckboxChanged(flightSimulator As DORMELIN_flight_simulator, newValue As Boolean)
        If IsNothing(myPackage) = False Then
            myPackage.SimulatorData(flightSimulator.SimulatorType).IsActive = newValue
            RaiseEvent CheckBoxChanged(myPackage, flightSimulator, newValue)
        End If

    End Sub
    ''' <summary>
    ''' Sets the state, colours the row and description light gray or white, raises the matching
    ''' event and then mirrors the state onto every child row.
    ''' </summary>
    Public Sub SelectControl(value As Boolean, Button As MouseButtons)
        mySelected = value

        If mySelected = True Then
            Me.BackColor = Color.LightGray
            Label_description.BackColor = Color.LightGray
            RaiseEvent Selected(Me, Button)
        Else
            Me.BackColor = Color.White
            Label_description.BackColor = Color.White
            RaiseEvent Deselected(Me, Button)
        End If

        For Each uc As PELVETIX_FlightSimulatorControl In myFlightSimulatorControls
            uc.SelectControl(value)
        Next
    End Sub

    Private Sub PELVETIX_Installer_package_control_MouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseDown
        ' Any mouse button toggles selection; the button is only passed on in the event.
        SelectControl(Not mySelected, e.Button)
    End Sub

    ''' <summary>
    ''' Selected rows get a full border. Unselected rows draw only top and bottom lines, so stacked
    ''' rows look separated.
    ''' </summary>
    Private Sub PELVETIX_Installer_package_control_Paint(sender As Object, e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        Dim myPen As New Pen(Color.FromArgb(84, 86, 128))
        If mySelected = True Then

            e.Graphics.DrawRectangle(myPen, New Rectangle(0, 0, Me.Width - 1, Me.Height - 1))
        Else
            e.Graphics.DrawLine(myPen, 0, 0, Me.Width, 0)
            e.Graphics.DrawLine(myPen, 0, Me.Height - 1, Me.Width - 1, Me.Height - 1)
        End If
        myPen.Dispose()
    End Sub

    Private Sub drawCurvedRectangle(ByVal gr As Graphics, ByVal pe As Pen, br As Brush, ByVal re As Rectangle, ByVal ra As Single)
        Dim diam As Single = ra * 2
        Dim gp As New Drawing2D.GraphicsPath
        gp.AddArc(re.X, re.Y, diam, diam, 180, 90)
        gp.AddArc(re.X + (re.Width - diam), re.Y, diam, diam, 270, 90)
        gp.AddArc(re.X + (re.Width - diam), re.Y + (re.Height - diam), diam, diam, 0, 90)
        gp.AddArc(re.X, re.Y + (re.Height - diam), diam, diam, 90, 90)
        gp.CloseFigure()
        gp.FillMode = Drawing2D.FillMode.Alternate
        If IsNothing(br) = False Then gr.FillPath(br, gp)

        gr.DrawPath(pe, gp)
        gp.Dispose()
    End Sub

    Private Sub PictureBox1_MouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles PictureBox1.MouseDown
        SelectControl(Not mySelected, e.Button)
    End Sub

    Private Sub Label_description_MouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles Label_description.MouseDown
        SelectControl(Not mySelected, e.Button)
    End Sub

    Private Sub Label_size_MouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles Label_size.MouseDown
        SelectControl(Not mySelected, e.Button)
    End Sub

    Private Sub Label_Name_MouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles Label_Name.MouseDown
        SelectControl(Not mySelected, e.Button)
    End Sub

    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick

        ' Per-simulator warning icons are refreshed only for non-update packages. The prerequisite
        ' warning is refreshed for every package.
        If Not myPackage Is Nothing Then

            If myPackage.IsUpdatePackage = False Then
                For Each fs As DORMELIN_enums.FLIGHT_SIMULATORS In System.Enum.GetValues(GetType(DORMELIN_enums.FLIGHT_SIMULATORS))
                    setWarningVisible(fs, myPackage.SimulatorData(fs).Warning)
                Next


            End If
            PictureBoxWarningPrerequirement.Visible = myPackage.WarningPrerequired
        End If

    End Sub

End Class
