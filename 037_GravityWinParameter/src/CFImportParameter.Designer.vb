<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CFImportParameter
    Inherits System.Windows.Forms.Form

    'La méthode substituée Dispose du formulaire pour nettoyer la liste des composants.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim EditorButton2 As Infragistics.Win.UltraWinEditors.EditorButton = New Infragistics.Win.UltraWinEditors.EditorButton("BtnDefaultFilterFiles")
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(CFImportParameter))
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim EditorButton1 As Infragistics.Win.UltraWinEditors.EditorButton = New Infragistics.Win.UltraWinEditors.EditorButton("OpenFileNodePad")
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraGridBand1 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("ListProfil", -1)
        Dim UltraGridColumn1 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ProfilName")
        Dim UltraGridColumn2 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("TxtFileName")
        Dim UltraGridColumn3 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Design")
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance16 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance20 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance21 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance19 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance22 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance17 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance18 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance25 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance23 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraTab2 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim Appearance24 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraTab3 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim Appearance26 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Me.TabPage1 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.GrpFolders = New Infragistics.Win.Misc.UltraGroupBox
        Me.ChpFilterFiles = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.LblNbFiles = New System.Windows.Forms.Label
        Me.BtnRefreshFiles = New System.Windows.Forms.Button
        Me.CkIncludeSubFolders = New System.Windows.Forms.CheckBox
        Me.LblParameters = New System.Windows.Forms.Label
        Me.ChpParametersFolder = New System.Windows.Forms.TextBox
        Me.BtnFamilles = New System.Windows.Forms.Button
        Me.BtnFindParameters = New System.Windows.Forms.Button
        Me.ChpFamiliesFolder = New System.Windows.Forms.TextBox
        Me.LblFamille = New System.Windows.Forms.Label
        Me.GrpOptionsShared = New Infragistics.Win.Misc.UltraGroupBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.CkBoxGroupShared = New System.Windows.Forms.CheckedListBox
        Me.CkSharedParameter = New System.Windows.Forms.CheckBox
        Me.GrpFilesName = New Infragistics.Win.Misc.UltraGroupBox
        Me.BtnOpenFileFolder = New System.Windows.Forms.Button
        Me.LblProfil = New System.Windows.Forms.Label
        Me.CbListeProfile = New Infragistics.Win.UltraWinGrid.UltraCombo
        Me.DsData = New System.Data.DataSet
        Me.DataTable1 = New System.Data.DataTable
        Me.ProfilName = New System.Data.DataColumn
        Me.TxtFileName = New System.Data.DataColumn
        Me.DataColumn1 = New System.Data.DataColumn
        Me.LblFamilyFileName = New System.Windows.Forms.Label
        Me.ChpParameterFileName = New System.Windows.Forms.TextBox
        Me.BtnSharedFileName = New System.Windows.Forms.Button
        Me.BtnFamilyFileName = New System.Windows.Forms.Button
        Me.ChpSharedFileName = New System.Windows.Forms.TextBox
        Me.LblSharedFileName = New System.Windows.Forms.Label
        Me.GrpOptionsFamily = New Infragistics.Win.Misc.UltraGroupBox
        Me.CbFamilyParameterProfile = New Infragistics.Win.UltraWinEditors.UltraComboEditor
        Me.CkFamilyParameters = New System.Windows.Forms.CheckBox
        Me.TabPage2 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.Grp_UnionMaybe = New Infragistics.Win.Misc.UltraGroupBox
        Me.ChpFormulaInteger = New System.Windows.Forms.TextBox
        Me.ChpFormulaText = New System.Windows.Forms.TextBox
        Me.Cbk_UnionsMayBe = New System.Windows.Forms.CheckedListBox
        Me.BtnAppliquer = New System.Windows.Forms.Button
        Me.BtnCancel = New System.Windows.Forms.Button
        Me.BtnOk = New System.Windows.Forms.Button
        Me.FolderBrowserDialog = New System.Windows.Forms.FolderBrowserDialog
        Me.ToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.OpenFileDialog = New System.Windows.Forms.OpenFileDialog
        Me.Tab = New Infragistics.Win.UltraWinTabControl.UltraTabControl
        Me.TabSharedControlsPage1 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
        Me.TabPage1.SuspendLayout()
        CType(Me.GrpFolders, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GrpFolders.SuspendLayout()
        CType(Me.ChpFilterFiles, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GrpOptionsShared, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GrpOptionsShared.SuspendLayout()
        CType(Me.GrpFilesName, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GrpFilesName.SuspendLayout()
        CType(Me.CbListeProfile, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DsData, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataTable1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GrpOptionsFamily, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GrpOptionsFamily.SuspendLayout()
        CType(Me.CbFamilyParameterProfile, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage2.SuspendLayout()
        CType(Me.Grp_UnionMaybe, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Grp_UnionMaybe.SuspendLayout()
        CType(Me.Tab, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Tab.SuspendLayout()
        Me.SuspendLayout()
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.GrpFolders)
        Me.TabPage1.Controls.Add(Me.GrpOptionsShared)
        Me.TabPage1.Controls.Add(Me.GrpFilesName)
        Me.TabPage1.Controls.Add(Me.GrpOptionsFamily)
        Me.TabPage1.Location = New System.Drawing.Point(-10000, -10000)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Size = New System.Drawing.Size(477, 490)
        '
        'GrpFolders
        '
        Me.GrpFolders.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance10.BackColor = System.Drawing.Color.Transparent
        Appearance10.BackColor2 = System.Drawing.Color.Transparent
        Me.GrpFolders.ContentAreaAppearance = Appearance10
        Me.GrpFolders.Controls.Add(Me.ChpFilterFiles)
        Me.GrpFolders.Controls.Add(Me.LblNbFiles)
        Me.GrpFolders.Controls.Add(Me.BtnRefreshFiles)
        Me.GrpFolders.Controls.Add(Me.CkIncludeSubFolders)
        Me.GrpFolders.Controls.Add(Me.LblParameters)
        Me.GrpFolders.Controls.Add(Me.ChpParametersFolder)
        Me.GrpFolders.Controls.Add(Me.BtnFamilles)
        Me.GrpFolders.Controls.Add(Me.BtnFindParameters)
        Me.GrpFolders.Controls.Add(Me.ChpFamiliesFolder)
        Me.GrpFolders.Controls.Add(Me.LblFamille)
        Appearance13.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Appearance13.BackColor2 = System.Drawing.Color.Gray
        Appearance13.BackGradientStyle = CType(12, Infragistics.Win.GradientStyle)
        Me.GrpFolders.HeaderAppearance = Appearance13
        Me.GrpFolders.Location = New System.Drawing.Point(3, 3)
        Me.GrpFolders.Name = "GrpFolders"
        Me.GrpFolders.Size = New System.Drawing.Size(470, 107)
        Me.GrpFolders.TabIndex = 0
        Me.GrpFolders.Text = "Dossier"
        Me.GrpFolders.ViewStyle = CType(4, Infragistics.Win.Misc.GroupBoxViewStyle)
        '
        'ChpFilterFiles
        '
        Me.ChpFilterFiles.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        EditorButton2.Key = "BtnDefaultFilterFiles"
        Me.ChpFilterFiles.ButtonsRight.Add(EditorButton2)
        Me.ChpFilterFiles.Location = New System.Drawing.Point(311, 75)
        Me.ChpFilterFiles.Name = "ChpFilterFiles"
        Me.ChpFilterFiles.Size = New System.Drawing.Size(111, 21)
        Me.ChpFilterFiles.TabIndex = 9
        Me.ToolTip.SetToolTip(Me.ChpFilterFiles, "Filtre de recherche...")
        '
        'LblNbFiles
        '
        Me.LblNbFiles.AutoSize = True
        Me.LblNbFiles.Location = New System.Drawing.Point(5, 80)
        Me.LblNbFiles.Name = "LblNbFiles"
        Me.LblNbFiles.Size = New System.Drawing.Size(50, 13)
        Me.LblNbFiles.TabIndex = 7
        Me.LblNbFiles.Text = "() Fichers"
        '
        'BtnRefreshFiles
        '
        Me.BtnRefreshFiles.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnRefreshFiles.Image = CType(resources.GetObject("BtnRefreshFiles.Image"), System.Drawing.Image)
        Me.BtnRefreshFiles.Location = New System.Drawing.Point(428, 76)
        Me.BtnRefreshFiles.Name = "BtnRefreshFiles"
        Me.BtnRefreshFiles.Size = New System.Drawing.Size(37, 20)
        Me.BtnRefreshFiles.TabIndex = 0
        Me.ToolTip.SetToolTip(Me.BtnRefreshFiles, "Rafraichi la liste de fichiers")
        Me.BtnRefreshFiles.UseVisualStyleBackColor = True
        '
        'CkIncludeSubFolders
        '
        Me.CkIncludeSubFolders.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CkIncludeSubFolders.Checked = True
        Me.CkIncludeSubFolders.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CkIncludeSubFolders.Location = New System.Drawing.Point(131, 76)
        Me.CkIncludeSubFolders.Name = "CkIncludeSubFolders"
        Me.CkIncludeSubFolders.Size = New System.Drawing.Size(174, 22)
        Me.CkIncludeSubFolders.TabIndex = 8
        Me.CkIncludeSubFolders.Text = "Inclure les sous-répertoires"
        Me.CkIncludeSubFolders.UseVisualStyleBackColor = True
        '
        'LblParameters
        '
        Me.LblParameters.AutoSize = True
        Me.LblParameters.Location = New System.Drawing.Point(5, 27)
        Me.LblParameters.Name = "LblParameters"
        Me.LblParameters.Size = New System.Drawing.Size(60, 13)
        Me.LblParameters.TabIndex = 0
        Me.LblParameters.Text = "Paramètres"
        '
        'ChpParametersFolder
        '
        Me.ChpParametersFolder.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ChpParametersFolder.BackColor = System.Drawing.SystemColors.Window
        Me.ChpParametersFolder.Location = New System.Drawing.Point(131, 24)
        Me.ChpParametersFolder.Name = "ChpParametersFolder"
        Me.ChpParametersFolder.Size = New System.Drawing.Size(291, 20)
        Me.ChpParametersFolder.TabIndex = 1
        Me.ToolTip.SetToolTip(Me.ChpParametersFolder, "Dossier contenant le fichier des paramètres de familles et le fichier des paramèt" & _
                "res partagés à importer")
        '
        'BtnFamilles
        '
        Me.BtnFamilles.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnFamilles.Image = CType(resources.GetObject("BtnFamilles.Image"), System.Drawing.Image)
        Me.BtnFamilles.Location = New System.Drawing.Point(428, 50)
        Me.BtnFamilles.Name = "BtnFamilles"
        Me.BtnFamilles.Size = New System.Drawing.Size(37, 20)
        Me.BtnFamilles.TabIndex = 5
        Me.ToolTip.SetToolTip(Me.BtnFamilles, "Recherche un dossier")
        Me.BtnFamilles.UseVisualStyleBackColor = True
        '
        'BtnFindParameters
        '
        Me.BtnFindParameters.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnFindParameters.Image = CType(resources.GetObject("BtnFindParameters.Image"), System.Drawing.Image)
        Me.BtnFindParameters.Location = New System.Drawing.Point(428, 24)
        Me.BtnFindParameters.Name = "BtnFindParameters"
        Me.BtnFindParameters.Size = New System.Drawing.Size(37, 20)
        Me.BtnFindParameters.TabIndex = 2
        Me.ToolTip.SetToolTip(Me.BtnFindParameters, "Recherche un dossier")
        Me.BtnFindParameters.UseVisualStyleBackColor = True
        '
        'ChpFamiliesFolder
        '
        Me.ChpFamiliesFolder.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ChpFamiliesFolder.Location = New System.Drawing.Point(131, 50)
        Me.ChpFamiliesFolder.Name = "ChpFamiliesFolder"
        Me.ChpFamiliesFolder.Size = New System.Drawing.Size(291, 20)
        Me.ChpFamiliesFolder.TabIndex = 4
        Me.ToolTip.SetToolTip(Me.ChpFamiliesFolder, "Dossier contenant les fichiers familles (rfa) dont les paramètres doivent être imp" & _
                "ortés")
        '
        'LblFamille
        '
        Me.LblFamille.AutoSize = True
        Me.LblFamille.Location = New System.Drawing.Point(5, 53)
        Me.LblFamille.Name = "LblFamille"
        Me.LblFamille.Size = New System.Drawing.Size(44, 13)
        Me.LblFamille.TabIndex = 6
        Me.LblFamille.Text = "Familles"
        '
        'GrpOptionsShared
        '
        Me.GrpOptionsShared.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance3.BackColor = System.Drawing.Color.Transparent
        Appearance3.BackColor2 = System.Drawing.Color.Transparent
        Me.GrpOptionsShared.ContentAreaAppearance = Appearance3
        Me.GrpOptionsShared.Controls.Add(Me.Label1)
        Me.GrpOptionsShared.Controls.Add(Me.CkBoxGroupShared)
        Me.GrpOptionsShared.Controls.Add(Me.CkSharedParameter)
        Appearance5.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Appearance5.BackColor2 = System.Drawing.Color.Gray
        Appearance5.BackGradientStyle = CType(12, Infragistics.Win.GradientStyle)
        Me.GrpOptionsShared.HeaderAppearance = Appearance5
        Me.GrpOptionsShared.Location = New System.Drawing.Point(3, 329)
        Me.GrpOptionsShared.Name = "GrpOptionsShared"
        Me.GrpOptionsShared.Size = New System.Drawing.Size(470, 157)
        Me.GrpOptionsShared.TabIndex = 3
        Me.GrpOptionsShared.Text = "Options des paramètres partagés"
        Me.GrpOptionsShared.ViewStyle = CType(4, Infragistics.Win.Misc.GroupBoxViewStyle)
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(5, 49)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(135, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "liste des groupes à importer"
        '
        'CkBoxGroupShared
        '
        Me.CkBoxGroupShared.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CkBoxGroupShared.CheckOnClick = True
        Me.CkBoxGroupShared.FormattingEnabled = True
        Me.CkBoxGroupShared.Items.AddRange(New Object() {"Communs", "Cotes", "Dimension"})
        Me.CkBoxGroupShared.Location = New System.Drawing.Point(188, 49)
        Me.CkBoxGroupShared.Name = "CkBoxGroupShared"
        Me.CkBoxGroupShared.Size = New System.Drawing.Size(268, 94)
        Me.CkBoxGroupShared.TabIndex = 2
        Me.ToolTip.SetToolTip(Me.CkBoxGroupShared, "liste des groupes à importer")
        '
        'CkSharedParameter
        '
        Me.CkSharedParameter.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CkSharedParameter.Checked = True
        Me.CkSharedParameter.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CkSharedParameter.Location = New System.Drawing.Point(8, 21)
        Me.CkSharedParameter.Name = "CkSharedParameter"
        Me.CkSharedParameter.Size = New System.Drawing.Size(457, 22)
        Me.CkSharedParameter.TabIndex = 0
        Me.CkSharedParameter.Text = "Importe les paramètres partagés"
        Me.CkSharedParameter.UseVisualStyleBackColor = True
        '
        'GrpFilesName
        '
        Me.GrpFilesName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance6.BackColor = System.Drawing.Color.Transparent
        Appearance6.BackColor2 = System.Drawing.Color.Transparent
        Me.GrpFilesName.ContentAreaAppearance = Appearance6
        Me.GrpFilesName.Controls.Add(Me.BtnOpenFileFolder)
        Me.GrpFilesName.Controls.Add(Me.LblProfil)
        Me.GrpFilesName.Controls.Add(Me.CbListeProfile)
        Me.GrpFilesName.Controls.Add(Me.LblFamilyFileName)
        Me.GrpFilesName.Controls.Add(Me.ChpParameterFileName)
        Me.GrpFilesName.Controls.Add(Me.BtnSharedFileName)
        Me.GrpFilesName.Controls.Add(Me.BtnFamilyFileName)
        Me.GrpFilesName.Controls.Add(Me.ChpSharedFileName)
        Me.GrpFilesName.Controls.Add(Me.LblSharedFileName)
        Appearance14.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Appearance14.BackColor2 = System.Drawing.Color.Gray
        Appearance14.BackGradientStyle = CType(12, Infragistics.Win.GradientStyle)
        Me.GrpFilesName.HeaderAppearance = Appearance14
        Me.GrpFilesName.Location = New System.Drawing.Point(3, 116)
        Me.GrpFilesName.Name = "GrpFilesName"
        Me.GrpFilesName.Size = New System.Drawing.Size(470, 123)
        Me.GrpFilesName.TabIndex = 1
        Me.GrpFilesName.Text = "Fichiers"
        Me.GrpFilesName.ViewStyle = CType(4, Infragistics.Win.Misc.GroupBoxViewStyle)
        '
        'BtnOpenFileFolder
        '
        Me.BtnOpenFileFolder.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnOpenFileFolder.Image = CType(resources.GetObject("BtnOpenFileFolder.Image"), System.Drawing.Image)
        Me.BtnOpenFileFolder.Location = New System.Drawing.Point(428, 31)
        Me.BtnOpenFileFolder.Name = "BtnOpenFileFolder"
        Me.BtnOpenFileFolder.Size = New System.Drawing.Size(37, 21)
        Me.BtnOpenFileFolder.TabIndex = 2
        Me.ToolTip.SetToolTip(Me.BtnOpenFileFolder, "Ouvre l'emplacement du fichier xml des profiles...")
        Me.BtnOpenFileFolder.UseVisualStyleBackColor = True
        '
        'LblProfil
        '
        Me.LblProfil.Location = New System.Drawing.Point(5, 30)
        Me.LblProfil.Name = "LblProfil"
        Me.LblProfil.Size = New System.Drawing.Size(120, 22)
        Me.LblProfil.TabIndex = 0
        Me.LblProfil.Text = "Profil de paramètres"
        Me.LblProfil.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CbListeProfile
        '
        Me.CbListeProfile.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance1.Image = resources.GetObject("Appearance6.Image")
        EditorButton1.Appearance = Appearance1
        EditorButton1.Key = "OpenFileNodePad"
        Me.CbListeProfile.ButtonsRight.Add(EditorButton1)
        Me.CbListeProfile.DataMember = "ListProfil"
        Me.CbListeProfile.DataSource = Me.DsData
        Appearance2.BackColor = System.Drawing.SystemColors.Window
        Appearance2.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.CbListeProfile.DisplayLayout.Appearance = Appearance2
        Me.CbListeProfile.DisplayLayout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn
        UltraGridColumn1.Header.Editor = Nothing
        UltraGridColumn1.Header.VisiblePosition = 0
        UltraGridColumn2.Header.Editor = Nothing
        UltraGridColumn2.Header.VisiblePosition = 1
        UltraGridColumn2.Hidden = True
        UltraGridColumn3.Header.Editor = Nothing
        UltraGridColumn3.Header.VisiblePosition = 2
        UltraGridColumn3.Hidden = True
        UltraGridBand1.Columns.AddRange(New Object() {UltraGridColumn1, UltraGridColumn2, UltraGridColumn3})
        Me.CbListeProfile.DisplayLayout.BandsSerializer.Add(UltraGridBand1)
        Me.CbListeProfile.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.InsetSoft
        Me.CbListeProfile.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance4.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance4.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance4.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance4.BorderColor = System.Drawing.SystemColors.Window
        Me.CbListeProfile.DisplayLayout.GroupByBox.Appearance = Appearance4
        Appearance7.ForeColor = System.Drawing.SystemColors.GrayText
        Me.CbListeProfile.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance7
        Me.CbListeProfile.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance8.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance8.BackColor2 = System.Drawing.SystemColors.Control
        Appearance8.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance8.ForeColor = System.Drawing.SystemColors.GrayText
        Me.CbListeProfile.DisplayLayout.GroupByBox.PromptAppearance = Appearance8
        Me.CbListeProfile.DisplayLayout.MaxColScrollRegions = 1
        Me.CbListeProfile.DisplayLayout.MaxRowScrollRegions = 1
        Appearance9.BackColor = System.Drawing.SystemColors.Window
        Appearance9.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CbListeProfile.DisplayLayout.Override.ActiveCellAppearance = Appearance9
        Appearance11.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Appearance11.ForeColor = System.Drawing.Color.Red
        Me.CbListeProfile.DisplayLayout.Override.ActiveRowAppearance = Appearance11
        Me.CbListeProfile.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.CbListeProfile.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance12.BackColor = System.Drawing.SystemColors.Window
        Me.CbListeProfile.DisplayLayout.Override.CardAreaAppearance = Appearance12
        Appearance15.BorderColor = System.Drawing.Color.Silver
        Appearance15.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.CbListeProfile.DisplayLayout.Override.CellAppearance = Appearance15
        Me.CbListeProfile.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.CbListeProfile.DisplayLayout.Override.CellPadding = 0
        Appearance16.BackColor = System.Drawing.SystemColors.Control
        Appearance16.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance16.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance16.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance16.BorderColor = System.Drawing.SystemColors.Window
        Me.CbListeProfile.DisplayLayout.Override.GroupByRowAppearance = Appearance16
        Appearance20.TextHAlignAsString = "Left"
        Me.CbListeProfile.DisplayLayout.Override.HeaderAppearance = Appearance20
        Me.CbListeProfile.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortSingle
        Me.CbListeProfile.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance21.BackColor = System.Drawing.SystemColors.Window
        Appearance21.BorderColor = System.Drawing.Color.Silver
        Me.CbListeProfile.DisplayLayout.Override.RowAppearance = Appearance21
        Appearance19.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Appearance19.ForeColor = System.Drawing.Color.White
        Me.CbListeProfile.DisplayLayout.Override.SelectedRowAppearance = Appearance19
        Appearance22.BackColor = System.Drawing.SystemColors.ControlLight
        Me.CbListeProfile.DisplayLayout.Override.TemplateAddRowAppearance = Appearance22
        Me.CbListeProfile.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.CbListeProfile.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.CbListeProfile.DisplayLayout.ViewStyle = Infragistics.Win.UltraWinGrid.ViewStyle.SingleBand
        Me.CbListeProfile.DisplayMember = "ProfilName"
        Me.CbListeProfile.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CbListeProfile.LimitToList = True
        Me.CbListeProfile.Location = New System.Drawing.Point(131, 30)
        Me.CbListeProfile.MaxDropDownItems = 10
        Me.CbListeProfile.Name = "CbListeProfile"
        Me.CbListeProfile.Size = New System.Drawing.Size(291, 22)
        Me.CbListeProfile.TabIndex = 1
        Me.ToolTip.SetToolTip(Me.CbListeProfile, "Liste des profiles prédéfinis de fichiers contenant les paramètres à importer...")
        Me.CbListeProfile.ValueMember = "TxtFileName"
        '
        'DsData
        '
        Me.DsData.DataSetName = "ImportParamtersProfil"
        Me.DsData.Tables.AddRange(New System.Data.DataTable() {Me.DataTable1})
        '
        'DataTable1
        '
        Me.DataTable1.Columns.AddRange(New System.Data.DataColumn() {Me.ProfilName, Me.TxtFileName, Me.DataColumn1})
        Me.DataTable1.TableName = "ListProfil"
        '
        'ProfilName
        '
        Me.ProfilName.Caption = "Nom du profile"
        Me.ProfilName.ColumnName = "ProfilName"
        Me.ProfilName.DefaultValue = ""
        '
        'TxtFileName
        '
        Me.TxtFileName.Caption = "Nom du fichier texte des paramètres"
        Me.TxtFileName.ColumnName = "TxtFileName"
        Me.TxtFileName.DefaultValue = ""
        '
        'DataColumn1
        '
        Me.DataColumn1.Caption = "Design"
        Me.DataColumn1.ColumnName = "Design"
        Me.DataColumn1.DefaultValue = ""
        '
        'LblFamilyFileName
        '
        Me.LblFamilyFileName.AutoSize = True
        Me.LblFamilyFileName.Location = New System.Drawing.Point(5, 73)
        Me.LblFamilyFileName.Name = "LblFamilyFileName"
        Me.LblFamilyFileName.Size = New System.Drawing.Size(107, 13)
        Me.LblFamilyFileName.TabIndex = 3
        Me.LblFamilyFileName.Text = "Paramètres de famille"
        '
        'ChpParameterFileName
        '
        Me.ChpParameterFileName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ChpParameterFileName.Location = New System.Drawing.Point(131, 70)
        Me.ChpParameterFileName.Name = "ChpParameterFileName"
        Me.ChpParameterFileName.Size = New System.Drawing.Size(291, 20)
        Me.ChpParameterFileName.TabIndex = 4
        Me.ToolTip.SetToolTip(Me.ChpParameterFileName, "Nom du fichier de paramètres de famille")
        '
        'BtnSharedFileName
        '
        Me.BtnSharedFileName.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnSharedFileName.Image = CType(resources.GetObject("BtnSharedFileName.Image"), System.Drawing.Image)
        Me.BtnSharedFileName.Location = New System.Drawing.Point(428, 96)
        Me.BtnSharedFileName.Name = "BtnSharedFileName"
        Me.BtnSharedFileName.Size = New System.Drawing.Size(37, 21)
        Me.BtnSharedFileName.TabIndex = 8
        Me.BtnSharedFileName.UseVisualStyleBackColor = True
        '
        'BtnFamilyFileName
        '
        Me.BtnFamilyFileName.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnFamilyFileName.Image = CType(resources.GetObject("BtnFamilyFileName.Image"), System.Drawing.Image)
        Me.BtnFamilyFileName.Location = New System.Drawing.Point(428, 70)
        Me.BtnFamilyFileName.Name = "BtnFamilyFileName"
        Me.BtnFamilyFileName.Size = New System.Drawing.Size(37, 21)
        Me.BtnFamilyFileName.TabIndex = 5
        Me.BtnFamilyFileName.UseVisualStyleBackColor = True
        '
        'ChpSharedFileName
        '
        Me.ChpSharedFileName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ChpSharedFileName.Location = New System.Drawing.Point(131, 96)
        Me.ChpSharedFileName.Name = "ChpSharedFileName"
        Me.ChpSharedFileName.Size = New System.Drawing.Size(291, 20)
        Me.ChpSharedFileName.TabIndex = 7
        Me.ToolTip.SetToolTip(Me.ChpSharedFileName, "Nom du fichier de paramètres partagés")
        '
        'LblSharedFileName
        '
        Me.LblSharedFileName.AutoSize = True
        Me.LblSharedFileName.Location = New System.Drawing.Point(5, 99)
        Me.LblSharedFileName.Name = "LblSharedFileName"
        Me.LblSharedFileName.Size = New System.Drawing.Size(104, 13)
        Me.LblSharedFileName.TabIndex = 6
        Me.LblSharedFileName.Text = "Paramètres partagés"
        '
        'GrpOptionsFamily
        '
        Me.GrpOptionsFamily.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance17.BackColor = System.Drawing.Color.Transparent
        Appearance17.BackColor2 = System.Drawing.Color.Transparent
        Me.GrpOptionsFamily.ContentAreaAppearance = Appearance17
        Me.GrpOptionsFamily.Controls.Add(Me.CbFamilyParameterProfile)
        Me.GrpOptionsFamily.Controls.Add(Me.CkFamilyParameters)
        Appearance18.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Appearance18.BackColor2 = System.Drawing.Color.Gray
        Appearance18.BackGradientStyle = CType(12, Infragistics.Win.GradientStyle)
        Me.GrpOptionsFamily.HeaderAppearance = Appearance18
        Me.GrpOptionsFamily.Location = New System.Drawing.Point(3, 245)
        Me.GrpOptionsFamily.Name = "GrpOptionsFamily"
        Me.GrpOptionsFamily.Size = New System.Drawing.Size(470, 78)
        Me.GrpOptionsFamily.TabIndex = 2
        Me.GrpOptionsFamily.Text = "Options des paramètres de famille"
        Me.GrpOptionsFamily.ViewStyle = CType(4, Infragistics.Win.Misc.GroupBoxViewStyle)
        '
        'CbFamilyParameterProfile
        '
        Me.CbFamilyParameterProfile.DataMember = "ListProfil"
        Me.CbFamilyParameterProfile.DataSource = Me.DsData
        Me.CbFamilyParameterProfile.DisplayMember = "ProfilName"
        Me.CbFamilyParameterProfile.DropDownStyle = CType(1, Infragistics.Win.DropDownStyle)
        Me.CbFamilyParameterProfile.Location = New System.Drawing.Point(8, 49)
        Me.CbFamilyParameterProfile.Name = "CbFamilyParameterProfile"
        Me.CbFamilyParameterProfile.Size = New System.Drawing.Size(448, 21)
        Me.CbFamilyParameterProfile.TabIndex = 1
        Me.ToolTip.SetToolTip(Me.CbFamilyParameterProfile, "Sélectionnez un profil de paramètres de famille à importer...")
        Me.CbFamilyParameterProfile.ValueMember = "TxtFileName"
        Me.CbFamilyParameterProfile.Visible = False
        '
        'CkFamilyParameters
        '
        Me.CkFamilyParameters.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CkFamilyParameters.Checked = True
        Me.CkFamilyParameters.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CkFamilyParameters.Location = New System.Drawing.Point(5, 21)
        Me.CkFamilyParameters.Name = "CkFamilyParameters"
        Me.CkFamilyParameters.Size = New System.Drawing.Size(455, 22)
        Me.CkFamilyParameters.TabIndex = 0
        Me.CkFamilyParameters.Text = "Importe les paramètres de famille"
        Me.CkFamilyParameters.UseVisualStyleBackColor = True
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.Grp_UnionMaybe)
        Me.TabPage2.Location = New System.Drawing.Point(2, 24)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Size = New System.Drawing.Size(477, 490)
        '
        'Grp_UnionMaybe
        '
        Me.Grp_UnionMaybe.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance25.BackColor = System.Drawing.Color.Transparent
        Appearance25.BackColor2 = System.Drawing.Color.Transparent
        Me.Grp_UnionMaybe.ContentAreaAppearance = Appearance25
        Me.Grp_UnionMaybe.Controls.Add(Me.ChpFormulaInteger)
        Me.Grp_UnionMaybe.Controls.Add(Me.ChpFormulaText)
        Me.Grp_UnionMaybe.Controls.Add(Me.Cbk_UnionsMayBe)
        Appearance23.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Appearance23.BackColor2 = System.Drawing.Color.Gray
        Appearance23.BackGradientStyle = CType(12, Infragistics.Win.GradientStyle)
        Me.Grp_UnionMaybe.HeaderAppearance = Appearance23
        Me.Grp_UnionMaybe.Location = New System.Drawing.Point(4, 3)
        Me.Grp_UnionMaybe.Name = "Grp_UnionMaybe"
        Me.Grp_UnionMaybe.Size = New System.Drawing.Size(470, 133)
        Me.Grp_UnionMaybe.TabIndex = 0
        Me.Grp_UnionMaybe.Text = "Type d'union ( UnionMayBe )"
        Me.Grp_UnionMaybe.ViewStyle = CType(4, Infragistics.Win.Misc.GroupBoxViewStyle)
        '
        'ChpFormulaInteger
        '
        Me.ChpFormulaInteger.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ChpFormulaInteger.BackColor = System.Drawing.Color.White
        Me.ChpFormulaInteger.Location = New System.Drawing.Point(396, 106)
        Me.ChpFormulaInteger.Name = "ChpFormulaInteger"
        Me.ChpFormulaInteger.ReadOnly = True
        Me.ChpFormulaInteger.Size = New System.Drawing.Size(69, 20)
        Me.ChpFormulaInteger.TabIndex = 2
        Me.ChpFormulaInteger.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'ChpFormulaText
        '
        Me.ChpFormulaText.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ChpFormulaText.BackColor = System.Drawing.Color.White
        Me.ChpFormulaText.Location = New System.Drawing.Point(5, 106)
        Me.ChpFormulaText.Name = "ChpFormulaText"
        Me.ChpFormulaText.ReadOnly = True
        Me.ChpFormulaText.Size = New System.Drawing.Size(385, 20)
        Me.ChpFormulaText.TabIndex = 1
        '
        'Cbk_UnionsMayBe
        '
        Me.Cbk_UnionsMayBe.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Cbk_UnionsMayBe.BackColor = System.Drawing.Color.AntiqueWhite
        Me.Cbk_UnionsMayBe.CheckOnClick = True
        Me.Cbk_UnionsMayBe.ColumnWidth = 150
        Me.Cbk_UnionsMayBe.FormattingEnabled = True
        Me.Cbk_UnionsMayBe.Items.AddRange(New Object() {"Aucun", "Soudure", "Manchon Electrique", "Bride de transition", "Bride Union", "Emboîtement", "Sertissage", "Filetage intérieur", "Filetage extérieur", "Serrage à rebord"})
        Me.Cbk_UnionsMayBe.Location = New System.Drawing.Point(5, 21)
        Me.Cbk_UnionsMayBe.MultiColumn = True
        Me.Cbk_UnionsMayBe.Name = "Cbk_UnionsMayBe"
        Me.Cbk_UnionsMayBe.Size = New System.Drawing.Size(460, 79)
        Me.Cbk_UnionsMayBe.TabIndex = 0
        '
        'BtnAppliquer
        '
        Me.BtnAppliquer.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnAppliquer.Location = New System.Drawing.Point(286, 540)
        Me.BtnAppliquer.Name = "BtnAppliquer"
        Me.BtnAppliquer.Size = New System.Drawing.Size(100, 28)
        Me.BtnAppliquer.TabIndex = 2
        Me.BtnAppliquer.Text = "Appliquer"
        Me.BtnAppliquer.UseVisualStyleBackColor = True
        '
        'BtnCancel
        '
        Me.BtnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.BtnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.BtnCancel.Location = New System.Drawing.Point(12, 540)
        Me.BtnCancel.Name = "BtnCancel"
        Me.BtnCancel.Size = New System.Drawing.Size(100, 28)
        Me.BtnCancel.TabIndex = 0
        Me.BtnCancel.Text = "Annuler"
        Me.BtnCancel.UseVisualStyleBackColor = True
        '
        'BtnOk
        '
        Me.BtnOk.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnOk.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.BtnOk.Location = New System.Drawing.Point(392, 540)
        Me.BtnOk.Name = "BtnOk"
        Me.BtnOk.Size = New System.Drawing.Size(100, 28)
        Me.BtnOk.TabIndex = 1
        Me.BtnOk.Text = "Ok"
        Me.BtnOk.UseVisualStyleBackColor = True
        '
        'OpenFileDialog
        '
        Me.OpenFileDialog.FileName = "OpenFileDialog1"
        '
        'Tab
        '
        Me.Tab.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Tab.Controls.Add(Me.TabSharedControlsPage1)
        Me.Tab.Controls.Add(Me.TabPage1)
        Me.Tab.Controls.Add(Me.TabPage2)
        Me.Tab.Location = New System.Drawing.Point(12, 12)
        Me.Tab.Name = "Tab"
        Me.Tab.SharedControlsPage = Me.TabSharedControlsPage1
        Me.Tab.Size = New System.Drawing.Size(481, 516)
        Me.Tab.TabIndex = 3
        Appearance24.BackColor = System.Drawing.Color.Transparent
        UltraTab2.Appearance = Appearance24
        UltraTab2.Key = "Main"
        UltraTab2.TabPage = Me.TabPage1
        UltraTab2.Text = "Dossiers / Importations"
        Appearance26.BackColor = System.Drawing.Color.Transparent
        UltraTab3.Appearance = Appearance26
        UltraTab3.Key = "Formula"
        UltraTab3.TabPage = Me.TabPage2
        UltraTab3.Text = "Formules"
        Me.Tab.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {UltraTab2, UltraTab3})
        Me.Tab.ViewStyle = Infragistics.Win.UltraWinTabControl.ViewStyle.Standard
        '
        'TabSharedControlsPage1
        '
        Me.TabSharedControlsPage1.Location = New System.Drawing.Point(-10000, -10000)
        Me.TabSharedControlsPage1.Name = "TabSharedControlsPage1"
        Me.TabSharedControlsPage1.Size = New System.Drawing.Size(477, 490)
        '
        'CFImportParameter
        '
        Me.AcceptButton = Me.BtnOk
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.BtnCancel
        Me.ClientSize = New System.Drawing.Size(504, 581)
        Me.Controls.Add(Me.Tab)
        Me.Controls.Add(Me.BtnAppliquer)
        Me.Controls.Add(Me.BtnCancel)
        Me.Controls.Add(Me.BtnOk)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MaximumSize = New System.Drawing.Size(700, 700)
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(520, 620)
        Me.Name = "CFImportParameter"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Importe des paramètres dans une famille ou familles"
        Me.TabPage1.ResumeLayout(False)
        CType(Me.GrpFolders, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GrpFolders.ResumeLayout(False)
        Me.GrpFolders.PerformLayout()
        CType(Me.ChpFilterFiles, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GrpOptionsShared, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GrpOptionsShared.ResumeLayout(False)
        Me.GrpOptionsShared.PerformLayout()
        CType(Me.GrpFilesName, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GrpFilesName.ResumeLayout(False)
        Me.GrpFilesName.PerformLayout()
        CType(Me.CbListeProfile, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DsData, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataTable1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GrpOptionsFamily, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GrpOptionsFamily.ResumeLayout(False)
        Me.GrpOptionsFamily.PerformLayout()
        CType(Me.CbFamilyParameterProfile, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage2.ResumeLayout(False)
        CType(Me.Grp_UnionMaybe, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Grp_UnionMaybe.ResumeLayout(False)
        Me.Grp_UnionMaybe.PerformLayout()
        CType(Me.Tab, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Tab.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GrpOptionsShared As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents CkSharedParameter As System.Windows.Forms.CheckBox
    Friend WithEvents GrpOptionsFamily As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents CkFamilyParameters As System.Windows.Forms.CheckBox
    Friend WithEvents GrpFilesName As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents LblFamilyFileName As System.Windows.Forms.Label
    Friend WithEvents ChpParameterFileName As System.Windows.Forms.TextBox
    Friend WithEvents BtnSharedFileName As System.Windows.Forms.Button
    Friend WithEvents BtnFamilyFileName As System.Windows.Forms.Button
    Friend WithEvents ChpSharedFileName As System.Windows.Forms.TextBox
    Friend WithEvents LblSharedFileName As System.Windows.Forms.Label
    Friend WithEvents GrpFolders As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents LblParameters As System.Windows.Forms.Label
    Friend WithEvents ChpParametersFolder As System.Windows.Forms.TextBox
    Friend WithEvents BtnFamilles As System.Windows.Forms.Button
    Friend WithEvents BtnFindParameters As System.Windows.Forms.Button
    Friend WithEvents ChpFamiliesFolder As System.Windows.Forms.TextBox
    Friend WithEvents LblFamille As System.Windows.Forms.Label
    Friend WithEvents BtnAppliquer As System.Windows.Forms.Button
    Friend WithEvents BtnCancel As System.Windows.Forms.Button
    Friend WithEvents BtnOk As System.Windows.Forms.Button
    Friend WithEvents FolderBrowserDialog As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents ToolTip As System.Windows.Forms.ToolTip
    Friend WithEvents OpenFileDialog As System.Windows.Forms.OpenFileDialog
    Friend WithEvents CkBoxGroupShared As System.Windows.Forms.CheckedListBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents DsData As System.Data.DataSet
    Friend WithEvents DataTable1 As System.Data.DataTable
    Friend WithEvents ProfilName As System.Data.DataColumn
    Friend WithEvents TxtFileName As System.Data.DataColumn
    Friend WithEvents LblProfil As System.Windows.Forms.Label
    Friend WithEvents BtnOpenFileFolder As System.Windows.Forms.Button
    Friend WithEvents ChpFilterFiles As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents CkIncludeSubFolders As System.Windows.Forms.CheckBox
    Friend WithEvents LblNbFiles As System.Windows.Forms.Label
    Friend WithEvents BtnRefreshFiles As System.Windows.Forms.Button
    Friend WithEvents DataColumn1 As System.Data.DataColumn
    Friend WithEvents CbListeProfile As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents CbFamilyParameterProfile As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents ChpFormulaInteger As System.Windows.Forms.TextBox
    Friend WithEvents ChpFormulaText As System.Windows.Forms.TextBox
    Friend WithEvents Tab As Infragistics.Win.UltraWinTabControl.UltraTabControl
    Friend WithEvents TabSharedControlsPage1 As Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
    Friend WithEvents TabPage1 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents TabPage2 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents Grp_UnionMaybe As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents Cbk_UnionsMayBe As System.Windows.Forms.CheckedListBox
End Class
