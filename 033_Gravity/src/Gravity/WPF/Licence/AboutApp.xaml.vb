' Backs an about and licence window that binds to itself. The constructor resolves the add-in
' version, derives the application version and names from it, and copies the identifier from the
' supplied licence manager. Window_Loaded then reads the licence status and assembly metadata into
' the bound properties, and each setter raises PropertyChanged so the view refreshes. Both buttons
' write the ShowMessageEcheance choice to the current user's registry under the add-in version
' key, then close the window. Option Compare Text makes the string comparisons in this file ignore
' case.
Option Compare Text
Imports System.ComponentModel
Imports System.Globalization
Imports System.Text
Imports System.Threading
Imports System.Windows
Imports Gravity.WIN.Common
Imports Gravity.WIN.Common.Enumeration
Imports FluentFTP
Imports Gravity.WPF.Licence.Manager
Imports System.IO.Compression


Imports System.Reflection


Namespace Gravity.WPF.Licence
''' <summary>
''' Logique d'interaction pour AboutApp.xaml
''' </summary>
Public Class AboutGravity
    Implements INotifyPropertyChanged

    Private FtpFluent As FtpClient
    Private m_FtpBaseAddress As String
    Private m_FtpHost As String
    Private m_FtpPath As String
    Private m_FtpUser As String
    Private m_FtpPassword As String

    ''' <summary>
    ''' Read by BtnOk_click to decide whether DialogResult may be set, which WPF allows only on a
    ''' window shown with ShowDialog.
    ''' </summary>
    Private m_IsModal As Boolean
    Private m_LicenceManager As CsLicenceManager
    Private m_AddInVersion As String
    Private m_AppName As String
    Private m_AppVerName As String
    Private m_InfoLicense As String

    ''' <summary>
    ''' Only BtnLicense_click sets this to True before closing, so after Close the opener can tell
    ''' which button ended the window.
    ''' </summary>
    Private m_OpenLicenseManager As Boolean
    Private m_LicenceStatus As LicStatus
    ''' <summary>
    ''' Loaded from the registry in Window_Loaded with a default of True, and written back by either
    ''' button.
    ''' </summary>
    Private m_ShowMessageEcheance As Boolean
    Private m_DayEvaluation As Integer
    Private m_Ident As String
    Private m_TypeLicence As TypeLicence
    Private m_LicenceTitle As String
    Private m_EnabledBtnLicenseManager As Boolean
    Private m_CurVersion As String
    Private m_Status As String
    Private m_ParentAssembyInfos As Microsoft.VisualBasic.ApplicationServices.AssemblyInfo
    Private m_ApplicationTitle As String


#Region "Fields"

    Private FTP As FtpClient
    Private m_sb As New StringBuilder

#End Region   ' Fields

#Region "Public Methods"

    ''' <summary>
    ''' LicenceManager must not be Nothing, because its Ident is read here and its status is read
    ''' again in Window_Loaded.
    ''' </summary>
    Public Sub New(sLicenceManager As CsLicenceManager, ConnectFtp As Boolean, sAddInVersion As String, Optional ByVal sIsModal As Boolean = False)
        InitializeComponent()
        ' Binding to itself lets the XAML read every public property of this class directly.
        DataContext = Me
        IsModal = sIsModal

        AddInVersion = sAddInVersion
        ' An empty argument or "0000" falls back to the version from FileFolderWinUtils; under
        ' Option Compare Text these comparisons ignore case.
        If AddInVersion = String.Empty Or m_AddInVersion = "0000" Then m_AddInVersion = FilesFolders.FileFolderWinUtils.GetAddInVersion()
        LicenceManager = sLicenceManager
            Ident = LicenceManager.Ident
            VersionAddIn = sAddInVersion

        ' These three values are derived from m_AddInVersion after the fallback above, so they
        ' follow the resolved version rather than the raw argument.
        AppVersion = FilesFolders.FileFolderWinUtils.GetAppVersion(m_AddInVersion)
            AppName = FilesFolders.FileFolderWinUtils.GetAppName(m_AddInVersion)
            AppVerName = FilesFolders.FileFolderWinUtils.GetAppVersionName(m_AddInVersion)

            ' Deletes from the current user's software key one subkey per year, from 2020 to 2026
            ' inclusive, which is seven deletions each time the window is constructed.
            For i As Integer = 2020 To 2026
                RegistreUtils.CsRegistre.DeleteFullKeyTree(RegistreUtils.RegRootKey.HkeyCurrentUser, "SOFTWARE\SELRILIN\GRAVITY\", "Gravity Version : " & i.ToString())
            Next

            ' ctor  
            Sb = New StringBuilder


    End Sub

    ''' <summary>
    ''' This and the properties that follow share one pattern: store the value, then raise
    ''' PropertyChanged with a name so the bound controls re-read it.
    ''' </summary>
    Public Property Trademark As String
        Get
            Return m_Trademark
        End Get
        Set(ByVal value As String)
            m_Trademark = value
            NotifyPropertyChanged("Trademark")

        End Set
    End Property
    Public Property ProductName As String
        Get
            Return m_ProductName
        End Get
        Set(ByVal value As String)
            m_ProductName = value
            NotifyPropertyChanged("ProductName")
        End Set
    End Property
    Public Property VersionAddIn As String
        Get
            Return m_VersionAddIn
        End Get
        Set(ByVal value As String)
            m_VersionAddIn = value
            NotifyPropertyChanged("AddInVersion")
        End Set
    End Property
    Public Property AppVersion As String
        Get
            Return m_AppVersion
        End Get
        Set(ByVal value As String)
            m_AppVersion = value
            NotifyPropertyChanged("AppVersion")
        End Set
    End Property
    Public Property BuildVersion As String
        Get
            Return m_BuildVersion
        End Get
        Set(ByVal value As String)
            m_BuildVersion = value
            NotifyPropertyChanged("BuildVersion")
        End Set
    End Property
    Public Property Copyright As String
        Get
            Return m_Copyright
        End Get
        Set(ByVal value As String)
            m_Copyright = value
            NotifyPropertyChanged("Copyright")
        End Set
    End Property
    Public Property AddInVersion As String
        Get
            Return m_AddInVersion
        End Get
        Set(ByVal value As String)
            m_AddInVersion = value
            NotifyPropertyChanged("AddInVersion")
        End Set
    End Property
    Public Property AppVerName As String
        Get
            Return m_AppVerName
        End Get
        Set(ByVal value As String)
            m_AppVerName = value
            NotifyPropertyChanged("AppVerName")
        End Set
    End Property
    Public Property InfoLicense As String
        Get
            Return m_InfoLicense
        End Get
        Set(ByVal value As String)
            m_InfoLicense = value
            NotifyPropertyChanged("InfoLicense")
        End Set
    End Property
    Public Property OpenLicenseManager As Boolean
        Get
            Return m_OpenLicenseManager
        End Get
        Set(ByVal value As Boolean)
            m_OpenLicenseManager = value
            NotifyPropertyChanged("OpenLicenseManager")
        End Set
    End Property
    Public Property LicenceStatus As LicStatus
        Get
            Return m_LicenceStatus
        End Get
        Set(ByVal value As LicStatus)
            m_LicenceStatus = value
            NotifyPropertyChanged("LicenceStatus")
        End Set
    End Property
    Public Property ShowMessageEcheance As Boolean
        Get
            Return m_ShowMessageEcheance
        End Get
        Set(ByVal value As Boolean)
            m_ShowMessageEcheance = value
            NotifyPropertyChanged("ShowMessageEcheance")
        End Set
    End Property
    Public Property DayEvaluation As Integer
        Get
            Return m_DayEvaluation
        End Get
        Set(ByVal value As Integer)
            m_DayEvaluation = value
            NotifyPropertyChanged("DayEvaluation")
        End Set
    End Property
    Public Property Ident As String
        Get
            Return m_Ident
        End Get
        Set(ByVal value As String)
            m_Ident = value
            NotifyPropertyChanged("Ident")
        End Set
    End Property
    Public Property TypeLicence As TypeLicence
        Get
            Return m_TypeLicence
        End Get
        Set(ByVal value As TypeLicence)
            m_TypeLicence = value
            NotifyPropertyChanged("TypeLicence")
        End Set
    End Property
    Public Property CurVersion As String
        Get
            Return m_CurVersion
        End Get
        Set(ByVal value As String)
            m_CurVersion = value
            NotifyPropertyChanged("CurVersion")
        End Set
    End Property

    Public Property EnabledBtnLicenseManager As Boolean
        Get
            Return m_EnabledBtnLicenseManager
        End Get
        Set(ByVal value As Boolean)
            m_EnabledBtnLicenseManager = value
            NotifyPropertyChanged("EnabledBtnLicenseManager")
        End Set
    End Property
    Public Property ApplicationTitle As String
        Get
            Return m_ApplicationTitle
        End Get
        Set(ByVal value As String)
            m_ApplicationTitle = value
            NotifyPropertyChanged("ApplicationTitle")
        End Set
    End Property
    Public Property ParentAssembyInfos As Microsoft.VisualBasic.ApplicationServices.AssemblyInfo
        Get
            Return m_ParentAssembyInfos
        End Get
        Set(ByVal value As Microsoft.VisualBasic.ApplicationServices.AssemblyInfo)
            m_ParentAssembyInfos = value
            NotifyPropertyChanged("ParentAssembyInfos")
        End Set
    End Property
    Public Property Status As String
        Get
            Return m_Status
        End Get
        Set(ByVal value As String)
            m_Status = value
            NotifyPropertyChanged("Status")
        End Set
    End Property
    Public Property LicenceManager As CsLicenceManager
        Get
            Return m_LicenceManager
        End Get
        Set(ByVal value As CsLicenceManager)
            m_LicenceManager = value
            NotifyPropertyChanged("LicenceManager")

        End Set
    End Property

    Public Property AppName As String
        Get
            Return m_AppName
        End Get
        Set(ByVal value As String)
            m_AppName = value
            NotifyPropertyChanged("AppName")

        End Set
    End Property


    Public Property IsModal As Boolean
        Get
            Return m_IsModal
        End Get
        Set(ByVal value As Boolean)
            m_IsModal = value
            NotifyPropertyChanged("IsModal")

        End Set
    End Property


    ''' <summary>
    ''' This setter raises no PropertyChanged, so replacing the builder does not refresh any binding
    ''' on Sb.
    ''' </summary>
    Public Property Sb As StringBuilder
        Get
            Return m_sb
        End Get
        Set(ByVal value As StringBuilder)
            m_sb = value
        End Set
    End Property

    ''' <summary>
    ''' With no argument, the Language value is read from the APPLICATION section of the add-in
    ''' version key. Only the current thread's UI culture changes, and that culture governs resource
    ''' lookups. An empty name gives the invariant culture, and an unknown name makes GetCultureInfo
    ''' throw.
    ''' </summary>
    Private Sub SetLang(Optional ByVal lang As String = "")
        ' Si la langue n'est pas mentionnée alors on garde la langue de la console 
        If lang = String.Empty Then lang = RegistreUtils.CsRegistre.GetRegSZ(RegistreUtils.RegRootKey.HkeyCurrentUser, AddInVersion, "APPLICATION", "Language", "", False)
        ' Bufferize la langue par défaut 
        Dim CurrentDefault As CultureInfo = CultureInfo.DefaultThreadCurrentCulture
        Dim CurrentUIDefault As CultureInfo = CultureInfo.DefaultThreadCurrentUICulture
        Dim currentThread As CultureInfo = Thread.CurrentThread.CurrentCulture
        Dim currentuiThread As CultureInfo = Thread.CurrentThread.CurrentUICulture
        Thread.CurrentThread.CurrentUICulture = CultureInfo.GetCultureInfo(lang)
    End Sub


    ''' <summary>
    ''' Stores the choice and raises the OpenLicenseManager flag before closing. If the registry
    ''' write throws, the exception is swallowed, the flag and Close are both skipped, and the
    ''' window stays open.
    ''' </summary>
    Private Sub BtnLicense_click(sender As Object, e As RoutedEventArgs)
        Try
            RegistreUtils.CsRegistre.SetRegBool(RegistreUtils.RegRootKey.HkeyCurrentUser, AddInVersion, "APPLICATION", "ShowMessageEcheance", ShowMessageEcheance, False)
            OpenLicenseManager = True
            Me.Close()
        Catch ex As Exception

        End Try

    End Sub


    Private Sub BtnOk_click(sender As Object, e As RoutedEventArgs)
        ' Valide les modifications apportée à la demande de licence
        If IsModal Then Me.DialogResult = True
        RegistreUtils.CsRegistre.SetRegBool(RegistreUtils.RegRootKey.HkeyCurrentUser, AddInVersion, "APPLICATION", "ShowMessageEcheance", ShowMessageEcheance, False)
        Me.Close()

    End Sub

#End Region   ' Public Methods

    ''' <summary>
    ''' UseShellExecute lets the shell open the address in the default browser; on .NET Core and
    ''' later it defaults to False and a URL would not start.
    ''' </summary>
    Private Sub Hyperlink_RequestNavigate(ByVal sender As Object, e As Navigation.RequestNavigateEventArgs)
        Process.Start(New ProcessStartInfo("http://www.addin-home.example") With {.UseShellExecute = True, .Verb = "open"})

    End Sub

    ''' <summary>
    ''' Fills every displayed field when the window loads. Any exception sets Status to the error
    ''' text and shows a message box, and fields assigned before the failure keep their values.
    ''' </summary>
    Private Sub Window_Loaded(ByVal sender As Object, ByVal e As RoutedEventArgs)
        Status = "Récupère les informations de licence.."
        Try
            ' Injecter les données de la licence 
            Dim LicMsg = LicenceManager.MsgLicenceStatus
            LicenceStatus = LicenceManager.LicenceStatus

            ' With no parent info, the executing assembly supplies the data and its Title becomes
            ' the window title. Otherwise the title is the Lic_About resource format filled with
            ' the licence message, but only when the parent title is not empty.
            If ParentAssembyInfos Is Nothing Then
                Dim ExecutingAssembly As Reflection.Assembly = Reflection.Assembly.GetExecutingAssembly()
                Dim CurrentAssembyInfos = New Microsoft.VisualBasic.ApplicationServices.AssemblyInfo(ExecutingAssembly)
                ParentAssembyInfos = CurrentAssembyInfos
                ApplicationTitle = CurrentAssembyInfos.Title

            Else
                ' L'Addin 
                If ParentAssembyInfos.Title <> "" Then _
                        ApplicationTitle = String.Format(Licence.Resources.Resources.Lic_About, LicMsg)
            End If

            Dim PrintAssemblyVersion As Version = ParentAssembyInfos.Version
            Dim PrintVersion = String.Format("{0}.{1}.{2}", PrintAssemblyVersion.Major, Format(PrintAssemblyVersion.Minor, "00"), Format(PrintAssemblyVersion.MajorRevision, "00"))

            InfoLicense = "Aucune Info..."
            ' Only Valid appends the expiry date, formatted dd.MM.yyyy. Invalid, Expired and
            ' Essais show the manager's message alone, and any other status keeps the placeholder
            ' text.
            Select Case LicenceStatus
                Case LicStatus.Valid
                    InfoLicense = LicenceManager.MsgLicenceStatus & vbNewLine & Licence.Resources.Resources.Lic_Expire_Le & LicenceManager.DataLicence.DateEcheance.ToString("dd.MM.yyyy")
                Case LicStatus.Invalid
                    InfoLicense = LicenceManager.MsgLicenceStatus
                Case LicStatus.Expired
                    InfoLicense = LicenceManager.MsgLicenceStatus
                Case LicStatus.Essais
                    InfoLicense = LicenceManager.MsgLicenceStatus

            End Select
            Trademark = "Gravity™"
            ProductName = Licence.Resources.Resources.Lic_RevitGravityAddIn
            ' AppVersion already holds the constructor's derived value, and this line wraps it in
            ' the resource format; each run of this handler wraps the current value again.
            AppVersion = String.Format(Licence.Resources.Resources.Lic_AddInVersion, AppVersion)
            ' Replaces the raw constructor argument with the resource label followed by the
            ' resolved add-in version.
            VersionAddIn = Licence.Resources.Resources.Lic_GravityVersion & AddInVersion
            ' The build label shows the full four-part version, unlike the padded three-part form
            ' above.
            BuildVersion = String.Format(Licence.Resources.Resources.Lic_BuildVersion, ParentAssembyInfos.Version.ToString())
            Copyright = ParentAssembyInfos.Copyright
            ' With nothing stored yet the option reads True, and it stays on until a button stores
            ' False.
            ShowMessageEcheance = RegistreUtils.CsRegistre.GetRegBool(RegistreUtils.RegRootKey.HkeyCurrentUser, AddInVersion, "APPLICATION", "ShowMessageEcheance", True)
            Status = "..."
        Catch ex As Exception
            Status = "Erreur..."
            MessageBox.Show("Une erreur c'est produite lors de l'ouverture de la boîte de dialogue AboutGravity !." & vbNewLine & vbNewLine & ex.Message, "OpenAboutGravity", MessageBoxButton.OK, MessageBoxImage.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Bindings refresh only for the property whose name matches the string passed here exactly.
    ''' </summary>
    Private Sub NotifyPropertyChanged(ByVal pProperty As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(pProperty))
    End Sub

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' Backing fields for the display properties declared above.
    ''' </summary>
    Private m_ProductName As String
    Private m_Trademark As String
    Private m_VersionAddIn As String
    Private m_AppVersion As String
    Private m_BuildVersion As String
    Private m_Copyright As String

    Private Sub Window_Activated(sender As Object, e As EventArgs)

    End Sub
End Class
End Namespace
