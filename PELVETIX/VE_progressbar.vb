''' <summary>
''' Draws three stacked red, white and blue labels inside prb1, all given the same width. Setting
''' Value stores it and calls sizer, which scales that width to Value's place between Minimum and
''' Maximum. Set Minimum and Maximum before Value, because Value ignores anything outside the
''' current range.
''' </summary>
Public Class VE_progressbar
    Inherits System.Windows.Forms.UserControl

#Region " Windows Form 設計工具產生的程式碼 "

    Public Sub New()
        MyBase.New()

        '這項呼叫為 Windows Form 設計工具所必須。
        InitializeComponent()

        ' Must follow InitializeComponent, which creates prb1 and the labels used here.
        init()

    End Sub

#End Region
    Private Sub init()

        ' As children of prb1, the labels take Top and Left relative to the bar.
        prb1.Controls.Add(lblRed)
        prb1.Controls.Add(lblWhite)
        prb1.Controls.Add(lblBlue)

        prb1.Value = 0
        sizer()
    End Sub

    Private Sub sizer()

        Dim myGap As Double = 1
        ' Bar height 32 gives (32 - 2 - 2) / 3 = 9.33, so each label is 9 pixels tall.
        Dim myHeight As Double = (prb1.Height - 2 * myGap - 2) / 3
        Dim myWidth As Double
        ' Also avoids dividing by zero when Minimum equals Maximum.
        If myValue = myMinimum Then
            myWidth = 0
        Else
            ' Width scales myValue's offset from Minimum by the range span inside a 1-pixel border:
            ' value 75, range 50 to 100, bar width 288 gives 0.5 * 286 = 143.
            myWidth = ((myValue - myMinimum) / (myMaximum - myMinimum)) * (prb1.Width - 2)
        End If

        With lblRed
            .Height = CInt(myHeight)
            .Top = 2
            .Left = 1
            .Width = CInt(myWidth)
        End With
        With lblWhite
            lblWhite.Height = CInt(myHeight)
            .Top = lblRed.Top + lblRed.Height
            .Left = 1
            .Width = CInt(myWidth)
        End With
        With lblBlue
            lblBlue.Height = CInt(myHeight)
            .Top = lblWhite.Top + lblWhite.Height
            .Left = 1
            .Width = CInt(myWidth)
        End With
        Me.Height = prb1.Height
    End Sub

    ''' <summary>
    ''' All three start at 0, so Value accepts only 0 until the range changes.
    ''' </summary>
    Private myValue, myMinimum, myMaximum As Long
    Public Property Minimum() As Long
        Get
            Return myMinimum
        End Get
        Set(ByVal Value As Long)
            myMinimum = Value
        End Set
    End Property

    Public Property Maximum() As Long
        Get
            Return myMaximum
        End Get
        Set(ByVal Value As Long)
            ' Changing the range does not redraw the labels until Value is set again.
            myMaximum = Value
        End Set
    End Property

    Public Property Value() As Long
        Get
            Return myValue
        End Get
        Set(ByVal Value As Long)
            ' Out-of-range values are dropped silently, keeping the old value and layout.
            If Value <= myMaximum And Value >= myMinimum Then
                myValue = Value
                sizer()
            End If
        End Set
    End Property
End Class
