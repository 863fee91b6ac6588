Namespace Gravity.Win.FtpUtils.Extension

Friend Module DateConverter

    Public Function ConvertStringDate(InputDate As String) As String
        Dim DateConverted As String = InputDate
        Dim DateFormat As DateTime
        ' Checks run in order and a later match overwrites. 03/04/2024 fits both slash formats, so
        ' dd/MM wins and gives 03.04.2024.
        If DateTime.TryParseExact(InputDate, "MM/dd/yyyy", Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, DateFormat) = True Then
            DateConverted = DateFormat.ToString("dd.MM.yyyy")
        End If
        If DateTime.TryParseExact(InputDate, "dd/MM/yyyy", Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, DateFormat) = True Then
            DateConverted = DateFormat.ToString("dd.MM.yyyy")
        End If
        If DateTime.TryParseExact(InputDate, "dd,MM,yyyy", Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, DateFormat) = True Then
            DateConverted = DateFormat.ToString("dd.MM.yyyy")
        End If

        ' Input matching no format comes back unchanged.
        Return DateConverted
    End Function


End Module

End Namespace
