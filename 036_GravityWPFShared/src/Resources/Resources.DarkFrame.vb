Namespace Resources
    Partial Public Class Resources
        ''' <summary>
        ''' Frame brush of the dark dialogs: 019's DialogCategorie sets it with x:Static (the name was
        ''' declared nowhere; added with 019).
        ''' </summary>
        Public Shared ReadOnly Property DarkFrame As System.Windows.Media.Brush = System.Windows.Media.Brushes.DimGray
    End Class
End Namespace
