''' <summary>
''' Button name and the two captions that CmdShowHideDock swaps on its ribbon button.
''' </summary>
Public Class CommandConstants
    Public Const Name As String = "BtnShowHideDock"
    Public Const Hide As String = "Caché"
    Public Const Show As String = "Afficher"
End Class
