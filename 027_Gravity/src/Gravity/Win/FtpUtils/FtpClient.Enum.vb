Namespace Gravity.Win.FtpUtils

    ''' <summary>
    ''' Success is zero, so an unset FtpLicenceStatus reads Success.
    ''' </summary>
    Public Enum FtpLicenceStatus
        Success
        UnknowVersion
        NotUpToUpdate
        NotUpdateAviable
        NotConnection
        NotData
        NotVersion
        NoIdent
        NotIndentValid
        NotKeysCodes
        NotXmlFile
        NotXmlDataFile
        NotDateEcheance
        InvalideDateEcheance
        CloseRevit
    End Enum

    ''' <summary>
    ''' An unset FtpProcessStatus reads None.
    ''' </summary>
    Public Enum FtpProcessStatus
        None
        DwnVersion
        DwnSetup
        DwnError
        DwnCanceled
        DwnSuccess
        UpdVersion
    End Enum


    ''' <summary>
    ''' Success is zero here too; equal names across these enums are separate types.
    ''' </summary>
    Public Enum FtpClientResult
        Success
        UnknowVersion
        IsUpdated
        NotUpdateAviable
        NotConnection
        NotData
        NotVersion
        NotIdent
        NotUpdateFile
        NotXmlFile
        NotXmlDataFile
        NotSetupFile
        NotUpToUpdate
        NotFtpFolder
        IsEcheance
        SetupFileLoaded
        CloseThis
        DownloadSuccess
        DownloadCanceled
        DownloadError

    End Enum

End Namespace
