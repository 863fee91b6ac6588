''' <summary>
''' Plain search box: a TextBox whose Text is the text searched.
''' </summary>
Public Class StandardSearchTextBox
    Inherits TextBox
End Class
