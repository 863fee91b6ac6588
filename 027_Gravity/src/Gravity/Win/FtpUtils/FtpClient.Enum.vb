' Declares the status codes used by the licence check, the download process and the FTP update
' client. Alias members reuse the value of a primary member, so both names compare equal and
' either one can be tested.
Namespace Gravity.Win.FtpUtils

    ''' <summary>
    ''' Some names are shared with FtpClientResult but carry different numbers here. For example,
    ''' NotUpToUpdate is 2 in this enum but 12 in FtpClientResult, so values must not be cast
    ''' between the two types.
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

    Public Enum FtpProcessStatus
        None
        DwnVersion
        DwnSetup
        DwnError
        DwnCanceled
        DwnSuccess
        ''' <summary>
        ''' UpdVersion, value 6, is the only process state without an alias.
        ''' </summary>
        UpdVersion
        ' The names 006 (Gravity.WPF.FtpUpdate) uses.
        Stop_ = None
        Success = DwnSuccess
        Failed = DwnError
        Abort = DwnCanceled
    End Enum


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
        ' The names 006 (Gravity.WPF.FtpUpdate) uses, matched by the status message it shows for each.
        Unknow = UnknowVersion
        Updated = IsUpdated
        NoUpdateVersion = NotUpdateAviable
        CheckedIfUpToUpdate = NotUpToUpdate
        ErrorFtpConnect = NotConnection
        ErrorNoData = NotData
        ValideIdent = NotIdent
        CheckedEcheance = IsEcheance
        CheckedPathExist = NotFtpFolder
        CheckedFileExist = NotUpdateFile
        ErrorVersion = NotVersion
        ErrorXmlFile = NotXmlFile
        ErrorXmlFileData = NotXmlDataFile
        ErrorSetupFile = NotSetupFile
        Stop_Rvt_Open = CloseThis
        MajFinish = DownloadSuccess
        MajCanceled = DownloadCanceled
        MajFailed = DownloadError
        ''' <summary>
        ''' The primary members run from 0 to 19, so 20 gives this status a value of its own rather
        ''' than aliasing an existing member.
        ''' </summary>
        MajStartDwnload = 20

    End Enum

End Namespace
