Option Strict On
Option Explicit On

Namespace My.Resources

    ''' <summary>
    ''' Strongly typed access to the part's resources (My\Resources.resx): the pictures of
    ''' CFUpgrader's buttons and of its upgrade results.
    ''' </summary>
    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()>
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    resourceMan = New Global.System.Resources.ResourceManager("Gravity.API.FileUpgrader.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend ReadOnly Property CheckNo() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("CheckNo")
                Return CType(obj, System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property CheckYes() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("CheckYes")
                Return CType(obj, System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property Find() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Find")
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property SelAll16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("SelAll16")
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property SelInverse16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("SelInverse16")
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property SelNothing16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("SelNothing16")
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

    End Module

End Namespace
