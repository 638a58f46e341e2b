' Strip-shaped panel reporting progress for one scenery package. The package setter fills in a
' name or title and a picture, and the numeric and text setters feed the bar and the file label.
' Every property is write-only, so the host pushes state in and never reads it back. Load sizes
' the strip to the picture, and Paint draws its top and bottom lines.
Imports PELVETIX_Typelib
Public Class PELVETIX_Progressbar
    Public WriteOnly Property package() As DORMELIN_scenery_package
        Set(ByVal Value As DORMELIN_scenery_package)
            Label_Name.Text = Value.Name
            ' Title wins only when it is non-null and not blank; a Title of "  " leaves Name
            ' showing.
            If Not IsNothing(Value.Title) AndAlso Value.Title.Trim <> "" Then
                Label_Name.Text = Value.Title
            End If
            ' The picture box gets a clone, not Bmp itself; an earlier clone is released.
            If PictureBox1.Image IsNot Nothing Then PictureBox1.Image.Dispose()
            ' Bmp must not be Nothing here, since Clone is called on it.
            PictureBox1.Image = Value.Bmp.Clone
        End Set
    End Property
    Public WriteOnly Property Minimum As Long
        Set(value As Long)
            VE_progressbar1.Minimum = value
        End Set
    End Property
    Public WriteOnly Property Maximum As Long
        Set(value As Long)
            VE_progressbar1.Maximum = value
        End Set
    End Property
    ''' <summary>
    ''' Minimum, Maximum and Value are forwarded as given; this wrapper does no range checking of
    ''' its own.
    ''' </summary>
    Public WriteOnly Property Value As Long
        Set(newValue As Long)
            VE_progressbar1.Value = newValue
        End Set
    End Property
    Public WriteOnly Property FileProgress As String
        Set(value As String)
            Label_file_progress.Text = value
        End Set
    End Property

    Private Sub PELVETIX_Progressbar_Load(sender As Object, e As EventArgs) Handles Me.Load
        Me.BackColor = Color.White

        PictureBox1.Top = 4
        ' This leaves a 4-pixel margin above and below the picture: a 64-pixel picture gives a
        ' 72-pixel control.
        Me.Height = PictureBox1.Height + 8
        Label_Name.Top = PictureBox1.Top
        Label_file_progress.Top = Me.Height - Label_file_progress.Height - 4
    End Sub

    Private Sub PELVETIX_Progressbar_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint
            Using myPen As New System.Drawing.Pen(Color.FromArgb(84, 86, 128))
                e.Graphics.DrawLine(myPen, 0, 0, Me.Width, 0)
                e.Graphics.DrawLine(myPen, 0, Me.Height - 1, Me.Width - 1, Me.Height - 1)
            End Using
    End Sub
End Class
