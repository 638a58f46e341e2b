Namespace My.Resources
    ''' <summary>
    ''' The pictures of My Project\Resources.resx.
    ''' </summary>
    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module Resources
        Private resourceMan As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    resourceMan = New Global.System.Resources.ResourceManager("PELVETIX.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend ReadOnly Property flag_english() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("flag_english"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property flag_dutch() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("flag_dutch"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property horizontale_balk() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("horizontale_balk"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property boven_balk() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("boven_balk"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property menu_background() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("menu_background"), System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
