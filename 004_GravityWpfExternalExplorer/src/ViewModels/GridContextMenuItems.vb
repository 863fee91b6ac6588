' Defines a context-menu list that starts with four entries, Copy, Paste, Cut and Duplicate, each
' holding only its display name.
Imports System.Collections.ObjectModel

Namespace ViewModels
  ''' <summary>
  ''' Because it is observable, later additions or removals update bound menus.
  ''' </summary>
  Public Class GridContextMenuItems
        Inherits ObservableCollection(Of GridMenuItem)
    Public Sub New()
      Me.Add(New GridMenuItem("Copy"))
      Me.Add(New GridMenuItem("Paste"))
      Me.Add(New GridMenuItem("Cut"))
      Me.Add(New GridMenuItem("Duplicate"))
    End Sub
  End Class

  Public Class GridMenuItem
    Public Property CtxName As String
    Public Sub New(myName As String)
      CtxName = myName
    End Sub
  End Class
End Namespace
