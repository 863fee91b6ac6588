' Backs a WPF preferences window whose settings are stored in HKCU under keys named by the add-in
' version: the local and network support roots, library and data folders, XML file names, and
' option flags. The constructor reads the version and loads the stored values. It then builds
' absolute folders by joining the active support root (local or network, chosen by LocalPath) with
' each relative folder through CombinePath, and fills two lists from disk. Once IsInitialized is
' set, changing LocalPath makes the PropertyChanged handler rebuild those folders and reload the
' lists. Four relay commands save through ApplyService (Apply after confirmation, Close without
' it), reset to defaults, or close the window, and SetRegValues writes the edited values back
' under the same keys. Option Compare Text makes every = comparison of strings in this file
' case-insensitive.
Option Compare Text
Imports System.Collections.ObjectModel
Imports System.ComponentModel
Imports System.ComponentModel.DataAnnotations
Imports System.Environment
Imports System.IO
Imports System.Windows
Imports System.Windows.Input
Imports System.Xml
Imports System.Xml.Linq
Imports Gravity.WIN.Common.FilesFolders
Imports Gravity.WIN.Common.RegistreUtils

Namespace MVVM
Public Class ViewModel
    Inherits ViewBase(Of ViewModel)

    Dim m_Title As String
    Property IsDebug As Visibility = Visibility.Hidden
    ''' <summary>
    ''' Set to False by Apply and Default when the service reports success.
    ''' </summary>
    Property DataChanged As Boolean

    ''' <summary>
    ''' Guards the PropertyChanged handler, so the property sets made while the constructor loads
    ''' values do not trigger the LocalPath reload.
    ''' </summary>
    Property IsInitialized As Boolean
    ''' <summary>Constructeur</summary>
    Sub New()
        Status = "..."
        ' Must come first, because every registry key and default folder read below embeds the
        ' version.
        AddinVersion = FileFolderWinUtils.GetAddInVersion()
        GetRegValues()
        ' The lists are created only after GetRegValues and before the two loaders, which Clear
        ' them in place.
        ListAdditionalFamilyPaths = New ObservableCollection(Of String)
        ListAutoParameterFiles = New ObservableCollection(Of String)
        ' Depends on XmlRoutingPreferenceFilePath and XmlAdditionalFamilyPathsFileName, which
        ' GetRegValues has just set.
        GetAdditionalFamilyPaths(m_AddinVersion)
        GetListAutoParameterFiles()
        ' Replaces the GravityFamilyBasePath value read from the registry with the path built from
        ' the active support root and library folder.
        PathBaseFamilyGravity = GetPathBaseFamilyGravity()
        InitRelayCommand()

        ' Shows any error text present after loading, or the placeholder. From here on the handler
        ' keeps Status in step with Error notifications.
        Status = If(String.IsNullOrWhiteSpace([Error]), "...", [Error])
        ' Set last. GetRegValues sets LocalPath before the lists exist, and if the handler were
        ' active then, its reload would call Clear on Nothing.
        IsInitialized = True
    End Sub
#Region "Properties"
    <Required(ErrorMessage:="Support Réseau : est obligatoire")>
    <ExistPath(ErrorMessage:="Support Réseau : Le dossier n'existe pas !.")>
    Property SupportReseau As String
        Set(value As String)
            m_SupportReseau = value
            NotifyPropertyChanged("SupportReseau")
        End Set
        Get
            Return m_SupportReseau
        End Get
    End Property
    Dim m_SupportReseau As String

    <Required(ErrorMessage:="Support Local : est obligatoire")>
    <ExistPath(ErrorMessage:="Support Local : Le dossier n'existe pas !.")>
    Property SupportLocal As String
        Set(value As String)
            m_SupportLocal = value
            NotifyPropertyChanged("SupportLocal")
        End Set
        Get
            Return m_SupportLocal
        End Get
    End Property
    Dim m_SupportLocal As String

    Property LocalPath As Boolean
        Set(value As Boolean)
            m_LocalPath = value
            NotifyPropertyChanged("LocalPath")
        End Set
        Get
            Return m_LocalPath
        End Get
    End Property
    Dim m_LocalPath As Boolean

    ''' <summary>
    ''' Derived from LocalPath in GetRegValues and in the handler, and never written by
    ''' SetRegValues.
    ''' </summary>
    Property SupportCurrentPath As String
        Set(value As String)
            m_SupportCurrentPath = value
        End Set
        Get
            Return m_SupportCurrentPath
        End Get
    End Property
    Dim m_SupportCurrentPath As String

    ''' <summary>
    ''' Like the other Dir properties, it holds a path of the form "..\sub" when
    ''' SubstituePathToShort could shorten it against the active support root, and otherwise the
    ''' path exactly as read.
    ''' </summary>
    <Required(ErrorMessage:="Librairie Local Gravity : est obligatoire")>
    <ExistSubPath("DirLocalLibraryGravity", ErrorMessage:="Librairie Local Gravity : Le dossier n'existe pas !.")>
    Property DirLocalLibraryGravity As String 'ex:..\Libraries\French_INTL
        Set(value As String)
            m_DirLocalLibraryGravity = value
            NotifyPropertyChanged("DirLocalLibraryGravity")
        End Set
        Get
            Return m_DirLocalLibraryGravity
        End Get
    End Property
    Dim m_DirLocalLibraryGravity As String

    <Required(ErrorMessage:="Librairie Réseau Gravity : est obligatoire")>
    <ExistSubPath("DirNetWorkLibraryGravity", ErrorMessage:="Librairie Réseau Gravity : Le dossier n'existe pas !.")>
    Property DirNetWorkLibraryGravity As String 'ex:..\Libraries\French_INTL 
        Set(value As String)
            m_DirNetWorkLibraryGravity = value
            NotifyPropertyChanged("DirNetWorkLibraryGravity")
        End Set
        Get
            Return m_DirNetWorkLibraryGravity
        End Get
    End Property
    Dim m_DirNetWorkLibraryGravity As String

    <Required(ErrorMessage:="RoutingPreference : est obligatoire")>
    <ExistSubPath("DirRoutingPreference", ErrorMessage:="RoutingPreference : Le dossier n'existe pas !.")>
    Property DirRoutingPreference As String
        Set(value As String)
            m_DirRoutingPreference = value
            NotifyPropertyChanged("DirRoutingPreference")
        End Set
        Get
            Return m_DirRoutingPreference
        End Get
    End Property
    Dim m_DirRoutingPreference As String

    <Required(ErrorMessage:="RollingOffset : est obligatoire")>
    <ExistSubPath("DirRollingOffset", ErrorMessage:="RollingOffset : Le dossier n'existe pas !.")>
    Property DirRollingOffset As String
        Set(value As String)
            m_DirRollingOffset = value
            NotifyPropertyChanged("DirRollingOffset")
        End Set
        Get
            Return m_DirRollingOffset
        End Get
    End Property
    Dim m_DirRollingOffset As String

    <Required(ErrorMessage:="AutoParameter : est obligatoire")>
    <ExistSubPath("DirAutoParameter", ErrorMessage:="AutoParameter : Le dossier n'existe pas !.")>
    Property DirAutoParameter As String
        Set(value As String)
            m_DirAutoParameter = value
            NotifyPropertyChanged("DirAutoParameter")
        End Set
        Get
            Return m_DirAutoParameter
        End Get
    End Property
    Dim m_DirAutoParameter As String

    <Required(ErrorMessage:="SymbolManager  : est obligatoire")>
    <ExistSubPath("DirSymbolManager", ErrorMessage:="SymbolManager  : Le dossier n'existe pas !.")>
    Property DirSymbolManager As String
        Set(value As String)
            m_DirSymbolManager = value
            NotifyPropertyChanged("DirSymbolManager")
        End Set
        Get
            Return m_DirSymbolManager
        End Get
    End Property
    Dim m_DirSymbolManager As String

    ''' <summary>
    ''' Holds an absolute path. Unlike the Dir values, it never passes through SubstituePathToShort.
    ''' </summary>
    <Required(ErrorMessage:="Base Family Gravity  : est obligatoire")>
    <ExistSubPath("PathBaseFamilyGravity", ErrorMessage:="Base Family Gravity  : Le dossier n'existe pas !.")>
    Property PathBaseFamilyGravity As String
        Set(value As String)
            m_PathBaseFamilyGravity = value
            NotifyPropertyChanged("PathBaseFamilyGravity")
        End Set
        Get
            Return m_PathBaseFamilyGravity
        End Get
    End Property
    Dim m_PathBaseFamilyGravity As String

    <Required(ErrorMessage:="Base Family Revit  : est obligatoire")>
    <ExistSubPath("PathBaseFamilyRevit", ErrorMessage:="Base Family Revit  : Le dossier n'existe pas !.")>
    Property PathBaseFamilyRevit As String
        Set(value As String)
            m_PathBaseFamilyRevit = value
            NotifyPropertyChanged("PathBaseFamilyRevit")
        End Set
        Get
            Return m_PathBaseFamilyRevit
        End Get
    End Property
    Dim m_PathBaseFamilyRevit As String

    Property IncludeRevitFolder As Boolean
        Set(value As Boolean)
            m_IncludeRevitFolder = value
            NotifyPropertyChanged("IncludeRevitFolder")
        End Set
        Get
            Return m_IncludeRevitFolder
        End Get
    End Property
    Dim m_IncludeRevitFolder As Boolean


    ''' <summary>
    ''' Holds a folder, not a file. The additional family list loader reads its file from
    ''' XmlRoutingPreferenceFilePath, which is built from the same two parts.
    ''' </summary>
    <Required(ErrorMessage:="Additional Family : est obligatoire")>
    <ExistPath(ErrorMessage:="Additional Family : Le dossier n'existe pas !.")>
    Property XmlAdditionalFamilyPathsFilePath As String
        Set(value As String)
            m_XmlAdditionalFamilyPathsFilePath = value
            NotifyPropertyChanged("XmlAdditionalFamilyPathsFilePath")
        End Set
        Get
            Return m_XmlAdditionalFamilyPathsFilePath
        End Get
    End Property
    Dim m_XmlAdditionalFamilyPathsFilePath As String

    Property XmlAdditionalFamilyPathsFileName As String
        Set(value As String)
            m_XmlAdditionalFamilyPathsFileName = value
            NotifyPropertyChanged("XmlAdditionalFamilyPathsFileName")
        End Set
        Get
            Return m_XmlAdditionalFamilyPathsFileName
        End Get
    End Property
    Dim m_XmlAdditionalFamilyPathsFileName As String

    ''' <summary>
    ''' Both loaders clear and refill this same instance, so a bound view follows the changes
    ''' through the collection's own notifications.
    ''' </summary>
    Property ListAdditionalFamilyPaths As ObservableCollection(Of String)
        Set(value As ObservableCollection(Of String))
            m_ListAdditionalFamilyPaths = value
            NotifyPropertyChanged("ListAdditionalFamilyPaths")
        End Set
        Get
            Return m_ListAdditionalFamilyPaths
        End Get
    End Property
    Dim m_ListAdditionalFamilyPaths As ObservableCollection(Of String)

    Property UseAdditionalFamilyPaths As Boolean
        Set(value As Boolean)
            m_UseAdditionalFamilyPaths = value
            NotifyPropertyChanged("UseAdditionalFamilyPaths")
        End Set
        Get
            Return m_UseAdditionalFamilyPaths
        End Get
    End Property
    Dim m_UseAdditionalFamilyPaths As Boolean

    <Required(ErrorMessage:="Routing Preference : est obligatoire")>
    <ExistPath(ErrorMessage:="Routing Preference : Le dossier n'existe pas !.")>
    Property XmlRoutingPreferenceFilePath As String
        Set(value As String)
            m_XmlRoutingPreferenceFilePath = value
            NotifyPropertyChanged("XmlRoutingPreferenceFilePath")
        End Set
        Get
            Return m_XmlRoutingPreferenceFilePath
        End Get
    End Property
    Dim m_XmlRoutingPreferenceFilePath As String

    Property XmlRoutingPreferenceFileName As String
        Set(value As String)
            m_XmlRoutingPreferenceFileName = value
            NotifyPropertyChanged("XmlRoutingPreferenceFileName")
        End Set
        Get
            Return m_XmlRoutingPreferenceFileName
        End Get
    End Property
    Dim m_XmlRoutingPreferenceFileName As String

    Property UseGravityRoutage As Boolean
        Set(value As Boolean)
            m_UseGravityRoutage = value
            NotifyPropertyChanged("UseGravityRoutage")
        End Set
        Get
            Return m_UseGravityRoutage
        End Get
    End Property
    Dim m_UseGravityRoutage As Boolean

    <Required(ErrorMessage:="Auto Parameter : est obligatoire")>
    <ExistPath(ErrorMessage:="Auto Parameter : Le dossier n'existe pas !.")>
    Property XmlAutoParameterFilePath As String
        Set(value As String)
            m_XmlAutoParameterFilePath = value
            NotifyPropertyChanged("XmlAutoParameterFilePath")
        End Set
        Get
            Return m_XmlAutoParameterFilePath
        End Get
    End Property
    Dim m_XmlAutoParameterFilePath As String

    Property XmlAutoParameterFileName As String
        Set(value As String)
            m_XmlAutoParameterFileName = value
            NotifyPropertyChanged("XmlAutoParameterFileName")
        End Set
        Get
            Return m_XmlAutoParameterFileName
        End Get
    End Property
    Dim m_XmlAutoParameterFileName As String


    ''' <summary>
    ''' Holds bare file names of the *.txt files in XmlAutoParameterFilePath, without their folder.
    ''' </summary>
    Property ListAutoParameterFiles As ObservableCollection(Of String)
        Set(value As ObservableCollection(Of String))
            m_ListAutoParameterFiles = value
            NotifyPropertyChanged("ListAutoParameterFiles")
        End Set
        Get
            Return m_ListAutoParameterFiles
        End Get
    End Property
    Dim m_ListAutoParameterFiles As ObservableCollection(Of String)

    ''' <summary>
    ''' Raises no notification. It is set once in the constructor, before anything reads it.
    ''' </summary>
    Property AddinVersion As String
        Set(value As String)
            m_AddinVersion = value
        End Set
        Get
            Return m_AddinVersion
        End Get
    End Property
    Dim m_AddinVersion As String

#End Region
#Region "Privates Values"
    Public ReadOnly Property InstallLocation As String
        Get
            Return m_InstallLocation
        End Get
    End Property
    Dim m_InstallLocation As String
    ''' <summary>
    ''' Order matters: LocalPath and both support roots must be set before SubstituePathToShort
    ''' runs, and SupportCurrentPath must be set before the CombinePath calls.
    ''' </summary>
    Private Sub GetRegValues()
        ' CommonApplicationData is used only to build the fallback base family folders below.
        Dim CommonAppData = GetFolderPath(SpecialFolder.CommonApplicationData)
        Dim ExtGravDir = Path.Combine(CommonAppData, $"Gravity\{AddinVersion}\Libraries\French_INTL")
        Dim ExtRvtDir = Path.Combine(CommonAppData, $"Autodesk\RVT {AddinVersion}\Libraries")

        LocalPath = CsRegistre.GetRegBool(RegRootKey.HKCU, AddinVersion, "DATAS", "LocalPath", True)

        ' Each GetRegSZ call supplies the default returned when the value is absent. Both support
        ' roots fall back to the same folder.
        SupportLocal = CsRegistre.GetRegSZ(RegRootKey.HKCU, AddinVersion, "DATAS", "SupportLocal", $"C:\ProgramData\Gravity\{AddinVersion}", False)
        SupportReseau = CsRegistre.GetRegSZ(RegRootKey.HKCU, AddinVersion, "DATAS", "SupportReseau", $"C:\ProgramData\Gravity\{AddinVersion}", False)

        ' Example: LocalPath True and SupportLocal "C:\Support" give "C:\Support", the root that
        ' every folder built below is joined to.
        SupportCurrentPath = If(LocalPath, SupportLocal, SupportReseau)

        'Valeurs stockées en absolu puis converties en chemin relatif si le chemain relatif existe
        DirLocalLibraryGravity = SubstituePathToShort(CsRegistre.GetRegSZ(RegRootKey.HKCU, AddinVersion, "FAMILIES", "PathLocalLibraryGravity", "..\Libraries\French_INTL", False)) 'ex:..\Libraries\French_INTL
        ' An absolute value that starts with the active support root is shortened, so
        ' "C:\Support\Libraries\French_INTL" becomes "..\Libraries\French_INTL".
        DirNetWorkLibraryGravity = SubstituePathToShort(CsRegistre.GetRegSZ(RegRootKey.HKCU, AddinVersion, "FAMILIES", "PathNetworkLibraryGravity", "..\Libraries\French_INTL", False)) 'ex:..\Libraries\French_INTL

        DirRoutingPreference = SubstituePathToShort(CsRegistre.GetRegSZ(RegRootKey.HKCU, AddinVersion, "ROUTINGPREFERENCE", "PathRoutingPreference", "..\Datas\RoutingPreference", False))
        DirRollingOffset = SubstituePathToShort(CsRegistre.GetRegSZ(RegRootKey.HKCU, AddinVersion, "ROLLINGOFFSET", "PathRollingOffset", "..\Datas\RollingOffset", False))
        DirAutoParameter = SubstituePathToShort(CsRegistre.GetRegSZ(RegRootKey.HKCU, AddinVersion, "AUTOPARAMETER", "PathAutoParameter", "..\Datas\AutoParameter", False))
        DirSymbolManager = SubstituePathToShort(CsRegistre.GetRegSZ(RegRootKey.HKCU, AddinVersion, "SYMBOLMANAGER", "PathSymbolManager", "..\Datas\SymbolManager", False))


        ' Read here for completeness, but the constructor then overwrites it with
        ' GetPathBaseFamilyGravity.
        PathBaseFamilyGravity = CsRegistre.GetRegSZ(RegRootKey.HKCU, m_AddinVersion, "FAMILIES", "GravityFamilyBasePath", ExtGravDir, False)
        PathBaseFamilyRevit = CsRegistre.GetRegSZ(RegRootKey.HKCU, m_AddinVersion, "FAMILIES", "RevitFamilyBasePath", ExtRvtDir, False)

        ' Rebuilt from the support root and relative folder rather than read back, although
        ' SetRegValues stores the routing preference and additional family paths.
        XmlRoutingPreferenceFilePath = CombinePath(SupportCurrentPath, DirRoutingPreference)
        XmlAutoParameterFilePath = CombinePath(SupportCurrentPath, DirAutoParameter)
        ' Uses DirRoutingPreference, so this folder always equals XmlRoutingPreferenceFilePath as
        ' loaded.
        XmlAdditionalFamilyPathsFilePath = CombinePath(SupportCurrentPath, DirRoutingPreference)

        XmlRoutingPreferenceFileName = CsRegistre.GetRegSZ(RegRootKey.HKCU, m_AddinVersion, "ROUTINGPREFERENCE", "XmlRoutingPreferenceFileName", "Gravity PE-HD.routingPreferences.xml", False)
        XmlAutoParameterFileName = CsRegistre.GetRegSZ(RegRootKey.HKCU, m_AddinVersion, "AUTOPARAMETER", "XmlAutoParameterFileName", "DataProfileParameter.xml", False)
        XmlAdditionalFamilyPathsFileName = CsRegistre.GetRegSZ(RegRootKey.HKCU, m_AddinVersion, "ROUTINGPREFERENCE", "XmlAdditionalFamilyPathsFileName", "AdditionalFamilyPaths.xml", False)
        UseGravityRoutage = CsRegistre.GetRegBool(RegRootKey.HKCU, m_AddinVersion, "ROUTINGPREFERENCE", "UseGravityRoutage", True)

        IncludeRevitFolder = CsRegistre.GetRegBool(RegRootKey.HKCU, m_AddinVersion, "ROUTINGPREFERENCE", "IncludeRevitFolder", True)
    End Sub
    ''' <summary>
    ''' Writes the current values under the same sections and names that GetRegValues reads. Dir
    ''' values are saved as held, so a path shortened on load is stored in its "..\" form.
    ''' </summary>
    Public Sub SetRegValues()
        CsRegistre.SetRegBool(RegRootKey.HKCU, AddinVersion, "DATAS", "LocalPath", LocalPath, False)
        CsRegistre.SetRegSZ(RegRootKey.HKCU, AddinVersion, "DATAS", "SupportLocal", SupportLocal, False)

        CsRegistre.SetRegSZ(RegRootKey.HKCU, AddinVersion, "DATAS", "SupportReseau", SupportReseau, False)

        CsRegistre.SetRegSZ(RegRootKey.HKCU, AddinVersion, "FAMILIES", "PathLocalLibraryGravity", DirLocalLibraryGravity, False)
        CsRegistre.SetRegSZ(RegRootKey.HKCU, AddinVersion, "FAMILIES", "PathNetworkLibraryGravity", DirNetWorkLibraryGravity, False)

        CsRegistre.SetRegSZ(RegRootKey.HKCU, AddinVersion, "ROUTINGPREFERENCE", "PathRoutingPreference", DirRoutingPreference, False)
        CsRegistre.SetRegSZ(RegRootKey.HKCU, AddinVersion, "ROLLINGOFFSET", "PathRollingOffset", DirRollingOffset, False)
        CsRegistre.SetRegSZ(RegRootKey.HKCU, AddinVersion, "AUTOPARAMETER", "PathAutoParameter", DirAutoParameter, False)
        CsRegistre.SetRegSZ(RegRootKey.HKCU, AddinVersion, "SYMBOLMANAGER", "PathSymbolManager", DirSymbolManager, False)

        CsRegistre.SetRegSZ(RegRootKey.HKCU, m_AddinVersion, "FAMILIES", "GravityFamilyBasePath", PathBaseFamilyGravity, False)
        CsRegistre.SetRegSZ(RegRootKey.HKCU, m_AddinVersion, "FAMILIES", "RevitFamilyBasePath", PathBaseFamilyRevit, False)

        CsRegistre.SetRegSZ(RegRootKey.HKCU, m_AddinVersion, "ROUTINGPREFERENCE", "XmlRoutingPreferenceFileName", XmlRoutingPreferenceFileName, False)
        CsRegistre.SetRegSZ(RegRootKey.HKCU, m_AddinVersion, "AUTOPARAMETER", "XmlAutoParameterFileName", XmlAutoParameterFileName, False)
        ' These two full paths are stored, but GetRegValues never reads them back and rebuilds
        ' both instead.
        CsRegistre.SetRegSZ(RegRootKey.HKCU, m_AddinVersion, "ROUTINGPREFERENCE", "XmlRoutingPreferenceFilePath", XmlRoutingPreferenceFilePath, False)
        CsRegistre.SetRegSZ(RegRootKey.HKCU, m_AddinVersion, "ROUTINGPREFERENCE", "XmlAdditionalFamilyPathsFileName", XmlAdditionalFamilyPathsFileName, False)
        CsRegistre.SetRegSZ(RegRootKey.HKCU, m_AddinVersion, "ROUTINGPREFERENCE", "XmlAdditionalFamilyPathsFilePath", XmlAdditionalFamilyPathsFilePath, False)
        CsRegistre.SetRegBool(RegRootKey.HKCU, m_AddinVersion, "ROUTINGPREFERENCE", "UseGravityRoutage", UseGravityRoutage, False)

        CsRegistre.SetRegBool(RegRootKey.HKCU, m_AddinVersion, "ROUTINGPREFERENCE", "IncludeRevitFolder", IncludeRevitFolder, False)
    End Sub
    Private Function ApplyValuesMessage() As Boolean
        ' Button2 (No) is the default, so pressing Enter declines. Only an explicit Yes returns
        ' True.
        Dim result = Forms.MessageBox.Show("Voulez-vous vraiment sauvegarder les valeurs ?", "Sauvegarde les Préférences", Forms.MessageBoxButtons.YesNo, Forms.MessageBoxIcon.Exclamation, Forms.MessageBoxDefaultButton.Button2)
        Return result = Forms.DialogResult.Yes
    End Function
    ''' <summary>
    ''' A folder that is missing, or a path that is Nothing, leaves the list empty, because
    ''' Directory.Exists returns False for both.
    ''' </summary>
    Private Sub GetListAutoParameterFiles()
        ListAutoParameterFiles.Clear()
        If Not (Directory.Exists(XmlAutoParameterFilePath)) Then Exit Sub
        Dim files = Directory.GetFiles(XmlAutoParameterFilePath, "*.txt")
        For Each item As String In files
            ListAutoParameterFiles.Add(Path.GetFileName(item))
        Next
    End Sub
    ''' <summary>
    ''' Fills ListAdditionalFamilyPaths from the pathname attribute of each FamilyPath child of the
    ''' root. A missing file, or one that cannot be opened, leaves the list empty. A FamilyPath
    ''' without pathname is skipped by the inner Catch. Malformed XML throws from Load after the
    ''' reader is closed, and during construction that reaches the caller.
    ''' </summary>
    Private Sub GetAdditionalFamilyPaths(AddinVersion As String)
        ListAdditionalFamilyPaths.Clear()
        Dim reader As IO.StreamReader = Nothing
        Dim datapath = FileFolderAppUtils.GetCommonApplicationDataPath(AddinVersion)
        ' The file is looked up in the routing preference folder. CombinePath only strips "..\"
        ' and then joins the two parts.
        Dim XmlFilePath = CombinePath(XmlRoutingPreferenceFilePath, XmlAdditionalFamilyPathsFileName)
        If Not File.Exists(XmlFilePath) Then Exit Sub

        Try
            reader = New IO.StreamReader(XmlFilePath)
        Catch ex As Exception

        End Try
        ' A StreamReader that failed to open (file locked or access denied) leaves reader at
        ' Nothing, and the method returns with the list already cleared.
        If reader Is Nothing Then Exit Sub
        Try
        ' Setting XmlResolver to Nothing stops the reader from fetching any external DTD or entity
        ' that the file references.
        Dim xml = XDocument.Load(New XmlTextReader(reader) With {.XmlResolver = Nothing})
        Dim familyPaths As IEnumerable(Of XElement) = xml.Root.Elements("FamilyPath")
        For Each elem As XElement In familyPaths
            Try
                ' Attribute returns Nothing when pathname is absent, so .Value throws
                ' NullReferenceException, which the empty Catch absorbs for that element only.
                Dim path = elem.Attribute(XName.Get("pathname")).Value
                ListAdditionalFamilyPaths.Add(path)
            Catch ex As Exception

            End Try

        Next
        Finally
            ' Runs on success or on a Load error, so the file handle is released before any
            ' exception leaves the method.
            reader.Close()
        End Try
    End Sub
    ''' <summary>
    ''' Example: LocalPath True, SupportCurrentPath "C:\Support" and DirLocalLibraryGravity
    ''' "..\Libraries\French_INTL" give "C:\Support\Libraries\French_INTL". SupportCurrentPath must
    ''' already match LocalPath, which is why the handler updates it first.
    ''' </summary>
    Private Function GetPathBaseFamilyGravity() As String
        Return If(LocalPath, CombinePath(SupportCurrentPath, DirLocalLibraryGravity), CombinePath(SupportCurrentPath, DirNetWorkLibraryGravity))
    End Function
    ''' <summary>
    ''' Only paths under the active root are shortened. A path under the other support root, or
    ''' anywhere else, is returned unchanged.
    ''' </summary>
    Private Function SubstituePathToShort(sPath As String) As String
        Dim SupportPath = If(LocalPath, SupportLocal, SupportReseau)
        Dim sSubPath = sPath
        ' String.StartsWith is not affected by Option Compare Text, so this prefix test is
        ' case-sensitive. Replace substitutes every occurrence of the root, not only the leading
        ' one.
        If sPath.StartsWith(SupportPath) Then sSubPath = sPath.Replace(SupportPath, "..")
        Return sSubPath
    End Function
    ''' <summary>
    ''' Resolves a stored path against the active support root. Empty input gives the root itself,
    ''' an existing directory is returned as is, and any other relative path is combined with the
    ''' root.
    ''' </summary>
    Private Function SubstitueShortToPath(SubPath As String) As String
        Dim SupportPath = If(LocalPath, SupportLocal, SupportReseau)
        Dim sPath = SupportPath

        If Not String.IsNullOrEmpty(SubPath) Then
            If SubPath.StartsWith("..\") Then
                SubPath = SubPath.Replace("..\", "")
            ElseIf Directory.Exists(SubPath) Then
                sPath = SubPath
            Else
                sPath = Path.Combine(SupportPath, SubPath)
            End If
        End If
        Return sPath
    End Function
    ''' <summary>
    ''' Example: "C:\Support" and "..\Datas\AutoParameter" give "C:\Support\Datas\AutoParameter". An
    ''' absolute SubPath is returned by Path.Combine on its own, and either argument being Nothing
    ''' makes Path.Combine throw ArgumentNullException.
    ''' </summary>
    Function CombinePath(RootPath As String, SubPath As String) As String
        If Not String.IsNullOrEmpty(SubPath) AndAlso SubPath.StartsWith("..\") Then
            ' Replace removes every "..\" in the string, not only the leading one.
            SubPath = SubPath.Replace("..\", "")
        End If
        Return Path.Combine(RootPath, SubPath)
    End Function
#End Region
#Region "RelayCommand"

    ''' <summary>
    ''' Shows the current error text, or "..." when there is none or an action failed.
    ''' </summary>
    Property Status As String
        Set(value As String)
            m_Status = value
            NotifyPropertyChanged("Status")
        End Set
        Get
            Return m_Status
        End Get
    End Property
    Dim m_Status As String

    ''' <summary>
    ''' Each RelayCommand pairs an execute delegate with one of the Can functions below as its
    ''' enable check.
    ''' </summary>
    Private Sub InitRelayCommand()
        m_ApplyCmd = New RelayCommand(
        Sub(Parameter As Object)

            ' Any exception from the dialog or the save is shown to the user, which leaves
            ' DataChanged and Status as they were.
            Try
                Dim confirmed = ApplyValuesMessage()
                If confirmed Then

                    ' On failure only Status is reset. The message box is shown only when
                    ' something throws.
                    If ApplyService.SaveToRegistre(Me) Then
                        DataChanged = False
                    Else
                        Status = "..."
                    End If
                End If

            Catch ex As Exception
                Forms.MessageBox.Show(ex.Message, "Sauvegarde les Préférences", Forms.MessageBoxButtons.OK, Forms.MessageBoxIcon.Error)
            End Try

        End Sub, AddressOf CanApply)


        m_DefaultCmd = New RelayCommand(
        Sub(Parameter As Object)

            ' Unlike Apply, any exception from SetDefault is discarded without a message, and
            ' DataChanged stays as it was.
            Try

                If ApplyService.SetDefault(Me) Then
                    DataChanged = False
                Else
                    Status = "..."
                End If

            Catch ex As Exception

            End Try

        End Sub, AddressOf CanDefault)


        m_CloseCmd = New RelayCommand(
        Sub(Parameter As Object)

            Try
                ' Close saves without the confirmation Apply asks for. It closes the window only
                ' when SaveToRegistre succeeds.
                Dim saved = ApplyService.SaveToRegistre(Me)
                If Not saved Then
                    Forms.MessageBox.Show("Les préférences n'ont pas été sauvegardées.", "Sauvegarde les Préférences", Forms.MessageBoxButtons.OK, Forms.MessageBoxIcon.Error)
                    Exit Sub
                End If


                ' DirectCast runs before the branch, so a parameter that is not a Window throws
                ' InvalidCastException here, and the Catch below shows it even when
                ' Application.Current exists.
                Dim paramWindow = DirectCast(Parameter, Window)
                If Application.Current IsNot Nothing Then
                    ' Single throws unless exactly one open window has this view model as
                    ' DataContext. The Catch reports that exception, and the window stays open.
                    Dim window = Application.Current.Windows.Cast(Of Window)().[Single](Function(w) w.DataContext Is Me)
                    window.Close()
                Else
                    ' Used when the window is hosted without a WPF Application object, where the
                    ' command parameter is the only way to reach the window.
                    paramWindow.Close()
                End If


            Catch ex As Exception
                Forms.MessageBox.Show(ex.Message, "Sauvegarde les Préférences", Forms.MessageBoxButtons.OK, Forms.MessageBoxIcon.Error)
            End Try

        End Sub, AddressOf CanClose)


        ' Closes without saving. Any exception, including a failed Single lookup, is discarded and
        ' the window stays open.
        m_CancelCmd = New RelayCommand(
        Sub(Parameter As Object)

            Try

                ' DirectCast of Nothing yields Nothing, so a missing parameter matters only when
                ' Application.Current is Nothing, where Close throws and the empty Catch absorbs
                ' it.
                Dim paramWindow = DirectCast(Parameter, Window)
                If Application.Current IsNot Nothing Then
                    Dim window = Application.Current.Windows.Cast(Of Window)().Single(Function(w) w.DataContext Is Me)
                    window.Close()
                Else
                    paramWindow.Close()
                End If

            Catch ex As Exception

            End Try

        End Sub, AddressOf CanCancel)
    End Sub

#Region "RelayCommand ApplyCommand"
    Property MsgApply As String
        Set(value As String)
            m_MsgApply = value
            NotifyPropertyChanged("MsgApply")
        End Set
        Get
            Return m_MsgApply
        End Get
    End Property
    Dim m_MsgApply As String = String.Empty

    ''' <summary>Commande RelayCommand de l'application</summary>
    ReadOnly Property ApplyCommand As ICommand
        Get
            Return m_ApplyCmd
        End Get
    End Property
    Dim m_ApplyCmd As ICommand = Nothing

    ''' <summary> Vérifie les conditions pour Executer Apply </summary>
    Function CanApply(ByVal Parameter As Object) As Boolean
        ''Testee si aucune erreur ne subsitste
        Return If(Parameter IsNot Nothing, [Error] = String.Empty, False)
    End Function
#End Region

#Region "RelayCommand DefaultCommand"
    Property MsgDefault As String
        Set(value As String)
            m_MsgDefault = value
            NotifyPropertyChanged("MsgDefault")
        End Set
        Get
            Return m_MsgDefault
        End Get
    End Property
    Dim m_MsgDefault As String = String.Empty

    ''' <summary>Commande RelayCommand de l'application</summary>
    ReadOnly Property DefaultCommand As ICommand
        Get
            Return m_DefaultCmd
        End Get
    End Property
    Dim m_DefaultCmd As ICommand = Nothing

    ''' <summary> Vérifie les conditions pour Executer Default </summary>
    Function CanDefault(ByVal Parameter As Object) As Boolean
        ' Default is always enabled, whatever the error state.
        Return True
    End Function
#End Region

#Region "RelayCommand CloseCommand"

    ReadOnly Property CloseCommand As ICommand
        Get
            Return m_CloseCmd
        End Get
    End Property
    Dim m_CloseCmd As ICommand = Nothing

    ''' <summary> Vérifie les conditions pour Executer Close </summary>
    Function CanClose(ByVal Parameter As Object) As Boolean
        ' Shared rule with CanApply: a window parameter must be passed and the error text must be
        ' empty. In VB, Nothing = String.Empty is True, so an Error of Nothing counts as no error.
        Return If(Parameter IsNot Nothing, [Error] = String.Empty, False)
    End Function

#End Region

#Region "RelayCommand CancelCommand"

    ReadOnly Property CancelCommand As ICommand
        Get
            Return m_CancelCmd
        End Get
    End Property
    Dim m_CancelCmd As ICommand = Nothing

    ''' <summary> Vérifie les conditions pour Executer Cancel </summary>
    Function CanCancel(ByVal Parameter As Object) As Boolean
        ' Cancel stays enabled even when validation errors exist, so the window can always be
        ' closed without saving.
        Return True
    End Function

#End Region

#End Region

    ''' <summary>
    ''' Listens to its own PropertyChanged event, so every NotifyPropertyChanged call in the class
    ''' passes through here.
    ''' </summary>
    Private Sub ViewModel_PropertyChanged(sender As Object, e As PropertyChangedEventArgs) Handles MyBase.PropertyChanged
        ' IsInitialized is set only at the end of the constructor, so everything raised during
        ' loading is ignored.
        If Not IsInitialized Then Exit Sub
        If e.PropertyName = "LocalPath" Then
            ' SupportCurrentPath raises no notification, so this does not re-enter the handler.
            ' The setters below do re-enter it, but their property names pass both tests.
            ' XmlAdditionalFamilyPathsFilePath is rebuilt with the routing preference path, as at
            ' load time.
            SupportCurrentPath = If(LocalPath, SupportLocal, SupportReseau)
            XmlRoutingPreferenceFilePath = CombinePath(SupportCurrentPath, DirRoutingPreference)
            XmlAdditionalFamilyPathsFilePath = CombinePath(SupportCurrentPath, DirRoutingPreference)
            XmlAutoParameterFilePath = CombinePath(SupportCurrentPath, DirAutoParameter)
            ' Both lists are reloaded from the folders just rebuilt, so they reflect the newly
            ' selected support root.
            GetAdditionalFamilyPaths(AddinVersion)
            GetListAutoParameterFiles()
            PathBaseFamilyGravity = GetPathBaseFamilyGravity()
        End If
        ' Refreshes Status each time the Error notification is raised. Option Compare Text makes
        ' this name match case-insensitive.
        If e.PropertyName = "Error" Then
            Status = If(String.IsNullOrWhiteSpace([Error]), "...", [Error])
        End If

    End Sub
End Class
End Namespace
