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
        Me.LabelSimulator = New System.Windows.Forms.Label()
        Me.CheckBoxSimulator = New System.Windows.Forms.CheckBox()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.PictureBoxWarning = New System.Windows.Forms.PictureBox()
        CType(Me.PictureBoxWarning, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'LabelSimulator
        '
        Me.LabelSimulator.BackColor = System.Drawing.SystemColors.Control
        Me.LabelSimulator.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelSimulator.ForeColor = System.Drawing.Color.FromArgb(CType(CType(84, Byte), Integer), CType(CType(86, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.LabelSimulator.Location = New System.Drawing.Point(14, 3)
        Me.LabelSimulator.Name = "LabelSimulator"
        Me.LabelSimulator.Size = New System.Drawing.Size(67, 14)
        Me.LabelSimulator.TabIndex = 29
        Me.LabelSimulator.Text = "Prepar3D v2"
        '
        'CheckBoxSimulator
        '
        Me.CheckBoxSimulator.AutoSize = False
        Me.CheckBoxSimulator.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CheckBoxSimulator.ForeColor = System.Drawing.Color.FromArgb(CType(CType(84, Byte), Integer), CType(CType(86, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.CheckBoxSimulator.Location = New System.Drawing.Point(15, 2)
        Me.CheckBoxSimulator.Name = "CheckBoxSimulator"
        Me.CheckBoxSimulator.Size = New System.Drawing.Size(80, 17)
        Me.CheckBoxSimulator.TabIndex = 28
        Me.CheckBoxSimulator.Text = "                  "
        Me.CheckBoxSimulator.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CheckBoxSimulator.UseVisualStyleBackColor = True
        '
        'PictureBoxWarning
        '
        Me.PictureBoxWarning.Image = CType(resources.GetObject("PictureBoxWarning.Image"), System.Drawing.Image)
        Me.PictureBoxWarning.Location = New System.Drawing.Point(0, 0)
        Me.PictureBoxWarning.Name = "PictureBoxWarning"
        Me.PictureBoxWarning.Size = New System.Drawing.Size(16, 16)
        Me.PictureBoxWarning.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBoxWarning.TabIndex = 30
        Me.PictureBoxWarning.TabStop = False
        Me.PictureBoxWarning.Visible = False
        '
        'PELVETIX_FlightSimulatorControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.PictureBoxWarning)
        Me.Controls.Add(Me.LabelSimulator)
        Me.Controls.Add(Me.CheckBoxSimulator)
        Me.Name = "PELVETIX_FlightSimulatorControl"
        Me.Size = New System.Drawing.Size(97, 17)
        CType(Me.PictureBoxWarning, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents PictureBoxWarning As System.Windows.Forms.PictureBox
    Friend WithEvents LabelSimulator As System.Windows.Forms.Label
    Friend WithEvents CheckBoxSimulator As System.Windows.Forms.CheckBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip

End Class
