''' <summary>
''' Holds one shared, settable StringBuilder created once per application domain, so every caller
''' appends to and reads the same text buffer.
''' </summary>
NotInheritable Class MessageManager

	Public Shared Property MessageBuff() As New Text.StringBuilder

End Class
