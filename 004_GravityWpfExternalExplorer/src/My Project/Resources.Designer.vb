Namespace My.Resources

    ''' <summary>
    ''' My.Resources of this part (the part had none; GridViewModel asks for My.Resources.Smile).
    ''' Same form as the module Visual Studio writes for "My Project\Resources.resx".
    ''' </summary>
    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()>
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    resourceMan = New Global.System.Resources.ResourceManager("Gravity.Wpf.ExternalExplorer.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend ReadOnly Property Smile() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Smile"), System.Drawing.Bitmap)
            End Get
        End Property

    End Module
End Namespace
