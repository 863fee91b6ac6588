' Normalizes user-entered date strings to the dd.MM.yyyy form, and checks whether a Date counts as
' set, optionally requiring it to lie in the future.
Namespace Gravity.Win.FtpUtils.Extension

Public Module DateConverter

    Public Function ConvertStringDate(InputDate As String) As String
        Dim DateConverted As String = InputDate
        Dim DateFormat As DateTime
        ' The three formats are tried in order, and each match overwrites the one before. An
        ' ambiguous "03/04/2024" fits both MM/dd and dd/MM, and the dd/MM reading wins, giving
        ' "03.04.2024". "12/25/2024" only fits MM/dd and gives "25.12.2024". Input that fits no
        ' format comes back unchanged.
        If DateTime.TryParseExact(InputDate, "MM/dd/yyyy", Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, DateFormat) = True Then
            DateConverted = DateFormat.ToString("dd.MM.yyyy")
        End If
        If DateTime.TryParseExact(InputDate, "dd/MM/yyyy", Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, DateFormat) = True Then
            DateConverted = DateFormat.ToString("dd.MM.yyyy")
        End If
        If DateTime.TryParseExact(InputDate, "dd,MM,yyyy", Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, DateFormat) = True Then
            DateConverted = DateFormat.ToString("dd.MM.yyyy")
        End If

        Return DateConverted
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
