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
                    resourceMan = New Global.System.Resources.ResourceManager("Gravity.API.DataExtention.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend Property Culture() As Global.System.Globalization.CultureInfo

        Friend ReadOnly Property DataExtention() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("DataExtention", Culture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property DataExtention_Green() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("DataExtention_Green", Culture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property DeleteDataExtention() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("DeleteDataExtention", Culture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property RetrieveDataExtention() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("RetrieveDataExtention", Culture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property WriteDataExtention() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("WriteDataExtention", Culture), Global.System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
