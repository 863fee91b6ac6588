''' <summary>
''' Empty partial class; its panels and buttons come from the designer file.
''' </summary>
Public Class CFDialogue

End Class
