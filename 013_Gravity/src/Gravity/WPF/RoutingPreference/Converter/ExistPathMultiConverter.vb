' Checks a candidate folder from values(1) against a base path from values(0) and returns True
' when the folder is missing or the base path is empty.
Option Compare Text

Imports System.Globalization
Imports System.IO
Imports System.Windows.Data

Namespace Gravity.WPF.RoutingPreference.Converter

Public Class ExistPathMultiConverter
    Implements IMultiValueConverter

    Public Function Convert(values() As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object _
        Implements IMultiValueConverter.Convert

        Dim result As Boolean
        Dim strTargetPath As String = String.Empty
        Dim strCandidateFolder As String = String.Empty

        ' If either value is Nothing, result keeps its default of False.
        If values(0) IsNot Nothing AndAlso values(1) IsNot Nothing Then

            strTargetPath = values(0).ToString
            strCandidateFolder = values(1).ToString

            ' A candidate such as "..\Out" with base "D:\Root" has ".." replaced by the base,
            ' giving "D:\Root\Out"; every ".." in the text is replaced, not just the first.
            If strCandidateFolder.StartsWith("..\") Then
                If strCandidateFolder IsNot Nothing Then
                    result = Not Directory.Exists(strCandidateFolder.Replace("..", strTargetPath)) Or strTargetPath = String.Empty
                Else
                    result = Not Directory.Exists(strCandidateFolder) Or strTargetPath = String.Empty

                End If
            Else

                ' Other candidates are checked as given and are not joined to the base.
                result = Not Directory.Exists(strCandidateFolder) Or strTargetPath = String.Empty

            End If
        End If

        Return result

    End Function

    Public Function ConvertBack(value As Object, targetTypes() As Type, parameter As Object, culture As CultureInfo) As Object() _
        Implements IMultiValueConverter.ConvertBack

        Throw New NotImplementedException()
    End Function
End Class
End Namespace
