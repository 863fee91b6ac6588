Option Compare Text

#Region " Imports "

Imports System.IO
Imports Gravity.Wpf.Controls

Imports Gravity.WIN.Common.FilesFolders.FileFolderWinUtils
Imports Gravity.WIN.Common.FilesFoldersExplorer.FileFolderExplorerUtils
Imports Gravity.WIN.Common.Messages.WinMessages
Imports Gravity.WIN.Common.RegistreUtils
Imports Gravity.WIN.Common.RegistreUtils.CsRegistre
Imports System.ComponentModel
Imports System.Windows
Imports Gravity.Wpf.ExternalExplorer.Assets

#End Region ' Imports

Namespace UserPreferences

    ''' <summary>
    ''' Settings window that is its own DataContext. It reads and writes three folders and three
    ''' options in the current user's registry.
    ''' </summary>
    Public Class ExternalFamilyPreferences
        Inherits System.Windows.Window
        Implements System.ComponentModel.INotifyPropertyChanged

#Region "/* Delegates and events */"

        ''' <summary>
        ''' Registered under the name "IsPathsChanged" with default metadata, so it starts as False.
        ''' The property below must keep that name.
        ''' </summary>
        Public Shared ReadOnly IsPathsChangedProperty As DependencyProperty _
           = DependencyProperty.Register("IsPathsChanged", GetType(Boolean), GetType(ExternalFamilyPreferences), New FrameworkPropertyMetadata())

#End Region ' Delegates and events

#Region " Constructors "

        Public Sub New()
            ' Cet appel est requis par le concepteur.
            InitializeComponent()

            ' Ajoutez une initialisation quelconque après l'appel InitializeComponent().
            DataContext = Me

            ' Loading runs the path setters, and each of them raises IsPathsChanged, so the flag
            ' is cleared right after.
            GetValues()

            ' Tous les chemins ne sont donc pas archivés
            IsPathsChanged = False

        End Sub

#End Region ' Constructors

#Region " Properties "

        <Description("Indique si les chemins ont Changés")>
        Public Property IsPathsChanged As Boolean
            Get
                Return CBool(Me.GetValue(IsPathsChangedProperty))
            End Get
            Set(ByVal value As Boolean)
                Me.SetValue(IsPathsChangedProperty, value)
            End Set
        End Property


#End Region ' Properties

#Region " Methods "

        ''' <summary>
        '''     Lecture du registre
        ''' </summary>
        ''' <remarks></remarks>
        Private Sub GetValues()
            ' All six values share one registry key path. SetValues writes them under the same
            ' names, so renaming one here means renaming it there too.
            Me.PathDatas = GetRegSZ(RegRootKey.HKEY_CURRENT_USER, "Win", "EXTERNAL EXPLORER", "LocationTreeDatasPath", String.Empty, False)
            Me.PathListImport = GetRegSZ(RegRootKey.HKEY_CURRENT_USER, "Win", "EXTERNAL EXPLORER", "LocationListImport", String.Empty, False)
            Me.PathFamilies = GetRegSZ(RegRootKey.HKEY_CURRENT_USER, "Win", "EXTERNAL EXPLORER", "DefaultFamilyPath", String.Empty, False)
            Me.FindCurrentFolder = GetRegBool(RegRootKey.HKEY_CURRENT_USER, "Win", "EXTERNAL EXPLORER", "FindCurrentFolder", True)
            Me.MinimizeImage = GetRegBool(RegRootKey.HKEY_CURRENT_USER, "Win", "EXTERNAL EXPLORER", "MinimizeImage", False)
            Me.AllowRecordFiltering = GetRegBool(RegRootKey.HKEY_CURRENT_USER, "Win", "EXTERNAL EXPLORER", "AllowRecordFiltering", False)
            ' Data folder as read at load. It is set only here and is the source that the XML
            ' files are copied from into a new data folder.
            HoldPathDatas = PathDatas
        End Sub

        ''' <summary>
        '''     Ecrire le registre
        ''' </summary>
        ''' <remarks></remarks>
        Private Sub SetValues()
            SetRegSZ(RegRootKey.HKEY_CURRENT_USER, "Win", "EXTERNAL EXPLORER", "LocationTreeDatasPath", PathDatas, False)
            SetRegSZ(RegRootKey.HKEY_CURRENT_USER, "Win", "EXTERNAL EXPLORER", "LocationListImport", PathListImport, False)
            SetRegSZ(RegRootKey.HKEY_CURRENT_USER, "Win", "EXTERNAL EXPLORER", "DefaultFamilyPath", PathFamilies, False)
            SetRegBool(RegRootKey.HKEY_CURRENT_USER, "Win", "EXTERNAL EXPLORER", "FindCurrentFolder", FindCurrentFolder, False)
            SetRegBool(RegRootKey.HKEY_CURRENT_USER, "Win", "EXTERNAL EXPLORER", "MinimizeImage", MinimizeImage, False)
            SetRegBool(RegRootKey.HKEY_CURRENT_USER, "Win", "EXTERNAL EXPLORER", "AllowRecordFiltering", AllowRecordFiltering, False)
        End Sub

        Private m_PathDatas As String
        Public Property PathDatas() As String
            Get
                Return m_PathDatas
            End Get
            Set(value As String)
                ' Under Option Compare Text this test ignores case, and Nothing equals "". A
                ' change of letter case alone neither flags a change nor notifies.
                If value <> m_PathDatas Then
                    m_PathDatas = value
                    IsPathsChanged = True
                    Me.NotifyPropertyChanged("PathDatas")
                End If
            End Set
        End Property
        Private m_PathListImport As String
        Public Property PathListImport() As String
            Get
                Return m_PathListImport
            End Get
            Set(value As String)
                If value <> m_PathListImport Then
                    m_PathListImport = value
                    IsPathsChanged = True
                    Me.NotifyPropertyChanged("PathListImport")
                End If
            End Set
        End Property
        Private m_PathFamilies As String
        Public Property PathFamilies() As String
            Get
                Return m_PathFamilies
            End Get
            Set(value As String)
                If value <> m_PathFamilies Then
                    m_PathFamilies = value
                    IsPathsChanged = True
                    Me.NotifyPropertyChanged("PathFamilies")
                End If
            End Set
        End Property
        Private m_HoldPathDatas As String
        Public Property HoldPathDatas As String
            Get
                Return m_HoldPathDatas
            End Get
            Set(value As String)
                m_HoldPathDatas = value
            End Set
        End Property

        ''' <summary>
        ''' Read with True as its default, while the other two options use False.
        ''' </summary>
        Private m_FindCurrentFolder As Boolean
        ''' <summary>
        '''   Effectuée la recherche à partir du chemin par défaut
        '''   ceci de manière récurcive
        '''   FAUX
        ''' || m_CurentFolder false || Ignore le chemin courant et utilise le path des preference
        ''' ||             true     || Effectuée la recherche à partir du chemin par défaut
        '''                         || ceci de manière récurcive
        ''' </summary>
        ''' <value>Vrai / Faux</value>
        ''' <returns>est ce que la clef est actuve?</returns>
        Public Property FindCurrentFolder As Boolean
            Get
                Return m_FindCurrentFolder
            End Get
            Set(value As Boolean)
                m_FindCurrentFolder = value
                IsPathsChanged = True
                Me.NotifyPropertyChanged("FindCurrentFolder")
            End Set
        End Property
        Private m_MinimizeImage As Boolean
        ''' <summary>
        '''   Minimiser les images
        ''' </summary>
        ''' <value>Vrai / Faux</value>
        ''' <returns>est ce que la clef est actuve?</returns>
        Public Property MinimizeImage As Boolean
            Get
                Return m_MinimizeImage
            End Get
            Set(value As Boolean)
                m_MinimizeImage = value
                IsPathsChanged = True
                Me.NotifyPropertyChanged("MinimizeImage")
            End Set
        End Property
        Private m_AllowRecordFiltering As Boolean
        ''' <summary>
        '''   Enregistre les filtres et colonnes pour chaque utilisateur
        ''' </summary>
        ''' <value>Vrai / Faux</value>
        ''' <returns>est ce que la clef est activée?</returns>
        Public Property AllowRecordFiltering As Boolean
            Get
                Return m_AllowRecordFiltering
            End Get
            Set(value As Boolean)
                m_AllowRecordFiltering = value
                IsPathsChanged = True
                Me.NotifyPropertyChanged("AllowRecordFiltering")
            End Set
        End Property


        ''' <summary>
        ''' Browses for a data folder, then runs the create or import prompts on it.
        ''' </summary>
        Private Sub BtnPathDatas_click(sender As Object, e As RoutedEventArgs)
            Dim CancelButton As Boolean = False
            Dim InitPath As String
            Dim PathDatas As String
            InitPath = String.Empty
            PathDatas = FindPaths(InitPath, CancelButton)
            If Not CancelButton Then
                Dim HoldPath As String = SetPathDatas(PathDatas)
                ' SetPathDatas returns an empty string when the folder or its data is not
                ' available, so this skips that case and an empty selection.
                If HoldPath <> String.Empty Then
                    Me.PathDatas = HoldPath
                End If
            End If
        End Sub

        Private Sub BtnPathImportList_click(sender As Object, e As RoutedEventArgs)
            Dim CancelButton As Boolean = False
            Dim InitPath As String
            Dim PathDatas As String
            InitPath = String.Empty
            PathDatas = FindPaths(InitPath, CancelButton)
            If Not CancelButton Then
                Me.PathListImport = PathDatas
            End If
        End Sub
        Private Sub BtnPathFamiles_click(sender As Object, e As RoutedEventArgs)
            Dim CancelButton As Boolean = False
            Dim InitPath As String
            Dim NewPathFamilies As String
            InitPath = String.Empty
            NewPathFamilies = FindPaths(InitPath, CancelButton)
            If Not CancelButton Then
                Me.PathFamilies = NewPathFamilies
            End If
        End Sub
        ''' <summary>
        ''' InitPath only decides whether the fallback check runs. The browser always opens on
        ''' DefaultPath.
        ''' </summary>
        Private Function FindPaths(ByRef InitPath As String, ByRef Canceled As Boolean) As String
            Dim Path As String = String.Empty
            Dim DefaultPath As String

            ' For example, C:\ProgramData\Gravity\ when the common application data folder is
            ' C:\ProgramData.
            DefaultPath = System.IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData), "Gravity\")

            If InitPath = String.Empty OrElse Not Directory.Exists(InitPath) Then
                If Not Directory.Exists(DefaultPath) Then
                    DefaultPath = "C:\"
                End If
            End If
            ' On cancel Path stays empty, and the callers then keep their current value.
            Dim pathLoad As String = FindPath(Canceled, "Recherche un dossier", DefaultPath)
            If Not Canceled Then
                Path = pathLoad
            End If
            Return Path
        End Function

        Private Sub BtnOk_Click(sender As Object, e As RoutedEventArgs)
            ' The path and option setters raise the flag. If nothing changed, Ok writes
            ' nothing, while Apply always writes.
            If IsPathsChanged Then
                SetValues()
            End If
            ' WPF lets DialogResult be set only on a window shown with ShowDialog, and throws
            ' otherwise.
            Me.DialogResult = True
            Me.Close()

        End Sub
        Private Sub BtnCancel_Click(sender As Object, e As RoutedEventArgs)
            Me.DialogResult = False
            Me.Close()
        End Sub
        Private Sub BtnApply_Click(sender As Object, e As RoutedEventArgs)
            SetValues()
            ' Clearing the flag means a later Ok writes again only after another change.
            IsPathsChanged = False
        End Sub


        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged


        Private Sub NotifyPropertyChanged(Optional ByVal propertyName As String = "")
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub

        ''' <summary>
        ''' Wired only to ChpPathDatas, so the cast yields a TextBox. The binding is Explicit and
        ''' this handler does not push the text to PathDatas. It only runs the checks and prompts.
        ''' </summary>
        Private Sub PathDatas_LostFocus(ByVal sender As Object, ByVal e As Windows.RoutedEventArgs)
            Dim PathDatas As String = (TryCast(sender, System.Windows.Controls.TextBox)).Text
            SetPathDatas(PathDatas)
        End Sub

        ''' <summary>
        ''' **** PathDatas ****
        ''' test si le dossier du chemin est valide
        ''' et si ya t il des fichiers XML 
        ''' ce rend disponible 
        ''' </summary>
        ''' <param name="sPathData">chemain test</param>
        ''' <returns>le chemin</returns>
        ''' <remarks></remarks>
        Private Function SetPathDatas(sPathData As String) As String
            Dim HoldPatH As String = sPathData

            ' Three cases: the folder is missing (create it and copy), the folder exists without
            ' the XML data (copy only), or the data is present (no prompt). And evaluates both
            ' sides, so ExistXmlDatas also runs on a missing folder.
            If False = Directory.Exists(sPathData) And False = ExistXmlDatas(sPathData) Then
                HoldPatH = String.Empty
                ''question
                If MessageBoxResult.Yes = ShowMessageQuestionYesNo("Le dossier des datas n'existe pas !." & vbCrLf & vbCrLf & "Voulez-vous créer ce dossier et importer les fichiers datas ?.", "Dossier des datas") Then
                    Dim Msg As String = CreateFolderAndImportDatas(sPathData)
                    ' IsNot compares references. The failure path returns the String.Empty
                    ' instance itself.
                    If Msg IsNot String.Empty Then '' ok
                        '' le chemin sPathData est créé
                        HoldPatH = sPathData
                    End If
                End If

            ElseIf True = Directory.Exists(sPathData) And False = ExistXmlDatas(sPathData) Then
                HoldPatH = String.Empty

                If MessageBoxResult.Yes = ShowMessageQuestionYesNo("Les fichiers des datas n'existe pas !." & vbCrLf & vbCrLf & "Voulez-vous importer les fichiers datas ?.", "Importe les fichiers datas") Then
                    Dim Msg As Boolean = ImportFilesDatas(sPathData)
                    If Msg Then '' ok
                        HoldPatH = sPathData
                    End If

                End If


            End If
            Return HoldPatH
        End Function

        ''' <summary>
        ''' **** CreateFolderAndImportDatas ****
        ''' <para>créer le dossier des datas</para>
        ''' <para>créer les fichiers des datas</para>
        ''' </summary>
        ''' <param name="sPathData">le chemin à créer</param>
        ''' <returns>le chemin : ok
        ''' vide : pas ok</returns>
        ''' <remarks></remarks>
        Private Function CreateFolderAndImportDatas(sPathData As String) As String
            Dim iReturn As String = String.Empty
            Try

                Directory.CreateDirectory(sPathData) 'create folder

                ' When the previous data folder is missing or lacks the XML data, the new folder
                ' is created empty and success is still returned.
                If Directory.Exists(HoldPathDatas) And ExistXmlDatas(HoldPathDatas) Then

                    ' File.Copy without overwrite throws when the target file exists. If the
                    ' second copy throws, the first file stays copied and the catch reports the
                    ' error.
                    File.Copy(Path.Combine(HoldPathDatas, "DataFamilyPaths.xml"), Path.Combine(sPathData, "DataFamilyPaths.xml")) 'copy file xml
                    File.Copy(Path.Combine(HoldPathDatas, "Classification.xml"), Path.Combine(sPathData, "Classification.xml")) 'copy file xml

                End If
                iReturn = sPathData '' ok

            Catch ex As Exception
                ShowMessageError("Une erreur c'est produite lors de la création du dossier des Datas !." & vbCrLf & ex.Message, "Création du dossier des Datas")
                '' pas ok
            End Try
            Return iReturn
        End Function

        ''' <summary>
        ''' **** ImportFilesDatas ****
        ''' <para>copie les fichiers des datas</para>
        ''' </summary>
        ''' <param name="sPathData">le chemin à créer</param>
        ''' <returns>true  : ok
        ''' false: pas ok</returns>
        ''' <remarks></remarks>
        Private Function ImportFilesDatas(sPathData As String) As Boolean
            ' Starts False, so any exception returns False.
            Dim bReturn As Boolean
            Try
                If Directory.Exists(HoldPathDatas) And ExistXmlDatas(HoldPathDatas) Then
                    ' Same copy as in CreateFolderAndImportDatas. An existing target file throws,
                    ' and the catch then returns False.
                    File.Copy(Path.Combine(HoldPathDatas, "DataFamilyPaths.xml"), Path.Combine(sPathData, "DataFamilyPaths.xml")) 'copy file xml
                    File.Copy(Path.Combine(HoldPathDatas, "Classification.xml"), Path.Combine(sPathData, "Classification.xml")) 'copy file xml


                End If
                ' True even when no file was copied because the previous folder had no data.
                bReturn = True '' ok

            Catch ex As Exception
                ShowMessageError("Une erreur c'est produite lors de l'importation des fichiers Datas !." & vbCrLf & ex.Message, "Importe les fichiers Datas")
                '' pas ok
            End Try
            Return bReturn
        End Function


#End Region 'Methods


    End Class

End Namespace
