' Checks that a folder entered by the user exists and holds the XML data, by combining
' Directory.Exists and FileFolderExplorerUtils.ExistXmlDatas into one Boolean.
Imports System.Globalization
Imports System.IO
Imports System.Windows.Data
Imports Gravity.WIN.Common.FilesFoldersExplorer

Namespace Converters
''' <summary>
''' Converter pour savoir si les datas existent dans le path renseigné par l'utilisateur
''' </summary>
Public Class IsPathDatasValidConverter
    Implements IValueConverter

    Public Function Convert(values As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.Convert
        Dim FilePath As String = CType(values, String)
        ' And does not short-circuit, so ExistXmlDatas runs even when the directory is absent; a
        ' null path makes Directory.Exists return False.
        Return Directory.Exists(FilePath) And FileFolderExplorerUtils.ExistXmlDatas(FilePath)
    End Function

    Public Function ConvertBack(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.ConvertBack
        Throw New NotImplementedException()
    End Function
End Class

End Namespace
