Namespace MVVM

    ''' <summary>
    ''' The result of upgrading one file (UpgradeService). None: the file was not processed.
    ''' </summary>
    Public Enum UpgradeStatus
        None
        Success
        FileError
        AppError
        CorruptModel
    End Enum

End Namespace
