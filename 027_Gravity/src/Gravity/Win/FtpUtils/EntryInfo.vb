Imports EASendMail
Imports FluentFTP
Imports Gravity.Win.FtpUtils

Namespace Gravity.Win.FtpUtils
''' <summary>
''' Objet descriptif d'une entrée de dossier 
''' </summary>
Public Structure EntryInfo

    ''' <summary>
    ''' Left unset, Type reads File, the enum's zero value.
    ''' </summary>
    Public Type As DirectoryEntryTypes
    Public Path As String
    Public Filename As String
    ''' <summary>
    ''' Integer caps the size at 2,147,483,647 bytes.
    ''' </summary>
    Public FileSize As Integer
    Public FileDateTime As Date
    Public FilePermissions As String

End Structure

End Namespace
