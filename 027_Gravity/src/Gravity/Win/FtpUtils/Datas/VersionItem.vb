' Holds a version string together with its FTP path and file name.
Namespace Gravity.Win.FtpUtils.Datas
 Public Class VersionItem

        Public Property Version As String
        Public Property FtpPath As String
        Public Property FileName As String

    End Class
End Namespace
