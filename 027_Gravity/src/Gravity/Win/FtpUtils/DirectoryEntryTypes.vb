Namespace Gravity.Win.FtpUtils
''' <summary>
''' Type d'entree dans une structure
''' </summary>
Public Enum DirectoryEntryTypes
    ''' <summary>
    ''' Description attributes hold the French labels; member names stay in English.
    ''' </summary>
    <ComponentModel.Description("Fichier")>
    File

    <ComponentModel.Description("Dossier")>
    Directory
End Enum

End Namespace
