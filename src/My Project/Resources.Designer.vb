Namespace My.Resources

    ' The images and icons of My Project/Resources.resx.
    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    resourceMan = New Global.System.Resources.ResourceManager("Transliter.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend ReadOnly Property on1() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("on1"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property off1() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("off1"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property _on() As System.Drawing.Icon
            Get
                Return CType(ResourceManager.GetObject("_on"), System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property off() As System.Drawing.Icon
            Get
                Return CType(ResourceManager.GetObject("off"), System.Drawing.Icon)
            End Get
        End Property
    End Module
End Namespace
