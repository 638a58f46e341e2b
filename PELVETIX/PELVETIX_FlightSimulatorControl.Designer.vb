<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PELVETIX_FlightSimulatorControl
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(PELVETIX_FlightSimulatorControl))
        Me.LabelFsXClassic = New System.Windows.Forms.Label()
        Me.CheckBoxFsXClassic = New System.Windows.Forms.CheckBox()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.PictureBoxWarningFsXClassic = New System.Windows.Forms.PictureBox()
        CType(Me.PictureBoxWarningFsXClassic, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'LabelFsXClassic
        '
        Me.LabelFsXClassic.BackColor = System.Drawing.SystemColors.Control
        Me.LabelFsXClassic.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelFsXClassic.ForeColor = System.Drawing.Color.FromArgb(CType(CType(84, Byte), Integer), CType(CType(86, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.LabelFsXClassic.Location = New System.Drawing.Point(14, 3)
        Me.LabelFsXClassic.Name = "LabelFsXClassic"
        Me.LabelFsXClassic.Size = New System.Drawing.Size(67, 14)
        Me.LabelFsXClassic.TabIndex = 29
        Me.LabelFsXClassic.Text = "Prepar3D v2"
        '
        'CheckBoxFsXClassic
        '
        Me.CheckBoxFsXClassic.AutoSize = False
        Me.CheckBoxFsXClassic.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CheckBoxFsXClassic.ForeColor = System.Drawing.Color.FromArgb(CType(CType(84, Byte), Integer), CType(CType(86, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.CheckBoxFsXClassic.Location = New System.Drawing.Point(15, 2)
        Me.CheckBoxFsXClassic.Name = "CheckBoxFsXClassic"
        Me.CheckBoxFsXClassic.Size = New System.Drawing.Size(80, 17)
        Me.CheckBoxFsXClassic.TabIndex = 28
        Me.CheckBoxFsXClassic.Text = "                  "
        Me.CheckBoxFsXClassic.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CheckBoxFsXClassic.UseVisualStyleBackColor = True
        '
        'PictureBoxWarningFsXClassic
        '
        Me.PictureBoxWarningFsXClassic.Image = CType(resources.GetObject("PictureBoxWarningFsXClassic.Image"), System.Drawing.Image)
        Me.PictureBoxWarningFsXClassic.Location = New System.Drawing.Point(0, 0)
        Me.PictureBoxWarningFsXClassic.Name = "PictureBoxWarningFsXClassic"
        Me.PictureBoxWarningFsXClassic.Size = New System.Drawing.Size(16, 16)
        Me.PictureBoxWarningFsXClassic.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBoxWarningFsXClassic.TabIndex = 30
        Me.PictureBoxWarningFsXClassic.TabStop = False
        Me.PictureBoxWarningFsXClassic.Visible = False
        '
        'PELVETIX_FlightSimulatorControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.PictureBoxWarningFsXClassic)
        Me.Controls.Add(Me.LabelFsXClassic)
        Me.Controls.Add(Me.CheckBoxFsXClassic)
        Me.Name = "PELVETIX_FlightSimulatorControl"
        Me.Size = New System.Drawing.Size(97, 17)
        CType(Me.PictureBoxWarningFsXClassic, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents PictureBoxWarningFsXClassic As System.Windows.Forms.PictureBox
    Friend WithEvents LabelFsXClassic As System.Windows.Forms.Label
    Friend WithEvents CheckBoxFsXClassic As System.Windows.Forms.CheckBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip

End Class
