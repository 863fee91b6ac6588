Option Compare Text

Imports System.IO
Imports Microsoft.Win32
Imports System.Linq
Imports System.ComponentModel
Imports System.Text
Imports System.Threading
Imports System.Windows
Imports Gravity.Win.FtpUtils
Imports Gravity.Win.FtpUtils.Extension
Imports Gravity.WIN.Common
Imports Gravity.WIN.Common.ErrorUtils
Imports Gravity.WIN.Common.Converters
Imports Gravity.WIN
Imports Gravity.WIN.Common.RegistreUtils
Imports Gravity.WIN.Common.FilesFolders
Imports FluentFTP
Imports System.Net
Imports System.Net.Sockets
Imports System.Collections.ObjectModel
Imports Gravity.Win.FtpUtils.Datas
Imports System.Windows.Controls
Imports System.Threading.Tasks
Imports Res = Gravity.WPF.FtpUpdate.Resources

Partial Public Class MainWindow
    Inherits System.Windows.Window
    Implements INotifyPropertyChanged

#Region "Enumerations..."

    ''' <summary>
    ''' Each member is a named preset that SetStatusButtons turns into visibility and enabled states
    ''' for the Find, Download, Stop, Close and full-version buttons. Every preset also resets the
    ''' progress value to 0.
    ''' </summary>
    Private Enum StatusButtons
        Start

        ''' <summary>
        ''' Shows Find again, hides Stop and the full-version button, and re-enables Close. It
        ''' leaves Close's visibility and Find's enabled state as they were.
        ''' </summary>
        Finisch

        ReadyForDownload

        StartDownload

        StopDownload

        StartInstall

    End Enum

#End Region ' Enumerations...

#Region "Constantes..."

    Private Const REG_SECTION_APPLICATION As String = "APPLICATION"
    Private Const REG_SECTION_DOWNLOAD As String = "DOWNLOAD"

#End Region ' Constantes...

#Region "Events..."

    ''' <summary>
    ''' Event PropertyChanged
    ''' </summary>
    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' Notify Property changed 
    ''' </summary>
    ''' <param name="PropertyName">String Property name</param>
    ''' <remarks></remarks>
    Private Sub NotifyPropertyChanged(ByVal PropertyName As String)
        ' XAML bindings resolve against this window because the constructor sets DataContext = Me.
        ' The string passed here must match the property name exactly, or the bound control is not
        ' refreshed.
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(PropertyName))
    End Sub

#End Region ' Events...

#Region "Membres privés..."

    Private FtpFluent As FtpClient

    ''' <summary>
    ''' The settings object is created by InitFtpClient, which copies its host, credentials, paths
    ''' and temp folder into the fields below. Every later FTP call reads those fields, not this
    ''' object.
    ''' </summary>
    Private FtpUtils As FtpUtils
    Private m_FtpBaseAddress As String
    ''' <summary>
    ''' Host, user and password are passed to every AsyncFtpClient created in
    ''' DownloadFileAsyncWithProgress and BtnDownload20XX_Click. Each connection is opened fresh
    ''' from these values.
    ''' </summary>
    Private m_FtpHost As String
    ''' <summary>
    ''' The remote base folder. It starts with the value from FtpUtils and is overwritten by
    ''' ExistMaj and DownloadMaj according to the licence type. DownloadFtpDatas uses whatever value
    ''' it holds at that moment.
    ''' </summary>
    Private m_FtpPath As String
    Private m_FtpUser As String
    Private m_FtpPassword As String

    ''' <summary>
    ''' File name and remote sub-folder of the update chosen by GetInitVersion. DownloadMaj builds
    ''' the remote path from them, and the installer is later started from m_TempPath followed by
    ''' this name.
    ''' </summary>
    Private m_FileDownload As String
    Private m_PathDownload As String
    ''' <summary>
    ''' Local folder for both the version XML and the downloaded setup. FindVersion creates it if it
    ''' is missing and deletes the files directly inside it before each first data load.
    ''' </summary>
    Private m_TempPath As String
    ''' <summary>
    ''' Name of the version data file. It is used both as the remote file name under m_FtpPath and
    ''' as the local file name under m_TempPath.
    ''' </summary>
    Private m_XmlFileVersion As String
    Private m_DownLoadFile As String
    Private m_Stop As Boolean
    Private m_Cancel As Boolean
    ''' <summary>
    ''' Holds the installed version, or the sentinel "Unknow" when none could be read. Because of
    ''' Option Compare Text, every "=" or Select Case test on it in this file ignores case.
    ''' </summary>
    Private m_CurVersion As String
    Private m_AddinVersion As String
    Private m_Ident As String
    Private m_TypeSetup As sTypeSetup = sTypeSetup.Autocad
    Private m_TypeLicence As New Enumeration.TypeLicence
    Private m_TypeCodeLicence As Enumeration.TypeCodeLicence
    Private m_DateEcheance As Date
    Private m_Echeance As Date
    Private m_FormatWithSpace As Boolean
    ''' <summary>
    ''' The version to offer, chosen by GetInitVersion. BtnFind_Click compares it with m_CurVersion:
    ''' equal means up to date, empty means nothing found, and anything else means an update is
    ''' available.
    ''' </summary>
    Private m_DwnVersion As String
    Private m_UpTodate As Boolean
    ''' <summary>
    ''' Typed DataSet with the TblIdent and TblUpdate tables, filled by SetDatasIdents from the
    ''' downloaded XML. Once m_DatasLoaded is set it is reused by later searches without downloading
    ''' again.
    ''' </summary>
    Private m_DsVersionIdents As New DataSet.DsVersionIdents
    ''' <summary>
    ''' The TblIdent row that matched the workstation identifier in GetValidIdent. GetEcheance and
    ''' GetUpToUpdate read it, and both fail with their own result code while it is Nothing.
    ''' </summary>
    Private m_IdentRow As DataSet.DsVersionIdents.TblIdentRow
    Private m_Title As String
    Private m_Status As String
    Private m_PbMin As Integer
    Private m_PbMax As Integer
    Private m_PbValue As Integer
    ''' <summary>
    ''' Accumulates the multi-line status text. Steps append a line and then push ToString into
    ''' Status. FindVersion, DownloadMaj and Download20XX clear it to start a new log.
    ''' </summary>
    Private m_sb As New StringBuilder
    ''' <summary>
    ''' Cancellation source of the download in progress. BtnStop_Click cancels it, and
    ''' DownloadFileAsyncWithProgress replaces it at start and resets it to Nothing when it
    ''' finishes, but only if no newer download has replaced it.
    ''' </summary>
    Private m_cts As CancellationTokenSource
    ''' <summary>
    ''' Set by FindVersion once both tables hold rows. After that, later searches skip the
    ''' running-process check, the temp cleanup and the XML download, and work on the cached
    ''' DataSet.
    ''' </summary>
    Private m_DatasLoaded As Boolean
    ''' <summary>
    ''' Filled by BtnDownload20XX_Click with one entry per remote version folder that contains a
    ''' file. The dialog receives a sorted copy of it, not this collection itself.
    ''' </summary>
    Private m_DataVersion As ObservableCollection(Of VersionItem)

#End Region ' Membres privés...

#Region "Méthodes..."

    ''' <summary>
    ''' Sets itself as DataContext, reads the licence data, derives the current version and window
    ''' title, and loads the FTP settings. Any exception is shown in a message box, and the window
    ''' is still created with whatever fields were set before the failure.
    ''' </summary>
    Public Sub New()

        ' Cet appel est requis par le concepteur.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        DataContext = Me

        Try
            ' MainTitle is the bound property. The Window's own Title is set separately below,
            ' from the licence type.
            MainTitle = "Mise à jour de Gravity"
            PbMin = 0
            PbMax = 100
            PbValue = 0
            Me.Status = "..."

            ' Must run before GetAppVersion below, which takes this value as its argument.
            ' FindVersion also uses its characters after the second one to compare against running
            ' process versions.
            m_AddinVersion = FileFolderWinUtils.GetAddInVersion()

            m_TypeCodeLicence = Licence.Registre.CsLicenceRegistre.GetTypeCodeLicence
            m_TypeLicence = Licence.Registre.CsLicenceRegistre.GetTypeLicence
            m_DateEcheance = Licence.Registre.CsLicenceRegistre.GetEcheanceLicence
            GetRegValues()
            m_FormatWithSpace = Licence.Registre.CsLicenceRegistre.GetLicenceFormatWithSpace

            m_CurVersion = FileFolderWinUtils.GetAppVersion(m_AddinVersion)

            ' An empty version becomes the sentinel "Unknow". Window_Loaded then disables
            ' Download, and FindVersion returns Unknow straight away.
            If m_CurVersion = "" Then
                m_CurVersion = "Unknow"
            End If

            ' Only the Debug, Classic and Pct licence types set a title; any other type keeps the
            ' XAML title. IIf evaluates both branches and returns Object, hence the ToString.
            Select Case m_TypeLicence
                Case Enumeration.TypeLicence.Debug, Enumeration.TypeLicence.Classic
                    Title = Res.Resources.FtpDwn_Title_Main & _
                              IIf(m_CurVersion = "Unknow", Res.Resources.FtpDwn_Title_VersionUnknow, m_CurVersion).ToString

                Case Enumeration.TypeLicence.Pct
                    Title = Res.Resources.FtpDwn_Title_MainPct & _
                              IIf(m_CurVersion = "Unknow", Res.Resources.FtpDwn_Title_VersionUnknow, m_CurVersion).ToString
            End Select

            ' Initialisation du client FTP
            InitFtpClient()

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Erreur FtpUpdate Loaded", MessageBoxButton.OK, MessageBoxImage.Error)
        End Try

    End Sub

    ''' <summary>
    ''' Actions à l'affichage
    ''' </summary>
    ''' <param name="sender">Object</param>
    ''' <param name="e">RoutedEventArgs</param>
    ''' <remarks></remarks>
    Private Sub Window_Loaded(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs)
        ' Sb is not cleared here, so this text stays at the top of the status log until
        ' FindVersion clears it on the first search.
        Sb.Append(Res.Resources.FtpDwn_Status_Msg_FindIdent)
        Me.Status = Sb.ToString()

        Dim lm As New Licence.Manager.CsLicenceManager( _
            WIN.Common.Enumeration.TypeAddin.Autocad, _
             Enumeration.TypeLicence.Classic, False, False, False)

        ' Going through the Ident property refreshes the binding. GetValidIdent later looks this
        ' formatted key up in TblIdent, first as is and then with spaces and dashes removed.
        Ident = IdentFormat.FormatKey(lm.Ident, " ")

        ' With no known version there is nothing to compare against the server data, so Download
        ' is disabled and the status only invites the user to close.
        If m_CurVersion = "Unknow" Then
            BtnDownload.IsEnabled = False
            Me.Status = Res.Resources.FtpDwn_Status_Msg_Ident & m_Ident & vbCrLf & Res.Resources.FtpDwn_Status_Msg_ClickClose
        Else
            BtnDownload.IsEnabled = True
            Me.Status = Res.Resources.FtpDwn_Status_Msg_Ident & m_Ident & vbCrLf & Res.Resources.FtpDwn_Status_Msg_ClickFind
        End If

        ' Only the first lookup decides whether the full-version button is shown: it is Visible
        ' when at least one matching installed program is returned, and Collapsed otherwise.
        Dim lstRevit2025 = CsRegistreAppInstalled.GetProgramInstalled("Autodesk Revit 2025", False)
        Dim lstGravity2025 = CsRegistreAppInstalled.GetProgramInstalled("Gravity 2025", False)
        If lstRevit2025.Count > 0 Then
            BtnDownload20XX.Visibility = Windows.Visibility.Visible
        Else
            BtnDownload20XX.Visibility = Windows.Visibility.Collapsed
        End If

    End Sub

    ''' <summary>
    ''' Initialisation de la connection FTP
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub InitFtpClient()

        ' Must run before any download, because the host, credentials, remote path, XML name and
        ' temp folder copied here are read by FindVersion, DownloadFtpDatas and
        ' DownloadFileAsyncWithProgress.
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

    ''' <summary>
    ''' Sauvegarde dans la base de registre
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SetRegValues()
    End Sub

    ''' <summary>
    ''' Obtient les valeurs depuis la base de registre
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub GetRegValues()
    End Sub

#End Region ' Méthodes

#Region "Propriétés..."

    ''' <summary>
    ''' Mise à jour du Titre de la fenêtre
    ''' </summary>
    Public Property MainTitle As String
        Get
            Return m_Title
        End Get
        Set(value As String)
            m_Title = value
            ' MainTitle, Ident and Status notify on every assignment, even when the value is
            ' unchanged. The progress properties below notify only when the value actually
            ' changes.
            NotifyPropertyChanged("MainTitle")
        End Set
    End Property

    ''' <summary>
    '''  Mise à jour de l'identifiant
    ''' </summary>
    Public Property Ident As String
        Get
            Return m_Ident
        End Get
        Set(value As String)
            m_Ident = value
            NotifyPropertyChanged("Ident")
        End Set
    End Property


    ''' <summary>
    '''  Mise à jour du statut
    ''' </summary>
    Public Property Status As String
        Get
            Return m_Status
        End Get
        Set(value As String)
            m_Status = value
            NotifyPropertyChanged("Status")
        End Set
    End Property

    ''' <summary>
    ''' Mise à jour valeur minimale de la ProgressBar
    ''' </summary>
    Public Property PbMin As Integer
        Get
            Return m_PbMin
        End Get
        Set(value As Integer)
            ' Object.Equals boxes both integers and compares their values, so assigning the same
            ' number raises no PropertyChanged event.
            If Not Object.Equals(m_PbMin, value) Then
                m_PbMin = value
                NotifyPropertyChanged("PbMin")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Mise à jour valeur maximale de la ProgressBar
    ''' </summary>
    Public Property PbMax As Integer
        Get
            Return m_PbMax
        End Get
        Set(value As Integer)
            If Not Object.Equals(m_PbMax, value) Then
                m_PbMax = value
                NotifyPropertyChanged("PbMax")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Progression de la ProgressBar
    ''' </summary>
    Public Property PbValue As Integer
        Get
            Return m_PbValue
        End Get
        Set(value As Integer)
            If Not Object.Equals(m_PbValue, value) Then
                m_PbValue = value
                NotifyPropertyChanged("PbValue")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Exposes the status log builder. Its setter raises no notification, because the text reaches
    ''' the UI only when Status is assigned.
    ''' </summary>
    Public Property Sb As StringBuilder
        Get
            Return m_sb
        End Get
        Set(value As StringBuilder)
            m_sb = value
        End Set
    End Property

    ''' <summary>
    ''' Replacing the collection notifies the binding. Items added afterwards are reported by the
    ''' ObservableCollection itself.
    ''' </summary>
    Public Property DataVersion As ObservableCollection(Of VersionItem)
        Get
            Return m_DataVersion
        End Get
        Set(value As ObservableCollection(Of VersionItem))
            m_DataVersion = value
            NotifyPropertyChanged("DataVersion")
        End Set
    End Property

    ''' <summary>
    ''' Récupération de la version courante
    ''' </summary>
    Public ReadOnly Property CurVersion As String
        Get
            Return m_CurVersion
        End Get
    End Property

    ''' <summary>
    ''' Version de l'addin Gravity.
    ''' </summary>
    Public ReadOnly Property AddinVersion As String
        Get
            Return m_AddinVersion
        End Get
    End Property

    Public Property TypeSetup As sTypeSetup
        Get
            Return m_TypeSetup
        End Get
        Set(value As sTypeSetup)
            m_TypeSetup = value
        End Set
    End Property

    Public ReadOnly Property TypeLicence As Enumeration.TypeLicence
        Get
            Return m_TypeLicence
        End Get
    End Property

    Public ReadOnly Property TypeCodeLicence As Enumeration.TypeCodeLicence
        Get
            Return m_TypeCodeLicence
        End Get
    End Property

    Public ReadOnly Property DateEcheance As Date
        Get
            Return m_DateEcheance
        End Get
    End Property

    ''' <summary>
    ''' Filled by GetEcheance from the identifier row on the server. DateEcheance, by contrast, is
    ''' read from the local licence in the constructor.
    ''' </summary>
    Public ReadOnly Property Echeance As Date
        Get
            Return m_Echeance
        End Get
    End Property

    Public ReadOnly Property FormatWithSpace As Boolean
        Get
            Return m_FormatWithSpace
        End Get
    End Property

#End Region ' Propriétés...

#Region "Handles des boutons de gestion de la ProgressBar..."

    ''' <summary>
    ''' Activation/Désactivation des différents boutons
    ''' </summary>
    ''' <param name="Status">Etat des boutons</param>
    ''' <remarks></remarks>
    Private Sub SetStatusButtons(Status As StatusButtons)
        ' Hidden keeps the button's layout space while Collapsed removes it, so the choice between
        ' them decides whether neighbouring buttons shift.
        Select Case Status
            ' Start always makes the full-version button Visible, whatever the installed-program
            ' lookup in Window_Loaded decided.
            Case StatusButtons.Start
                PbValue = 0
                BtnFind.Visibility = Windows.Visibility.Visible
                BtnFind.IsEnabled = True
                BtnClose.Visibility = Windows.Visibility.Visible
                BtnClose.IsEnabled = True
                BtnDownload.Visibility = Windows.Visibility.Collapsed
                BtnStop.Visibility = Windows.Visibility.Hidden
                BtnDownload20XX.Visibility = Windows.Visibility.Visible

            Case StatusButtons.Finisch
                PbValue = 0
                BtnFind.Visibility = Windows.Visibility.Visible
                BtnDownload.Visibility = Windows.Visibility.Collapsed
                BtnStop.Visibility = Windows.Visibility.Hidden
                BtnDownload20XX.Visibility = Windows.Visibility.Hidden
                BtnClose.IsEnabled = True

            Case StatusButtons.ReadyForDownload
                PbValue = 0
                BtnFind.Visibility = Windows.Visibility.Collapsed
                BtnDownload.Visibility = Windows.Visibility.Visible
                BtnDownload.IsEnabled = True
                BtnStop.Visibility = Windows.Visibility.Hidden
                BtnDownload20XX.Visibility = Windows.Visibility.Hidden
                BtnClose.IsEnabled = True

            ' Close is disabled so the window stays open during the two-second pause before
            ' SetupFileLoaded starts the installer and closes it.
            Case StatusButtons.StartInstall
                PbValue = 0
                BtnFind.Visibility = Windows.Visibility.Hidden
                BtnDownload.Visibility = Windows.Visibility.Collapsed
                BtnStop.Visibility = Windows.Visibility.Hidden
                BtnDownload20XX.Visibility = Windows.Visibility.Hidden
                BtnClose.IsEnabled = False

            ' Download stays visible but disabled, and Stop appears. With Close disabled, Stop is
            ' the only way to interrupt a download from the UI.
            Case StatusButtons.StartDownload
                PbValue = 0
                BtnFind.Visibility = Windows.Visibility.Collapsed
                BtnDownload.Visibility = Windows.Visibility.Visible
                BtnStop.Visibility = Windows.Visibility.Visible
                BtnDownload20XX.Visibility = Windows.Visibility.Hidden
                BtnDownload.IsEnabled = False
                BtnClose.IsEnabled = False

            Case StatusButtons.StopDownload
                PbValue = 0
                BtnFind.Visibility = Windows.Visibility.Visible
                BtnDownload.Visibility = Windows.Visibility.Collapsed
                BtnStop.Visibility = Windows.Visibility.Hidden
                BtnDownload20XX.Visibility = Windows.Visibility.Hidden
                BtnClose.IsEnabled = True

        End Select
    End Sub

    Private Sub BtnClose_Click(sender As Object, e As RoutedEventArgs)
        Me.Close()
    End Sub

    ''' <summary>
    ''' Cancels the token shared with FluentFTP. The pending DownloadFile then throws
    ''' OperationCanceledException, which DownloadMaj maps to MajCanceled and Download20XX handles
    ''' by deleting the partial file. With no download running, m_cts is Nothing and the click does
    ''' nothing.
    ''' </summary>
    Private Sub BtnStop_Click(sender As Object, e As RoutedEventArgs)
        If m_cts IsNot Nothing Then
            m_cts.Cancel()
        End If
    End Sub

#End Region ' Handles des boutons de gestion de la ProgressBar...

#Region "Excecutions..."

    ''' <summary>
    ''' Picks the remote base folder from the licence type, the same way DownloadMaj does, and
    ''' builds the remote and local paths. As written it returns Success, so BtnFind_Click goes on
    ''' to ask whether to reinstall.
    ''' </summary>
    Private Function ExistMaj() As FtpClientResult
        Dim lResult As FtpClientResult = FtpClientResult.Success

        Select Case m_TypeLicence
            Case Enumeration.TypeLicence.Debug
                m_FtpPath = ""
            Case Enumeration.TypeLicence.Classic
                m_FtpPath = "/data/download"
            Case Enumeration.TypeLicence.Pct
                m_FtpPath = "/data/download/PCT"
        End Select
        Dim lremotepath = IO.Path.Combine(m_FtpPath, m_PathDownload)
        Dim lremoteFile = IO.Path.Combine(m_FtpPath, m_PathDownload, m_FileDownload)
        Dim llocalFile = IO.Path.Combine(m_TempPath, m_FileDownload)

        Return lResult
    End Function

    ''' <summary>
    ''' Filters TblUpdate by licence type, then picks the target in three passes. Example with
    ''' current "2.1" and rows (2.0→2.1), (2.1→2.2), (Unknow→2.2): the first pass matches
    ''' CurrentVersion 2.1, so m_DwnVersion is 2.2. With current 2.2, the second pass matches
    ''' UpdateVersion 2.2, the versions are equal and BtnFind_Click reports up to date. With no
    ''' match, the "Unknow" row is used. With no row at all, m_DwnVersion is empty.
    ''' </summary>
    Private Function GetInitVersion() As FtpClientResult
        Dim lResult As FtpClientResult = FtpClientResult.ErrorVersion
        Dim lFile As String = String.Empty
        Dim lPath As String = String.Empty
        Dim lTempVersion As String = String.Empty

        Try
            ' The filter compares the column with the licence enum's integer value, e.g.
            ' "TypeLicence=2" when that value is 2. Rows for other licence types never take part.
            Dim lFilter As String = "TypeLicence=" + CInt(m_TypeLicence).ToString
            Dim lTblData As DataSet.DsVersionIdents.TblUpdateRow() = m_DsVersionIdents.TblUpdate.Select(lFilter)

            For Each row As DataSet.DsVersionIdents.TblUpdateRow In lTblData
                'If system not updated
                If row.CurrentVersion = "Unknow" Then
                    lTempVersion = row.UpdateVersion
                    lFile = row.FileName
                    ' Only this fallback path gets the row's AddinVersion prepended as an extra
                    ' folder. Matched rows use PathName as it is.
                    lPath = row.AddinVersion.ToString & "/" & row.PathName

                ElseIf row.CurrentVersion = m_CurVersion Then
                    m_DwnVersion = row.UpdateVersion
                    m_FileDownload = row.FileName
                    m_PathDownload = row.PathName
                    lResult = FtpClientResult.Success
                End If
            Next

            'On va essayer avec la version de la maj
            If lResult <> FtpClientResult.Success Then
                For Each row As DataSet.DsVersionIdents.TblUpdateRow In lTblData
                    If row.CurrentVersion = "Unknow" Then
                        lTempVersion = row.UpdateVersion
                        lFile = row.FileName
                        lPath = row.AddinVersion.ToString & "/" & row.PathName
                    ElseIf row.UpdateVersion = m_CurVersion Then
                        m_DwnVersion = row.UpdateVersion
                        m_FileDownload = row.FileName
                        m_PathDownload = row.PathName
                        lResult = FtpClientResult.Success
                    End If
                Next
            End If

            ' The fallback also turns "nothing found" into Success. With no "Unknow" row the three
            ' values stay empty, which BtnFind_Click reports as no update available.
            If lResult <> FtpClientResult.Success Then
                'Version trouvée aucune mise à jour n'est à prévoir
                m_DwnVersion = lTempVersion
                m_FileDownload = lFile
                m_PathDownload = lPath
                lResult = FtpClientResult.Success
            End If

        Catch ex As Exception
            ' An exception leaves the result as it was when it occurred: ErrorVersion if nothing
            ' had matched yet, which makes BtnFind_Click reset the buttons.
            MessageBox.Show(Res.Resources.FtpDwn_Msg_Error_Text & vbCrLf & vbCrLf & ex.Message, _
                            Res.Resources.FtpDwn_Msg_Error_Caption, MessageBoxButton.OK, MessageBoxImage.Error)
        End Try

        Return lResult
    End Function

    ''' <summary>
    ''' The default ValideIdent means "identifier not found". ResultMaj_ shows that code as a
    ''' warning and BtnFind_Click resets the buttons for it. An empty identifier or an empty
    ''' TblIdent skips the lookup entirely.
    ''' </summary>
    Private Function GetValidIdent() As FtpClientResult
        Dim lResult As FtpClientResult = FtpClientResult.ValideIdent

        If m_Ident <> String.Empty AndAlso _
            Not m_DsVersionIdents Is Nothing AndAlso m_DsVersionIdents.TblIdent.Rows.Count > 0 Then
            ' Single quotes are doubled because DataTable.Select parses an expression, so a quote
            ' in the key would otherwise end the string literal.
            Dim lTblData As DataRow() = m_DsVersionIdents.TblIdent.Select("Ident='" + m_Ident.Replace("'", "''") + "'")

            If lTblData.Length > 0 Then
                ' When several rows share the identifier, only the first one returned is kept.
                m_IdentRow = TryCast(lTblData(0), DataSet.DsVersionIdents.TblIdentRow)
                lResult = FtpClientResult.Success
            End If

            ' Example: "AB12 CD34-EF" becomes "AB12CD34EF". The field is changed directly, so
            ' later lookups use the stripped form while the bound Ident display keeps the old
            ' text.
            If lResult <> FtpClientResult.Success Then
                'Reformate l'idétification supprimant tous les " ", "-" et les espaces
                m_Ident = m_Ident.Replace(" ", "").Replace("-", "").Trim

                'redemande 
                lTblData = m_DsVersionIdents.TblIdent.Select("Ident='" + m_Ident.Replace("'", "''") + "'")

                If lTblData.Length > 0 Then
                    m_IdentRow = TryCast(lTblData(0), DataSet.DsVersionIdents.TblIdentRow)
                    lResult = FtpClientResult.Success
                End If

            End If
        End If

        Return lResult
    End Function

    ''' <summary>
    ''' Reads the "Echéance" column of the matched row into m_Echeance. The result is Success only
    ''' when DateConverter.DateValide accepts that date with True; otherwise CheckedEcheance is
    ''' returned and the search stops there.
    ''' </summary>
    Private Function GetEcheance() As FtpClientResult
        Dim lResult As FtpClientResult = FtpClientResult.CheckedEcheance

        If m_IdentRow IsNot Nothing Then
            m_Echeance = CType(m_IdentRow.Item("Echéance"), Date)
            If DateConverter.DateValide(m_Echeance, True) Then
                lResult = FtpClientResult.Success
            End If
        End If

        Return lResult
    End Function

    ''' <summary>
    ''' Needs the row's Update flag set and the same date check as GetEcheance. It reuses
    ''' m_Echeance, so it must run after GetEcheance, as FindVersion does.
    ''' </summary>
    Private Function GetUpToUpdate() As FtpClientResult
        Dim lResult As FtpClientResult = FtpClientResult.CheckedIfUpToUpdate

        If m_IdentRow IsNot Nothing Then
            If m_IdentRow.Update Then
                If DateConverter.DateValide(m_Echeance, True) Then
                    lResult = FtpClientResult.Success
                End If
            End If
        End If

        Return lResult
    End Function

    ''' <summary>
    '''  Fonction de formatage
    ''' </summary>
    ''' <param name="Bytes"></param>
    ''' <param name="Decimals"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function ConvertirBytes(ByVal Bytes As Long, Optional ByVal Decimals As Integer = 0) As String
        '- Variables
        Dim Montant As String

        '- Calculer
        Select Case Bytes
            ' Below 1 KiB the size is shown in bytes, rounded to Decimals. Negative values also
            ' land here.
            Case Is < 1024
                Montant = Math.Round(CDbl(Bytes), Decimals) & " octets"
            ' The thresholds are powers of 1024. For example, 1536 bytes gives 1536/1024 = 1.50
            ' Ko, and 5,242,880 gives 5.00 Mo. These branches always use two decimals, whatever
            ' Decimals says.
            Case Is < 1048576
                Montant = String.Format("{0:0.00}", Bytes / 1024) & " Ko"
            Case Is < 1073741824
                Montant = String.Format("{0:0.00}", Bytes / 1048576) & " Mo"
            Case Is < 1099511627776
                Montant = String.Format("{0:0.00}", Bytes / 1073741824) & " Go"
            ' Sizes from 1024^4 bytes upward are not scaled and are reported as "Inconnu".
            Case Else
                Montant = "Inconnu"
        End Select
        Return Montant
    End Function

    ''' <summary>
    ''' Charge dans le DataSet d'Ident les différentes données
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function SetDatasIdents(XmlFile As String) As Boolean
        ' Returns True only when the file exists and loads without error. The DataSet is cleared
        ' first, so after a failure it may be empty or partly filled.
        Dim lResult As Boolean = False

        Try
            If File.Exists(XmlFile) Then
                m_DsVersionIdents.Clear()
                ' Constraints are off while reading so rows can arrive in any order. Turning them
                ' back on re-checks every row and throws if any row breaks a key or relation; the
                ' catch below then returns False.
                m_DsVersionIdents.EnforceConstraints = False
                m_DsVersionIdents.ReadXml(XmlFile)
                m_DsVersionIdents.EnforceConstraints = True
                ' AcceptChanges marks the loaded rows as unchanged, so the data counts as a
                ' baseline rather than pending edits.
                m_DsVersionIdents.AcceptChanges()
                lResult = True
            Else
                MessageBox.Show("Le Fichier <" + XmlFile + "> n'existe pas !.", "Erreur", System.Windows.MessageBoxButton.OK, System.Windows.MessageBoxImage.Error)
            End If
        Catch ex As Exception
            MessageBox.Show("Erreur :" & vbCrLf & vbCrLf & ex.Message, "Erreur", System.Windows.MessageBoxButton.OK, System.Windows.MessageBoxImage.Error)
        End Try

        Return lResult
    End Function

    ''' <summary>
    ''' Suppression des objets vidés mais toujours référencé dans le temp de l'utilisateur
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub DeleteTemp()
        ' Deletes only the files directly in the temp folder; sub-folders are left alone. A file
        ' that cannot be deleted adds an error line to Status, and the loop goes on with the next
        ' one.
        If Directory.Exists(m_TempPath) Then
            Dim tempFiles() As String = Directory.GetFiles(m_TempPath)

            If tempFiles.Length > 0 Then

                Status = Res.Resources.FtpDwn_Status_Msg_DelTempFile
                For Each lFile As String In tempFiles
                    Try
                        File.Delete(lFile)
                    Catch ex As Exception
                        Status &= vbCrLf & Res.Resources.FtpDwn_Status_Msg_DelTempFileError
                    End Try
                Next
            End If
        End If
    End Sub

    ''' <summary>
    ''' Contrôle le fichier téléchargé
    ''' </summary>
    ''' <param name="LocalFile">Repertoire/NomFichier du ficher téléchargé</param>
    ''' <param name="RemoteFilePath">Chemin complet du "xml"</param>
    ''' <returns>Boolean : True/False</returns>
    Public Function DownloadFtpFile(LocalFile As String, RemoteFilePath As String) As Boolean

        Try
            Dim lFileInfo As FileInfo = New FileInfo(LocalFile)
            Dim lSize As Long = lFileInfo.Length
        Catch ex As System.Net.WebException
            MessageBox.Show(ex.Message, Res.Resources.FtpDwn_Msg_TransfertError_Text, MessageBoxButton.OK, MessageBoxImage.Error)
            Return False
        End Try

        Return True
    End Function


    ''' <summary>
    ''' Turns a search or download result code into a process status and a status message. Some
    ''' codes also show a dialog or close the window. Codes not listed return Stop_.
    ''' </summary>
    Private Function ResultMaj_(ByVal iResult As FtpClientResult) As FtpProcessStatus
        Dim ProcessStatus As FtpProcessStatus = FtpProcessStatus.Stop_
        Select Case iResult
            Case FtpClientResult.Stop_Rvt_Open
                ProcessStatus = FtpProcessStatus.Success
                Me.Close()

            Case FtpClientResult.Unknow
                ProcessStatus = FtpProcessStatus.Success
                Me.Status = Res.Resources.FtpDwn_Status_Msg_UnknowVersion

            Case FtpClientResult.Updated
                ProcessStatus = FtpProcessStatus.Success
                Me.Status = Res.Resources.FtpDwn_Status_Msg_IsUpdated

            Case FtpClientResult.NoUpdateVersion
                ProcessStatus = FtpProcessStatus.Success
                Me.Status = Res.Resources.FtpDwn_Status_Msg_NoUpdateAviable

            Case FtpClientResult.CheckedIfUpToUpdate
                ProcessStatus = FtpProcessStatus.Success
                Me.Status = Res.Resources.FtpDwn_Status_Msg_NoUpToDate & vbCrLf & _
                            Res.Resources.FtpDwn_Status_Msg_NoUpToDate1

            Case FtpClientResult.ErrorFtpConnect
                ProcessStatus = FtpProcessStatus.Failed
                Me.Status = Res.Resources.FtpDwn_Status_Msg_NotConnection

            Case FtpClientResult.ErrorNoData
                ProcessStatus = FtpProcessStatus.Failed
                Me.Status = Res.Resources.FtpDwn_Status_Msg_NotData

            ' ValideIdent is GetValidIdent's "not found" result, which is why it shows the
            ' missing-identifier warning.
            Case FtpClientResult.ValideIdent
                ProcessStatus = FtpProcessStatus.Success
                Me.Status = Res.Resources.FtpDwn_Status_Msg_NotIdent

                MessageBox.Show(Res.Resources.FtpDwn_Msg_NotIdent_Text & vbCrLf & _
                                    Res.Resources.FtpDwn_Msg_NotIdent_Text1, _
                                Res.Resources.FtpDwn_Msg_NotIdent_Caption, _
                                    MessageBoxButton.OK, MessageBoxImage.Warning)

            ' The warning includes the expiry date read by GetEcheance, formatted as
            ' day.month.year.
            Case FtpClientResult.CheckedEcheance
                ProcessStatus = FtpProcessStatus.Success
                Me.Status = Res.Resources.FtpDwn_Status_Msg_NotMajAviable

                MessageBox.Show(Res.Resources.FtpDwn_Msg_NotMajAviable_Text & m_Echeance.ToString("dd.MM.yyyy") & " !." & vbCrLf & _
                                    Res.Resources.FtpDwn_Msg_NotMajAviable_Text1, _
                                Res.Resources.FtpDwn_Msg_NotMajAviable_Caption, _
                                    MessageBoxButton.OK, MessageBoxImage.Warning)

            Case FtpClientResult.CheckedPathExist
                ProcessStatus = FtpProcessStatus.Failed
                Me.Status = String.Format(Res.Resources.FtpDwn_Status_Msg_NotFtpFolder, m_PathDownload)

            Case FtpClientResult.CheckedFileExist
                ProcessStatus = FtpProcessStatus.Failed
                Me.Status = String.Format(Res.Resources.FtpDwn_Status_Msg_NotUpdateFile, m_FileDownload)

            Case FtpClientResult.ErrorVersion
                ProcessStatus = FtpProcessStatus.Failed
                Me.Status = Res.Resources.FtpDwn_Status_Msg_NotVersionError

            Case FtpClientResult.ErrorXmlFile
                ProcessStatus = FtpProcessStatus.Failed
                Me.Status = Res.Resources.FtpDwn_Status_Msg_NotXmlFile

            Case FtpClientResult.ErrorXmlFileData
                ProcessStatus = FtpProcessStatus.Failed
                Me.Status = Res.Resources.FtpDwn_Status_Msg_NotXmlDataFile

            Case FtpClientResult.ErrorSetupFile
                ProcessStatus = FtpProcessStatus.Failed
                Me.Status = Res.Resources.FtpDwn_Status_Msg_NotSetupFile

            Case FtpClientResult.MajCanceled
                ProcessStatus = FtpProcessStatus.Abort
                Me.Status = Res.Resources.FtpDwn_Status_Msg_DownloadCanceled & vbCrLf & _
                            Res.Resources.FtpDwn_Status_Msg_ClickFind

            ' ProcessStatus is set to Success just before the inner Select, so this path always
            ' takes the Success branch: it starts the installer and closes the window.
            Case FtpClientResult.MajFinish
                ProcessStatus = FtpProcessStatus.Success
                Select Case ProcessStatus
                    Case FtpProcessStatus.Failed
                        BtnDownload.Content = Res.Resources.FtpDwn_BtnDownload_Text
                        Me.Status = Res.Resources.FtpDwn_Status_Msg_DownloadError


                    Case FtpProcessStatus.Success
                        BtnDownload.Content = Res.Resources.FtpDwn_BtnDownload_Text
                        Me.Status = Res.Resources.FtpDwn_Status_Msg_DownloadFinish & vbCrLf & _
                                    Res.Resources.FtpDwn_Msg_CloseWindowForInstall

                        Dim setupProcess As New Process()
                        ' The installer path is m_TempPath followed directly by the file name, not
                        ' joined with Path.Combine.
                        Dim startInfo As New ProcessStartInfo(m_TempPath + m_FileDownload)
                        setupProcess.StartInfo = startInfo
                        setupProcess.Start()

                        Me.Close()

                    Case FtpProcessStatus.Abort
                        BtnDownload.Content = Res.Resources.FtpDwn_BtnDownload_Text
                        Me.Status = Res.Resources.FtpDwn_Status_Msg_DownloadCanceled & vbCrLf & _
                                    Res.Resources.FtpDwn_Status_Msg_ClickFind
                End Select

            Case FtpClientResult.Success
                ProcessStatus = FtpProcessStatus.Success

        End Select
        Return ProcessStatus
    End Function

#Region "Asynchrone..."

    ''' <summary>
    ''' Runs the search, classifies the outcome by comparing m_DwnVersion with m_CurVersion, and
    ''' then sets buttons or starts a reinstall. As an Async Sub, any exception not caught in the
    ''' awaited code reaches the dispatcher.
    ''' </summary>
    Private Async Sub BtnFind_Click(sender As Object, e As RoutedEventArgs)
        Dim lstatus As UpdateProcess

        Dim Result As FtpClientResult = Await FindVersion()
        lstatus = UpdateProcess.Nothing

        Select Case Result
            Case FtpClientResult.Success
                ' String Select Case also follows Option Compare Text, so versions differing only
                ' in case count as equal and lead to UpTodate.
                Select Case m_DwnVersion
                    Case m_CurVersion
                        lstatus = UpdateProcess.UpTodate

                    Case String.Empty
                        Status = Res.Resources.FtpDwn_Status_Msg_NoUpdateAviable
                        lstatus = UpdateProcess.Nothing
                        SetStatusButtons(StatusButtons.Start)

                    Case Else
                        If m_CurVersion <> m_DwnVersion Then
                            Status = String.Format(Res.Resources.FtpDwn_Status_Msg_UpdateAviable, m_DwnVersion) & _
                                vbCrLf & Res.Resources.FtpDwn_Status_Msg_DownLoadUpdate
                            lstatus = UpdateProcess.Updateable

                        Else
                            Status = Res.Resources.FtpDwn_Status_Msg_UnknowVersion
                            lstatus = UpdateProcess.Nothing

                        End If
                End Select
        End Select

        If Result = FtpClientResult.Updated And lstatus = UpdateProcess.UpTodate Then
            MessageBox.Show(Res.Resources.FtpDwn_Msg_RevitInIsUpToDate_Txt + _
                            vbCrLf + _
                            Res.Resources.FtpDwn_Msg_RevitInIsUpToDate_Txt1, _
                            Res.Resources.FtpDwn_Msg_RevitInIsUpToDate_Caption, _
                            MessageBoxButton.YesNo, _
                            MessageBoxImage.Question, MessageBoxResult.Yes)
        End If

        ' When the installed version equals the offered one, the user may download it again. Yes
        ' runs DownloadMaj and passes the result to SetupFileLoaded, which installs only on
        ' MajFinish.
        If Result = FtpClientResult.Success And lstatus = UpdateProcess.UpTodate Then
            Dim isUpToDate = ExistMaj()
            Select Case isUpToDate
                Case FtpClientResult.Success
                    If MessageBox.Show(Res.Resources.FtpDwn_Msg_RevitInIsUpToDate_Txt + _
                            vbCrLf + _
                            Res.Resources.FtpDwn_Msg_RevitInIsUpToDate_Txt1, _
                            Res.Resources.FtpDwn_Msg_RevitInIsUpToDate_Caption, _
                            MessageBoxButton.YesNo, _
                            MessageBoxImage.Question, MessageBoxResult.Yes) = MessageBoxResult.Yes Then
                        Result = Await DownloadMaj()
                        ' SetupFileLoaded is an Async Sub and is not awaited. This handler ends
                        ' while the two-second pause before installation is still running.
                        SetupFileLoaded(Result)

                    Else
                        SetStatusButtons(StatusButtons.Start)
                        Status = Res.Resources.FtpDwn_Status_Msg_UpdateCanceled & vbCrLf & _
                                Res.Resources.FtpDwn_Status_Msg_ClickFind
                    End If

                Case FtpClientResult.CheckedPathExist
                    SetStatusButtons(StatusButtons.Start)
                    Status = String.Format(Res.Resources.FtpDwn_Status_Msg_NotFtpFolder, m_PathDownload)

                Case FtpClientResult.CheckedFileExist
                    SetStatusButtons(StatusButtons.Start)
                    Status = String.Format(Res.Resources.FtpDwn_Status_Msg_NotUpdateFile, m_FileDownload)
            End Select

        End If

        ' Updateable leaves the user with the Download button. BtnDownloadMajAsync_Click then does
        ' the actual transfer.
        If Result = FtpClientResult.Success And lstatus = UpdateProcess.Updateable Then
            SetStatusButtons(StatusButtons.ReadyForDownload)
        End If


        If Result = FtpClientResult.ValideIdent And lstatus = UpdateProcess.Nothing Then
            SetStatusButtons(StatusButtons.Start)
            Status = Res.Resources.FtpDwn_Status_Msg_ClickFind
        End If

        ' These codes end the search after FindVersion switched to the StartDownload preset, so
        ' the buttons go back to Start.
        If Result = FtpClientResult.CheckedEcheance Or Result = FtpClientResult.CheckedIfUpToUpdate Or Result = FtpClientResult.ErrorVersion Then
            SetStatusButtons(StatusButtons.Start)
        End If
    End Sub

    ''' <summary>
    ''' Puts the window in download mode, waits for DownloadMaj and returns every result to the
    ''' Start preset. MajFinish and MajStartDwnload are then handed to SetupFileLoaded, which
    ''' switches to StartInstall and launches setup on MajFinish.
    ''' </summary>
    Private Async Function BtnDownloadMajAsync_Click(sender As Object, e As RoutedEventArgs) As Task
        SetStatusButtons(StatusButtons.StartDownload)

        Dim ResultMaj As FtpClientResult = Await DownloadMaj()

        Select Case ResultMaj
            Case FtpClientResult.MajFinish, FtpClientResult.MajStartDwnload
                SetStatusButtons(StatusButtons.Start)
                SetupFileLoaded(ResultMaj)

            Case FtpClientResult.MajFailed
                SetStatusButtons(StatusButtons.Start)

            Case FtpClientResult.MajCanceled
                SetStatusButtons(StatusButtons.Start)

            Case Else
                SetStatusButtons(StatusButtons.Start)
        End Select

    End Function

    ''' <summary>
    ''' Lance l'installation une fois le fichier de mise à jour téléchargé
    ''' </summary>
    ''' <param name="sFtpClientResult"></param>
    ''' <remarks></remarks>
    Private Async Sub SetupFileLoaded(ByVal sFtpClientResult As FtpClientResult)

        ' Only MajFinish installs. Every other code restores the Start preset.
        Select Case sFtpClientResult
            Case FtpClientResult.MajFinish
                SetStatusButtons(StatusButtons.StartInstall)
                BtnDownload.Content = Res.Resources.FtpDwn_BtnDownload_Text
                Status = Res.Resources.FtpDwn_Status_Msg_DownloadFinish & vbCrLf & Res.Resources.FtpDwn_Msg_CloseWindowForInstall
                ' The two-second pause lets the user read the finished-download message before
                ' setup starts and the window closes. StartInstall keeps Close disabled meanwhile.
                Await Task.Delay(2000)

                Dim setupProcess As New Process()
                Dim startInfo As New ProcessStartInfo(m_TempPath + m_FileDownload)
                setupProcess.StartInfo = startInfo
                setupProcess.Start()

                Me.Close()

            Case Else
                SetStatusButtons(StatusButtons.Start)
        End Select

    End Sub

#Region "Handles async..."

    ''' <summary>
    ''' Contrôle si une mise à jour est disponible
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Async Function FindVersion() As Task(Of FtpClientResult)
        Dim lResult As FtpClientResult = FtpClientResult.Success

        ' Télécharge les infos concernant les mises à jour avant toute chose.
        Sb.Clear()
        Status = Sb.ToString()

        ' The returned version is not stored. The check below tests the m_CurVersion computed in
        ' the constructor.
        FileFolderWinUtils.GetAppVersion(m_AddinVersion)

        If m_CurVersion = String.Empty Or m_CurVersion = "Unknow" Then
            lResult = FtpClientResult.Unknow
        End If

        ' First : check if Revit is open
        ' Contrôle si Revit est toujours en cours
        If lResult = FtpClientResult.Success And m_DatasLoaded = False Then
            ' Only on the first load: a process whose name equals the compared string, ignoring
            ' case, and whose main module major version equals m_AddinVersion from its third
            ' character stops the search. Example: if m_AddinVersion were "2025", a process with
            ' major version 25 matches. The loop keeps going, so each match shows its own warning.
            Dim runningProcesses As Process() = Process.GetProcesses()

            For Each runningProcess As Process In runningProcesses
                If runningProcess.ProcessName.Equals("Revit", StringComparison.CurrentCultureIgnoreCase) Then
                    Dim v As String = runningProcess.MainModule.FileVersionInfo.FileMajorPart.ToString
                    If v = m_AddinVersion.Substring(2) Then
                        MessageBox.Show(Res.Resources.FtpDwn_Msg_Revit_Txt + " " + m_AddinVersion + " " + Res.Resources.FtpDwn_Msg_RevitInUse_Txt + " " + vbCrLf + Res.Resources.FtpDwn_Msg_RevitInUse_Txt1, _
                                                Res.Resources.FtpDwn_Msg_RevitInUse_Caption, _
                                                MessageBoxButton.OK, _
                                                MessageBoxImage.Warning)
                        lResult = FtpClientResult.Stop_Rvt_Open
                    End If
                End If
            Next
        End If

        ' Second : Check if Temp path exist and empty any file
        ' Si le répertoire Temporaire n'existe pas le crée sinon le vide de tout fichier dedans
        If lResult = FtpClientResult.Success And m_DatasLoaded = False Then

            ' Cancel the process op downloading update
            m_Cancel = False

            If lResult = FtpClientResult.Success Then
                ' The folder is created if needed and then emptied, so a stale setup or XML from
                ' an earlier run cannot be used.
                If Not Directory.Exists(m_TempPath) Then
                    Directory.CreateDirectory(m_TempPath)
                End If

                ' Suppression du fichier temporaire "Setup".
                DeleteTemp()

            End If
        End If

        If lResult = FtpClientResult.Success And m_DatasLoaded = False Then
            GetRegValues()

            ' DownloadFtpDatas returns only Success or ErrorNoData. A failed transfer or an
            ' unreadable file therefore stops the search with ErrorNoData.
            lResult = Await DownloadFtpDatas()

        End If

        ' le fichier setup.xml recupéré, 
        ' Recherche les informations dans les données téléchargées
        ' Side Step : Load datas
        If lResult = FtpClientResult.Success Then
            ' Both tables must hold rows, or the search stops with ErrorNoData. This also runs
            ' when the data is cached and switches to the StartDownload preset, which the
            ' BtnFind_Click outcome handling replaces.
            lResult = FtpClientResult.ErrorNoData

            If m_DsVersionIdents.TblIdent.Rows.Count > 0 AndAlso _
                    m_DsVersionIdents.TblUpdate.Rows.Count > 0 Then
                SetStatusButtons(StatusButtons.StartDownload)

                Sb.Append(vbCrLf)
                Sb.Append(Res.Resources.BtnDwn_Status_FindInfosMaj)
                Status = Sb.ToString

                ' From now on, FindVersion skips the process check, the cleanup and the download,
                ' and reuses the DataSet.
                m_DatasLoaded = True
                lResult = FtpClientResult.Success
            End If

        End If

        If lResult = FtpClientResult.Success Then
            Sb.Append(vbCrLf)
            Sb.Append("Contrôle l'Identification du poste...")
            Status = Sb.ToString

            lResult = GetValidIdent()
        End If

        If lResult = FtpClientResult.Success Then
            Sb.Append(vbCrLf)
            Sb.Append("Contrôle la date d'Echéance...")
            Status = Sb.ToString

            lResult = GetEcheance()

        End If

        If lResult = FtpClientResult.Success Then
            Sb.Append(vbCrLf)
            Sb.Append("Recherche une mise à jour...")
            Status = Sb.ToString

            lResult = GetInitVersion()
        End If

        ' Si la version est trouvée continue pour savoir si une mise à jour est dispo.
        If lResult = FtpClientResult.Success Then
            'Side Step : Is Up To Update ?

            lResult = GetUpToUpdate()

            ' GetUpToUpdate returns either Success or CheckedIfUpToUpdate. That code becomes
            ' FindVersion's result, so CheckedIfUpToUpdate reaches BtnFind_Click, which resets the
            ' buttons.
            If lResult = FtpClientResult.CheckedIfUpToUpdate Then
                Sb.Append(vbCrLf)
                Sb.Append("Mise à jour non disponible...")
                Status = Sb.ToString

            Else
                Sb.Append(vbCrLf)
                Sb.Append("Mise à jour disponible...")
                Status = Sb.ToString

            End If
        End If

        Return lResult
    End Function

    ''' <summary>
    ''' Procèdure de support au mises à jour
    ''' </summary>
    ''' <returns></returns>
    Private Async Function DownloadMaj() As Task(Of FtpClientResult)
        ' Builds the remote folder and file from the licence's base path and the values chosen by
        ' GetInitVersion, downloads to the temp folder, and maps the outcome to MajFinish,
        ' MajCanceled (Stop pressed) or MajFailed (any other exception).
        Dim lResult As FtpClientResult = FtpClientResult.ErrorSetupFile

        Select Case m_TypeLicence
            Case Enumeration.TypeLicence.Debug
                m_FtpPath = ""
            Case Enumeration.TypeLicence.Classic
                m_FtpPath = "/data/download"
            Case Enumeration.TypeLicence.Pct
                m_FtpPath = "/data/download/PCT"
        End Select
        ' Path.Combine joins with a backslash, which is replaced for FTP. Example with Classic:
        ' "/data/download" and "v2" give "/data/download/v2". Because the file path starts with
        ' "/", Path.Combine inside DownloadFileAsyncWithProgress returns it unchanged as the full
        ' remote path.
        Dim lremotepath = IO.Path.Combine(m_FtpPath, m_PathDownload).Replace("\", "/")
        Dim lremoteFile = IO.Path.Combine(m_FtpPath, m_PathDownload, m_FileDownload).Replace("\", "/")
        Dim llocalFile = IO.Path.Combine(m_TempPath, m_FileDownload)
        ' The status log restarts here, so the search messages are replaced by the download
        ' messages.
        Sb.Clear()
        Sb.Append(Res.Resources.FtpDwn_Status_Msg_DownloadMaj + " " + m_DwnVersion + "...")
        Status = Sb.ToString

        Try
            Await DownloadFileAsyncWithProgress(llocalFile, lremotepath, lremoteFile)
            lResult = FtpClientResult.MajFinish
        Catch ex As OperationCanceledException
            lResult = FtpClientResult.MajCanceled
        Catch ex As SocketException
            lResult = FtpClientResult.MajFailed
        Catch ex As Exception
            lResult = FtpClientResult.MajFailed
        End Try

        Select Case lResult
            Case FtpClientResult.MajCanceled
                Sb.Append(vbCrLf)
                Sb.Append(Res.Resources.FtpDwn_Status_Msg_DownloadCanceled & vbCrLf & Res.Resources.FtpDwn_Status_Msg_ClickFind)
                Status = Sb.ToString

            Case FtpClientResult.MajFailed
                Sb.Append(vbCrLf)
                Sb.Append("Téléchargement de la mise à jour a échoué...")
                Status = Sb.ToString

            Case FtpClientResult.MajFinish
                Sb.Append(vbCrLf)
                Sb.Append("Téléchargement des datas Terminé..")
                Status = Sb.ToString
        End Select

        Return lResult
    End Function

#End Region ' Handles async ....

#Region "Download Gravity 20XX Async..."

    ''' <summary>
    ''' Charge dans le DataSet d'Ident les différentes données
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Async Function DownloadFtpDatas() As Task(Of FtpClientResult)
        ' Downloads the version XML into the temp folder and loads it into m_DsVersionIdents.
        ' Every path ends in Success or ErrorNoData, and transfer errors are also shown in a
        ' message box.
        Dim lResult As FtpClientResult = FtpClientResult.ErrorFtpConnect

        Sb.Append("Téléchargement des datas...")
        Status = Sb.ToString()
        Dim m_TempFilePath = Path.Combine(m_TempPath, m_XmlFileVersion)

        ' Supprimer le fichier existant avant le téléchargement pour éviter les doublons
        If File.Exists(m_TempFilePath) Then
            Try
                ' If the old copy cannot be deleted, a message is shown and the download is still
                ' attempted over it.
                File.Delete(m_TempFilePath)
            Catch ex As Exception
                MessageBox.Show("Erreur lors de la suppression du fichier temporaire : " & ex.Message, "Téléchargement du fichier", MessageBoxButton.OK, MessageBoxImage.Error)
            End Try
        End If
        Try
            ' Downloads the file named m_XmlFileVersion from m_FtpPath to the local copy.
            Await DownloadFileAsyncWithProgress(m_TempFilePath, m_FtpPath, m_XmlFileVersion)

            lResult = FtpClientResult.Success

        Catch ex As SocketException
            MessageBox.Show("Erreur FTP : " & ex.Message, "Téléchargement du fichier", MessageBoxButton.OK, MessageBoxImage.Error)
            lResult = FtpClientResult.MajFailed

        Catch ex As Exception
            MessageBox.Show("Erreur FTP : " & ex.Message, "Téléchargement du fichier", MessageBoxButton.OK, MessageBoxImage.Error)
            lResult = FtpClientResult.MajFailed
        End Try


        If lResult = FtpClientResult.MajFailed Then
            Sb.Append(vbCrLf)
            Sb.Append("Téléchargement des datas a échoué..")
            Status = Sb.ToString

            lResult = FtpClientResult.ErrorNoData

        ElseIf SetDatasIdents(m_TempFilePath) Then
            Sb.Append(vbCrLf)
            Sb.Append("Téléchargement des datas Terminé..")
            Status = Sb.ToString

            lResult = FtpClientResult.Success
        Else
            lResult = FtpClientResult.ErrorNoData
        End If

        Return lResult
    End Function

    ''' <summary>
    ''' Télécharge un fichier depuis un serveur FTP de manière asynchrone avec suivi de la progression.
    ''' </summary>
    ''' <param name="LocalPath">Chemin local où sauvegarder le fichier téléchargé.</param>
    ''' <param name="FtpFilePath">Chemin du répertoire sur le serveur FTP.</param>
    ''' <param name="FtpFileName">Nom du fichier sur le serveur FTP.</param>
    ''' <returns>Une tâche asynchrone qui se termine lorsque le téléchargement est terminé.</returns>
    Public Async Function DownloadFileAsyncWithProgress(LocalPath As String, FtpFilePath As String, FtpFileName As String) As Task
        ' Annuler le CancellationTokenSource existant avant d'en créer un nouveau
        If m_cts IsNot Nothing Then
            m_cts.Cancel()
        End If

        m_cts = New CancellationTokenSource()
        Dim lCts As CancellationTokenSource = m_cts

        ' Effectuer la requête de téléchargement de manière asynchrone
        Dim ftpfullPath = Path.Combine(FtpFilePath, FtpFileName).Replace("\", "/")
        Using Ftp = New AsyncFtpClient(Me.m_FtpHost, Me.m_FtpUser, Me.m_FtpPassword)
            Try
                ' The token is also passed to Connect, so pressing Stop during connection raises
                ' OperationCanceledException, just as it does during the transfer.
                Await Ftp.Connect(lCts.Token)

                If Await Ftp.FileExists(ftpfullPath) Then
                    ' Progress(Of T) captures the UI synchronization context when it is created
                    ' here, so the callback runs on the UI thread and may set ProgressBar
                    ' directly. FluentFTP reports a percentage, and 100 resets the bar to 0.
                    Dim lProgress As New Progress(Of FluentFTP.FtpProgress)(
                         Sub(p)
                             If p.Progress = 100.0 Then
                                 ProgressBar.Value = 0
                             Else
                                 ProgressBar.Value = CInt(p.Progress)
                             End If
                         End Sub)
                    Await Ftp.DownloadFile(LocalPath, ftpfullPath, progress:=lProgress, token:=lCts.Token)
                Else
                    ' A missing remote file becomes FileNotFoundException. Callers treat it as a
                    ' generic failure (MajFailed), not as a cancellation.
                    Throw New FileNotFoundException("Le fichier " & ftpfullPath & " n'existe pas sur le serveur FTP.")
                End If
            Catch ex As Exception
                ' Rethrowing with a bare Throw keeps the original exception type and stack, so
                ' callers can still tell cancellation from socket and other errors.
                Throw
            Finally
                lCts.Dispose()
                If m_cts Is lCts Then
                    m_cts = Nothing
                End If
            End Try
        End Using
    End Function

    ''' <summary>
    ''' Lists the sub-folders of the remote full-version folder. For each one it keeps the first
    ''' file it finds, using the folder name as the version, then lets the user pick one in a dialog
    ''' and starts Download20XX with the choice. Any FTP error shows a message and ends the handler.
    ''' </summary>
    Private Async Sub BtnDownload20XX_Click(sender As Object, e As RoutedEventArgs)
        DataVersion = New ObservableCollection(Of VersionItem)()

        Try
            Using Ftp = New AsyncFtpClient(Me.m_FtpHost, Me.m_FtpUser, Me.m_FtpPassword)

                ' AutoConnect lets FluentFTP try its connection profiles, unlike the plain Connect
                ' used by DownloadFileAsyncWithProgress.
                Await Ftp.AutoConnect()

                For Each item As FtpListItem In (Await Ftp.GetListing("/data/download/LastFull"))
                    If item.Type = FtpObjectType.Directory Then

                        Dim fileName = String.Empty
                        For Each lFile As FtpListItem In (Await Ftp.GetListing(item.FullName))

                            If lFile.Type = FtpObjectType.File Then
                                fileName = lFile.Name
                                Exit For
                            End If
                        Next
                        ' Folders without any file entry are skipped, so they never appear in the
                        ' dialog.
                        If fileName <> String.Empty Then
                            DataVersion.Add(New VersionItem With {.FileName = fileName, .FtpPath = item.FullName, .Version = item.Name})
                        End If

                    End If
                Next

                Await Ftp.Disconnect()
            End Using
        Catch ex As Exception
            MessageBox.Show("Erreur FTP : " & ex.Message, "Téléchargement du fichier", MessageBoxButton.OK, MessageBoxImage.Error)
            Return
        End Try

        Dim DownLoadVersion As VersionItem = Nothing
        If DataVersion.Count = 0 Then
            MessageBox.Show("Aucune version disponible", "Information", MessageBoxButton.OK, MessageBoxImage.Information)
        Else
            ' Versions are sorted as strings in descending order, so "2025" comes before "2024",
            ' but "9" would come before "10". The dialog gets a copy of the list.
            Dim ldata As New DlgVersionDownload() With {.DataVersion = New ObservableCollection(Of VersionItem)(DataVersion.OrderByDescending(Function(x) x.Version).ToList)}
            ldata.Owner = Me
            ldata.WindowStartupLocation = Windows.WindowStartupLocation.CenterOwner

            If ldata.ShowDialog = True Then
                DownLoadVersion = ldata.SelectedVersionItem
            End If

        End If

        'On lance Le téléchargement
        If DownLoadVersion IsNot Nothing Then
            ' Download20XX is an Async Sub and is not awaited, so this handler returns while the
            ' transfer runs.
            Download20XX(DownLoadVersion)
        End If
    End Sub

    ''' <summary>
    ''' Télécharge un fichier de la version 20xx
    ''' </summary>
    ''' <param name="DownLoadVersion">La version à télécharger</param>
    Private Async Sub Download20XX(DownLoadVersion As VersionItem)
        ' Mise à jour des boutons
        SetStatusButtons(StatusButtons.StartDownload)
        Sb.Clear()
        Sb.Append($"Téléchargement de la version complète {DownLoadVersion.Version}")
        Status = Sb.ToString()

        ' Déterminer le chemin de téléchargement
        Dim lResult As FtpClientResult = FtpClientResult.ErrorSetupFile
        ' Downloads the chosen full version into the Downloads folder under the user profile.
        ' Cancelling deletes the partial file, and a success asks whether to start the installer.
        ' Every outcome other than a started installer returns the buttons to Start.
        Dim downloadsPath As String = System.IO.Path.Combine(System.Environment.GetFolderPath(System.Environment.SpecialFolder.UserProfile), "Downloads")
        Dim localFilePath As String = Path.Combine(downloadsPath, DownLoadVersion.FileName)

        Try
            Await DownloadFileAsyncWithProgress(localFilePath, DownLoadVersion.FtpPath, DownLoadVersion.FileName)
            lResult = FtpClientResult.MajFinish
        Catch ex As OperationCanceledException
            lResult = FtpClientResult.MajCanceled
            Sb.Append(vbCrLf)
            Sb.Append("Téléchargement annulé..")
            Status = Sb.ToString()
            ' Only a cancelled transfer removes the partial file. A failed transfer leaves
            ' whatever was written.
            If File.Exists(localFilePath) Then File.Delete(localFilePath)
        Catch ex As SocketException
            lResult = FtpClientResult.MajFailed
            Sb.Append(vbCrLf)
            Sb.Append("Téléchargement a échoué..")
            Status = Sb.ToString()
            ' A socket failure ends with ErrorNoData and shows no message box. Other exceptions
            ' show their message. Either way the result is not MajFinish, so no installer is
            ' offered.
            lResult = FtpClientResult.ErrorNoData
        Catch ex As Exception
            lResult = FtpClientResult.MajFailed
            Sb.Append(vbCrLf)
            Sb.Append("Téléchargement a échoué..")
            Status = Sb.ToString()
            MessageBox.Show("Erreur FTP : " & ex.Message, "Téléchargement du fichier", MessageBoxButton.OK, MessageBoxImage.Error)
        End Try

        If lResult = FtpClientResult.MajFinish Then
            Sb.Append(vbCrLf)
            Sb.Append("Téléchargement terminé..")
            Status = Sb.ToString()
        End If

        ' Lancer l'installation et fermer la fenêtre si le téléchargement est réussi
        If lResult = FtpClientResult.MajFinish Then
            ' Answering No keeps the downloaded file and returns to the Start preset. Yes starts
            ' the file and closes the window.
            If MessageBox.Show($"Le téléchargement de la version complète {DownLoadVersion.Version} est terminé. Voulez-vous lancer l'installation ?", "Téléchargement terminé", MessageBoxButton.YesNo, MessageBoxImage.Question) = MessageBoxResult.Yes Then
                Dim lProcess As New Process()
                Dim startInfo As New ProcessStartInfo(localFilePath)
                lProcess.StartInfo = startInfo
                lProcess.Start()
                Me.Close()
            Else
                SetStatusButtons(StatusButtons.Start)
            End If
        Else
            SetStatusButtons(StatusButtons.Start)
        End If
    End Sub

#End Region ' Download Gravity 20XX ....


#End Region ' Asynchrone...

#End Region ' Excecutions...

End Class
