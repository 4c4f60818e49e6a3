Namespace My.Resources

    ''' <summary>
    ''' The images of My/Resources.resx.
    ''' </summary>
    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()>
    Friend Module Resources

        Private moResourceManager As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If moResourceManager Is Nothing Then
                    moResourceManager = New Global.System.Resources.ResourceManager("Resources", GetType(Resources).Assembly)
                End If
                Return moResourceManager
            End Get
        End Property

        Friend ReadOnly Property help24() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("help24"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property nut32() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("nut32"), Global.System.Drawing.Bitmap)
            End Get
        End Property
    End Module

End Namespace
