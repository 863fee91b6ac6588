''' <summary>
''' A single parameter name, kept as a constant for lookups by name.
''' </summary>
Public Class ParameterConstants
    Public Const CanBeUsedFor As String = "CanBeUsedFor"
End Class
