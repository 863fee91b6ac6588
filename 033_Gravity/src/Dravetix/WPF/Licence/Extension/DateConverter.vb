Namespace Gravity.WPF.Licence.Extension
Module DateConverter

    <System.Runtime.CompilerServices.Extension>
    Public Function ConvertStringDate(ByVal InputDate As String) As String
        ' Defined Date
        Dim outputString As String = InputDate

        ' Require Format
        Dim firstFormat As System.Globalization.CultureInfo = System.Globalization.CultureInfo.InvariantCulture

        ' Convert the string date
        Dim Convert As Date

        ' Try Format EN-US Date 
        If Date.TryParseExact(InputDate, "MM/dd/yyyy", firstFormat, Globalization.DateTimeStyles.None, Convert) = True Then
            outputString = Convert.ToString("dd.MM.yyyy")
        End If

        ' Try Format FR-CA Date 
        If Date.TryParseExact(InputDate, "dd/MM/yyyy", firstFormat, Globalization.DateTimeStyles.None, Convert) = True Then
            ' This check still runs after a month-first match, so an ambiguous date such as
            ' 03/04/2024 ends up day-first as 03.04.2024.
            outputString = Convert.ToString("dd.MM.yyyy")
        End If

        ' Try Format FR-CA Date 
        If Date.TryParseExact(InputDate, "dd,MM,yyyy", firstFormat, Globalization.DateTimeStyles.None, Convert) = True Then
            outputString = Convert.ToString("dd.MM.yyyy")
        End If

        ' Input that matches no pattern, including Nothing, is returned unchanged.
        Return outputString
    End Function

    ''' <summary>
    ''' Date.MinValue and Date.MaxValue count as unset. With UpToDateNow the date must also be
    ''' later than now.
    ''' </summary>
    Public Function DateValide(ByVal dDate As Date, ByVal UpToDateNow As Boolean) As Boolean
        Dim Valide As Boolean = (dDate > Date.MinValue And dDate < Date.MaxValue)
        If Valide And UpToDateNow Then Valide = (dDate > Date.Now)
        Return Valide
    End Function

End Module
End Namespace
