Namespace My.Resources

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Private resourceCulture As Global.System.Globalization.CultureInfo

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If resourceMan Is Nothing Then
                    resourceMan = New Global.System.Resources.ResourceManager("Bravivio.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend ReadOnly Property FOLDER02() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("FOLDER02", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property DISK04() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("DISK04", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property copy_c32() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("copy_c32", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property paste_a16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("paste_a16", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property newfont() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("newfont", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property OPENFOLD() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("OPENFOLD", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property about_a16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("about_a16", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property cascade_a16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("cascade_a16", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property help_b16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("help_b16", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property horizontal_a16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("horizontal_a16", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property vertical_a16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("vertical_a16", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

    End Module
End Namespace
