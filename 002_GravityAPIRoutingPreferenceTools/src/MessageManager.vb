''' <summary>
''' Holds a single shared message buffer, which the import command recreates on each run.
''' </summary>
Public Class MessageManager
    Public Shared MessageBuff As System.Text.StringBuilder
End Class
