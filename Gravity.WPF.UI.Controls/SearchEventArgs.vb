''' <summary>
''' Arguments of AdvancedSearchTextBox.OnSearch: the text searched and the sections it is searched in.
''' </summary>
Public Class SearchEventArgs
    Inherits RoutedEventArgs

    Public Sub New(routedEvent As RoutedEvent, source As Object, keyword As String, sections As List(Of String))
        MyBase.New(routedEvent, source)
        Me.Keyword = keyword
        Me.Sections = sections
    End Sub

    Public ReadOnly Property Keyword As String
    Public ReadOnly Property Sections As List(Of String)

End Class
