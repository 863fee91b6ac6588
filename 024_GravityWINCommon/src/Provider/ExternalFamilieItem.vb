' One external family file: its name, path, thumbnail image, format and author.
Imports System.Windows.Media

Namespace Provider

    Public Class ExternalFamilieItem

        Public Property FileName As String
        Public Property Path As String
        Public Property Thumbnail As ImageSource
        Public Property Format As String
        Public Property Author As String

    End Class

End Namespace
