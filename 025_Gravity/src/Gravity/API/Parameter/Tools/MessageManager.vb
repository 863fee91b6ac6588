Namespace Gravity.API.Parameter.Tools
    ''' <summary>
    ''' Messages collected during a command, shown in one TaskDialog at its end (as in 002 and 034).
    ''' </summary>
    NotInheritable Class MessageManager
        Public Shared Property MessageBuff() As New Text.StringBuilder
    End Class
End Namespace
