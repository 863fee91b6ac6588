' Declares small shared value types for the file cleaner: selector levels with fixed ordinal
' values, two image sizes, an icon source pair and named icons.
Namespace Gravity.WPF.FilesCleaner
Public Enum ItemSelector
    Classification = 0
    Categorie = 1
    SousCategorie = 2
End Enum

Public Enum ImageSize
    Small
    Large
End Enum

Public Structure EmbeddedIconInfo
    Public FileName As String
    Public IconIndex As Integer
End Structure

Public Enum IconName
    CDRom
    Desktop
    FolderLarge
    FolderMedium
    FolderOpenSmall
    FolderSmall
    LocalDisc
    MyComputer
    MyDocuments
    NetworkDrive
    RemovableDrive
End Enum
End Namespace
