Imports System.ComponentModel

Imports PELVETIX_Typelib
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PELVETIX_Installer_package_control
    Inherits System.Windows.Forms.UserControl

    'PELVETIX_Installer_package_control overrides dispose to clean up the component list.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(PELVETIX_Installer_package_control))
        Me.Label_Name = New System.Windows.Forms.Label()
        Me.Label_description = New System.Windows.Forms.Label()
        Me.Label_size = New System.Windows.Forms.Label()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.PictureBoxWarningMissingFiles = New System.Windows.Forms.PictureBox()
        Me.PictureBoxWarningPrerequirement = New System.Windows.Forms.PictureBox()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        CType(Me.PictureBoxWarningMissingFiles, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBoxWarningPrerequirement, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label_Name
        '
        Me.Label_Name.AutoSize = True
        Me.Label_Name.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_Name.ForeColor = System.Drawing.Color.FromArgb(CType(CType(84, Byte), Integer), CType(CType(86, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.Label_Name.Location = New System.Drawing.Point(138, 11)
        Me.Label_Name.Name = "Label_Name"
        Me.Label_Name.Size = New System.Drawing.Size(45, 13)
        Me.Label_Name.TabIndex = 21
        Me.Label_Name.Text = "Label1"
        '
        'Label_description
        '
        Me.Label_description.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_description.ForeColor = System.Drawing.Color.FromArgb(CType(CType(84, Byte), Integer), CType(CType(86, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.Label_description.Location = New System.Drawing.Point(138, 33)
        Me.Label_description.Name = "Label_description"
        Me.Label_description.Size = New System.Drawing.Size(275, 58)
        Me.Label_description.TabIndex = 22
        Me.Label_description.Text = "....."
        '
        'Label_size
        '
        Me.Label_size.AutoSize = True
        Me.Label_size.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_size.ForeColor = System.Drawing.Color.FromArgb(CType(CType(84, Byte), Integer), CType(CType(86, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.Label_size.Location = New System.Drawing.Point(326, 78)
        Me.Label_size.Name = "Label_size"
        Me.Label_size.Size = New System.Drawing.Size(34, 13)
        Me.Label_size.TabIndex = 23
        Me.Label_size.Text = "10Mb"
        '
        'Timer1
        '
        Me.Timer1.Enabled = True
        Me.Timer1.Interval = 250
        '
        'PictureBoxWarningMissingFiles
        '
        Me.PictureBoxWarningMissingFiles.BackColor = System.Drawing.Color.Transparent
        Me.PictureBoxWarningMissingFiles.Image = CType(resources.GetObject("PictureBoxWarningMissingFiles.Image"), System.Drawing.Image)
        Me.PictureBoxWarningMissingFiles.Location = New System.Drawing.Point(1, 3)
        Me.PictureBoxWarningMissingFiles.Name = "PictureBoxWarningMissingFiles"
        Me.PictureBoxWarningMissingFiles.Size = New System.Drawing.Size(16, 16)
        Me.PictureBoxWarningMissingFiles.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBoxWarningMissingFiles.TabIndex = 30
        Me.PictureBoxWarningMissingFiles.TabStop = False
        Me.ToolTip1.SetToolTip(Me.PictureBoxWarningMissingFiles, "Package files are missing, please reinstall this package!")
        Me.PictureBoxWarningMissingFiles.Visible = False
        '
        'PictureBoxWarningPrerequirement
        '
        Me.PictureBoxWarningPrerequirement.BackColor = System.Drawing.Color.Transparent
        Me.PictureBoxWarningPrerequirement.Image = CType(resources.GetObject("PictureBoxWarningPrerequirement.Image"), System.Drawing.Image)
        Me.PictureBoxWarningPrerequirement.Location = New System.Drawing.Point(1, 3)
        Me.PictureBoxWarningPrerequirement.Name = "PictureBoxWarningPrerequirement"
        Me.PictureBoxWarningPrerequirement.Size = New System.Drawing.Size(16, 16)
        Me.PictureBoxWarningPrerequirement.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBoxWarningPrerequirement.TabIndex = 29
        Me.PictureBoxWarningPrerequirement.TabStop = False
        Me.ToolTip1.SetToolTip(Me.PictureBoxWarningPrerequirement, "A pre-required package is missing!")
        Me.PictureBoxWarningPrerequirement.Visible = False
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.Color.Silver
        Me.PictureBox1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PictureBox1.Location = New System.Drawing.Point(10, 11)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(120, 80)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox1.TabIndex = 17
        Me.PictureBox1.TabStop = False
        '
        'PELVETIX_Installer_package_control
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.LightGray
        Me.Controls.Add(Me.PictureBoxWarningMissingFiles)
        Me.Controls.Add(Me.PictureBoxWarningPrerequirement)
        Me.Controls.Add(Me.Label_size)
        Me.Controls.Add(Me.Label_description)
        Me.Controls.Add(Me.Label_Name)
        Me.Controls.Add(Me.PictureBox1)
        Me.Name = "PELVETIX_Installer_package_control"
        Me.Size = New System.Drawing.Size(528, 113)
        CType(Me.PictureBoxWarningMissingFiles, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBoxWarningPrerequirement, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Label_Name As System.Windows.Forms.Label
    Friend WithEvents Label_description As System.Windows.Forms.Label
    Friend WithEvents Label_size As System.Windows.Forms.Label
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents ToolTip1 As ToolTip
    Friend WithEvents PictureBoxWarningPrerequirement As PictureBox
    Friend WithEvents PictureBoxWarningMissingFiles As PictureBox
End Class
