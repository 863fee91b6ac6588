''' <summary>
''' Two enums: drive kinds (Unknown 0, then Removable 2 through CDRom 5) and named icon choices.
''' </summary>
Public Enum DriveType
    Unknown
    Removable = 2
    Fixed
    Remote
    CDRom
End Enum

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
    Refresh32
End Enum
