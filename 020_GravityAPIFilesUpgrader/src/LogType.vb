' Enumeration separating informational log entries from error entries.
Imports Gravity.API.FilesUpgrader.MVVM

Public Enum LogType
    Information
    [Error]
End Enum
