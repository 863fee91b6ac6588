Namespace Gravity.Win.FtpUtils
Public Enum TransfertMode
    <ComponentModel.Description("Download")> Download
    <ComponentModel.Description("Upload")> Upload

End Enum


Public Enum sTypeSetup
    None
    Full
    Update
    Patch
End Enum

''' <summary>
''' Determine le process à effectuer
''' </summary>
Public Enum UpdateProcess
    ''' <summary>
    ''' DoNotUpdate is zero, so an unset UpdateProcess means no update.
    ''' </summary>
    DoNotUpdate
    ReadyForUpdate
    DirectUpdate
End Enum

End Namespace
