Imports Microsoft.Win32
Imports Gravity.Win.FtpUtils.DataSet
Imports Gravity.Tests.Licence
Imports FtpUtilsClass = Gravity.Win.FtpUtils.FtpUtils

Namespace FtpUtils
    Public Class FtpIndexTests
        ' The host, user and password FtpUtils reads (HKLM SOFTWARE\SELRILIN\GRAVITY\ADMIN\FTP) and the index
        ' folder (Win\FTPGESTION); the code has no port setting, so the local server listens on port 21.
        Private Const FTP_KEY As String = "SOFTWARE\SELRILIN\GRAVITY\ADMIN\FTP"
        Private Const GESTION_KEY As String = "SOFTWARE\SELRILIN\GRAVITY\Win\FTPGESTION"

        ''' <summary>
        ''' FtpUtils downloads the version/licence index from a local FTP server into DsVersionIdents:
        ''' the machine's ident is not in it, another one is found in its spaced form with its codes.
        ''' </summary>
        <Fact>
        Public Sub DownloadsTheIndexAndLooksUpTheIdent()
            Dim Root As String = Path.Combine(Path.GetTempPath(), "GravityFtp" & Guid.NewGuid().ToString("N"))
            Dim Index As New DsVersionIdents
            Index.TblIdent.AddTblIdentRow(Date.Today, "1", "WXYZ 9876 STUV", 2, 2, "2025", True, Date.Today.AddYears(1), True, Date.Today, "Nom", "Entreprise", "Prénom", "", "1000", "Ville", "VD", "client@client.test", "")
            Index.TblCodes.AddTblCodesRow("1", "WXYZ 9876 STUV", "K1", "K2", "K3", "K4", "", "")
            Directory.CreateDirectory(Path.Combine(Root, "data", "Manager"))
            Index.WriteXml(Path.Combine(Root, "data", "Manager", "UpdVersionIdent.xml"))
            Dim Password As String = Guid.NewGuid().ToString("N")
            Using Key As RegistryKey = Registry.LocalMachine.CreateSubKey(FTP_KEY)
                Key.SetValue("FtpHost", "127.0.0.1")
                Key.SetValue("FtpUser", "gravity")
                Key.SetValue("FtpPass", Password)
            End Using
            Using Key As RegistryKey = Registry.LocalMachine.CreateSubKey(GESTION_KEY)
                Key.SetValue("FtpPathManager", "/data/Manager")
            End Using
            Try
                Using Server As New LocalServer($"-m pyftpdlib -i 127.0.0.1 -p 21 -u gravity -P {Password} -d {Root}", 21)
                    Dim Ftp As New FtpUtilsClass("ABCD1234EFGH")

                    Assert.True(Ftp.DownloadFtpDatasSync())
                    Assert.False(Ftp.IsIdentFound())
                    Assert.Null(Ftp.IdentRow)
                    Assert.True(Ftp.IsIdentFound("WXYZ9876STUV"))
                    Assert.Equal("client@client.test", Ftp.IdentRow.Email)
                    Assert.Equal("K1", Ftp.CodesRow.Key_1)
                End Using
            Finally
                RemoveValues(FTP_KEY, "FtpHost", "FtpUser", "FtpPass")
                RemoveValues(GESTION_KEY, "FtpPathManager")
                Directory.Delete(Root, True)
            End Try
        End Sub

        ''' <summary>Removes the values the test wrote, and the key too when nothing else is left in it.</summary>
        Private Shared Sub RemoveValues(KeyName As String, ParamArray Names() As String)
            Using Key As RegistryKey = Registry.LocalMachine.OpenSubKey(KeyName, True)
                For Each Name As String In Names
                    Key.DeleteValue(Name, False)
                Next
                If Key.ValueCount > 0 OrElse Key.SubKeyCount > 0 Then Return
            End Using
            Registry.LocalMachine.DeleteSubKey(KeyName, False)
        End Sub
    End Class
End Namespace
