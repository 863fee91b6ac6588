' One category entry: names, text to display, source folder settings and an image loaded as a WPF
' BitmapImage.
Imports System.Windows.Media.Imaging

Namespace Provider

    Public Class CategorieItem

        Public Property Categorie As String
        Public Property Description As String
        Public Property DisplayMember As String

        Public Property RootFolder As String
        Public Property SubFolder As String
        Public Property IncludeSubFolder As Boolean

        Public Property ImageName As String
        Public Property Image As BitmapImage

    End Class

End Namespace
