Namespace Gravity.WPF.Licence.Extension
''' <summary>
''' The extension methods let callers write value.IntegerToBoolean() or flag.BooleanToInteger() on
''' any Integer or Boolean.
''' </summary>
Module BoolFormat

    <System.Runtime.CompilerServices.Extension>
    Public Function IntegerToBoolean(ByVal IntValue As Integer) As Boolean
        ' Only exactly 1 gives True; any other value, such as 0, 2 or -1, gives False.
        Return CBool(IIf(IntValue = 1, True, False))
    End Function

    <System.Runtime.CompilerServices.Extension>
    Public Function BooleanToInteger(ByVal BoolValue As Boolean) As Integer
        ' True becomes -1, the same value CInt(True) gives.
        Return CInt(IIf(BoolValue = True, -1, 0))
    End Function

End Module
End Namespace
