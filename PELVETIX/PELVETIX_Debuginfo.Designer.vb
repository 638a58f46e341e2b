<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PELVETIX_Debuginfo
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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
        Me.TextBox_log = New System.Windows.Forms.TextBox()
        Me.SuspendLayout()
        '
        'TextBox_log
        '
        Me.TextBox_log.BackColor = System.Drawing.Color.White
        Me.TextBox_log.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TextBox_log.Multiline = True
        Me.TextBox_log.Name = "TextBox_log"
        Me.TextBox_log.ReadOnly = True
        Me.TextBox_log.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.TextBox_log.TabIndex = 0
        Me.TextBox_log.WordWrap = False
        '
        'PELVETIX_Debuginfo
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(600, 400)
        Me.Controls.Add(Me.TextBox_log)
        Me.Name = "PELVETIX_Debuginfo"
        Me.Text = "DORMELIN installer log"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents TextBox_log As System.Windows.Forms.TextBox
End Class
