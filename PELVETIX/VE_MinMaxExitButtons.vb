''' <summary>
''' Small image button that shows one of four pictures, picked by ButtonType, and sizes itself to
''' that picture. Clicks on the minimize, maximize and exit pictures are passed out as argument-free
''' events for the host to act on. The help picture instead opens a fixed web address itself. Each
''' picture switches the control's cursor to a hand on enter or hover and back to the default on
''' leave.
''' </summary>
Public Class VE_MinMaxExitButtons
    ''' <summary>
    ''' Values are powers of two, but the setter matches single values only: MinButton Or ExitButton
    ''' (10), or Unknown, hits no Case, which leaves every picture hidden and the size unchanged.
    ''' </summary>
    Public Enum ButtonTypes
        Unknown = 0
        HelpButton = 1
        MinButton = 2
        MaxButton = 4
        ExitButton = 8
    End Enum

    Public Event buttonPressedMin()
    Public Event buttonPressedMax()
    Public Event buttonPressedExit()

    ''' <summary>
    ''' Backing field; it keeps whatever value was last set, even one that showed no picture.
    ''' </summary>
    Private myButtonType As ButtonTypes

    Public Property ButtonType As ButtonTypes
        Get
            Return Me.myButtonType
        End Get
        Set(value As ButtonTypes)
            ' A picture shown by an earlier value is hidden first.
            picMin.Visible = False
            picMax.Visible = False
            picHelp.Visible = False
            picExit.Visible = False
            ' Each branch puts its picture at the top-left corner and copies its size to the
            ' control, so the control is exactly as large as that one picture.
            Select Case value
                Case ButtonTypes.MinButton
                    With picMin
                        .Visible = True
                        .Top = 0
                        .Left = 0
                        Me.Width = .Width
                        Me.Height = .Height
                    End With
                Case ButtonTypes.MaxButton
                    With picMax
                        .Visible = True
                        .Top = 0
                        .Left = 0
                        Me.Width = .Width
                        Me.Height = .Height
                    End With
                Case ButtonTypes.HelpButton
                    With picHelp
                        .Visible = True
                        .Top = 0
                        .Left = 0
                        Me.Width = .Width
                        Me.Height = .Height
                    End With
                Case ButtonTypes.ExitButton
                    With picExit
                        .Visible = True
                        .Top = 0
                        .Left = 0
                        Me.Width = .Width
                        Me.Height = .Height
                    End With
            End Select
            myButtonType = value
        End Set
    End Property

    ''' <summary>
    ''' The three events carry no arguments; what minimizing, maximizing or closing means is left to
    ''' whoever handles them.
    ''' </summary>
    Private Sub picMin_Click(sender As Object, e As EventArgs) Handles picMin.Click
        RaiseEvent buttonPressedMin()
    End Sub
    Private Sub picMax_Click(sender As Object, e As EventArgs) Handles picMax.Click
        RaiseEvent buttonPressedMax()
    End Sub
    Private Sub picExit_Click(sender As Object, e As EventArgs) Handles picExit.Click
        RaiseEvent buttonPressedExit()
    End Sub
    Private Sub picHelp_Click(sender As Object, e As EventArgs) Handles picHelp.Click
        ' Help raises no event: it passes the address to Process.Start, which opens it with the
        ' system's default handler.
        Call System.Diagnostics.Process.Start("http://www.sceneryproject.example")
    End Sub

    ''' <summary>
    ''' The cursor is set on the control itself, not on the picture; Hover sets the same hand as
    ''' Enter, and Leave restores the default.
    ''' </summary>
    Private Sub picMin_MouseEnter(sender As Object, e As EventArgs) Handles picMin.MouseEnter
        Me.Cursor = Cursors.Hand
    End Sub
    Private Sub picMin_MouseHover(sender As Object, e As EventArgs) Handles picMin.MouseHover
        Me.Cursor = Cursors.Hand
    End Sub
    Private Sub picMin_MouseLeave(sender As Object, e As EventArgs) Handles picMin.MouseLeave
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub picMax_MouseEnter(sender As Object, e As EventArgs) Handles picMax.MouseEnter
        Me.Cursor = Cursors.Hand
    End Sub
    Private Sub picMax_MouseHover(sender As Object, e As EventArgs) Handles picMax.MouseHover
        Me.Cursor = Cursors.Hand
    End Sub
    Private Sub picMax_MouseLeave(sender As Object, e As EventArgs) Handles picMax.MouseLeave
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub picExit_MouseEnter(sender As Object, e As EventArgs) Handles picExit.MouseEnter
        Me.Cursor = Cursors.Hand
    End Sub
    Private Sub picExit_MouseHover(sender As Object, e As EventArgs) Handles picExit.MouseHover
        Me.Cursor = Cursors.Hand
    End Sub
    Private Sub picExit_MouseLeave(sender As Object, e As EventArgs) Handles picExit.MouseLeave
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub picHelp_MouseEnter(sender As Object, e As EventArgs) Handles picHelp.MouseEnter
        Me.Cursor = Cursors.Hand
    End Sub
    Private Sub picHelp_MouseHover(sender As Object, e As EventArgs) Handles picHelp.MouseHover
        Me.Cursor = Cursors.Hand
    End Sub
    Private Sub picHelp_MouseLeave(sender As Object, e As EventArgs) Handles picHelp.MouseLeave
        Me.Cursor = Cursors.Default
    End Sub

End Class
