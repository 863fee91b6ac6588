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
    ' The name 006 (Gravity.WPF.FtpUpdate) uses.
    Autocad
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
    ' The names 006 (Gravity.WPF.FtpUpdate) uses: nothing to do, already up to date, an update to take.
    [Nothing] = DoNotUpdate
    UpTodate = 3
    Updateable = ReadyForUpdate
End Enum

End Namespace
