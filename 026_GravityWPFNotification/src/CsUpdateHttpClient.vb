' Checks at start-up whether a newer Gravity version is published for this machine and, if so,
' raises a Windows toast whose activation launches the updater. The constructor registers the
' toast activation handler, copies FTP settings from FtpUtils, then starts an asynchronous
' download of the version XML into the temp folder. The XML is loaded into the shared
' m_DsVersionIdents dataset and GetCanUpdate matches it against the machine ident, its expiry
' date, the licence type in the registry and the running version. Because the download runs in an
' Async Sub, the constructor returns before CanUpdate and DsVersionIdents are filled. Option
' Compare Text makes every = and <> on strings here case-insensitive, including the version
' comparisons.
Option Compare Text

Imports System.IO
Imports System.Net.Http
Imports System.Reflection
Imports System.Runtime.CompilerServices
Imports System.Threading
Imports System.Windows
Imports FluentFTP
Imports Microsoft.Toolkit.Uwp.Notifications
Imports Gravity.Win.FtpUtils
Imports Gravity.Win.FtpUtils.DataSet
Imports Gravity.WIN.Common
Imports Gravity.WIN.Common.Enumeration
Imports Gravity.WIN.Common.FilesFolders
Imports Gravity.WIN.Common.RegistreUtils
Imports Gravity.WPF.Licence
Imports Gravity.WPF.Licence.Manager

Public Class CsUpdateHttpClient

#Region "Constructor"

    ''' <summary>
    ''' The order matters: the activation handler is registered before any toast can be shown, and
    ''' InitFtpClient must fill the host, user, password and path fields before DownloadDatasFromFtp
    ''' reads them.
    ''' </summary>
    Public Sub New(ByVal AddinVersion As String, ShowMessages As Boolean)

        Me.m_AddinVersion = AddinVersion


        Try
            ' The activation callback does not run on the WPF UI thread, so the process start and
            ' any error box are marshalled through the application dispatcher below.
            AddHandler ToastNotificationManagerCompat.OnActivated,
                Sub(toastArgs)

                    ' Obtenir les arguments
                    Dim args = ToastArguments.Parse(toastArgs.Argument)

                    Dim userInput = toastArgs.UserInput

                    Dim Folder As String = Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly().Location)

                    ' Prefers the updater in the install folder named after the toast's
                    ' AddinVersion argument, which ShowAppToast supplies; for AddinVersion 5 that
                    ' is the Gravity 5 folder under Program Files.
                    Dim UpdateVersionPath As String = $"C:\\Program Files\\Gravity {args("AddinVersion")}\\Gravity.WPF.FtpUpdate.exe"
                    If Not File.Exists(UpdateVersionPath) Then
                        ' Falls back to the updater next to the running assembly when the
                        ' versioned install does not hold one.
                        UpdateVersionPath = Path.Combine(Folder, "Gravity.WPF.FtpUpdate.exe")
                    End If

                    Application.Current.Dispatcher.Invoke(Sub()
                                                              Try
                                                                  ' Démarrer le processus
                                                                  Process.Start(New ProcessStartInfo(UpdateVersionPath) With {
                                                                      .Arguments = "/d"
                                                                  })
                                                              Catch ex As Exception
                                                                  MessageBox.Show($"Une erreur s'est produite : {ex.Message}", "Erreur", MessageBoxButton.OK, MessageBoxImage.Error)
                                                              End Try
                                                          End Sub)
                End Sub

        Catch ex As Exception
            ' Only failures while registering the handler reach this catch; errors inside the
            ' handler are caught by its own inner Try.
            MessageBox.Show(ex.Message, "Error", MessageBoxButton.OK, MessageBoxImage.Error)
        End Try

        m_ShowMessages = ShowMessages

        ' ---------------------------
        ' Initialisation of FtpClient
        ' ---------------------------

        Dim Directory As String = Path.GetDirectoryName(Assembly.GetExecutingAssembly().Location)

        InitFtpClient()

        ' Returns to the caller at the first Await inside the download, so the result properties
        ' may still hold their initial values right after construction.
        DownloadDatasFromFtp()

    End Sub

#End Region

#Region "PROPERTIES / OBJECTS"

    Private FtpFluent As FtpClient

    ''' <summary>
    ''' Source of the FTP settings; InitFtpClient reads them once, so later changes in FtpUtils are
    ''' not seen.
    ''' </summary>
    Private FtpUtils As FtpUtils
    Private m_FtpBaseAddress As String
    Private m_FtpHost As String
    Private m_FtpPath As String
    Private m_FtpUser As String
    Private m_FtpPassword As String
    Private m_TempPath As String
    Private m_XmlFileVersion As String
    ''' <summary>
    ''' Nothing until SetDatasIdents or DownloadMemoryStreamFromFtp creates it; SetDatasIdents then
    ''' clears and reuses the same instance.
    ''' </summary>
    Private m_DsVersionIdents As DsVersionIdents
    ''' <summary>
    ''' Assigned only by GetCanUpdate and only to True, so it stays False unless a matching update
    ''' row is found.
    ''' </summary>
    Private m_CanUpdate As Boolean
    Private m_Client As HttpClient
    Private m_cts As System.Threading.CancellationTokenSource


    ''' <summary>
    ''' May be Nothing when read before the asynchronous download has finished.
    ''' </summary>
    Public ReadOnly Property DsVersionIdents As DsVersionIdents
        Get
            Return Me.m_DsVersionIdents
        End Get
    End Property

    Public ReadOnly Property CanUpdate As Boolean
        Get
            Return Me.m_CanUpdate
        End Get
    End Property

    ''' <summary>
    ''' Get or Sets HttpClient  
    ''' </summary>
    Public Property Client As HttpClient
        Get
            Return Me.m_Client
        End Get
        Set(value As HttpClient)
            Me.m_Client = value
        End Set
    End Property

    ''' <summary>
    ''' Get or Sets CancellationTokenSource
    ''' </summary>
    Public Property Cts As CancellationTokenSource
        Get
            Return Me.m_cts
        End Get
        Set(value As CancellationTokenSource)
            Me.m_cts = value
        End Set
    End Property

    '' <summary>Get or set ShowMessages
    Public Property ShowMessages As Boolean
        Get
            Return m_ShowMessages
        End Get
        Set(ByVal Value As Boolean)
            m_ShowMessages = Value
        End Set
    End Property
    Private m_ShowMessages As Boolean

    '' <summary>Get or set AddinVersion
    Public Property AddinVersion As String
        Get
            Return m_AddinVersion
        End Get
        Set(ByVal Value As String)
            m_AddinVersion = Value
        End Set
    End Property
    Private m_AddinVersion As String

#End Region

#Region "FTP"

    Private Sub InitFtpClient()

        FtpUtils = New FtpUtils

        With FtpUtils

            m_FtpBaseAddress = .FtpBaseAddress
            m_FtpHost = .FtpHost
            m_FtpUser = .FtpUser
            m_FtpPassword = .FtpPassword
            m_FtpPath = .FtpPath
            m_XmlFileVersion = .XmlFileVersion
            m_TempPath = .TempPath

        End With

    End Sub

#End Region

#Region "METHODS"

    ''' <summary>
    ''' Loads the downloaded XML into the shared dataset. Clear empties every table first, so rows
    ''' from an earlier load never mix with new ones. When the file is missing or reading fails, a
    ''' message box is shown and the dataset stays empty, which makes GetCanUpdate return False.
    ''' </summary>
    Private Sub SetDatasIdents(XmlFile As String)

        If (m_DsVersionIdents Is Nothing) Then
            m_DsVersionIdents = New DsVersionIdents
        Else
            m_DsVersionIdents.Clear()
        End If

        Try

            If (IO.File.Exists(XmlFile)) Then
                With m_DsVersionIdents
                    ' Lets ReadXml accept rows that break the dataset's keys or relations instead
                    ' of throwing on them.
                    .EnforceConstraints = False
                    .ReadXml(XmlFile)

                End With

            Else

                MessageBox.Show($"Le Fichier <{XmlFile}> n'existe pas !.", "Erreur", MessageBoxButton.OK, MessageBoxImage.Error)
            End If

        Catch ex As Exception

            MessageBox.Show($"Erreur :{vbCrLf}{vbCrLf}{ex.Message}", "Erreur", MessageBoxButton.OK, MessageBoxImage.Error)

        End Try

    End Sub

    ''' <summary>
    ''' Returns True only when the first TblIdent row for this machine has an expiry strictly in the
    ''' future, the row's Update flag is set, and some TblUpdate row for the registry licence type
    ''' has CurrentVersion equal to the running version and a different UpdateVersion. Example:
    ''' running version 2.1 with a row Current 2.1 and Update 2.2 gives True; Update 2.1 leaves
    ''' False. It returns False by default when any test fails.
    ''' </summary>
    Private Function GetCanUpdate() As Boolean

        Dim mAppVersion As String = FileFolderWinUtils.GetAppVersion(Me.m_AddinVersion)

        ' An empty ident table, for example after a missing or failed XML load, ends here with
        ' False.
        If (m_DsVersionIdents.TblIdent.Rows.Count > 0) Then

            Dim CliMgr As CsLicenceManager = New CsLicenceManager(TypeAddin.Revit, TypeLicence.Test_Registration, False, False, False)

            ' Hyphens become spaces, so ABCD-EFGH-IJKL is looked up as Ident='ABCD EFGH IJKL'.
            Dim Ident As String = CliMgr.GetIdent(False).Replace("-", " ")

            Dim Sel As String = $"Ident='{Ident}'"

            Dim drs = m_DsVersionIdents.TblIdent.Select(Sel)

            If (drs.Length > 0) Then

                ' Only the first matching ident row is used when several share the same Ident.
                Dim drIdent As DsVersionIdents.TblIdentRow = TryCast(drs(0), DsVersionIdents.TblIdentRow)

                If (drIdent IsNot Nothing) Then

                    Dim echeance As Date = CDate(drIdent("Echéance"))

                    Dim IsEcheanceValid As Boolean = DateValide(echeance, True)


                    If (IsEcheanceValid) Then

                        ' Reads the licence type from the registry, defaulting to
                        ' Test_Registration when no value is stored, and converts it to the enum
                        ' for the TblUpdate filter.
                        Dim TypeLicence As TypeLicence = CInt(CsRegistre.GetValueInRegLicence($"TypeLicence", TypeLicence.Test_Registration))

                        Dim UpdateSelectionString As String = $"TypeLicence={CInt(TypeLicence).ToString()}"

                        Dim dUpdaterows As DsVersionIdents.TblUpdateRow() = m_DsVersionIdents.TblUpdate.Select(UpdateSelectionString)

                        For Each dr As DsVersionIdents.TblUpdateRow In dUpdaterows

                            If (dr.CurrentVersion = mAppVersion AndAlso drIdent.Update AndAlso DateValide(echeance, True)) Then

                                Dim UpdateVersion As String = dr.UpdateVersion

                                If (m_ShowMessages) Then
                                    MessageBox.Show($"Update Version : {UpdateVersion} - CurVersion Version : {mAppVersion}", "GetCanUpdate", MessageBoxButton.OK, MessageBoxImage.Information)
                                End If

                                ' Any difference in version text counts as an update, not only a
                                ' higher number; under Option Compare Text a difference in letter
                                ' case alone does not.
                                If (UpdateVersion <> mAppVersion) Then
                                    m_CanUpdate = True
                                    ' The loop keeps running, so several matching rows all lead to
                                    ' the same True result.
                                    GetCanUpdate = True

                                End If

                            End If

                        Next

                    End If

                End If

            End If

        End If

    End Function

    ''' <summary>
    ''' Splits a 12-character ident into three groups of four, so ABCDEFGHIJKL becomes ABCD EFGH
    ''' IJKL by default; any other length is returned unchanged.
    ''' </summary>
    Public Function FormatIdent(sIdent As String, Optional LitteralChar As String = " ") As String

        FormatIdent = sIdent

        If (sIdent.Length = 12) Then

            Dim part1 As String = sIdent.Substring(0, 4)
            Dim part2 As String = sIdent.Substring(4, 4)
            Dim part3 As String = sIdent.Substring(8, 4)

            FormatIdent = $"{part1}{LitteralChar}{part2}{LitteralChar}{part3}"

        End If

    End Function

    ''' <summary>
    ''' Reverses FormatIdent for 14-character idents by removing spaces and hyphens, so
    ''' ABCD-EFGH-IJKL becomes ABCDEFGHIJKL; Nothing and other lengths are returned unchanged.
    ''' </summary>
    Public Function UnFormatIdent(sIdent As String) As String

        UnFormatIdent = sIdent

        Try

            If (sIdent IsNot Nothing) Then

                If (sIdent.Length = 14) Then
                    UnFormatIdent = sIdent.Replace(" ", "")
                    UnFormatIdent = UnFormatIdent.Replace("-", "")
                End If

            End If

        Catch ex As Exception

        End Try


    End Function

    ''' <summary>
    ''' Rejects the Date.MinValue and Date.MaxValue bounds, which an unset Date holds at its
    ''' minimum. With UpToDateNow it also requires the date to be after the current local time, so
    ''' yesterday's expiry gives False.
    ''' </summary>
    Private Function DateValide(dDate As Date, UpToDateNow As Boolean) As Boolean

        DateValide = (dDate > Date.MinValue And dDate < Date.MaxValue)

        If (DateValide And UpToDateNow) Then
            Dim dNow As Date = Date.Now

            DateValide = (dDate > dNow)
        End If

    End Function

#End Region

#Region "DOWNLOAD"

    ''' <summary>
    ''' Downloads the version XML from the FTP server to XmlFile. Exceptions, including the
    ''' not-found case, go on to the caller, and Using disposes the client on every path.
    ''' </summary>
    Public Async Function DownloadDatasFromFluentFtp(XmlFile As String) As Task

        Dim RemoteFileName As String = Path.Combine(m_FtpPath, m_XmlFileVersion) ' Nom du fichier sur le serveur

        ' Path.Combine joins with a backslash, so a path Datas and a file name UpdVersionIdent.xml
        ' give Datas\UpdVersionIdent.xml, rewritten to Datas/UpdVersionIdent.xml for the FTP
        ' server.
        Dim RemoteFtpFileName = RemoteFileName.Replace("\", "/")

        Using ftp As New AsyncFtpClient(m_FtpHost, m_FtpUser, m_FtpPassword)

            Try

                Await ftp.Connect()

                If (Await ftp.FileExists(RemoteFtpFileName)) Then

                    Await ftp.DownloadFile(XmlFile, RemoteFtpFileName)

                Else

                    ' A missing remote file is turned into an exception, so the caller treats it
                    ' like any other download failure.
                    Throw New FileNotFoundException($"Le fichier {RemoteFtpFileName} n'existe pas sur le serveur FTP.")


                End If

            Catch ex As Exception

                ' Throw without an argument keeps the original stack trace for the caller.
                Throw

            End Try

        End Using

    End Function

    ''' <summary>
    ''' Runs the whole check: removes any stale temp copy, downloads the XML, loads it, evaluates
    ''' GetCanUpdate and raises the toast. When deleting the old file fails, the message is shown
    ''' and the download is still tried.
    ''' </summary>
    Private Async Sub DownloadDatasFromFtp()

        ' Set to True after any download failure; then the XML is not loaded and neither a message
        ' nor a toast appears.
        Dim ShowSocketErrorMessage As Boolean = False

        Dim TempPath As String = IO.Path.GetTempPath()

        Dim XmlFile As String = Path.Combine(TempPath, "UpdVersionIdent.xml")

        If File.Exists(XmlFile) Then
            Try
                File.Delete(XmlFile)
            Catch ex As Exception
                MessageBox.Show($"Erreur lors de la suppression du fichier temporaire : {ex.Message}", "Téléchargement du fichier", MessageBoxButton.OK, MessageBoxImage.Error)
            End Try
        End If

        Try

            Await DownloadDatasFromFluentFtp(XmlFile)

        Catch ex As Net.Sockets.SocketException

            ShowSocketErrorMessage = True

        Catch ex As Exception

            ShowSocketErrorMessage = True

        End Try

        If Not ShowSocketErrorMessage Then

            ' Must run before GetCanUpdate, which reads the dataset this call creates or refills.
            SetDatasIdents(XmlFile)

            Dim CanUp As Boolean = GetCanUpdate()

            If (CanUp) Then

                If (m_ShowMessages) Then
                    MessageBox.Show("Peut mettre à jour", "GetCanUpdate", MessageBoxButton.OK, MessageBoxImage.Exclamation)
                End If

                ' The toast carries the add-in version as an argument; activating it fires the
                ' handler registered in the constructor.
                CsUpdateNotification.ShowAppToast(FileFolderWinUtils.GetAddInVersion())


            Else

                If (m_ShowMessages) Then
                    MessageBox.Show("Aucune mise à jour", "GetCanUpdate", MessageBoxButton.OK, MessageBoxImage.Exclamation)

                End If

            End If

        End If

    End Sub


    ''' <summary>
    ''' Alternative loader over HTTPS that fills a new dataset from memory instead of a temp file.
    ''' It returns True only for a success status code; a failed status, or an exception after its
    ''' message box, returns the default False.
    ''' </summary>
    Private Async Function DownloadMemoryStreamFromFtp() As Task(Of Boolean)

        Dim BaseFtpAddress As String = "https://updates.example:443/Datas/UpdVersionIdent.xml"

        Using httpClient As New HttpClient()

            Try
                ' Envoyer une requête GET pour obtenir le contenu depuis le serveur
                Dim response As HttpResponseMessage = Await httpClient.GetAsync(BaseFtpAddress, HttpCompletionOption.ResponseHeadersRead)

                If response.IsSuccessStatusCode Then
                    ' Lire le contenu de la réponse
                    Using streamFromFtp As Stream = Await response.Content.ReadAsStreamAsync()

                        ' Créer un MemoryStream pour copier les données
                        Using memStream As New MemoryStream()
                            ' CopyToAsync leaves the position at the end of the MemoryStream, so
                            ' it is reset to zero before ReadXml reads from the start.
                            Await streamFromFtp.CopyToAsync(memStream)

                            If (memStream IsNot Nothing) Then

                                ' Remettre le curseur au début du MemoryStream pour lire le contenu
                                memStream.Position = 0

                                m_DsVersionIdents = New DsVersionIdents
                                ' Replaces the dataset with a new instance rather than clearing
                                ' the old one as SetDatasIdents does.
                                m_DsVersionIdents.ReadXml(memStream)

                            End If

                            memStream.Close()

                        End Using

                    End Using

                    Return True

                End If
            Catch ex As Exception
                MessageBox.Show(ex.Message, "Error HttpClient", MessageBoxButton.OK, MessageBoxImage.Error)
            End Try

        End Using

    End Function

#End Region

End Class
