Option Strict On
Option Explicit On

Namespace My.Resources

    '''<summary>The project's resources (My Project\Resources.resx).</summary>
    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()>
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If resourceMan Is Nothing Then
                    resourceMan = New Global.System.Resources.ResourceManager("Gravity.API.Common.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend Property Culture() As Global.System.Globalization.CultureInfo

        Friend ReadOnly Property Cls_SelectThePipe() As String
            Get
                Return ResourceManager.GetString("Cls_SelectThePipe", Culture)
            End Get
        End Property
    End Module
End Namespace
