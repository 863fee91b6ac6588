Option Compare Text

Imports System.ComponentModel
Imports System.IO
Imports Gravity.WIN.Common.RegistreUtils
Imports Gravity.WIN.Common.RegistreUtils.CsRegistre
Namespace Gravity.API.Parameter.Tools
''' <summary>
''' Dialog that edits the parameter and families folders and the two parameter file names, then
''' stores them in the user's registry under the add-in key.
''' </summary>
Public Class CFFolderDialogue

    ''' <summary>
    ''' Chemin racine du dossiers des Fichiers 
    ''' </summary>
    Private m_DefRootPath As String

    ''' <summary>
    ''' Chemin complet du dossiers des Fichiers 
    ''' </summary>
    Private m_DefFullPath As String

    ''' <summary>
    ''' Chemin du dossiers des Familles 
    ''' </summary>
    Private m_PathFamiliesFiles As String

    ''' <summary>
    ''' Chemin du dossiers des fichiers Paramètres
    ''' </summary>
    Private m_PathParametersFiles As String

    ''' <summary>
    ''' Nom du fichier de paramètres de Famille
    ''' </summary>
    Private m_FamilyFileName As String

    ''' <summary>
    ''' Nom du fichier de paramètres Partagés
    ''' </summary>
    Private m_ShareFileName As String

    ''' <summary>
    ''' Gestion de l'onglet family
    ''' </summary>
    Private m_OnlyFamily As Boolean

    ''' <summary>
    ''' Chemin de la clé de base de registre des Add-In
    ''' </summary>
    Private m_AddinVersion As String

    ''' <summary>
    ''' Constructeur standard
    ''' </summary>
    Public Sub New(AddInVersion As String)
        ' Cet appel est requis par le concepteur.
        InitializeComponent()
        ' This value is passed as the key path to SetRegSZ under HKEY_CURRENT_USER.
        Me.m_AddinVersion = AddInVersion
    End Sub

    Private Sub Form_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' The controls are filled once here, so the properties must be set before the form is
        ' shown. Later changes do not reach the boxes.
        Call SetValues()

    End Sub

    ''' <summary>
    ''' Hidden keeps the designer from writing these runtime values into InitializeComponent.
    ''' </summary>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property AddInVersion() As String
        Get
            Return Me.m_AddinVersion
        End Get
        Set(value As String)
            Me.m_AddinVersion = value
        End Set
    End Property

    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property DefRootPath() As String
        Get
            Return Me.m_DefRootPath
        End Get
        Set(value As String)
            Me.m_DefRootPath = value
        End Set
    End Property

    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property DefFullPath() As String
        Get
            Return Me.m_DefFullPath
        End Get
        Set(value As String)
            Me.m_DefFullPath = value
        End Set
    End Property

    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property PathFamiliesFiles() As String
        Get
            Return Me.m_PathFamiliesFiles
        End Get
        Set(value As String)
            Me.m_PathFamiliesFiles = value
        End Set
    End Property

    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property PathParametersFiles() As String
        Get
            Return Me.m_PathParametersFiles
        End Get
        Set(value As String)
            Me.m_PathParametersFiles = value
        End Set
    End Property

    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property OnlyFamily() As Boolean
        Get
            Return Me.m_OnlyFamily
        End Get
        Set(value As Boolean)
            Me.m_OnlyFamily = value
        End Set
    End Property

    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property FamilyFileName() As String
        Get
            Return Me.m_FamilyFileName
        End Get
        Set(value As String)
            Me.m_FamilyFileName = value
        End Set
    End Property

    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property ShareFileName() As String
        Get
            Return Me.m_ShareFileName
        End Get
        Set(value As String)
            Me.m_ShareFileName = value
        End Set
    End Property

    ''' <summary>
    ''' Affecte au formulaire les valeurs 
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SetValues()

        Me.ChpFamillesFolder.Text = Me.m_PathFamiliesFiles
        Me.ChpParametersFolder.Text = Me.m_PathParametersFiles

        Me.ChpFamilyFileName.Text = Me.m_FamilyFileName
        Me.ChpSharedFileName.Text = Me.m_ShareFileName

        ' Gestion de l'onglet family
        Me.LblFamilles.Enabled = Not Me.m_OnlyFamily
        ' With OnlyFamily the families folder cannot be edited, and SetRegValues does not save it.
        Me.ChpFamillesFolder.Enabled = Not Me.m_OnlyFamily
        Me.BtnFamilles.Enabled = Not Me.m_OnlyFamily

    End Sub

    ''' <summary>
    ''' Récupère les valeurs du formulaire
    ''' </summary>
    ''' <returns>Un booléen indiquant par Vrai la réussite</returns>
    ''' <remarks></remarks>
    Private Function GetValues() As Boolean

        ' Stays False unless both files are found.
        Dim Result As Boolean

        ' Both files must sit in the parameters folder, not the families folder. Or evaluates both
        ' File.Exists calls, and either missing file fails the check. An empty name combines to
        ' the folder itself, which File.Exists reports as missing.
        If Not IO.File.Exists(Path.Combine(Me.ChpParametersFolder.Text, Me.ChpFamilyFileName.Text)) Or
           Not IO.File.Exists(Path.Combine(Me.ChpParametersFolder.Text, Me.ChpSharedFileName.Text)) Then

            ' The message names both files because the check does not tell which one is missing.
            MessageBox.Show("Le fichier paramètres " + Me.ChpFamilyFileName.Text + " ou " + Me.ChpSharedFileName.Text +
                            " n'existe pas pas dans le dossier : " + Me.ChpParametersFolder.Text + "!.",
                            "Erreur", MessageBoxButtons.OK, MessageBoxIcon.Warning)

        Else
            Result = True
        End If

        ' The boxes are copied back even when the check failed, so the properties hold the edited
        ' text. The registry is written only when GetValues returns True.
        Me.m_PathFamiliesFiles = Me.ChpFamillesFolder.Text
        Me.m_PathParametersFiles = Me.ChpParametersFolder.Text

        Me.m_FamilyFileName = Me.ChpFamilyFileName.Text
        Me.m_ShareFileName = Me.ChpSharedFileName.Text

        Return Result

    End Function

    Private Sub BtnFindParameters_Click(sender As Object, e As EventArgs) Handles BtnFindParameters.Click

        Dim RootFolder As Environment.SpecialFolder = Environment.SpecialFolder.MyDocuments

        ' When the browser is cancelled, the field and the box keep their values. GetValues later
        ' recopies the box, so the box wins.
        Dim Folder As String = Me.GetFolder(RootFolder, "Paramètres")

        If Not String.IsNullOrEmpty(Folder) Then
            Me.m_PathParametersFiles = Folder
            Me.ChpParametersFolder.Text = Me.m_PathParametersFiles
        End If

    End Sub

    Private Sub BtnFamilles_Click(sender As Object, e As EventArgs) Handles BtnFamilles.Click

        Dim RootFolder As Environment.SpecialFolder = Environment.SpecialFolder.MyDocuments

        Dim Folder As String = Me.GetFolder(RootFolder, "Familles")

        If Not String.IsNullOrEmpty(Folder) Then
            Me.m_PathFamiliesFiles = Folder
            Me.ChpFamillesFolder.Text = Me.m_PathFamiliesFiles
        End If
    End Sub

    ''' <summary>
    ''' Selectionne les fichiers paramètres
    ''' Si le bouton appalent est celui de famille
    ''' sinon celui des fichiers 
    ''' </summary>
    ''' <param name="sender">Le bouton choisit : Paramèries Famille ou Partagés</param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub BtnFileName_Click(sender As Object, e As EventArgs) Handles BtnFamilyFileName.Click, BtnSharedFileName.Click

        Dim BoutonFileName As Button = CType(sender, Button)
        ' Nothing gives DialogResult.None. GetParameterFile fills it by reference.
        Dim DialogResult As DialogResult = Nothing

        Dim ReturnValue As String = Me.GetParameterFile(Me.ChpParametersFolder.Text, DialogResult)

        If DialogResult = Windows.Forms.DialogResult.OK Then

            ' Only reached on OK, so ReturnValue is a full file path.
            Dim FolderPath As String = Path.GetDirectoryName(ReturnValue)
            Dim FileName As String = Path.GetFileName(ReturnValue)

            ' Option Compare Text makes this comparison case-insensitive, but it still compares
            ' text, not folders. GetDirectoryName drops the trailing separator, so "C:\Param\" in
            ' the box against "C:\Param" from the dialog counts as different and asks the
            ' question.
            If Not FolderPath = Me.ChpParametersFolder.Text Then
                Dim MsgBoxRez As DialogResult = MessageBox.Show("Le dossier des paramètres n'est pas le même que celui spécifié ci-dessus !." & vbNewLine & vbNewLine &
                                                                "Voulez-vous spécifier ce dossier des fichiers paramètres par défaut ?.",
                                                                "Dossier des fichiers paramètres",
                                                                MessageBoxButtons.YesNo,
                                                                MessageBoxIcon.Question)

                If MsgBoxRez = Windows.Forms.DialogResult.Yes Then
                    ' Change le dossier des fichiers paramètres
                    Me.ChpParametersFolder.Text = FolderPath
                End If

            End If

            ' The handler tells the buttons apart by their Name, so renaming either button in the
            ' designer makes the click pick a file and change nothing.
            Select Case BoutonFileName.Name

                Case "BtnFamilyFileName"
                    Me.ChpFamilyFileName.Text = FileName

                Case "BtnSharedFileName"
                    Me.ChpSharedFileName.Text = FileName

            End Select

        End If

    End Sub

    Private Sub BtnOk_Click(sender As Object, e As EventArgs) Handles BtnOk.Click

        ' Only after both files are found are the values saved and the form closed.
        If Me.GetValues() Then
            Call Me.SetRegValues()
            Me.Close()
        End If

    End Sub

    Private Sub BtnAppliquer_Click(sender As Object, e As EventArgs) Handles BtnAppliquer.Click

        If Me.GetValues() Then
            ' Same save as Ok, but the dialog stays open.
            Call Me.SetRegValues()
        End If

    End Sub

    ''' <summary>
    ''' Retourne un dossier en appelant la GUI standaed de Microsoft 
    ''' </summary>
    ''' <param name="RootFolder">Le chemin racine de selection </param>
    ''' <param name="FolderFind">Le dossier recherché par l'Utilisateur</param>
    ''' <returns>Le chemin du dossier ou une chaine vide </returns>
    ''' <remarks></remarks>
    Private Function GetFolder(RootFolder As Environment.SpecialFolder, ByVal FolderFind As String) As String

        Dim Result As String = String.Empty

        With Me.FolderBrowserDialog

            .Description = "Recherche le dossier des " + FolderFind
            .RootFolder = RootFolder
            ' Cleared so each browse starts at RootFolder, not the last choice.
            .SelectedPath = String.Empty

            If .ShowDialog = Windows.Forms.DialogResult.OK Then
                Result = .SelectedPath
            End If

        End With

        Return Result

    End Function

    ''' <summary>
    ''' Retourne un fichier en appelant la GUI standard de Microsioft.
    ''' </summary>
    ''' <param name="InitPath">Le dossier par défaut pour la recherche </param>
    ''' <param name="DialogResult">Le resultat de la recherche</param>
    ''' <returns>Le chemin du fichier ou une chaine vide </returns>
    ''' <remarks></remarks>
    Private Function GetParameterFile(ByVal InitPath As String, ByRef DialogResult As DialogResult) As String

        Dim Result As String = String.Empty
        Dim SpecialFolder As Environment.SpecialFolder = Environment.SpecialFolder.MyDocuments
        Dim FilterFile As String = "txt files (*.txt)|*.txt|All files (*.*)|*.*"

        ' An empty or missing folder falls back to My Documents for the dialog's start.
        If Not System.IO.Directory.Exists(InitPath) Then
            InitPath = Environment.GetFolderPath(SpecialFolder)
        End If

        With Me.OpenFileDialog
            .InitialDirectory = InitPath
            .Filter = FilterFile
            ' FilterIndex is 1-based, so the dialog opens on the txt filter.
            .FilterIndex = 1

            ' Clears the designer's default name so it is not offered as a file.
            .FileName = String.Empty

            DialogResult = .ShowDialog()

            If DialogResult = Windows.Forms.DialogResult.OK Then
                Result = .FileName
            End If

        End With

        Return Result

    End Function

    ''' <summary>
    ''' Ajoute ou modifie les valeurs dans la bases de registre
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    Private Sub SetRegValues()

        ' [HKEY_CURRENT_USER\Software]
        ' "FamilyFileName"="Auto Paramètres Bassin.txt"
        ' "ShareFileName"="PARAMETRES_PARTAGES.txt"

        If Not Me.m_OnlyFamily Then
            ' Enregistre le dossier contenant les familles
            Call SetRegSZ(RegRootKey.HKEY_CURRENT_USER, m_AddinVersion, "AUTOPARAMETER", "PathFamiliesFiles", Me.m_PathFamiliesFiles, False)
        End If

        ' Enregistre le dossier contenant les fichiers Paramètres
        Call SetRegSZ(RegRootKey.HKEY_CURRENT_USER, m_AddinVersion, "AUTOPARAMETER", "PathParametersFiles", Me.m_PathParametersFiles, False)

        ' Enregistre le nom du fichier familly
        Call SetRegSZ(RegRootKey.HKEY_CURRENT_USER, m_AddinVersion, "AUTOPARAMETER", "FamilyFileName", Me.m_FamilyFileName, False)

        ' Enregistre le nom du fichier shared
        Call SetRegSZ(RegRootKey.HKEY_CURRENT_USER, m_AddinVersion, "AUTOPARAMETER", "ShareFileName", Me.m_ShareFileName, False)

    End Sub

End Class
End Namespace
