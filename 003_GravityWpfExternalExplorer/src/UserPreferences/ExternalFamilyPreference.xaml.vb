' Provides a WPF preferences window that edits six settings stored under HKEY_LOCAL_MACHINE
' through CsRegistre: three folder paths and three options. The window is its own DataContext, so
' bound controls read and write the properties, and each setter raises PropertyChanged. Path
' setters also raise the IsPathsChanged dependency property, and the constructor clears it once
' loading ends. The Browse buttons open a folder picker through FindPaths. The data path also goes
' through SetPathDatas, which can create the folder or copy the XML data files from HoldPathDatas.
' OK and Apply write every value back, while Cancel writes nothing.
Option Compare Text

Imports System.ComponentModel
Imports System.Windows
Imports System.Windows.Controls
Imports Gravity.WIN.Common.Messages
Imports Gravity.WIN.Common.FilesFolders
Imports Gravity.WIN.Common.FilesFoldersExplorer
Imports Gravity.WIN.Common.RegistreUtils
Imports System.IO

Namespace UserPreferences
Public Class ExternalFamilyPreferences
    Implements System.ComponentModel.INotifyPropertyChanged
    Private m_PathDatas As String
    Private m_PathListImport As String
    Private m_PathFamilies As String
    Private m_FindCurrentFolder As Boolean
    Private m_MinimizeImage As Boolean
    Private m_AllowRecordFiltering As Boolean
    Private m_HoldPathDatas As String
    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' Registered with empty metadata, so the flag defaults to False until a path setter or the
    ''' constructor assigns it.
    ''' </summary>
    Public Shared ReadOnly IsPathsChangedProperty As DependencyProperty = DependencyProperty.Register("IsPathsChanged", GetType(Boolean), GetType(ExternalFamilyPreferences), New FrameworkPropertyMetadata())

    ''' <summary>
    ''' The order matters: DataContext is set before loading so bindings see the change
    ''' notifications. GetValues assigns through the path setters, which can raise IsPathsChanged,
    ''' so the flag is cleared only after loading finishes.
    ''' </summary>
    Public Sub New()
        Me.InitializeComponent()
        Me.DataContext = Me
        GetValues()
        Me.IsPathsChanged = False
    End Sub

    <Description("Indique si les chemins ont Changés")>
    Public Property IsPathsChanged() As Boolean
        Get
            Return CBool(Me.GetValue(IsPathsChangedProperty))
        End Get
        Set(value As Boolean)
            Me.SetValue(IsPathsChangedProperty, value)
        End Set
    End Property
    ''' <summary>
    ''' Lecture du registre
    ''' </summary>
    Private Sub GetValues()
        ' Missing path entries read as String.Empty. FindCurrentFolder falls back to True, and the
        ' other two options fall back to False.
        PathDatas = CsRegistre.GetRegSZ(RegRootKey.HKEY_LOCAL_MACHINE, "Win", "EXTERNAL EXPLORER", "LocationTreeDatasPath", String.Empty, False)
        PathListImport = CsRegistre.GetRegSZ(RegRootKey.HKEY_LOCAL_MACHINE, "Win", "EXTERNAL EXPLORER", "LocationListImport", String.Empty, False)
        PathFamilies = CsRegistre.GetRegSZ(RegRootKey.HKEY_LOCAL_MACHINE, "Win", "EXTERNAL EXPLORER", "DefaultFamilyPath", String.Empty, False)
        FindCurrentFolder = CsRegistre.GetRegBool(RegRootKey.HKEY_LOCAL_MACHINE, "Win", "EXTERNAL EXPLORER", "FindCurrentFolder", True)
        MinimizeImage = CsRegistre.GetRegBool(RegRootKey.HKEY_LOCAL_MACHINE, "Win", "EXTERNAL EXPLORER", "MinimizeImage", False)
        AllowRecordFiltering = CsRegistre.GetRegBool(RegRootKey.HKEY_LOCAL_MACHINE, "Win", "EXTERNAL EXPLORER", "AllowRecordFiltering", False)
        ' Keeps the data folder as it was loaded. It becomes the copy source for
        ' DataFamilyPaths.xml and Classification.xml when a new data folder is set up, and Apply
        ' does not refresh it.
        HoldPathDatas = PathDatas
    End Sub
    ''' <summary>
    ''' Ecriture dans le registre
    ''' </summary>
    Private Sub SetValues()
        ' The value names must match those in GetValues, or a saved setting will not be read back
        ' on the next load.
        CsRegistre.SetRegSZ(RegRootKey.HKEY_LOCAL_MACHINE, "Win", "EXTERNAL EXPLORER", "LocationTreeDatasPath", PathDatas, False)
        CsRegistre.SetRegSZ(RegRootKey.HKEY_LOCAL_MACHINE, "Win", "EXTERNAL EXPLORER", "LocationListImport", PathListImport, False)
        CsRegistre.SetRegSZ(RegRootKey.HKEY_LOCAL_MACHINE, "Win", "EXTERNAL EXPLORER", "DefaultFamilyPath", PathFamilies, False)
        CsRegistre.SetRegBool(RegRootKey.HKEY_LOCAL_MACHINE, "Win", "EXTERNAL EXPLORER", "FindCurrentFolder", FindCurrentFolder, False)
        CsRegistre.SetRegBool(RegRootKey.HKEY_LOCAL_MACHINE, "Win", "EXTERNAL EXPLORER", "MinimizeImage", MinimizeImage, False)
        CsRegistre.SetRegBool(RegRootKey.HKEY_LOCAL_MACHINE, "Win", "EXTERNAL EXPLORER", "AllowRecordFiltering", AllowRecordFiltering, False)
    End Sub

#Region "Lines Datas to registry"
    Public Property PathDatas() As String
        Get
            Return m_PathDatas
        End Get
        Set(ByVal value As String)
            ' Option Compare Text makes this test case-insensitive, and VB treats Nothing as equal
            ' to "". Changing only the letter case, for example "D:\Datas" to "d:\datas", stores
            ' nothing, leaves the flag alone and raises no notification.
            If value <> m_PathDatas Then
                m_PathDatas = value
                Me.IsPathsChanged = True
                Me.NotifyPropertyChanged("PathDatas")
            End If
        End Set
    End Property

    Public Property PathListImport() As String
        Get
            Return m_PathListImport
        End Get
        Set(ByVal value As String)
            If value <> m_PathListImport Then
                m_PathListImport = value
                Me.IsPathsChanged = True
                Me.NotifyPropertyChanged("PathListImport")
            End If
        End Set
    End Property

    Public Property PathFamilies() As String
        Get
            Return m_PathFamilies
        End Get
        Set(ByVal value As String)
            If value <> m_PathFamilies Then
                m_PathFamilies = value
                Me.IsPathsChanged = True
                Me.NotifyPropertyChanged("PathFamilies")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Plain storage with no notification and no change flag.
    ''' </summary>
    Public Property HoldPathDatas() As String
        Get
            Return m_HoldPathDatas
        End Get
        Set(ByVal value As String)
            m_HoldPathDatas = value
        End Set
    End Property
#End Region

#Region "Lines Options to registry"
    Public Property FindCurrentFolder() As Boolean
        Get
            Return m_FindCurrentFolder
        End Get
        Set(ByVal value As Boolean)
            ' The option setters never touch IsPathsChanged. OK and Apply both write the options
            ' to the registry.
            m_FindCurrentFolder = value
            Me.NotifyPropertyChanged("FindCurrentFolder")
        End Set
    End Property

    Public Property MinimizeImage() As Boolean
        Get
            Return m_MinimizeImage
        End Get
        Set(ByVal value As Boolean)
            m_MinimizeImage = value
            Me.NotifyPropertyChanged("MinimizeImage")
        End Set
    End Property

    Public Property AllowRecordFiltering() As Boolean
        Get
            Return m_AllowRecordFiltering
        End Get
        Set(ByVal value As Boolean)
            m_AllowRecordFiltering = value
            Me.NotifyPropertyChanged("AllowRecordFiltering")
        End Set
    End Property
#End Region
    ''' <summary>
    ''' Unlike the other two paths, the chosen data folder is accepted only after SetPathDatas
    ''' validates it, which may prompt the user to create the folder or import files.
    ''' </summary>
    Private Sub BtnPathDatas_click(sender As Object, e As RoutedEventArgs)
        Dim bCanceled As Boolean = False
        Dim PathSr As String = FindPaths(String.Empty, bCanceled)
        ' exit if no selected
        If Not bCanceled Then
            Dim hold As String = SetPathDatas(PathSr)
            ' SetPathDatas returns an empty string when the data folder is not usable.
            If hold <> String.Empty Then
                PathDatas = hold
            End If
        End If
    End Sub

    Private Sub BtnPathImportList_click(sender As Object, e As RoutedEventArgs)
        Dim bCanceled As Boolean = False
        Dim PathSr As String = FindPaths(String.Empty, bCanceled)
        ' exit if no selected
        If Not bCanceled Then
            ' The import-list and families paths are stored as picked, with no check of their
            ' contents.
            PathListImport = PathSr
        End If
    End Sub

    Private Sub BtnPathFamiles_click(sender As Object, e As RoutedEventArgs)
        Dim bCanceled As Boolean = False
        Dim PathSr As String = FindPaths(String.Empty, bCanceled)
        ' exit if no selected
        If Not bCanceled Then
            PathFamilies = PathSr
        End If
    End Sub
    ''' <summary>
    ''' Rechercher un dossier
    ''' </summary>
    ''' <param name="InitPath">dossier initial</param>
    ''' <param name="Canceled">Annulation de l'oppérateur</param>
    ''' <returns>Dossier selctionné</returns>
    Private Function FindPaths(ByRef InitPath As String, ByRef Canceled As Boolean) As String
        ' The picker starts in CommonApplicationData\Gravity\ when that folder exists, for example
        ' C:\ProgramData\Gravity\, and otherwise in C:\. Canceled is filled by
        ' FileFolderWinUtils.FindPath through ByRef, and a cancelled search returns String.Empty.
        Dim sFolderSelect As String = String.Empty
        ' Init Path
        Dim sPathInit As String = IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData), "Gravity\")
        If InitPath = String.Empty OrElse Not Directory.Exists(InitPath) Then
            ' Examine whether the directory exists
            If Not Directory.Exists(sPathInit) Then
                sPathInit = "C:\"
            End If
        End If
        ' Find Path
        Dim PathFound As String = FileFolderWinUtils.FindPath(Canceled, "Recherche un dossier", sPathInit)
        ' A cancelled picker result is ignored, so callers receive an empty string.
        If Not Canceled Then
            sFolderSelect = PathFound
        End If
        Return sFolderSelect
    End Function

    Private Sub BtnOk_Click(sender As Object, e As RoutedEventArgs)
        ' All six values are written.
        SetValues()
        ' DialogResult tells the ShowDialog caller that the settings were saved.
        Me.DialogResult = True
        Me.Close()
    End Sub

    Private Sub BtnCancel_Click(sender As Object, e As RoutedEventArgs)
        Me.DialogResult = False
        Me.Close()
    End Sub

    Private Sub BtnApply_Click(sender As Object, e As RoutedEventArgs)
        ' Writes unconditionally and clears the flag.
        SetValues()
        ' Clearing the flag after saving keeps the window open with no pending path changes.
        ' HoldPathDatas keeps the originally loaded data folder.
        Me.IsPathsChanged = False
    End Sub

    Private Sub NotifyPropertyChanged(Optional ByVal propertyName As String = "")
        ' An empty propertyName, the default, signals to WPF bindings that every property changed.
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    Private Sub PathDatas_LostFocus(sender As Object, e As RoutedEventArgs)
        ' The sender must be a TextBox. The returned path is discarded, so this handler only runs
        ' the prompts and any folder creation or import, and it does not assign PathDatas.
        Dim sPath As String = TryCast(sender, TextBox).Text
        SetPathDatas(sPath)
    End Sub
    ''' <summary>
    ''' Ecriture du chemin des datas
    ''' </summary>
    ''' <param name="sPathData"></param>
    Private Function SetPathDatas(ByVal sPathData As String) As String
        ' There are three cases, and both tests use non-short-circuit And. A missing folder
        ' without XML data offers to create the folder and import. An existing folder without XML
        ' data offers to import. Any other case is accepted as is. For example, a missing
        ' "D:\Datas" answered No returns String.Empty, which callers treat as rejection.
        Dim Ret As String = String.Empty
        ' not exist pathdata and not exist xml datas, ask to create
        If CBool(Not Directory.Exists(sPathData) And Not FileFolderExplorerUtils.ExistXmlDatas(sPathData)) = True Then
            ' case 1
            If WinMessages.ShowMessageQuestionYesNo("Le dossier des datas n'existe pas !." & vbCrLf & vbCrLf & "Voulez-vous créer ce dossier et importer les fichiers datas ?.", "Dossier des datas") = System.Windows.MessageBoxResult.Yes Then
                ' On failure, CreateFolderAndImportDatas returns its initial String.Empty
                ' instance, which this reference test detects. On success it returns the given
                ' path.
                If CreateFolderAndImportDatas(sPathData) IsNot String.Empty Then
                    Ret = sPathData
                End If
            End If
            ' exist pathdata and not exist xml datas, ask to import
        ElseIf CBool(Directory.Exists(sPathData) And Not FileFolderExplorerUtils.ExistXmlDatas(sPathData)) = True Then
            ' case 2
            If WinMessages.ShowMessageQuestionYesNo("Les fichiers des datas n'existe pas !." & vbCrLf & vbCrLf & "Voulez-vous importer les fichiers datas ?.", "Importe les fichiers datas") = System.Windows.MessageBoxResult.Yes Then
                If ImportFilesDatas(sPathData) Then
                    Ret = sPathData
                End If
            End If
        Else
            Ret = sPathData
        End If
        Return Ret
    End Function
    ''' <summary>
    ''' Création du dossier des datas
    ''' Copy du fichier datafamilypath.xml et classification.xml du dossier par défault
    ''' </summary>
    ''' <param name="sPathData">Dossier des datas</param>
    Private Function CreateFolderAndImportDatas(ByVal sPathData As String) As String
        Dim Ret As String = String.Empty
        ' CreateDirectory does nothing if the folder already exists. The files are copied only
        ' when HoldPathDatas holds XML data, so the new folder can end up empty yet still be
        ' accepted. File.Copy without overwrite throws if a target file exists, and that lands in
        ' the Catch.
        Try
            ' create folder datas
            Directory.CreateDirectory(sPathData)
            ' Copy file datas for text or currant to Path datas
            If CBool(Directory.Exists(HoldPathDatas) And FileFolderExplorerUtils.ExistXmlDatas(HoldPathDatas)) = True Then
                ' copy file dataFamilyPath
                File.Copy(Path.Combine(HoldPathDatas, "DataFamilyPaths.xml"), Path.Combine(sPathData, "DataFamilyPaths.xml"))
                ' copy file classification
                File.Copy(Path.Combine(HoldPathDatas, "Classification.xml"), Path.Combine(sPathData, "Classification.xml"))
            End If
            Ret = sPathData
        Catch ex As Exception
            ' Any failure is shown to the user and the result stays empty. A folder created before
            ' the failure is left in place.
            WinMessages.ShowMessageError("Une erreur c'est produite lors de la création du dossier des Datas !." & vbCrLf & ex.Message, "Création du dossier des Datas")
        End Try
        Return Ret
    End Function
    ''' <summary>
    ''' intisalisation des fichiers Datas
    ''' Copy du fichier datafamilypath.xml et classification.xml du dossier par défault
    ''' </summary>
    ''' <param name="sPathData">Dossier des datas</param>
    Private Function ImportFilesDatas(ByVal sPathData As String) As Boolean
        ' Ret starts False and becomes True when no exception occurs, even if nothing was copied
        ' because HoldPathDatas had no data.
        Dim Ret As Boolean
        Try
            ' Copy file datas for text or currant to Path datas
            If CBool(Directory.Exists(HoldPathDatas) And FileFolderExplorerUtils.ExistXmlDatas(HoldPathDatas)) = True Then
                ' copy file dataFamilyPath
                File.Copy(Path.Combine(HoldPathDatas, "DataFamilyPaths.xml"), Path.Combine(sPathData, "DataFamilyPaths.xml"))
                ' copy file classification
                File.Copy(Path.Combine(HoldPathDatas, "Classification.xml"), Path.Combine(sPathData, "Classification.xml"))
            End If
            Ret = True
        Catch ex As Exception
            WinMessages.ShowMessageError("Une erreur c'est produite lors de l'importation des fichiers Datas !." & vbCrLf & ex.Message, "Importe les fichiers Datas")
        End Try
        Return Ret
    End Function

End Class
End Namespace
