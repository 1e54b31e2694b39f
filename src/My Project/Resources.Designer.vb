Namespace My.Resources
    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module Resources
        Private resourceMan As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If resourceMan Is Nothing Then
                    resourceMan = New Global.System.Resources.ResourceManager("Teldalor.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend ReadOnly Property Button_OK() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Button_OK"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Button_OK_Enter() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Button_OK_Enter"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Button_OK_Select() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Button_OK_Select"), Global.System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
