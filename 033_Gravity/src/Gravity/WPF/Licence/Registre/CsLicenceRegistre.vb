' Reads and writes licence settings through the shared registry helpers, each getter passing a
' default that is returned when the value is absent. Text values such as the licence name and
' rental expiry are read as strings, numeric ones as integers or enum values, and booleans go
' through integer conversion extensions. The expiry date round-trips: SetEcheanceLicence stores it
' as a string, and GetEcheanceLicence parses that string back with a fixed day.month.year pattern.
Option Compare Text

Imports System.Threading
Imports System.Windows.Forms
Imports Gravity.WIN.Common.RegistreUtils.CsRegistre
Imports Gravity.WIN.Common
Imports Gravity.WIN.Common.Enumeration
Imports Gravity.WPF.Licence.Extension
Imports System.Globalization

Namespace Gravity.WPF.Licence.Registre
Public Class CsLicenceRegistre

    Public Shared Function Isx64() As Boolean
        Return Environment.Is64BitOperatingSystem
    End Function

    Public Shared Function GetLicenceName() As String
        Return GetValueStrInRegLicence("LicName", "GRAVITY")
    End Function

    Public Shared Function GetLicenceFormatWithSpace() As Boolean
        ' The stored integer defaults to 1 when missing, and IntegerToBoolean turns it into the
        ' returned flag.
        Return CInt(GetValueInRegLicence("FormatWithSpace", 1)).IntegerToBoolean
    End Function

    Public Shared Function GetLicenceRentExpire() As String
        Return GetValueStrInRegLicence("RentLicenceExpire", "31.12.2020")
    End Function

    Public Shared Function GetTypeLicence() As TypeLicence
        Return GetValueInRegLicence("TypeLicence", TypeLicence.None)
    End Function

    Public Shared Function GetTypeCodeLicence() As TypeCodeLicence
        Return GetValueInRegLicence("TypeCodeLicence", TypeCodeLicence.None)
    End Function

    ''' <summary>
    ''' On a parse failure it shows an error box and returns the current time, which dateLicence
    ''' holds from before the Try.
    ''' </summary>
    Public Shared Function GetEcheanceLicence() As Date

        Dim cultureInfo As CultureInfo = Thread.CurrentThread.CurrentCulture
        Dim ciU As System.Globalization.CultureInfo
        ciU = Thread.CurrentThread.CurrentUICulture
        Dim dateLicence As DateTime = DateTime.Now
        Dim dateString As String = GetLicenceRentExpire()

        Try
            ' An empty stored value yields a fixed fallback date instead of a parse attempt.
            If dateString = String.Empty Then
                dateLicence = New DateTime(2025, 1, 1)
            Else
                ' ParseExact needs the converted string to match dd.MM.yyyy exactly, so any other
                ' layout throws and lands in the Catch blocks below.
                dateLicence = Convert.ToDateTime(DateTime.ParseExact(dateString.ConvertStringDate, "dd.MM.yyyy", cultureInfo))
                dateLicence.GetDateTimeFormats()
            End If
        Catch ex As SystemException
            MessageBox.Show("Date invalide", "GetEcheanceLicence" & vbCrLf & vbCrLf & String.Format("'{0}' convertit en {1} {2} time.", dateString, dateLicence, dateLicence.Kind.ToString), MessageBoxButtons.OK, MessageBoxIcon.Error)
        Catch ex As Exception
            MessageBox.Show("Date invalide", "GetEcheanceLicence" & vbCrLf & vbCrLf & String.Format("'{0}' convertit en {1} {2} time.", dateString, dateLicence, dateLicence.Kind.ToString), MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        Return dateLicence
    End Function

    Public Shared Function GetLicenceKey(nKey As String) As String

        Dim keyString As String = GetValueStrInRegLicence(nKey, String.Empty)


        Return keyString.ToString
    End Function

    Public Shared Function SetEcheanceLicence(eDate As Date) As Boolean
        ' The date is saved as a string value, so what ConvertStringDate produces here must match
        ' the pattern GetEcheanceLicence parses.
        Return SetValueInRegLicence("RentLicenceExpire", eDate.ToShortDateString.ConvertStringDate, Microsoft.Win32.RegistryValueKind.String)
    End Function

    Public Shared Function SetShowMessageEcheance(ShowMessageEcheance As Boolean) As Boolean
        ' The flag is stored as a DWord through BooleanToInteger.
        Return SetValueInRegLicence("ShowMessageEcheance", ShowMessageEcheance.BooleanToInteger, Microsoft.Win32.RegistryValueKind.DWord)
    End Function

End Class
End Namespace
