' Holds display data for one entry: file name, thumbnail, format, author.
Namespace ViewModels
  Public Class FamilyItem
    Public Property FileName As String
    Public Property Thumbnail As System.Windows.Media.ImageSource
    Public Property Format As String
    Public Property Author As String
  End Class
End Namespace
