' Reports True only when the bound path names an existing folder and
' FileFolderExplorerUtils.ExistXmlDatas also accepts that path; converting back is not supported.
Imports System.IO

Namespace Converters
    ''' <summary>
    ''' Quand les deux paramètres sont Ok, le dossier existe et contient les fichiers de données
    ''' </summary>
    Public Class IsPathDatasValidConverter
        Implements System.Windows.Data.IValueConverter

        Public Function Convert(values As Object, targetType As System.Type, parameter As Object, culture As System.Globalization.CultureInfo) As Object Implements System.Windows.Data.IValueConverter.Convert
            Dim Path As String = CStr(values)
            ' And, unlike AndAlso, does not short-circuit, so ExistXmlDatas is called even when
            ' the folder is missing and must cope with such a path before both results are
            ' combined.
            Return Directory.Exists(Path) And Gravity.WIN.Common.FilesFoldersExplorer.FileFolderExplorerUtils.ExistXmlDatas(Path)
        End Function

        Public Function ConvertBack(value As Object, targetType As System.Type, parameter As Object, culture As System.Globalization.CultureInfo) As Object Implements System.Windows.Data.IValueConverter.ConvertBack
            Throw New NotImplementedException()
        End Function
    End Class
End Namespace
