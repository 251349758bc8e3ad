Namespace My.Resources

    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()>
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    resourceMan = New Global.System.Resources.ResourceManager("DrareDor.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend ReadOnly Property Analizer() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Analizer"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property DORVANEX1() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("DORVANEX1"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property collapse() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("collapse"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property restore() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("restore"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Check() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Check"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property UnCheck() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("UnCheck"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property arrow_icon12() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("arrow_icon12"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Back212() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Back212"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property FORWARD212() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("FORWARD212"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property arrow_icon12b() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("arrow_icon12b"), System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
