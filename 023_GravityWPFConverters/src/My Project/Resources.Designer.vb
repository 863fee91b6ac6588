Option Strict On
Option Explicit On

Namespace My.Resources

    ''' <summary>
    ''' My.Resources of this part (the part had none; ByteToImageConverter asks for My.Resources.smile).
    ''' Same form as the module Visual Studio writes for "My Project\Resources.resx", which VB embeds
    ''' as Gravity.WPF.Converters.Resources.
    ''' </summary>
    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()>
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Private resourceCulture As Global.System.Globalization.CultureInfo

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    resourceMan = New Global.System.Resources.ResourceManager("Gravity.WPF.Converters.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set(value As Global.System.Globalization.CultureInfo)
                resourceCulture = value
            End Set
        End Property

        Friend ReadOnly Property smile() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("smile", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

    End Module
End Namespace
