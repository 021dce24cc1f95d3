' The strongly typed resources of My Project/Resources.resx (blank placeholder art).
Namespace My.Resources
    <Global.Microsoft.VisualBasic.HideModuleName()>
    Friend Module Resources
        Private resourceMan As Global.System.Resources.ResourceManager
        Private resourceCulture As Global.System.Globalization.CultureInfo

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If resourceMan Is Nothing Then
                    resourceMan = New Global.System.Resources.ResourceManager("TaskReview2024.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend ReadOnly Property OBTEREL_Logo_2017() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("OBTEREL_Logo_2017", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property OthSettings_Exit() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("OthSettings_Exit", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property OthSettings_Create() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("OthSettings_Create", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property OthSettings_Save() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("OthSettings_Save", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property OthSettings_Rename() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("OthSettings_Rename", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property OthSettings_Delete() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("OthSettings_Delete", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property IconFolder() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("IconFolder", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property IconSettingsConvert() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("IconSettingsConvert", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
