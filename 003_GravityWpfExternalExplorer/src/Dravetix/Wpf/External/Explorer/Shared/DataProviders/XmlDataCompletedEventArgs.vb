' Carries the outcome of an XML load: either the loaded XDocument, optionally with caller state,
' or the Exception that stopped it, and HasError tells the two apart.
Imports Gravity.Wpf.External.Explorer
Imports System.Xml.Linq

Namespace Global.Dravetix.Wpf.External.Explorer.Shared.DataProviders
Public Class XmlDataCompletedEventArgs : Inherits EventArgs

    Sub New(xDocument As XDocument)
        Result = xDocument
        [Error] = Nothing
        HasError = False
        UserState = Nothing
    End Sub

    Sub New(xDocument As XDocument, userState As Object)
        Result = xDocument
        [Error] = Nothing
        HasError = False
        Me.UserState = userState
    End Sub

    ''' <summary>
    ''' Only this constructor sets HasError to True, and it leaves Result as Nothing.
    ''' </summary>
    Sub New([error] As Exception)
        Result = Nothing
        Me.Error = [error]
        HasError = True
        UserState = Nothing
    End Sub

    Public Property Result As XDocument

    Public Property [Error] As Exception

    Public Property HasError As Boolean

    Public Property UserState As Object

End Class
End Namespace
