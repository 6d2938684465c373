Namespace My.Resources

    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Private resourceCulture As Global.System.Globalization.CultureInfo

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    resourceMan = New Global.System.Resources.ResourceManager("WindowsApplication1.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend ReadOnly Property logo() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("logo", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property logodide_() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("logodide_", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property x() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("x", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Lupe_klein() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Lupe_klein", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property WebBrowserKugel() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("WebBrowserKugel", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Pana() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Pana", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property OnetLanEnable() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("OnetLanEnable", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property OnetLanDisable() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("OnetLanDisable", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property info() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("info", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property OnetNeuesGehaeusevorne() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("OnetNeuesGehaeusevorne", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ONetKomplett2() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("ONetKomplett2", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

    End Module

End Namespace
