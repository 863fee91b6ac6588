Imports System.Globalization
Imports System.IO
Imports System.Windows.Controls

Namespace UserPreferences
    ''' <summary>
    ''' Binding rule of the preference folders: the text must name an existing folder.
    ''' </summary>
    Public Class DirectoryExistsRule
        Inherits ValidationRule

        Public Overrides Function Validate(value As Object, cultureInfo As CultureInfo) As ValidationResult
            If Directory.Exists(TryCast(value, String)) Then Return ValidationResult.ValidResult
            Return New ValidationResult(False, "Le dossier n'existe pas !.")
        End Function
    End Class
End Namespace
