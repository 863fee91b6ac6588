' Fetches a version index XML file from an FTP server into a temporary folder, loads it into a
' DsVersionIdents data set and looks up one ident's rows in it. The FTP connection, the remote
' folder and the file name are read from HKEY_LOCAL_MACHINE when an instance is built. Each
' download method, blocking or async, deletes any earlier local copy, fetches the file and passes
' it to SetDatasIdents. IsIdentFound depends on that loaded data set and stores the matching ident
' and code rows in fields exposed through properties. InitDatas runs the async download and then
' the lookup, in that order.
Option Compare Text

Imports System.IO
Imports System.Windows
Imports FluentFTP
Imports Gravity.Win.FtpUtils.DataSet
Imports Gravity.Win.FtpUtils.Extension
Imports Gravity.WIN.Common.RegistreUtils

Namespace Gravity.Win.FtpUtils
Public Class FtpUtils

#Region "MEMBERS"
    Private m_FtpBaseAddress As String
    Private m_FtpHost As String
    Private m_FtpPath As String
    Private m_FtpUser As String
    Private m_FtpPassword As String
    Private m_PathDownload As String
    Private m_TempPath As String

    Private m_XmlFileVersion As String

    ''' <summary>
    ''' Created on the first load and reused afterward; it stays Nothing until a download has loaded
    ''' a file, and until then IsIdentFound finds nothing.
    ''' </summary>
    Private m_DsVersionIdents As DsVersionIdents

    ''' <summary>
    ''' Default ident for IsIdentFound when it is called without an argument; it is set by the
    ''' second constructor or by the Ident property.
    ''' </summary>
    Private m_Ident As String
    Private m_IdentFound As Boolean
    ''' <summary>
    ''' Results of the last IsIdentFound call; both are reset to Nothing at the start of every
    ''' lookup.
    ''' </summary>
    Private m_IdentRow As DsVersionIdents.TblIdentRow
    Private m_CodesRow As DsVersionIdents.TblCodesRow

#End Region

#Region "CONSTRUCTOR"

    ''' <summary>
    ''' Both constructors read the registry, so a setting changed there reaches only instances built
    ''' afterward.
    ''' </summary>
    Public Sub New()
        GetRegValues()
    End Sub

    Public Sub New(ByVal Ident As String)
        GetRegValues()
        m_Ident = Ident
    End Sub

#End Region

#Region "PROPERTIES"

    Public Property XmlFileVersion As String
        Get
            Return m_XmlFileVersion
        End Get
        Set(value As String)
            m_XmlFileVersion = value
        End Set
    End Property

    Public Property TempPath As String
        Get
            Return m_TempPath
        End Get
        Set(value As String)
            m_TempPath = value
        End Set
    End Property

    Public Property Ident As String
        Get
            Return m_Ident
        End Get
        Set(value As String)
            m_Ident = value
        End Set
    End Property

    Public ReadOnly Property FtpBaseAddress As String
        Get
            Return m_FtpBaseAddress
        End Get
    End Property

    Public ReadOnly Property FtpHost As String
        Get
            Return m_FtpHost
        End Get
    End Property

    Public ReadOnly Property FtpPath As String
        Get
            Return m_FtpPath
        End Get
    End Property

    Public ReadOnly Property FtpUser As String
        Get
            Return m_FtpUser
        End Get
    End Property

    Public ReadOnly Property FtpPassword As String
        Get
            Return m_FtpPassword
        End Get
    End Property

    Public ReadOnly Property DsVersionIdents As DsVersionIdents
        Get
            Return m_DsVersionIdents
        End Get
    End Property

    Public ReadOnly Property PathDownload As String
        Get
            Return m_PathDownload
        End Get
    End Property

    Public Property IdentFound As Boolean
        Get
            Return m_IdentFound
        End Get
        Set(value As Boolean)
            m_IdentFound = value
        End Set
    End Property

    Public ReadOnly Property IdentRow As DsVersionIdents.TblIdentRow
        Get
            Return m_IdentRow
        End Get
    End Property

    Public ReadOnly Property CodesRow As DsVersionIdents.TblCodesRow
        Get
            Return m_CodesRow
        End Get
    End Property

#End Region

#Region "SUB"

    ''' <summary>
    ''' Shows a failure in the error box. Kept in its own method so that a runtime without WPF
    ''' (Mono) needs WPF only when a box is really shown, as in CsRegistre.
    ''' </summary>
    Private Shared Sub ShowError(ByVal Message As String, ByVal Title As String)
        System.Windows.MessageBox.Show(Message, Title, MessageBoxButton.OK, MessageBoxImage.Error)
    End Sub



    Private Sub SetRegValues()
    End Sub

    ' HKEY_LOCAL_MACHINE\SOFTWARE\Wow6432Node\Dravetix\ADMIN 
    '                                               Win\Ftp messagerie MSXML\ looks
    ' 
    ' HKEY_LOCAL_MACHINE\SOFTWARE\DRAVETIX\ADMIN 
    '                                               FTP ftpBaseaddresse


    Private Sub GetRegValues()
        ' Connection values come from the ADMIN\FTP key, and the remote folder and file name come
        ' from FTPGESTION under Win, all under HKEY_LOCAL_MACHINE.
        Const root As RegRootKey = RegRootKey.HKEY_LOCAL_MACHINE
        m_FtpBaseAddress = CsRegistre.GetRegSZ(root, String.Empty, "ADMIN\FTP", "FtpBaseAdresse", "ftp://ftpupdate@ftp.example", False)
        m_FtpHost = CsRegistre.GetRegSZ(root, String.Empty, "ADMIN\FTP", "FtpHost", "ftp.example", False)
        m_FtpUser = CsRegistre.GetRegSZ(root, String.Empty, "ADMIN\FTP", "FtpUser", "ftpupdate", False)
        m_FtpPassword = CsRegistre.GetRegSZ(root, String.Empty, "ADMIN\FTP", "FtpPass", "<FTP_PASSWORD>", False)

        m_FtpPath = CsRegistre.GetRegSZ(root, "Win", "FTPGESTION", "FtpPathManager", "/data/Manager", False)
        m_XmlFileVersion = CsRegistre.GetRegSZ(root, "Win", "FTPGESTION", "FtpXmlFileVersion", "UpdVersionIdent.xml", False)

        ' Ends with a separator so Path.Combine puts the index file inside the DRAVETIX folder.
        m_TempPath = System.IO.Path.GetTempPath() & "DRAVETIX\"
    End Sub

#End Region

#Region "FUNCTION"

    ''' <summary>
    ''' Blocking counterpart of DownloadFtpDatasAsync: connection errors, download errors and a
    ''' missing remote file propagate to the caller, while problems loading the XML are only shown
    ''' in an error box.
    ''' </summary>
    Public Function DownloadFtpDatasSync() As Boolean
        ' DOWNLOAD WITH FLUENTFTP
        Dim FtpFileTmp As String = IO.Path.Combine(TempPath, XmlFileVersion)
        ' A failed delete is only reported in a box; the download still goes ahead.
        If IO.File.Exists(FtpFileTmp) Then
            Try
                IO.File.Delete(FtpFileTmp)
            Catch ex As Exception
                ShowError($"Erreur lors de la suppression du fichier temporaire : {ex.Message}", "Téléchargement du fichier")
            End Try
        End If
        Dim TempFolder As String = IO.Path.Combine(TempPath, XmlFileVersion)
        ' Path.Combine joins with a backslash on Windows, so the replace turns "/data/Manager" and
        ' "UpdVersionIdent.xml" into the server path "/data/Manager/UpdVersionIdent.xml".
        Dim FtpPathFileVersion As String = System.IO.Path.Combine(FtpPath, XmlFileVersion).Replace("\", "/")

        Using ftp As New FtpClient(FtpHost, FtpUser, FtpPassword) ' On crée l'utilisation ftp pour la connexion
            Try
                ftp.Connect() ' C'est ici qu'on se connecte !
                ' Leaving through this exception still disposes the client through the Using
                ' block.
                If ftp.FileExists(FtpPathFileVersion) Then
                    ftp.DownloadFile(FtpFileTmp, FtpPathFileVersion) ' On copie le fichier.

                Else
                    Throw New FileNotFoundException($"Le fichier {FtpPathFileVersion} n'existe pas sur le serveur FTP.")
                End If
                ' Both paths return True, so the result only says the download finished;
                ' SetDatasIdents reports a load failure through its own box.
                If SetDatasIdents(FtpFileTmp) Then

                    ' Lire le fichier XML dans la dataTable
                    Return True
                End If
                Return True
            Catch
                Throw
            End Try
        End Using


    End Function

    Private Function SetDatasIdents(ByVal XmlFile As String) As Boolean
        Dim result As Boolean = False
        If m_DsVersionIdents Is Nothing Then m_DsVersionIdents = New DsVersionIdents()

        Try

            If File.Exists(XmlFile) Then
                ' Clearing first keeps rows from an earlier download from mixing with those of the
                ' new file.
                m_DsVersionIdents.Clear()
                ' Constraints are off while reading so rows load in file order; turning them back
                ' on checks the whole set and throws if a key or relation is broken, and the Catch
                ' below shows that as an error.
                m_DsVersionIdents.EnforceConstraints = False
                m_DsVersionIdents.ReadXml(XmlFile)
                m_DsVersionIdents.EnforceConstraints = True
                m_DsVersionIdents.AcceptChanges()
                result = True
            Else
                ShowError($"Le Fichier <{XmlFile}> n'existe pas !.", "Erreur")
            End If
        Catch ex As Exception
            ShowError($"Erreur :" & vbCrLf & vbCrLf & ex.Message, "Erreur")
        End Try
        Return result
    End Function

    ''' <summary>
    ''' Looks for the ident first as given, then cut by FormatKey to its first two space-separated
    ''' fields; for example "01 EL 25 70" is retried as "01 EL ". Returns False and leaves both rows
    ''' Nothing when the data set is not loaded, is empty or has no match.
    ''' </summary>
    Public Function IsIdentFound(Optional ByVal Ident As String = "") As Boolean

        ' Vérifie si l'identifiant envoyé existe dans la table des idents
        ' retour : True => Enregistre m_IdentRow et m_CodesRow
        m_IdentRow = Nothing
        m_CodesRow = Nothing
        m_IdentFound = False
        ' An empty argument falls back to the stored ident; with no stored ident the filter
        ' becomes Ident=''.
        If Ident = String.Empty Then Ident = m_Ident
        Dim bResult As Boolean
        Try
            If (DsVersionIdents IsNot Nothing AndAlso DsVersionIdents.TblIdent.Count > 0) Then
                Dim FilterIdent As String = $"Ident='{Ident}'"
                ' Tentative avec Ident (incluant s'il existe le N° code appli
                Dim rows As DsVersionIdents.TblIdentRow() = DsVersionIdents.TblIdent.Select(FilterIdent)
                If rows.Length > 0 Then
                    ' Trouvé pour L'ident avec N° code
                    bResult = rows.Length > 0
                    IdentFound = bResult
                    m_IdentRow = rows(0)
                    ' The codes table is searched with the same filter; FirstOrDefault leaves
                    ' CodesRow Nothing when only the ident row exists.
                    m_CodesRow = CType(DsVersionIdents.TblCodes.Select(FilterIdent), DsVersionIdents.TblCodesRow()).FirstOrDefault
                Else
                    ' Sans le N° du code appli
                    FilterIdent = $"Ident='{IdentFormat.FormatKey(Ident, " ")}'"
                    rows = DsVersionIdents.TblIdent.Select(FilterIdent)
                    If rows.Length > 0 Then
                        ' Trouvé pour L'ident sans N° code
                        bResult = rows.Length > 0
                        IdentFound = bResult
                        m_IdentRow = rows(0)
                        m_CodesRow = CType(DsVersionIdents.TblCodes.Select(FilterIdent), DsVersionIdents.TblCodesRow()).FirstOrDefault
                    End If

                End If
            End If
        Catch ex As Exception
            ShowError($"Erreur lors de l'extraction de l'identifiant de version : {ex.Message}", "Erreur")
        End Try
        Return bResult
    End Function

    ''' <summary>
    ''' Any exception from the download is swallowed and gives False; True means the file was
    ''' fetched, not that the stored ident was found, which callers read from IdentFound afterward.
    ''' </summary>
    Public Async Function InitDatas() As Task(Of Boolean)
        Dim bResult As Boolean = False

        Try
            Await DownloadFtpDatasAsync()
            IsIdentFound()
            bResult = True
        Catch ex As Exception

        End Try
        Return bResult
    End Function

    ''' <summary>
    ''' Same steps as DownloadFtpDatasSync, awaited on AsyncFtpClient; exceptions reach the caller
    ''' through the returned task.
    ''' </summary>
    Public Async Function DownloadFtpDatasAsync() As Task(Of Boolean)

        ' DOWNLOAD WITH FLUENTFTP
        Dim bResult As Boolean = False

        ' The local copy sits at TempPath plus the file name, that is the system temp folder, then
        ' DRAVETIX\UpdVersionIdent.xml with the default name.
        Dim FtpFileTmp As String = IO.Path.Combine(TempPath, XmlFileVersion)
        If IO.File.Exists(FtpFileTmp) Then
            Try
                IO.File.Delete(FtpFileTmp)
            Catch ex As Exception
                ShowError($"Erreur lors de la suppression du fichier temporaire : {ex.Message}", "Téléchargement du fichier")
            End Try
        End If
        Dim TempFolder As String = IO.Path.Combine(TempPath, XmlFileVersion)
        Dim FtpPathFileVersion As String = System.IO.Path.Combine(FtpPath, XmlFileVersion).Replace("\", "/")

        Using ftp As New AsyncFtpClient(FtpHost, FtpUser, FtpPassword) ' On crée l'utilisation ftp pour la connexion
            Try
                Await ftp.Connect() ' C'est ici qu'on se connecte !
                Dim retour As Boolean = Await ftp.FileExists(FtpPathFileVersion)
                If retour Then
                    Await ftp.DownloadFile(FtpFileTmp, FtpPathFileVersion) ' On copie le fichier.
                Else
                    Throw New FileNotFoundException($"Le fichier {FtpPathFileVersion} n'existe pas sur le serveur FTP.")
                End If

                If SetDatasIdents(FtpFileTmp) Then

                    ' Lire le fichier XML dans la dataTable
                    bResult = True
                End If
                ' bResult ends True whenever the download completed, whatever SetDatasIdents
                ' returned.
                bResult = True

            Catch
                Throw
            End Try
        End Using
        Return bResult

    End Function

#End Region

End Class
End Namespace
