<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class VE_MinMaxExitButtons
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(VE_MinMaxExitButtons))
        Me.picMin = New System.Windows.Forms.PictureBox()
        Me.picMax = New System.Windows.Forms.PictureBox()
        Me.picExit = New System.Windows.Forms.PictureBox()
        Me.picHelp = New System.Windows.Forms.PictureBox()
        CType(Me.picMin, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picMax, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picExit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picHelp, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'picMin
        '
        Me.picMin.Image = CType(resources.GetObject("picMin.Image"), System.Drawing.Image)
        Me.picMin.Location = New System.Drawing.Point(32, 0)
        Me.picMin.Name = "picMin"
        Me.picMin.Size = New System.Drawing.Size(23, 21)
        Me.picMin.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.picMin.TabIndex = 0
        Me.picMin.TabStop = False
        Me.picMin.Visible = False
        '
        'picMax
        '
        Me.picMax.Image = CType(resources.GetObject("picMax.Image"), System.Drawing.Image)
        Me.picMax.Location = New System.Drawing.Point(56, 0)
        Me.picMax.Name = "picMax"
        Me.picMax.Size = New System.Drawing.Size(23, 21)
        Me.picMax.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.picMax.TabIndex = 1
        Me.picMax.TabStop = False
        Me.picMax.Visible = False
        '
        'picExit
        '
        Me.picExit.Image = CType(resources.GetObject("picExit.Image"), System.Drawing.Image)
        Me.picExit.Location = New System.Drawing.Point(80, 0)
        Me.picExit.Name = "picExit"
        Me.picExit.Size = New System.Drawing.Size(23, 21)
        Me.picExit.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.picExit.TabIndex = 2
        Me.picExit.TabStop = False
        Me.picExit.Visible = False
        '
        'picHelp
        '
        Me.picHelp.Image = CType(resources.GetObject("picHelp.Image"), System.Drawing.Image)
        Me.picHelp.Location = New System.Drawing.Point(0, 0)
        Me.picHelp.Name = "picHelp"
        Me.picHelp.Size = New System.Drawing.Size(23, 21)
        Me.picHelp.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.picHelp.TabIndex = 3
        Me.picHelp.TabStop = False
        Me.picHelp.Visible = False
        '
        'VE_MinMaxExitButtons
        '
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(110, Byte), Integer), CType(CType(100, Byte), Integer), CType(CType(137, Byte), Integer))
        Me.Controls.Add(Me.picHelp)
        Me.Controls.Add(Me.picExit)
        Me.Controls.Add(Me.picMax)
        Me.Controls.Add(Me.picMin)
        Me.Name = "VE_MinMaxExitButtons"
        Me.Size = New System.Drawing.Size(104, 21)
        CType(Me.picMin, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picMax, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picExit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picHelp, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents picMin As PictureBox
    Friend WithEvents picMax As PictureBox
    Friend WithEvents picExit As PictureBox
    Friend WithEvents picHelp As PictureBox
End Class
