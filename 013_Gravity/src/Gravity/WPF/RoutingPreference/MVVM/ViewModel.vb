Option Compare Text

Imports System
Imports System.Environment
Imports System.ComponentModel
Imports System.ComponentModel.DataAnnotations
Imports System.IO
Imports System.Windows
Imports System.Windows.Input
Imports Microsoft.Win32
Imports Gravity.WIN.Common.FilesFolders
Imports Gravity.WIN.Common.RegistreUtils
Imports System.ComponentModel.Design


Namespace Gravity.WPF.RoutingPreference.MVVM
''' <summary>
''' La classe ModelView pour la fenêtre principale des Parameters
''' c'est la classe  Binding_Context ViewData
''' </summary>
Public Class ViewModel
    Inherits ViewBase(Of ViewModel)

    Private m_Title As String

    Public Property IsDebug As Visibility = Visibility.Hidden
    ''' <summary>
    ''' Cleared after a successful save or default reset. While it is True, Close writes to the
    ''' registry without the confirmation that Apply asks for.
    ''' </summary>
    Public Property DataChanged As Boolean
    ''' <summary>
    ''' Stays False for the whole constructor. Once it is True, changing LocalPath or Error triggers
    ''' the handler at the end of the class.
    ''' </summary>
    Public Property IsInitialized As Boolean

    ''' <summary>
    ''' Chemin des fichiers PathRoutingPreference par Defaut relatif au Chemin support        = ..\RoutingPreference   
    ''' Chemin des fichiers PathAutoParameter par Defaut relatif au Chemin support           = ..\AutoParameter   
    ''' Chemin des fichiers PathSymbolManager par Defaut relatif au Chemin support           = ..\SymbolManager   
    ''' Chemin des fichiers PathRollingOffset par Defaut relatif au Chemin support           = ..\RollingOffset   
    ''' Chemin de la base famille Gravity par Defaut absolu                                  = ProgramData\Gravity\version\Libraries\French_INTL 
    ''' Chemin de la base famille Revit par Defaut absolu                                    = ProgramData\Autodesk\RVT version\Libraries
    ''' 
    '''   Support de type Réseau ou Local  = True Local,  False Réseau
    '''   Support Réseau = SupportReseau
    '''   Support Local  = SupportLocal
    ''' </summary>
    ''' 

    Public Sub New()
        ' AddinVersion is read first because it names the registry key for every value and is part
        ' of the default folders. InitRelayCommand runs after the values load.
        Status = "..."
        AddinVersion = FileFolderWinUtils.GetAddInVersion()
        GetRegValues()
        InitRelayCommand()
        ' Set last so the PropertyChanged handler ignores the notifications raised while
        ' GetRegValues fills the properties.
        IsInitialized = True
    End Sub

    ''' <summary>
    ''' Le support Réseau -- Path -- Chemin support de type Réseau 
    ''' </summary>
    <Required(ErrorMessage:="Support Réseau : est obligatoire")>
    <ExistPath(ErrorMessage:="Support Réseau : Le dossier n'existe pas !.")>
    Public Property SupportReseau() As String
        Get
            Return m_SupportReseau
        End Get
        Set(ByVal value As String)
            m_SupportReseau = value
            NotifyPropertyChanged("SupportReseau")
        End Set
    End Property
    Private m_SupportReseau As String

    ''' <summary>
    ''' Le support Local -- Path -- Chemin support de type Local 
    ''' </summary>
    <Required(ErrorMessage:="Support Local : est obligatoire")>
    <ExistPath(ErrorMessage:="Support Local : Le dossier n'existe pas !.")>
    Public Property SupportLocal() As String
        Get
            Return m_SupportLocal
        End Get
        Set(ByVal value As String)
            m_SupportLocal = value
            NotifyPropertyChanged("SupportLocal")
        End Set
    End Property
    Private m_SupportLocal As String

    ''' <summary>
    ''' Le support Local True ou Reseau False 
    ''' </summary>
    Public Property LocalPath() As Boolean
        Get
            Return m_LocalPath
        End Get
        Set(ByVal value As Boolean)
            m_LocalPath = value
            ' The PropertyChanged handler matches this literal name, so renaming the property
            ' means updating both strings.
            NotifyPropertyChanged("LocalPath")
        End Set
    End Property
    Private m_LocalPath As Boolean

    ''' <summary>
    ''' Le support actuel
    ''' </summary>
    Public Property SupportCurrentPath() As String
        Get
            Return m_SupportCurrentPath
        End Get
        Set(ByVal value As String)
            ' Raises no change notification. The value is derived from LocalPath, in GetRegValues
            ' and again in the PropertyChanged handler.
            m_SupportCurrentPath = value
        End Set
    End Property
    Private m_SupportCurrentPath As String

    '''<summary>
    ''' Le chemin des fichiers PathRoutingPreference --- Path - value relative au support choisi  
    ''' </summary>
    <Required(ErrorMessage:="RoutingPreference : est obligatoire")>
    <ExistSubPath("DirRoutingPreference", ErrorMessage:="RoutingPreference : Le dossier n'existe pas !.")>
    Public Property DirRoutingPreference() As String
        Get
            Return m_DirRoutingPreference
        End Get
        Set(ByVal value As String)
            m_DirRoutingPreference = value
            NotifyPropertyChanged("DirRoutingPreference")
        End Set
    End Property
    Private m_DirRoutingPreference As String

    '''<summary>
    ''' Le chemin des fichiers PathRollingOffset --- Path - value relative au support choisi  
    ''' </summary>
    <Required(ErrorMessage:="RollingOffset : est obligatoire")>
    <ExistSubPath("DirRollingOffset", ErrorMessage:="RollingOffset : Le dossier n'existe pas !.")>
    Public Property DirRollingOffset() As String
        Get
            Return m_DirRollingOffset
        End Get
        Set(ByVal value As String)
            m_DirRollingOffset = value
            NotifyPropertyChanged("DirRollingOffset")
        End Set
    End Property
    Private m_DirRollingOffset As String

    '''<summary>
    ''' Le chemin des fichiers DirAutoParameter --- Path - value relative au support choisi  
    ''' </summary>
    <Required(ErrorMessage:="AutoParameter : est obligatoire")>
    <ExistSubPath("DirAutoParameter", ErrorMessage:="AutoParameter : Le dossier n'existe pas !.")>
    Public Property DirAutoParameter() As String
        Get
            Return m_DirAutoParameter
        End Get
        Set(ByVal value As String)
            m_DirAutoParameter = value
            NotifyPropertyChanged("DirAutoParameter")
        End Set
    End Property
    Private m_DirAutoParameter As String

    '''<summary>
    ''' Le chemin des fichiers DirSymbolManager --- Path - value relative au support choisi  
    ''' </summary>
    <Required(ErrorMessage:="SymbolManager  : est obligatoire")>
    <ExistSubPath("DirSymbolManager", ErrorMessage:="SymbolManager  : Le dossier n'existe pas !.")>
    Public Property DirSymbolManager() As String
        Get
            Return m_DirSymbolManager
        End Get
        Set(ByVal value As String)
            m_DirSymbolManager = value
            NotifyPropertyChanged("DirSymbolManager")
        End Set
    End Property
    Private m_DirSymbolManager As String

    '''<summary>
    ''' Le chemin des fichiers PathBaseFamilyGravity ---
    ''' C:\ProgramData\Gravity\2026\Datas\Libraries\French_INTL
    ''' </summary>
    <Required(ErrorMessage:="Base Family Gravity  : est obligatoire")>
    <ExistSubPath("PathBaseFamilyGravity", ErrorMessage:="Base Family Gravity  : Le dossier n'existe pas !.")>
    Public Property PathBaseFamilyGravity() As String
        Get
            Return m_PathBaseFamilyGravity
        End Get
        Set(ByVal value As String)
            m_PathBaseFamilyGravity = value
            NotifyPropertyChanged("PathBaseFamilyGravity")
        End Set
    End Property
    Private m_PathBaseFamilyGravity As String

    '''<summary>
    ''' Le chemin des fichiers PathBaseFamilyRevit ---
    ''' C:\ProgramData\Autodesk\RVT 2026\Libraries
    ''' </summary>
    <Required(ErrorMessage:="Base Family Revit  : est obligatoire")>
    <ExistSubPath("PathBaseFamilyRevit", ErrorMessage:="Base Family Revit  : Le dossier n'existe pas !.")>
    Public Property PathBaseFamilyRevit() As String
        Get
            Return m_PathBaseFamilyRevit
        End Get
        Set(ByVal value As String)
            m_PathBaseFamilyRevit = value
            NotifyPropertyChanged("PathBaseFamilyRevit")
        End Set
    End Property
    Private m_PathBaseFamilyRevit As String

    Public Property IncludeRevitFolder() As Boolean
        Get
            Return m_IncludeRevitFolder
        End Get
        Set(ByVal value As Boolean)
            m_IncludeRevitFolder = value
            NotifyPropertyChanged("IncludeRevitFolder")
        End Set
    End Property
    Private m_IncludeRevitFolder As Boolean
    ''' <summary>
    '''  @XmlRoutingPreferenceFile Chemin complet du fichier  résultant ou utilisé pour d'autres usages
    '''  C:\ProgramData\Gravity\2026\Datas\RoutingPreference\Gravity PE-HD.routingPreferences.xml
    ''' </summary>
    <Required(ErrorMessage:="Routing Preference : est obligatoire")>
    <ExistPath(ErrorMessage:="Routing Preference : Le dossier n'existe pas !.")>
    Public Property XmlRoutingPreferenceFilePath() As String
        Get
            ' Holds a folder, not a file: support path plus DirRoutingPreference. ExistPath tests
            ' it with Directory.Exists, and the file name is kept in XmlRoutingPreferenceFileName.
            Return m_XmlRoutingPreferenceFilePath
        End Get
        Set(ByVal value As String)
            m_XmlRoutingPreferenceFilePath = value
            NotifyPropertyChanged("XmlRoutingPreferenceFilePath")
        End Set
    End Property
    Private m_XmlRoutingPreferenceFilePath As String

    ''' <summary>
    '''  @XmlAdditionalFamilyPathsFilePath Chemin complet du fichier  à charger dans Revit
    '''  C:\ProgramData\Gravity\2026\Datas\RoutingPreference\AdditionalFamilyPaths.xml
    ''' </summary>
    <Required(ErrorMessage:="Additional Family : est obligatoire")>
    <ExistPath(ErrorMessage:="Additional Family : Le dossier n'existe pas !.")>
    Public Property XmlAdditionalFamilyPathsFilePath() As String
        Get
            Return m_XmlAdditionalFamilyPathsFilePath
        End Get
        Set(ByVal value As String)
            m_XmlAdditionalFamilyPathsFilePath = value
            NotifyPropertyChanged("XmlAdditionalFamilyPathsFilePath")
        End Set
    End Property
    Private m_XmlAdditionalFamilyPathsFilePath As String

    ''' <summary>
    '''  @XmlRoutingPreferenceFile name Gravity PE-HD.routingPreferences.xml
    ''' </summary>
    Public Property XmlRoutingPreferenceFileName() As String
        Get
            Return m_XmlRoutingPreferenceFileName
        End Get
        Set(ByVal value As String)
            m_XmlRoutingPreferenceFileName = value
            NotifyPropertyChanged("XmlRoutingPreferenceFileName")
        End Set
    End Property
    Private m_XmlRoutingPreferenceFileName As String

    ''' <summary>
    ''' @XmlAdditionalFamilyPathsFilePath name AdditionalFamilyPaths.xml
    ''' </summary>
    Public Property XmlAdditionalFamilyPathsFileName() As String
        Get
            Return m_XmlAdditionalFamilyPathsFileName
        End Get
        Set(ByVal value As String)
            m_XmlAdditionalFamilyPathsFileName = value
            NotifyPropertyChanged("XmlAdditionalFamilyPathsFileName")
        End Set
    End Property
    Private m_XmlAdditionalFamilyPathsFileName As String

    ''' <summary>
    '''  @UseGravityRoutage True if Customers Routage (Gravity/Autodesk), False if only Autodesk
    ''' </summary>
    Public Property UseGravityRoutage() As Boolean
        Get
            Return m_UseGravityRoutage
        End Get
        Set(ByVal value As Boolean)
            m_UseGravityRoutage = value
            NotifyPropertyChanged("UseGravityRoutage")
        End Set
    End Property
    Private m_UseGravityRoutage As Boolean

    '''<summary>
    ''' AddinVersion Addin Version 
    ''' </summary>
    Public Property AddinVersion() As String
        Get
            Return m_AddinVersion
        End Get
        Set(ByVal value As String)
            ' Used as the registry key by every read and write, so a different value after load
            ' sends SetRegValues to another key.
            m_AddinVersion = value
        End Set
    End Property
    Private m_AddinVersion As String


    '''<summary>
    ''' Gets the Addin Install Location 
    ''' </summary>
    Public ReadOnly Property InstallLocation As String
        Get
            Return m_InstallLocation
        End Get
    End Property
    Private m_InstallLocation As String

    ''' <summary>
    ''' Loads every setting from HKEY_LOCAL_MACHINE under the AddinVersion key. Each read passes the
    ''' default used when the value is absent.
    ''' </summary>
    Private Sub GetRegValues()
        ' CommonApplicationData is the machine-wide ProgramData folder. With version V the Gravity
        ' default is ProgramData\Gravity\V\Libraries\French_INTL.
        Dim ProgramDataFolder As String = Environment.GetFolderPath(SpecialFolder.CommonApplicationData)
        Dim DefBaseFamilyGravityPath As String = Path.Combine(ProgramDataFolder, $"Gravity\{AddinVersion}\Libraries\French_INTL")
        Dim DefBaseFamilyRevitPath As String = Path.Combine(ProgramDataFolder, $"Autodesk\RVT {AddinVersion}\Libraries")

        ' LocalPath and both supports must be read before the Dir values, because
        ' SubstituePathToShort picks its root from them. The local and network supports share the
        ' same default.
        LocalPath = CsRegistre.GetRegBool(RegRootKey.HKEY_LOCAL_MACHINE, AddinVersion, "DATAS", "LocalPath", True)
        SupportLocal = CsRegistre.GetRegSZ(RegRootKey.HKEY_LOCAL_MACHINE, AddinVersion, "DATAS", "SupportLocal", $"C:\ProgramData\Gravity\{AddinVersion}\Datas", False)
        SupportReseau = CsRegistre.GetRegSZ(RegRootKey.HKEY_LOCAL_MACHINE, AddinVersion, "DATAS", "SupportReseau", $"C:\ProgramData\Gravity\{AddinVersion}\Datas", False)
        SupportCurrentPath = If(LocalPath, SupportLocal, SupportReseau)

        ' A stored absolute path under the current support comes back in the short "..\" form. Any
        ' other path is kept as read.
        DirRoutingPreference = SubstituePathToShort(CsRegistre.GetRegSZ(RegRootKey.HKEY_LOCAL_MACHINE, AddinVersion, "ROUTINGPREFERENCE", "PathRoutingPreference", ".." + "\RoutingPreference", False))
        DirRollingOffset = SubstituePathToShort(CsRegistre.GetRegSZ(RegRootKey.HKEY_LOCAL_MACHINE, AddinVersion, "ROLLINGOFFSET", "PathRollingOffset", ".." + "\RollingOffset", False))
        DirAutoParameter = SubstituePathToShort(CsRegistre.GetRegSZ(RegRootKey.HKEY_LOCAL_MACHINE, AddinVersion, "AUTOPARAMETER", "PathAutoParameter", ".." + "\AutoParameter", False))
        DirSymbolManager = SubstituePathToShort(CsRegistre.GetRegSZ(RegRootKey.HKEY_LOCAL_MACHINE, AddinVersion, "SYMBOLMANAGER", "PathSymbolManager", ".." + "\SymbolManager", False))

        ' The family library paths stay absolute and are never shortened.
        PathBaseFamilyGravity = CsRegistre.GetRegSZ(RegRootKey.HKEY_LOCAL_MACHINE, m_AddinVersion, "FAMILIES", "GravityFamilyBasePath", DefBaseFamilyGravityPath, False)
        PathBaseFamilyRevit = CsRegistre.GetRegSZ(RegRootKey.HKEY_LOCAL_MACHINE, m_AddinVersion, "FAMILIES", "RevitFamilyBasePath", DefBaseFamilyRevitPath, False)
        ' RoutingPreference
        XmlRoutingPreferenceFilePath = CombinePath(SupportCurrentPath, DirRoutingPreference)
        XmlAdditionalFamilyPathsFilePath = CombinePath(SupportCurrentPath, DirRoutingPreference)

        ' These are plain file names, stored apart from the folder paths.
        XmlRoutingPreferenceFileName = CsRegistre.GetRegSZ(RegRootKey.HKEY_LOCAL_MACHINE, m_AddinVersion, "ROUTINGPREFERENCE", "XmlRoutingPreferenceFileName", "Gravity PE-HD.routingPreferences.xml", False)
        XmlAdditionalFamilyPathsFileName = CsRegistre.GetRegSZ(RegRootKey.HKEY_LOCAL_MACHINE, m_AddinVersion, "ROUTINGPREFERENCE", "XmlAdditionalFamilyPathsFileName", "AdditionalFamilyPaths.xml", False)

        ' Both flags default to True when the registry has no value.
        UseGravityRoutage = CsRegistre.GetRegBool(RegRootKey.HKEY_LOCAL_MACHINE, m_AddinVersion, "ROUTINGPREFERENCE", "UseGravityRoutage", True)
        IncludeRevitFolder = CsRegistre.GetRegBool(RegRootKey.HKEY_LOCAL_MACHINE, m_AddinVersion, "ROUTINGPREFERENCE", "IncludeRevitFolder", True)

    End Sub

    Public Sub SetRegValues()
        ' Writes every setting machine-wide under HKEY_LOCAL_MACHINE, so the values apply to every
        ' user of the computer. The Dir values are written as they stand, short or absolute.
        CsRegistre.SetRegBool(RegRootKey.HKEY_LOCAL_MACHINE, AddinVersion, "DATAS", "LocalPath", LocalPath, False)
        CsRegistre.SetRegSZ(RegRootKey.HKEY_LOCAL_MACHINE, AddinVersion, "DATAS", "SupportLocal", SupportLocal, False)
        CsRegistre.SetRegSZ(RegRootKey.HKEY_LOCAL_MACHINE, AddinVersion, "DATAS", "SupportReseau", SupportReseau, False)

        '    PathSetup
        CsRegistre.SetRegSZ(RegRootKey.HKEY_LOCAL_MACHINE, AddinVersion, "ROUTINGPREFERENCE", "PathRoutingPreference", DirRoutingPreference, False)
        CsRegistre.SetRegSZ(RegRootKey.HKEY_LOCAL_MACHINE, AddinVersion, "ROLLINGOFFSET", "PathRollingOffset", DirRollingOffset, False)
        CsRegistre.SetRegSZ(RegRootKey.HKEY_LOCAL_MACHINE, AddinVersion, "AUTOPARAMETER", "PathAutoParameter", DirAutoParameter, False)
        CsRegistre.SetRegSZ(RegRootKey.HKEY_LOCAL_MACHINE, AddinVersion, "SYMBOLMANAGER", "PathSymbolManager", DirSymbolManager, False)

        ' FAMILIES
        CsRegistre.SetRegSZ(RegRootKey.HKEY_LOCAL_MACHINE, m_AddinVersion, "FAMILIES", "GravityFamilyBasePath", PathBaseFamilyGravity, False)
        CsRegistre.SetRegSZ(RegRootKey.HKEY_LOCAL_MACHINE, m_AddinVersion, "FAMILIES", "RevitFamilyBasePath", PathBaseFamilyRevit, False)

        ' RoutingPreference
        CsRegistre.SetRegSZ(RegRootKey.HKEY_LOCAL_MACHINE, m_AddinVersion, "ROUTINGPREFERENCE", "XmlRoutingPreferenceFileName", XmlRoutingPreferenceFileName, False)
        CsRegistre.SetRegSZ(RegRootKey.HKEY_LOCAL_MACHINE, m_AddinVersion, "ROUTINGPREFERENCE", "XmlAdditionalFamilyPathsFileName", XmlAdditionalFamilyPathsFileName, False)
        ' The full paths are written, but GetRegValues never reads them back; it rebuilds them
        ' from the support and DirRoutingPreference.
        CsRegistre.SetRegSZ(RegRootKey.HKEY_LOCAL_MACHINE, m_AddinVersion, "ROUTINGPREFERENCE", "XmlRoutingPreferenceFilePath", XmlRoutingPreferenceFilePath, False)
        CsRegistre.SetRegSZ(RegRootKey.HKEY_LOCAL_MACHINE, m_AddinVersion, "ROUTINGPREFERENCE", "XmlAdditionalFamilyPathsFilePath", XmlAdditionalFamilyPathsFilePath, False)

        CsRegistre.SetRegBool(RegRootKey.HKEY_LOCAL_MACHINE, m_AddinVersion, "ROUTINGPREFERENCE", "UseGravityRoutage", UseGravityRoutage, False)
        CsRegistre.SetRegBool(RegRootKey.HKEY_LOCAL_MACHINE, m_AddinVersion, "ROUTINGPREFERENCE", "IncludeRevitFolder", IncludeRevitFolder, False)
    End Sub


    ''' <summary>
    ''' True only when the user answers Yes.
    ''' </summary>
    Private Function ApplyValuesMessage() As Boolean
        Dim ret = MessageBox.Show("Voulez-vous vraiment sauvegarder les valeurs ?", "Sauvegarde les Préférences", MessageBoxButton.YesNo, MessageBoxImage.Warning)
        If ret = MessageBoxResult.Yes Then Return True Else Return False

    End Function

    ''' <summary>
    ''' Retourne un chemin reduit compréhensible et moins long 
    ''' </summary>
    ''' <param name="sPath">un chemain absolu de type ProgramData\..."</param>
    ''' <returns>un chemain absolu de type "..\..." </returns>
    ''' <remarks></remarks>
    Private Function SubstituePathToShort(ByVal sPath As String) As String
        ' The root follows LocalPath. Example: root "D:\Datas" and path "D:\Datas\RollingOffset"
        ' give "..\RollingOffset".
        Dim strRootPath = If(LocalPath, SupportLocal, SupportReseau)
        Dim retPath = sPath
        ' String.StartsWith here is case-sensitive, so "d:\datas\X" is not shortened against
        ' "D:\Datas".
        If sPath.StartsWith(strRootPath) Then retPath = sPath.Replace(strRootPath, "..")
        Return retPath
    End Function

    ''' <summary>
    ''' Retourne un chemin moins long et moins compréhensible
    ''' </summary>
    ''' <param name="SubPath">un chemain absolu de type "..\..."</param>
    ''' <returns>un chemin absolu de type "c:\ProgramData\..." </returns>
    ''' <remarks></remarks>
    Private Function SubstitueShortToPath(ByVal SubPath As String) As String
        Dim strRootPath = If(LocalPath, SupportLocal, SupportReseau)
        Dim retPath = strRootPath
        If Not String.IsNullOrEmpty(SubPath) Then
            If SubPath.StartsWith("..\") Then
                SubPath = SubPath.Replace("..\", "")
            Else
                '   C:\ProgramData\Gravity\2026\Datas\RoutingPreference\
                '   C:\ProgramData\Gravity\2026\Datas\Libraries\French_INTL
                If Directory.Exists(SubPath) Then
                    retPath = SubPath
                Else
                    retPath = Path.Combine(strRootPath, SubPath)
                End If
            End If
        End If
        Return retPath
    End Function

    ''' <summary>
    ''' Combine two absolute path, one short and one long
    ''' </summary>
    ''' <param name="RootPath">absluate path to root folder</param>
    ''' <param name="SubPath">absolute path to sub folder to include in root</param>
    ''' <returns></returns>
    Private Function CombinePath(ByVal RootPath As String, ByVal SubPath As String) As String
        ' Example: root "D:\Datas" and "..\RoutingPreference" give "D:\Datas\RoutingPreference".
        ' An empty SubPath gives the root itself.
        If Not String.IsNullOrEmpty(SubPath) Then
            If SubPath.StartsWith("..\") Then
                SubPath = SubPath.Replace("..\", "")
            End If
        End If
        ' When SubPath is rooted, Path.Combine returns SubPath and ignores RootPath.
        Return Path.Combine(RootPath, SubPath)
    End Function

    ''' <summary>
    ''' le Status du panel courant
    ''' </summary>
    Public Property Status() As String
        Get
            Return m_Status
        End Get
        Set(ByVal value As String)
            m_Status = value
            NotifyPropertyChanged("Status")
        End Set
    End Property
    Private m_Status As String

#Region "Commandes"
    '   Cheminement Commande  ViewModel \ CmdRelay \ Services -> Métier
    ' Commandes
    Private Sub InitRelayCommand()
        'Créer une nouvelle instance de la   : Class via RelayCommand 
        ' RelayCommand : ICommand qui appelle les actions et après il appelle le contenu voulu cad ApplyService.ApplyValues(Parameter)

        m_ApplyCmd = New RelayCommand(Sub(Parameter) ' le Parameter comme type object
                                          ' Apply asks for confirmation first. If the user answers
                                          ' No, nothing is written and DataChanged is kept.
                                          Try
                                              ' l'action  du Relaycommand              
                                              If ApplyValuesMessage() Then
                                                  Dim bRet = ApplyService.SaveToRegistre(Me)
                                                  ' DataChanged is cleared only when the save reports
                                                  ' success. Otherwise Status goes back to the neutral
                                                  ' "...".
                                                  If bRet Then DataChanged = False Else Status = "..."
                                              End If
                                          Catch ex As Exception
                                              ' Failures reach the debug output and are shown to
                                              ' the user.
                                              Debug.WriteLine(ex.Message)
                                              MessageBox.Show(ex.Message, "Sauvegarde les Préférences", MessageBoxButton.OK, MessageBoxImage.Error)
                                          End Try
                                      End Sub,        ' La condition pour que la commande soit exécutée 
                                        AddressOf CanApply)
        m_DefaultCmd = New RelayCommand(Sub(Parameter) ' le Parameter comme type object
                                            Try
                                                'l'action  du Relaycommand              
                                                Dim bRet = ApplyService.SetDefault(Me)
                                                ' Same rule as Apply: DataChanged is cleared only on
                                                ' success, but here no confirmation is asked.
                                                If bRet Then DataChanged = False Else Status = "..."
                                            Catch ex As Exception
                                                Debug.WriteLine(ex.Message)
                                            End Try
                                        End Sub,        ' La condition pour que la commande soit exécutée 
                                          AddressOf CanDefault)
        m_CloseCmd = New RelayCommand(Sub(Parameter) ' le Parameter comme type object
                                          Try
                                              'l'action  du Relaycommand              
                                              If DataChanged AndAlso Not ApplyService.SaveToRegistre(Me) Then
                                                  MessageBox.Show("Les valeurs n'ont pas été sauvegardées.", "Sauvegarde les Préférences", MessageBoxButton.OK, MessageBoxImage.Error)
                                                  Return
                                              End If
                                              ' The command parameter must be the Window. The cast
                                              ' runs before either branch, so any other parameter
                                              ' ends in the catch and the window stays open.
                                              Dim RibWin = DirectCast(Parameter, Window)
                                              If Application.Current IsNot Nothing Then
                                                  ' Single needs exactly one open window whose
                                                  ' DataContext is this instance. None or several
                                                  ' throws, and the window is not closed.
                                                  Application.Current.Windows().Cast(Of Window).Single(Function(w) w.DataContext Is Me).Close()
                                              Else
                                                  ' Without a WPF Application object, the window
                                                  ' passed as the command parameter is closed
                                                  ' directly.
                                                  RibWin.Close()
                                              End If

                                          Catch ex As Exception
                                              Debug.WriteLine(ex.Message)
                                          End Try
                                      End Sub,        ' La condition pour que la commande soit exécutée 
                                          AddressOf CanClose)
        m_CancelCmd = New RelayCommand(Sub(Parameter)
                                           Try
                                               ' Cancel closes the same way as Close, but never
                                               ' saves.
                                               Dim RibWin = DirectCast(Parameter, Window)
                                               If Application.Current IsNot Nothing Then
                                                   Application.Current.Windows().Cast(Of Window).Single(Function(w) w.DataContext Is Me).Close()
                                               Else
                                                   RibWin.Close()
                                               End If
                                           Catch ex As Exception
                                               Debug.WriteLine(ex.Message)
                                           End Try
                                       End Sub, AddressOf CanCancel)
    End Sub

    ' Liez la propriété avec la commande , le binding sur la propriété est oneway cad une seul sens XmlRoutingPreferenceFilePath dans Xaml
    ' Binding sur la commande InitRelayCommand
#Region "ApplyCmd ICommand ApplyCommand"

    ' #Property: Propriétés
    Private m_ApplyCmd              As ICommand = Nothing

    ' #Champs: variables privées
    Private m_MsgApply              As String = String.Empty

    Public Property MsgApply() As String
        Get
            Return m_MsgApply
        End Get
        Set(ByVal value As String)
            m_MsgApply = value
            NotifyPropertyChanged("MsgApply")
        End Set
    End Property
    Public ReadOnly Property ApplyCommand() As ICommand
        Get
            Return m_ApplyCmd
        End Get
    End Property
    ''' <summary>
    ''' Enabled only when a parameter is bound and the Error text is empty.
    ''' </summary>
    Public Function CanApply(Parameter As Object) As Boolean
        If Parameter IsNot Nothing Then
            Dim VM = DirectCast(Parameter, ViewModel)
            ' Under Option Compare Text, a Nothing Error also compares equal to String.Empty.
            Return [Error] = String.Empty
        Else
            Return False
        End If
    End Function
#End Region

#Region "DefaultCmd Icommand DefaultCommand"

    ' #Property: Propriétés
    Private m_DefaultCmd            As ICommand = Nothing

    ' #Champs: variables privées
    Private m_MsgDefault            As String = String.Empty

    Public Property MsgDefault() As String
        Get
            Return m_MsgDefault
        End Get
        Set(ByVal value As String)
            m_MsgDefault = value
            NotifyPropertyChanged("MsgDefault")
        End Set
    End Property
    Public ReadOnly Property DefaultCommand() As ICommand
        Get
            Return m_DefaultCmd
        End Get
    End Property
    ''' <summary>
    ''' Always enabled, even while validation errors are shown.
    ''' </summary>
    Public Function CanDefault(Parameter As Object) As Boolean
        Return True
    End Function

#End Region

#Region "CloseCmd ICommand CloseCommand"

    ' #Property: Propriétés
    Private m_CloseCmd As ICommand = Nothing

    Public ReadOnly Property CloseCommand() As ICommand
        Get
            Return m_CloseCmd
        End Get
    End Property
    ''' <summary>
    ''' Like Apply, Close is disabled while any validation error remains, so the silent save never
    ''' runs with errors.
    ''' </summary>
    Public Function CanClose(Parameter As Object) As Boolean
        If Parameter IsNot Nothing Then
            Dim RibWin = DirectCast(Parameter, Window)
            Return [Error] = String.Empty
        Else
            Return False
        End If
    End Function

#End Region

#Region "CancelCmd ICommand CancelCommand"

    ' #Property: Propriétés
    Private m_CancelCmd As ICommand = Nothing
    Public ReadOnly Property CancelCommand() As ICommand
        Get
            Return m_CancelCmd
        End Get
    End Property
    ''' <summary>
    ''' Always enabled, so the window can be left even when its values are invalid.
    ''' </summary>
    Public Function CanCancel(Parameter As Object) As Boolean
        Return True
    End Function

#End Region
#End Region 'Commandes
#Region "Events actions"

    ''' <summary>
    ''' Keeps derived values in step with user edits, but only after construction.
    ''' </summary>
    Private Sub ViewModel_PropertyChanged(sender As Object, e As PropertyChangedEventArgs) Handles MyBase.PropertyChanged
        If IsInitialized Then
            ' dès que LocalPath change les chemins d'accès sont modifiés
            If e.PropertyName = "LocalPath" Then
                SupportCurrentPath = If(LocalPath, SupportLocal, SupportReseau)
                ' The routing preference and additional family paths are rebuilt when the support changes.
                XmlRoutingPreferenceFilePath = CombinePath(SupportCurrentPath, DirRoutingPreference)
                XmlAdditionalFamilyPathsFilePath = CombinePath(SupportCurrentPath, DirRoutingPreference)
            End If
            If e.PropertyName = "Error" Then
                ' Status shows the current validation error, or "..." when there is none.
                Status = If(String.IsNullOrWhiteSpace([Error]), "...", [Error])
            End If
        End If
    End Sub

#End Region

End Class
End Namespace
