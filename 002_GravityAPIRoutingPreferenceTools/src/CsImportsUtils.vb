Option Compare Text
Imports Autodesk.Revit.UI
Imports Autodesk.Revit.DB
Imports Autodesk.Revit.ApplicationServices
Imports System.IO
Imports System.Xml
Imports Gravity.WIN.Common.FilesFolders
Imports Gravity.WIN.Common.RegistreUtils
Imports System.Text
Imports Gravity.WIN.Common
Imports Gravity.WIN.Common.Enumeration
Imports Gravity.WIN.Common.Enumeration.CsParseFamilyStatus
Imports Gravity.Win.OleStorage

' ==================================================
' Mémorise les messages pour faire afficher une TaskDialogue lors de la fermeture de l'Addin.
' Garde le contexte static ou pas de cette façon.
' ==================================================
Friend NotInheritable Class MessageManager

    ''' <summary>
    ''' The private constructor blocks instances; the class is only used through its shared buffer.
    ''' </summary>
    Private Sub New()
    End Sub

    ''' <summary>
    ''' Shared, so messages collect across every instance and call. ShowListLoadedFamilies and
    ''' ShowListValidFamilies swap in a new buffer, and only on success.
    ''' </summary>
    Public Shared Property MessageBuff As StringBuilder = New StringBuilder()

End Class 'MessageManager


' ======================================================
' CsImportsUtils
' ======================================================

''' <summary>
''' Classe utilitaire d'import de fichier configuration de Préférences de Routage Gravity  
''' </summary>
''' <remarks></remarks>

Friend Class ImportsUtils
    ''' <summary>
    ''' Read once from the application. The version string selects the registry keys and the routing
    ''' folder, and each family file's format is compared with it.
    ''' </summary>
    Private ReadOnly m_App As Autodesk.Revit.ApplicationServices.Application
    Private ReadOnly m_AddinVersion As String

    ' Liste dictionnaire de Familles et de status associé, pour affichage...
    Private m_FileStatusDictionary As Dictionary(Of String, ParseFamilyStatus)

    ' Les fichiers de Préférences de Routage (XML et Data) 
    ' sont stockés dans un dossier [Gravity.Addins\2020\Gravity\RoutingPreference]
    Private m_RoutingDirectory As String

    ' Nom et chemin complet du fichier de Préférences de Routage 
    ' ----------------------------------------------------------
    Private m_XmlPreferenceFileName As String
    ''' <summary>
    ''' Nothing until ControlBeforeImport runs.
    ''' </summary>
    Private m_XmlPreferenceFullFileName As String
    ' Document de configuration du builder...
    Private m_RoutingPreferenceBuilderDoc As XDocument  ' xdocument
    ' Mémoriser le nom du document de famille qui a été ouvert lors de l'importation property
    Private m_OpenDocument As String
    Private m_TitleDialog As String
    ' =================================================
    ' Objet de Report Window, contient Familles, Status
    ' =================================================
    Private WithEvents WpfReport As Gravity.WPF.ListFamiliesValidity
    ''' <summary>
    ''' Created in the constructor, so neither is Nothing; GetAllFamiliesValid starts the valid
    ''' list afresh on each run. The setters can replace them.
    ''' </summary>
    Private m_ListLoadedFamiliesFiles As List(Of String)
    Private m_ListFamiliesValidFiles As List(Of String)
    ' ======================================================
    ' Contructeur
    ' ======================================================
    Public Sub New(ByVal App As Autodesk.Revit.ApplicationServices.Application, ByVal XmlPreferenceFileName As String, ByVal TitleDialog As String)
        m_App = App
        m_AddinVersion = App.VersionNumber
        m_XmlPreferenceFileName = XmlPreferenceFileName
        m_TitleDialog = TitleDialog
        m_OpenDocument = String.Empty
        m_ListLoadedFamiliesFiles = New List(Of String)
        m_ListFamiliesValidFiles = New List(Of String)
    End Sub


    ' ===============================================
    ' Liste des fichier familles charggées (session Revit)
    ' Liste des Familles 
    ' ===============================================
    Public Property ListLoadedFamiliesFiles As List(Of String)
        Set(value As List(Of String))
            m_ListLoadedFamiliesFiles = value
        End Set
        Get
            Return m_ListLoadedFamiliesFiles
        End Get
    End Property

    ' ================================
    ' Liste des fichiers familles valides
    ' ================================
    Public Property ListFamiliesValidFiles As List(Of String)
        Set(value As List(Of String))
            m_ListFamiliesValidFiles = value
        End Set
        Get
            Return m_ListFamiliesValidFiles
        End Get
    End Property

    ' ===========================
    ' Propriété FileStatus
    ' ===========================
    Property FileStatusDictionary As Dictionary(Of String, ParseFamilyStatus)
        Set(value As Dictionary(Of String, ParseFamilyStatus))
            ' Nothing until GetAllFamiliesValid builds it; ListDictionaryFiles and
            ' ListFamiliesValidity read it.
            m_FileStatusDictionary = value
        End Set
        Get
            Return m_FileStatusDictionary
        End Get
    End Property
    ' ==========================================================================================================================
    ' On dépose les fichiers de préférences dans le dossier Local Commun "Gravity.Addins\2020\ROUTING_PREFERENCES" Code Page-104
    ' ==========================================================================================================================
    ReadOnly Property RoutingDirectory As String
        Get
            ' Nothing until ControlBeforeImport sets it. Both Show methods combine it with a file
            ' name, so that call must come first.
            Return m_RoutingDirectory
        End Get
    End Property
    ' =========================================
    ' XmlPreferenceFullFileName
    ' ========================================= 
    ReadOnly Property XmlPreferenceFullFileName As String
        Get
            Return m_XmlPreferenceFullFileName
        End Get
    End Property
    ' =========================================
    ' Propriété RoutingPreferenceBuilderDoc
    ' =========================================
    ReadOnly Property RoutingPreferenceBuilderDoc As XDocument
        Get
            ' Holds the document loaded by ControlBeforeImport. GetAllFamiliesValid loads its own
            ' copy and does not update this one.
            Return m_RoutingPreferenceBuilderDoc
        End Get
    End Property

    ' =========================================
    ' Propriété XmlPreferenceFileName
    ' =========================================
    Property XmlPreferenceFileName As String
        Set(ByVal value As String)
            m_XmlPreferenceFileName = value
        End Set
        Get
            Return m_XmlPreferenceFileName
        End Get
    End Property

    ''' <summary>
    ''' Empty until the validity window raises OpenFile; after that it holds the last file name
    ''' sent.
    ''' </summary>
    ReadOnly Property OpenDocument As String
        Get
            Return m_OpenDocument
        End Get
    End Property

    ' ======================================================================================
    ' Validation du système avant l'importation 
    ' ======================================================================================
    ''' <summary>
    ''' Validation de Mep, du modèle de projet et du fichier de Préférences de Routage pour l'importation de Système Gravity 
    ''' </summary>
    ''' <param name="Doc"></param>
    ''' <param name="AddinVersion"></param>
    ''' <param name="TaskDialogTitle"></param>
    ''' <returns></returns>
    ''' <remarks>Suite du code de la Page-105</remarks>
    Public Function ControlBeforeImport(Doc As Document, ByVal AddinVersion As String,
                                         ByVal TaskDialogTitle As String) As Boolean

        ' The checks run in order and stop at the first failure, and each shows its own message.
        ' The result is True only when MEP, pipe types, file presence and schema all pass.
        Dim AssemblyPath = Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly().Location)
        Dim CommonAppDataPath = FileFolderAppUtils.GetCommonApplicationDataPath(AddinVersion)
        Dim AppDataPath = FileFolderAppUtils.GetApplicationDataPath(AddinVersion)

        '*****************************************************************************************************************
        ' 1) Validation du Modèle de Projet
        ' a) MEP Module: doit être installé
        ' b) Type de tuyau défini
        '*****************************************************************************************************************
        ' a) MEP Module: doit être installé
        ' =================================
        If Not CsRoutingValidation.ValidateMep(Doc.Application) Then
            ' The warning is shown here, so callers only need the Boolean.
            CsRoutingValidation.MepWarning()

            ControlBeforeImport = False
            Exit Function
        End If

        ' b) Type de tuyau défini
        ' =======================
        If Not CsRoutingValidation.ValidatePipesDefined(Doc) Then
            CsRoutingValidation.PipesDefinedWarning()

            ControlBeforeImport = False
            Exit Function
        End If

        '*****************************************************************************************************************
        ' 2) Vérifier que le fichier XML de Préférence dans le Dossier Gravity existe.
        '    a) RoutingPreferencesBuilderData.xml du folder Gravity dans le Répertoire : Routing_Preferences.
        '    b) Si présent : vérifier son contenu car valider l'intégrité des données dans le Builder (outil utilitaire)
        '*****************************************************************************************************************

        ' =============================================================
        ' Vérifier que le fichier de préférences de routage (XML) existe
        ' =============================================================
        m_RoutingDirectory = PreferencesPathUtils.GetPathRoutingPreference(AddinVersion)
        ' --------------------------------------------------------------------------------
        m_XmlPreferenceFullFileName = Path.Combine(RoutingDirectory, m_XmlPreferenceFileName)
        ' --------------------------------------------------------------------------------

        If Not File.Exists(XmlPreferenceFullFileName) Then
            ' The message includes the full path that was looked for.
            TaskDialog.Show(TaskDialogTitle, My.Resources.Cls_Tsk_XmlFile_NotFound_MainInstruction_1 _
                                             + XmlPreferenceFullFileName _
                                             + My.Resources.Cls_Tsk_XmlFile_NotFound_MainInstruction_2 _
                                             + vbCrLf + My.Resources.Cls_Tsk_XmlFile_NotFound_MainInstruction_3)
            ControlBeforeImport = False
            Exit Function
        End If

        ' =====================================
        ' Charger le doc du RouterBuilderData.xml et Valider son intégrité :
        ' Garder en mémoire le doc, il est passé en paramètre dans les reports qui suivent.
        ' =====================================
        Dim xmlFile As StreamReader
        ' XmlResolver Nothing keeps external DTDs and entities from being fetched while parsing.
        ' Malformed XML throws from Load instead of returning False.
        xmlFile = New StreamReader(XmlPreferenceFullFileName)
        Try
            m_RoutingPreferenceBuilderDoc = XDocument.Load(New XmlTextReader(xmlFile) With {.XmlResolver = Nothing})
        Finally
            xmlFile.Close()
        End Try
        ' ================================
        ' Autre Schema XSd
        ' ================================
        Dim RouterBuilderDataErrorMsg As String = String.Empty
        ' On a schema failure, the helper's error text is shown and False is returned.
        If Not SchemaValidationHelper.ValidateRoutingPreferenceBuilderXml(RoutingPreferenceBuilderDoc, RouterBuilderDataErrorMsg) Then
            TaskDialog.Show(TaskDialogTitle, My.Resources.Cls_Tsk_XmlFile_NotValide_MainInstruction_1 _
                                             + vbCrLf + My.Resources.Cls_Tsk_XmlFile_NotValide_MainInstruction_2 _
                                             + vbCrLf + RouterBuilderDataErrorMsg)

            ControlBeforeImport = False
            Exit Function
        End If

        ' ======================================================================================================
        ' Le modèle de Projet et le fichier est cohérent, on continue avec l'importation...
        ' ======================================================================================================
        ControlBeforeImport = True

        Exit Function

    End Function

    ' ===============================================================================
    ' Obtenir toutes les Familles valides...et vérifier leur Status de validité... 
    ' ===============================================================================
    Public Function GetAllFamiliesValid() As Boolean
        ' Valider tous les Emplacements des Familles... et leurs correspondances entre Versions...
        ' ========================================================================================

        Dim IsValide As Boolean = True

        ' IsValide turns False on any failure, but the loop goes on so every family still gets a
        ' status.
        Dim IsValideFile As Boolean = True

        Dim ParseStatus As ParseFamilyStatus

        ' Dictionnaire pour mémoriser tous les status de validation 
        ' ---------------------------------------------------------
        FileStatusDictionary = New Dictionary(Of String, ParseFamilyStatus)
        ListFamiliesValidFiles = New List(Of String)

        ' ============================================================
        ' Vérifier que le fichier de préférences de routage (XML) existe
        ' ============================================================

        ' Chargement du document XDocument de préférences de routage (Fichier XML)
        ' ------------------------------------------------------------------------
        Dim xmlFilePath = Path.Combine(PreferencesPathUtils.GetPathRoutingPreference(m_AddinVersion), m_XmlPreferenceFileName)
        ' This local shadows the RoutingPreferenceBuilderDoc property. The method reloads the file
        ' on its own and uses m_AddinVersion, not the version passed to ControlBeforeImport.
        Dim RoutingPreferenceBuilderDoc As XDocument = Nothing
        If File.Exists(xmlFilePath) Then
            '   ----------------------
            ' Page 106
            '   ----------------------
            Dim xmlFile As StreamReader
            xmlFile = New StreamReader(xmlFilePath)
            ' Same parse settings as ControlBeforeImport; load errors reach the caller.
            Try
                RoutingPreferenceBuilderDoc = XDocument.Load(New XmlTextReader(xmlFile) With {.XmlResolver = Nothing})
            Finally
                xmlFile.Close()
            End Try

            ' Validation du fichier avec le Schémas. 
            Dim RouterBuilderDataErrorMsg As String = String.Empty
            ' On a schema failure no family is examined; the result is False with an empty status
            ' dictionary.
            If Not SchemaValidationHelper.ValidateRoutingPreferenceBuilderXml(RoutingPreferenceBuilderDoc, RouterBuilderDataErrorMsg) Then
                ' Vous devez avoir un document RoutingPreferenceBuilderDoc conforme au modèle xsd.
                System.Windows.MessageBox.Show("Le fichier XML n'est pas un document XML de Préférences de routage Gravity valide. _" _
                                               & vbCrLf & "                                Veuillez vérifier RoutingPreferenceBuilderData.xsd." _
                                               & vbCrLf & RouterBuilderDataErrorMsg,
                                               "Importe un Système de Canalisation/Gaine circulaire")
                IsValide = False
            End If
        Else
            ' A missing file has the same outcome: False, with an empty status dictionary.
            System.Windows.MessageBox.Show("Le fichier XML <" & xmlFilePath & "> est introuvable !." _
                                           & vbCrLf & "Veuillez vérifier le dossier du fichier.",
                                           "Importe un Système de Canalisation/Gaine circulaire")
            IsValide = False
        End If

        ' Récupérer toutes les bibliothèques à partir du fichier XmlRoutingPreferenceBuilder
        If IsValide Then
            ' Obtenir toutes les Bibliothèques de Fichiers Familles Gravity
            Dim ListFamilyFile = RoutingPreferenceBuilderDoc.Root.Elements("Family")
            ' Chercher le fichier dans le dossier de base des Familles
            Dim FindFolder = New FindFolderUtility(m_App)

            ' Registry values are read once, before the loop. UsePathBaseFamilyOther decides which
            ' of the two base paths replaces the leading "..".
            Dim PathBaseGravityFamilies = Gravity.WIN.Common.RegistreUtils.CsRegistre.GetRegSZ(RegRootKey.HKEY_LOCAL_MACHINE,
                                                                                                   m_AddinVersion,
                                                                                                   "FAMILIES",
                                                                                                   "GravityFamilyBasePath",
                                                                                                   FileFolderAppUtils.GetFamilyBasePath(m_AddinVersion, True),
                                                                                                   False)

            Dim IsPathBaseFamiliesOther As Boolean = CsRegistre.GetRegBool(RegRootKey.HKEY_LOCAL_MACHINE,
                                                                           m_AddinVersion,
                                                                           "ROUTINGPREFERENCE",
                                                                           "UsePathBaseFamilyOther",
                                                                           False)

            Dim PathFamiliesAdmin As String = CsRegistre.GetRegSZ(RegRootKey.HKEY_LOCAL_MACHINE,
                                                                  m_AddinVersion,
                                                                  "ROUTINGPREFERENCE",
                                                                  "PathBaseFamiliesSystem",
                                                                  FileFolderAppUtils.GetFamilyBasePath(m_AddinVersion, True),
                                                                  False)

            ' Each Family element needs a filename attribute. Without it, Attribute returns
            ' Nothing and reading Value throws.
            For Each child In ListFamilyFile
                ' Pour chaque elementFamily
                Dim Attrib As XAttribute = child.Attribute("filename")
                Dim pathFile = Attrib.Value

                ' Reset here so one failing family does not mark the next one.
                ParseStatus = ParseFamilyStatus.Success
                IsValideFile = True

                ' Remplacer le nom partiel par le chemin complet.
                ' ================================================= 
                If pathFile.StartsWith("..\") Then
                    ' Utilisation du répertoire Racine.
                    ' ---------------------------------
                    If IsPathBaseFamiliesOther Then
                        ' Only the leading ".." is swapped for the base folder.
                        ' Example: "..\Pipe\Elbow.rfa" with base "D:\Fam" becomes
                        ' "D:\Fam\Pipe\Elbow.rfa".
                        pathFile = PathFamiliesAdmin & pathFile.Substring(2)
                    Else
                        pathFile = PathBaseGravityFamilies & pathFile.Substring(2)
                    End If
                End If

                ' When the resolved path is missing, the file is searched for by bare name only,
                ' and the folder part of the listed path is dropped.
                If Not File.Exists(pathFile) Then
                    ' Chercher le fichier...
                    ' ----------------------
                    Dim FileName As String = Path.GetFileName(pathFile)
                    ' Le fichier doit exister 
                    Dim pathFileName As String = FindFolder.FindFileFolder(FileName)

                    ' If the file is found nowhere, the family gets NotValideFile and the
                    ' extension and version checks are skipped.
                    If Not IO.File.Exists(pathFileName) Then
                        ' Ne trouve pas le fichier famille
                        ParseStatus = ParseFamilyStatus.NotValideFile
                        IsValideFile = False
                        IsValide = False
                    Else
                        pathFile = pathFileName
                    End If
                End If

                ' The extension test ignores case, so ".RFA" passes. Any other extension gets
                ' NotFoundFamilyFile.
                If IsValideFile AndAlso String.Compare(IO.Path.GetExtension(pathFile), ".rfa", True) <> 0 Then
                    ' Le document n'est pas un fichier de famille
                    ParseStatus = ParseFamilyStatus.NotFoundFamilyFile
                    IsValideFile = False
                    IsValide = False
                End If

                If IsValideFile Then
                    ' Valider la version de format du fichier.
                    Dim storage = New StructuredStorage.Storage(pathFile)
                    ' The version is checked only when the storage opens; a storage that does not
                    ' initialize leaves the status at Success. Option Compare Text makes this
                    ' comparison ignore case. Example: format "2019" under add-in "2020" gives
                    ' VersionFormatInvalid.
                    If storage.IsInitialized AndAlso storage.BasicInfo.Format <> m_AddinVersion Then
                        ' Version de format du fichier famille invalide
                        ParseStatus = ParseFamilyStatus.VersionFormatInvalid
                        IsValideFile = False
                        IsValide = False
                    End If
                End If

                ' The first status recorded for a path is kept. A repeated path never overwrites
                ' it and never hits a duplicate-key error.
                If Not FileStatusDictionary.ContainsKey(pathFile) Then FileStatusDictionary.Add(pathFile, ParseStatus)

                ' Liste des familles à montrer sous forme d'icone....
                If IsValideFile Then ListFamiliesValidFiles.Add(pathFile)
            Next
        End If

        ' True only when the file loaded, matched the schema and every family passed.
        Return IsValide
        ' =========================================================================
    End Function
    ' ===============================================
    ' Liste Dictionnaire pour Binder avec Validity
    ' ===============================================
    Public Function ListDictionaryFiles() As Dictionary(Of String, String)
        ' Liste des Familles 
        Dim DictionaryFiles As Dictionary(Of String, String) = New Dictionary(Of String, String)

        ' Nothing or an empty dictionary yields an empty result. Keys stay unique because they
        ' come from dictionary keys; values are the enum descriptions for display.
        If FileStatusDictionary IsNot Nothing AndAlso FileStatusDictionary.Count > 0 Then
            For Each _file As KeyValuePair(Of String, ParseFamilyStatus) In FileStatusDictionary
                DictionaryFiles.Add(_file.Key, EnumExtention.GetEnumDescription(_file.Value))
            Next
        End If
        Return DictionaryFiles
    End Function

    ' ===========================
    ' Ajout montrer la List des Familles chargées chargées
    ' ===========================
    Public Sub ShowListLoadedFamilies(ByVal uiapp As UIApplication, ByVal ImportStatus As ImportSytemStatus)
        ' Liste des Familles 
        Dim XmlListLoadedFamiliesFileName As String = Path.Combine(m_RoutingDirectory, "ListLoadedFamilies.xml")

        ' The old file is deleted before writing so a stale list from an earlier run is never
        ' shown. The file is written whatever the status.
        If File.Exists(XmlListLoadedFamiliesFileName) Then
            File.Delete(XmlListLoadedFamiliesFileName)
        End If
        SerializeList.SerializeObject(Me.ListLoadedFamiliesFiles, XmlListLoadedFamiliesFileName)

        '-------------------------------
        'Affiche ou pas la liste des familles chargées
        '-------------------------------
        If ImportStatus = ImportSytemStatus.Success Then

            ' Vider le TrackMessage pour le prochain dialogue.
            ' ------------------------------------------------
            MessageManager.MessageBuff = New StringBuilder()

            ' Only on success is the shared message buffer reset and the dialog shown.
            Dim ldlg = TaskDialogueUtility.InitLoadedTaskDialog(m_TitleDialog)

            TaskDialogueUtility.ShowTaskDialog(ldlg, Me.ListLoadedFamiliesFiles)
            ' Regarder si CheckBox validé... 
            '-------------------------------
            Dim sChecked = ldlg.VerificationText
            ' VerificationText is Nothing when the dialog has no check box. The icon window opens
            ' only when a check box exists and was ticked.
            If sChecked IsNot Nothing AndAlso ldlg.WasVerificationChecked Then
                ' Revit 2015+
                ' Afficher la list des familles sous forme d'icones.
                ListFamilies(uiapp, XmlListLoadedFamiliesFileName)
            End If
        End If

    End Sub
    ' ===========================================
    ' Ajout montrer la List des Familles Valides chargées
    ' ===========================================
    Public Sub ShowListValidFamilies(ByVal uiapp As UIApplication, ByVal ImportStatus As ImportSytemStatus)
        ' Liste des Familles 
        Dim XmlListLoadedFamiliesFileName As String = Path.Combine(m_RoutingDirectory, "ListValidFamilies.xml")

        If File.Exists(XmlListLoadedFamiliesFileName) Then
            File.Delete(XmlListLoadedFamiliesFileName)
        End If
        ' This list holds only the families that passed validation in GetAllFamiliesValid.
        SerializeList.SerializeObject(Me.ListFamiliesValidFiles, XmlListLoadedFamiliesFileName)

        '-------------------------------
        'Affiche ou pas la liste des familles chargées
        '-------------------------------
        If ImportStatus = ImportSytemStatus.Success Then

            ' Vider le TrackMessage pour le prochain dialogue.
            ' ------------------------------------------------
            MessageManager.MessageBuff = New StringBuilder()

            ' Afficher la liste des Familles Valides...
            Dim ldlg = TaskDialogueUtility.InitImportedTaskDialog(m_TitleDialog)
            TaskDialogueUtility.ShowTaskDialog(ldlg, Me.ListFamiliesValidFiles)
            ' Regarder si CheckBox validé... 
            '-------------------------------
            Dim sChecked = ldlg.VerificationText
            If sChecked IsNot Nothing AndAlso ldlg.WasVerificationChecked Then
                ' Revit 2015+
                ' Afficher la List des Familles Valides sous forme d'icones.
                ListFamilies(uiapp, XmlListLoadedFamiliesFileName)
            End If
        End If

    End Sub
    ' ==========================================================================================
    ' Fucntion Ajout Afficher la List des Familles... chargées...
    '--------------------------------------------------------------
    Private Sub ListFamilies(ByVal uiapp As UIApplication, ByVal XmlListFamiliesFileName As String)

        ' Only RoutingPreferenceDataException is caught and shown; other exceptions reach the
        ' caller.
        Try
            Dim WpfImporter = New Gravity.WPF.ListFamilies()
            Dim helper = New System.Windows.Interop.WindowInteropHelper(WpfImporter)
            helper.Owner = uiapp.MainWindowHandle()

            ' Declarative manner.
            With WpfImporter
                ' Topmost keeps the modeless icon window visible over Revit.
                .Topmost = True
                .ImageHeight = 64
                ' If the list file is missing, the window is created but never shown.
                If File.Exists(XmlListFamiliesFileName) Then
                    Dim ListFamilies As New List(Of String)
                    SerializeList.Deserialize(ListFamilies, XmlListFamiliesFileName)
                    .LoadFamilies(ListFamilies)
                    ' Show is modeless and returns at once, so the window outlives this method.
                    .Show()

                End If
            End With
        Catch riEx As RoutingPreferenceDataException
            TaskDialogueUtility.ShowErrorDialog(m_TitleDialog, My.Resources.Cls_Tsk_Show_ImportFamilies_MainInstruction, riEx)
        End Try
    End Sub
    ' ==============================================================
    ' View Families Validity  
    ' ============================================================== 
    Sub ListFamiliesValidity(ByVal uiapp As UIApplication)
        Try
            ' Assigned to the WithEvents field so OpenFile reaches WPFReport_OpenFile. A local
            ' variable would not carry the handler.
            WpfReport = New Gravity.WPF.ListFamiliesValidity()
            Dim helper = New System.Windows.Interop.WindowInteropHelper(WpfReport)
            helper.Owner = uiapp.MainWindowHandle()

            With WpfReport
                ' VB.Net Manière déclarative => Add Reference PresentationCore, PresentationFramework, System.Xaml, WindowsBase
                ' -----------------------------------------------------------------------------------------------------
                .Topmost = True
                .ImageHeight = 64
                ' GetAllFamiliesValid must run first, or this passes Nothing.
                .LoadFamilies(m_FileStatusDictionary)
                ' The window is modal, so OpenDocument holds the last requested file when this
                ' call returns.
                .ShowDialog()
            End With

        Catch riEx As RoutingPreferenceDataException
            TaskDialogueUtility.ShowErrorDialog(m_TitleDialog, My.Resources.Cls_Tsk_Show_ImportFamilies_MainInstruction, riEx)
        End Try
    End Sub


    ' =======================================================
    ' WPF Event method WpfReport.OpenFile(filename);
    ' =======================================================
    ''' <summary>
    ''' Mémorise le dernier document de famille à ouvrir 
    ''' </summary>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Sub WPFReport_OpenFile(e As String) Handles WpfReport.OpenFile
        ' Each OpenFile event overwrites the previous value; only the last one is kept.
        m_OpenDocument = e
    End Sub


End Class
