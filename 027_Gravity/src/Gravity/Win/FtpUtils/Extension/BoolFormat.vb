Namespace Gravity.Win.FtpUtils.Extension
Module BoolFormat
    '***
    '*** Retourne la valeur du bool correspondante sous la bdd
    Public Function IntegerToBoolean(ByVal IntValue As Integer) As Boolean
        ' Only 1 maps to True; zero, negatives and any other number give False.
        Return IIf(IntValue = 1, True, False)
    End Function

    '***
    '*** Retourne la valeur de l'entier correspondant sous la bdd
    Public Function BooleanToInteger(ByVal BoolValue As Boolean) As Integer
        Return IIf(BoolValue = True, 1, 0)
    End Function

End Module
End Namespace
