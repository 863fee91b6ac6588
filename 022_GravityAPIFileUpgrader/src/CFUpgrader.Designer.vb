Imports System.ComponentModel
Imports Infragistics.Win
Imports Infragistics.Win.Misc

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CFUpgrader
    Inherits System.Windows.Forms.Form

    'Form remplace la méthode Dispose pour nettoyer la liste des composants.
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(CFUpgrader))
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim EditorButton1 As Infragistics.Win.UltraWinEditors.EditorButton = New Infragistics.Win.UltraWinEditors.EditorButton("ResetMRUSource")
        Dim EditorButton2 As Infragistics.Win.UltraWinEditors.EditorButton = New Infragistics.Win.UltraWinEditors.EditorButton("ResetMRUCible")
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance("Even", 8192391)
        Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance("Odd", 8216610)
        Dim ListViewItem1 As Infragistics.Win.UltraWinListView.UltraListViewItem = New Infragistics.Win.UltraWinListView.UltraListViewItem(CType("C:\", Object), New Infragistics.Win.UltraWinListView.UltraListViewSubItem() {New Infragistics.Win.UltraWinListView.UltraListViewSubItem(CType("Updated", Object), Nothing)}, Nothing)
        Dim ListViewItem2 As Infragistics.Win.UltraWinListView.UltraListViewItem = New Infragistics.Win.UltraWinListView.UltraListViewItem(CType("D:\", Object), New Infragistics.Win.UltraWinListView.UltraListViewSubItem() {New Infragistics.Win.UltraWinListView.UltraListViewSubItem(CType("Updated", Object), Nothing)}, Nothing)
        Dim Appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraListViewSubItemColumn1 As Infragistics.Win.UltraWinListView.UltraListViewSubItemColumn = New Infragistics.Win.UltraWinListView.UltraListViewSubItemColumn("Status")
        Me.CkRTE = New System.Windows.Forms.CheckBox()
        Me.CkRFA = New System.Windows.Forms.CheckBox()
        Me.CkRVT = New System.Windows.Forms.CheckBox()
        Me.OptNotBackupFile = New System.Windows.Forms.CheckBox()
        Me.BtnOpenPathCible = New System.Windows.Forms.Button()
        Me.OptOverrideFile = New System.Windows.Forms.CheckBox()
        Me.BtnPathCible = New System.Windows.Forms.Button()
        Me.BtnOpenPathSource = New System.Windows.Forms.Button()
        Me.OptIncludeSubFolder = New System.Windows.Forms.CheckBox()
        Me.BtnPathSource = New System.Windows.Forms.Button()
        Me.FolderBrowserDialog = New System.Windows.Forms.FolderBrowserDialog()
        Me.BtnCancel = New System.Windows.Forms.Button()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.BtnAppliquer = New System.Windows.Forms.Button()
        Me.BtnClose = New System.Windows.Forms.Button()
        Me.BtnSelectByCheck = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.BtnSelectInverse = New Infragistics.Win.Misc.UltraButton()
        Me.BtnSelectAll = New Infragistics.Win.Misc.UltraButton()
        Me.BtnSelectNone = New Infragistics.Win.Misc.UltraButton()
        Me.BtnRechercheFiles = New Infragistics.Win.Misc.UltraButton()
        Me.BtnUpgradeFiles = New Infragistics.Win.Misc.UltraButton()
        Me.CbSourcePath = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.CbCiblePath = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.StatusStrip = New System.Windows.Forms.StatusStrip()
        Me.Status = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ProgressBar = New System.Windows.Forms.ToolStripProgressBar()
        Me.GrpFolderSource = New Infragistics.Win.Misc.UltraGroupBox()
        Me.GrpFolderCible = New Infragistics.Win.Misc.UltraGroupBox()
        Me.GrpTypeFiles = New Infragistics.Win.Misc.UltraGroupBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.ListViewLog = New Infragistics.Win.UltraWinListView.UltraListView()
        Me.ContextMenuStrip = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.TsOpenFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.TsSelectAll = New System.Windows.Forms.ToolStripMenuItem()
        Me.TsSelectNone = New System.Windows.Forms.ToolStripMenuItem()
        Me.TsSelectInverse = New System.Windows.Forms.ToolStripMenuItem()
        Me.PanelListView = New System.Windows.Forms.Panel()
        Me.PanelToolBar = New System.Windows.Forms.Panel()
        Me.CFUpgrader_Fill_Panel = New Infragistics.Win.Misc.UltraPanel()
        CType(Me.BtnSelectByCheck, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CbSourcePath, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CbCiblePath, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.StatusStrip.SuspendLayout()
        CType(Me.GrpFolderSource, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GrpFolderSource.SuspendLayout()
        CType(Me.GrpFolderCible, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GrpFolderCible.SuspendLayout()
        CType(Me.GrpTypeFiles, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GrpTypeFiles.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.ListViewLog, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuStrip.SuspendLayout()
        Me.PanelListView.SuspendLayout()
        Me.PanelToolBar.SuspendLayout()
        Me.CFUpgrader_Fill_Panel.ClientArea.SuspendLayout()
        Me.CFUpgrader_Fill_Panel.SuspendLayout()
        Me.SuspendLayout
        '
        'CkRTE
        '
        Me.CkRTE.AutoSize = true
        Me.CkRTE.Location = New System.Drawing.Point(179, 3)
        Me.CkRTE.Name = "CkRTE"
        Me.CkRTE.Size = New System.Drawing.Size(48, 17)
        Me.CkRTE.TabIndex = 2
        Me.CkRTE.Text = "RTE"
        Me.ToolTip1.SetToolTip(Me.CkRTE, "Fichiers de gabarit")
        Me.CkRTE.UseVisualStyleBackColor = true
        '
        'CkRFA
        '
        Me.CkRFA.AutoSize = true
        Me.CkRFA.Checked = true
        Me.CkRFA.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CkRFA.Location = New System.Drawing.Point(91, 3)
        Me.CkRFA.Name = "CkRFA"
        Me.CkRFA.Size = New System.Drawing.Size(47, 17)
        Me.CkRFA.TabIndex = 1
        Me.CkRFA.Text = "RFA"
        Me.ToolTip1.SetToolTip(Me.CkRFA, "Fichiers de familles")
        Me.CkRFA.UseVisualStyleBackColor = true
        '
        'CkRVT
        '
        Me.CkRVT.AutoSize = true
        Me.CkRVT.Checked = true
        Me.CkRVT.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CkRVT.Location = New System.Drawing.Point(3, 3)
        Me.CkRVT.Name = "CkRVT"
        Me.CkRVT.Size = New System.Drawing.Size(48, 17)
        Me.CkRVT.TabIndex = 0
        Me.CkRVT.Text = "RVT"
        Me.ToolTip1.SetToolTip(Me.CkRVT, "Fichiers de projet")
        Me.CkRVT.UseVisualStyleBackColor = true
        '
        'OptNotBackupFile
        '
        Me.OptNotBackupFile.AutoSize = true
        Me.OptNotBackupFile.BackColor = System.Drawing.Color.Transparent
        Me.OptNotBackupFile.Location = New System.Drawing.Point(191, 53)
        Me.OptNotBackupFile.Name = "OptNotBackupFile"
        Me.OptNotBackupFile.Size = New System.Drawing.Size(141, 17)
        Me.OptNotBackupFile.TabIndex = 6
        Me.OptNotBackupFile.Text = "Ne pas créer de backup"
        Me.ToolTip1.SetToolTip(Me.OptNotBackupFile, "Ne pas créer de backup")
        Me.OptNotBackupFile.UseVisualStyleBackColor = false
        '
        'BtnOpenPathCible
        '
        Me.BtnOpenPathCible.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.BtnOpenPathCible.Image = CType(resources.GetObject("BtnOpenPathCible.Image"),System.Drawing.Image)
        Me.BtnOpenPathCible.Location = New System.Drawing.Point(475, 25)
        Me.BtnOpenPathCible.Name = "BtnOpenPathCible"
        Me.BtnOpenPathCible.Size = New System.Drawing.Size(44, 24)
        Me.BtnOpenPathCible.TabIndex = 5
        Me.ToolTip1.SetToolTip(Me.BtnOpenPathCible, "Ouvrir le dossier de destination")
        Me.BtnOpenPathCible.UseVisualStyleBackColor = true
        '
        'OptOverrideFile
        '
        Me.OptOverrideFile.AutoSize = true
        Me.OptOverrideFile.BackColor = System.Drawing.Color.Transparent
        Me.OptOverrideFile.Location = New System.Drawing.Point(9, 53)
        Me.OptOverrideFile.Name = "OptOverrideFile"
        Me.OptOverrideFile.Size = New System.Drawing.Size(158, 17)
        Me.OptOverrideFile.TabIndex = 4
        Me.OptOverrideFile.Text = "Ecraser les fichiers existants"
        Me.ToolTip1.SetToolTip(Me.OptOverrideFile, "Ecraser les fichiers existants")
        Me.OptOverrideFile.UseVisualStyleBackColor = false
        '
        'BtnPathCible
        '
        Me.BtnPathCible.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.BtnPathCible.Image = My.Resources.Resources.Find
        Me.BtnPathCible.Location = New System.Drawing.Point(524, 25)
        Me.BtnPathCible.Name = "BtnPathCible"
        Me.BtnPathCible.Size = New System.Drawing.Size(44, 24)
        Me.BtnPathCible.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.BtnPathCible, "Recherche le dossier de destination")
        Me.BtnPathCible.UseVisualStyleBackColor = true
        '
        'BtnOpenPathSource
        '
        Me.BtnOpenPathSource.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.BtnOpenPathSource.Image = CType(resources.GetObject("BtnOpenPathSource.Image"),System.Drawing.Image)
        Me.BtnOpenPathSource.Location = New System.Drawing.Point(476, 25)
        Me.BtnOpenPathSource.Name = "BtnOpenPathSource"
        Me.BtnOpenPathSource.Size = New System.Drawing.Size(43, 24)
        Me.BtnOpenPathSource.TabIndex = 3
        Me.ToolTip1.SetToolTip(Me.BtnOpenPathSource, "Ouvrir le dossier source")
        Me.BtnOpenPathSource.UseVisualStyleBackColor = true
        '
        'OptIncludeSubFolder
        '
        Me.OptIncludeSubFolder.AutoSize = true
        Me.OptIncludeSubFolder.Location = New System.Drawing.Point(8, 52)
        Me.OptIncludeSubFolder.Name = "OptIncludeSubFolder"
        Me.OptIncludeSubFolder.Size = New System.Drawing.Size(140, 17)
        Me.OptIncludeSubFolder.TabIndex = 2
        Me.OptIncludeSubFolder.Text = "Inclure les sous-dossiers"
        Me.OptIncludeSubFolder.UseVisualStyleBackColor = true
        '
        'BtnPathSource
        '
        Me.BtnPathSource.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.BtnPathSource.Image = My.Resources.Resources.Find
        Me.BtnPathSource.Location = New System.Drawing.Point(525, 25)
        Me.BtnPathSource.Name = "BtnPathSource"
        Me.BtnPathSource.Size = New System.Drawing.Size(43, 24)
        Me.BtnPathSource.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.BtnPathSource, "Recherche le dossier source")
        Me.BtnPathSource.UseVisualStyleBackColor = true
        '
        'BtnCancel
        '
        Me.BtnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left),System.Windows.Forms.AnchorStyles)
        Me.BtnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.BtnCancel.Location = New System.Drawing.Point(5, 405)
        Me.BtnCancel.Name = "BtnCancel"
        Me.BtnCancel.Size = New System.Drawing.Size(100, 25)
        Me.BtnCancel.TabIndex = 20
        Me.BtnCancel.Text = "Annuler"
        Me.ToolTip1.SetToolTip(Me.BtnCancel, "Annuler")
        Me.BtnCancel.UseVisualStyleBackColor = true
        '
        'BtnAppliquer
        '
        Me.BtnAppliquer.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.BtnAppliquer.Enabled = false
        Me.BtnAppliquer.Location = New System.Drawing.Point(370, 405)
        Me.BtnAppliquer.Name = "BtnAppliquer"
        Me.BtnAppliquer.Size = New System.Drawing.Size(100, 25)
        Me.BtnAppliquer.TabIndex = 23
        Me.BtnAppliquer.Text = "Appliquer"
        Me.ToolTip1.SetToolTip(Me.BtnAppliquer, "Appliquer les valeurs")
        Me.BtnAppliquer.UseVisualStyleBackColor = true
        '
        'BtnClose
        '
        Me.BtnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.BtnClose.Enabled = false
        Me.BtnClose.Location = New System.Drawing.Point(476, 405)
        Me.BtnClose.Name = "BtnClose"
        Me.BtnClose.Size = New System.Drawing.Size(100, 25)
        Me.BtnClose.TabIndex = 30
        Me.BtnClose.Text = "Fermer"
        Me.ToolTip1.SetToolTip(Me.BtnClose, "Appliquer les valeurs et Fermer")
        Me.BtnClose.UseVisualStyleBackColor = true
        '
        'BtnSelectByCheck
        '
        Appearance1.BackColor = System.Drawing.Color.FromArgb(CType(CType(192,Byte),Integer), CType(CType(255,Byte),Integer), CType(CType(192,Byte),Integer))
        Me.BtnSelectByCheck.Appearance = Appearance1
        Me.BtnSelectByCheck.BackColor = System.Drawing.Color.FromArgb(CType(CType(192,Byte),Integer), CType(CType(255,Byte),Integer), CType(CType(192,Byte),Integer))
        Me.BtnSelectByCheck.BackColorInternal = System.Drawing.Color.FromArgb(CType(CType(192,Byte),Integer), CType(CType(255,Byte),Integer), CType(CType(192,Byte),Integer))
        Me.BtnSelectByCheck.BorderStyle = Infragistics.Win.UIElementBorderStyle.RaisedSoft
        Me.BtnSelectByCheck.Dock = System.Windows.Forms.DockStyle.Left
        Me.BtnSelectByCheck.Location = New System.Drawing.Point(3, 3)
        Me.BtnSelectByCheck.Name = "BtnSelectByCheck"
        Me.BtnSelectByCheck.Size = New System.Drawing.Size(77, 25)
        Me.BtnSelectByCheck.TabIndex = 0
        Me.BtnSelectByCheck.TabStop = false
        Me.BtnSelectByCheck.Text = "Sélection"
        Me.ToolTip1.SetToolTip(Me.BtnSelectByCheck, "Sélection des fichiers à mettre à niveau par case à cocher")
        '
        'BtnSelectInverse
        '
        Me.BtnSelectInverse.AcceptsFocus = false
        Appearance2.Image = My.Resources.Resources.SelInverse16
        Me.BtnSelectInverse.Appearance = Appearance2
        Me.BtnSelectInverse.ButtonStyle = Infragistics.Win.UIElementButtonStyle.Borderless
        Me.BtnSelectInverse.Dock = System.Windows.Forms.DockStyle.Left
        Me.BtnSelectInverse.Location = New System.Drawing.Point(250, 3)
        Me.BtnSelectInverse.Name = "BtnSelectInverse"
        Me.BtnSelectInverse.ShowFocusRect = false
        Me.BtnSelectInverse.Size = New System.Drawing.Size(85, 25)
        Me.BtnSelectInverse.TabIndex = 3
        Me.BtnSelectInverse.Text = "Inverse"
        Me.ToolTip1.SetToolTip(Me.BtnSelectInverse, "Sélection Inverse")
        Me.BtnSelectInverse.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'BtnSelectAll
        '
        Me.BtnSelectAll.AcceptsFocus = false
        Appearance3.Image = My.Resources.Resources.SelAll16
        Me.BtnSelectAll.Appearance = Appearance3
        Me.BtnSelectAll.ButtonStyle = Infragistics.Win.UIElementButtonStyle.Borderless
        Me.BtnSelectAll.Dock = System.Windows.Forms.DockStyle.Left
        Me.BtnSelectAll.Location = New System.Drawing.Point(165, 3)
        Me.BtnSelectAll.Name = "BtnSelectAll"
        Me.BtnSelectAll.ShowFocusRect = false
        Me.BtnSelectAll.Size = New System.Drawing.Size(85, 25)
        Me.BtnSelectAll.TabIndex = 2
        Me.BtnSelectAll.Text = "Tous"
        Me.ToolTip1.SetToolTip(Me.BtnSelectAll, "Sélectionne Tous")
        Me.BtnSelectAll.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'BtnSelectNone
        '
        Me.BtnSelectNone.AcceptsFocus = false
        Appearance4.Image = My.Resources.Resources.SelNothing16
        Me.BtnSelectNone.Appearance = Appearance4
        Me.BtnSelectNone.ButtonStyle = Infragistics.Win.UIElementButtonStyle.Borderless
        Me.BtnSelectNone.Dock = System.Windows.Forms.DockStyle.Left
        Me.BtnSelectNone.Location = New System.Drawing.Point(80, 3)
        Me.BtnSelectNone.Name = "BtnSelectNone"
        Me.BtnSelectNone.ShowFocusRect = false
        Me.BtnSelectNone.Size = New System.Drawing.Size(85, 25)
        Me.BtnSelectNone.TabIndex = 1
        Me.BtnSelectNone.Text = "Aucun"
        Me.ToolTip1.SetToolTip(Me.BtnSelectNone, "Sélectionne Aucun")
        Me.BtnSelectNone.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'BtnRechercheFiles
        '
        Me.BtnRechercheFiles.AcceptsFocus = false
        Appearance5.BackColor = System.Drawing.Color.FromArgb(CType(CType(255,Byte),Integer), CType(CType(192,Byte),Integer), CType(CType(192,Byte),Integer))
        Appearance5.Image = My.Resources.Resources.Find
        Me.BtnRechercheFiles.Appearance = Appearance5
        Me.BtnRechercheFiles.ButtonStyle = Infragistics.Win.UIElementButtonStyle.Borderless
        Me.BtnRechercheFiles.Dock = System.Windows.Forms.DockStyle.Left
        Me.BtnRechercheFiles.Location = New System.Drawing.Point(335, 3)
        Me.BtnRechercheFiles.Name = "BtnRechercheFiles"
        Me.BtnRechercheFiles.ShowFocusRect = false
        Me.BtnRechercheFiles.Size = New System.Drawing.Size(100, 25)
        Me.BtnRechercheFiles.TabIndex = 4
        Me.BtnRechercheFiles.Text = "Recherche "
        Me.ToolTip1.SetToolTip(Me.BtnRechercheFiles, "Recherche les fichiers du dossier source...")
        Me.BtnRechercheFiles.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'BtnUpgradeFiles
        '
        Me.BtnUpgradeFiles.AcceptsFocus = false
        Appearance6.BackColor = System.Drawing.Color.FromArgb(CType(CType(255,Byte),Integer), CType(CType(224,Byte),Integer), CType(CType(192,Byte),Integer))
        Appearance6.Image = CType(resources.GetObject("Appearance6.Image"),Object)
        Me.BtnUpgradeFiles.Appearance = Appearance6
        Me.BtnUpgradeFiles.ButtonStyle = Infragistics.Win.UIElementButtonStyle.Borderless
        Me.BtnUpgradeFiles.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BtnUpgradeFiles.Location = New System.Drawing.Point(435, 3)
        Me.BtnUpgradeFiles.Name = "BtnUpgradeFiles"
        Me.BtnUpgradeFiles.ShowFocusRect = false
        Me.BtnUpgradeFiles.Size = New System.Drawing.Size(129, 25)
        Me.BtnUpgradeFiles.TabIndex = 5
        Me.BtnUpgradeFiles.Text = "Mettre à niveau"
        Me.ToolTip1.SetToolTip(Me.BtnUpgradeFiles, "Mettre à niveau les fichiers sélectionnés...")
        Me.BtnUpgradeFiles.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'CbSourcePath
        '
        Me.CbSourcePath.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.CbSourcePath.AutoSize = false
        EditorButton1.Key = "ResetMRUSource"
        EditorButton1.Text = "Reset"
        Me.CbSourcePath.ButtonsRight.Add(EditorButton1)
        Me.CbSourcePath.Location = New System.Drawing.Point(8, 26)
        Me.CbSourcePath.MaxMRUItems = 8
        Me.CbSourcePath.Name = "CbSourcePath"
        Me.CbSourcePath.Size = New System.Drawing.Size(462, 21)
        Me.CbSourcePath.TabIndex = 6
        Me.ToolTip1.SetToolTip(Me.CbSourcePath, "Dossier source")
        '
        'CbCiblePath
        '
        Me.CbCiblePath.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.CbCiblePath.AutoSize = false
        EditorButton2.Key = "ResetMRUCible"
        EditorButton2.Text = "Reset"
        Me.CbCiblePath.ButtonsRight.Add(EditorButton2)
        Me.CbCiblePath.Location = New System.Drawing.Point(8, 26)
        Me.CbCiblePath.MaxMRUItems = 8
        Me.CbCiblePath.Name = "CbCiblePath"
        Me.CbCiblePath.Size = New System.Drawing.Size(462, 21)
        Me.CbCiblePath.TabIndex = 8
        Me.ToolTip1.SetToolTip(Me.CbCiblePath, "Dossier cible")
        '
        'StatusStrip
        '
        Me.StatusStrip.BackColor = System.Drawing.SystemColors.Control
        Me.StatusStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Status, Me.ProgressBar})
        Me.StatusStrip.Location = New System.Drawing.Point(0, 436)
        Me.StatusStrip.Name = "StatusStrip"
        Me.StatusStrip.Size = New System.Drawing.Size(584, 25)
        Me.StatusStrip.TabIndex = 24
        Me.StatusStrip.Text = "StatusStrip1"
        '
        'Status
        '
        Me.Status.AutoSize = false
        Me.Status.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom),System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.Status.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenInner
        Me.Status.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.Status.Name = "Status"
        Me.Status.Size = New System.Drawing.Size(467, 20)
        Me.Status.Spring = true
        Me.Status.Text = "..."
        Me.Status.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ProgressBar
        '
        Me.ProgressBar.Name = "ProgressBar"
        Me.ProgressBar.Size = New System.Drawing.Size(100, 19)
        Me.ProgressBar.Value = 50
        '
        'GrpFolderSource
        '
        Me.GrpFolderSource.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Appearance7.BackColor = System.Drawing.Color.Transparent
        Me.GrpFolderSource.ContentAreaAppearance = Appearance7
        Me.GrpFolderSource.Controls.Add(Me.CbSourcePath)
        Me.GrpFolderSource.Controls.Add(Me.BtnOpenPathSource)
        Me.GrpFolderSource.Controls.Add(Me.OptIncludeSubFolder)
        Me.GrpFolderSource.Controls.Add(Me.BtnPathSource)
        Appearance8.BackColor = System.Drawing.Color.FromArgb(CType(CType(255,Byte),Integer), CType(CType(128,Byte),Integer), CType(CType(0,Byte),Integer))
        Appearance8.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(255,Byte),Integer), CType(CType(224,Byte),Integer), CType(CType(192,Byte),Integer))
        Appearance8.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Me.GrpFolderSource.HeaderAppearance = Appearance8
        Me.GrpFolderSource.Location = New System.Drawing.Point(5, 5)
        Me.GrpFolderSource.Name = "GrpFolderSource"
        Me.GrpFolderSource.Size = New System.Drawing.Size(575, 75)
        Me.GrpFolderSource.TabIndex = 26
        Me.GrpFolderSource.Text = "Dossier source"
        Me.GrpFolderSource.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2003
        '
        'GrpFolderCible
        '
        Me.GrpFolderCible.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Appearance9.BackColor = System.Drawing.Color.Transparent
        Me.GrpFolderCible.ContentAreaAppearance = Appearance9
        Me.GrpFolderCible.Controls.Add(Me.CbCiblePath)
        Me.GrpFolderCible.Controls.Add(Me.OptNotBackupFile)
        Me.GrpFolderCible.Controls.Add(Me.BtnOpenPathCible)
        Me.GrpFolderCible.Controls.Add(Me.BtnPathCible)
        Me.GrpFolderCible.Controls.Add(Me.OptOverrideFile)
        Appearance10.BackColor = System.Drawing.Color.Lime
        Appearance10.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(192,Byte),Integer), CType(CType(255,Byte),Integer), CType(CType(192,Byte),Integer))
        Appearance10.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Me.GrpFolderCible.HeaderAppearance = Appearance10
        Me.GrpFolderCible.Location = New System.Drawing.Point(5, 84)
        Me.GrpFolderCible.Name = "GrpFolderCible"
        Me.GrpFolderCible.Size = New System.Drawing.Size(575, 75)
        Me.GrpFolderCible.TabIndex = 27
        Me.GrpFolderCible.Text = "Dossier de destination"
        Me.GrpFolderCible.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2003
        '
        'GrpTypeFiles
        '
        Me.GrpTypeFiles.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Appearance11.BackColor = System.Drawing.Color.Transparent
        Me.GrpTypeFiles.ContentAreaAppearance = Appearance11
        Me.GrpTypeFiles.ContentPadding.Left = 5
        Me.GrpTypeFiles.Controls.Add(Me.Panel1)
        Appearance12.BackColor = System.Drawing.Color.Silver
        Appearance12.BackColor2 = System.Drawing.Color.White
        Appearance12.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Me.GrpTypeFiles.HeaderAppearance = Appearance12
        Me.GrpTypeFiles.Location = New System.Drawing.Point(5, 164)
        Me.GrpTypeFiles.Name = "GrpTypeFiles"
        Me.GrpTypeFiles.Size = New System.Drawing.Size(575, 60)
        Me.GrpTypeFiles.TabIndex = 28
        Me.GrpTypeFiles.Text = "Type de fichiers à rechercher"
        Me.GrpTypeFiles.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2003
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.Panel1.BackColor = System.Drawing.Color.Transparent
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel1.Controls.Add(Me.CkRTE)
        Me.Panel1.Controls.Add(Me.CkRVT)
        Me.Panel1.Controls.Add(Me.CkRFA)
        Me.Panel1.Location = New System.Drawing.Point(10, 25)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(558, 25)
        Me.Panel1.TabIndex = 23
        '
        'ListViewLog
        '
        Appearance14.BackColor = System.Drawing.Color.FromArgb(CType(CType(224,Byte),Integer), CType(CType(224,Byte),Integer), CType(CType(224,Byte),Integer))
        Me.ListViewLog.Appearances.Add(Appearance13)
        Me.ListViewLog.Appearances.Add(Appearance14)
        Me.ListViewLog.ContextMenuStrip = Me.ContextMenuStrip
        Me.ListViewLog.Dock = System.Windows.Forms.DockStyle.Fill
        ListViewItem1.Key = "1"
        ListViewItem2.Key = "2"
        Me.ListViewLog.Items.AddRange(New Infragistics.Win.UltraWinListView.UltraListViewItem() {ListViewItem1, ListViewItem2})
        Me.ListViewLog.ItemSettings.AllowEdit = Infragistics.Win.DefaultableBoolean.[False]
        Appearance15.BackColor = System.Drawing.Color.FromArgb(CType(CType(128,Byte),Integer), CType(CType(255,Byte),Integer), CType(CType(128,Byte),Integer))
        Appearance15.BorderColor = System.Drawing.Color.FromArgb(CType(CType(192,Byte),Integer), CType(CType(64,Byte),Integer), CType(CType(0,Byte),Integer))
        Appearance15.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ListViewLog.ItemSettings.SelectedAppearance = Appearance15
        Me.ListViewLog.ItemSettings.SelectionType = Infragistics.Win.UltraWinListView.SelectionType.Extended
        Me.ListViewLog.ItemSettings.SubItemsVisibleInToolTipByDefault = true
        Me.ListViewLog.Location = New System.Drawing.Point(3, 34)
        Me.ListViewLog.MainColumn.AllowMoving = Infragistics.Win.DefaultableBoolean.[False]
        Me.ListViewLog.MainColumn.AutoSizeMode = CType((Infragistics.Win.UltraWinListView.ColumnAutoSizeMode.FillUntilUserResize Or Infragistics.Win.UltraWinListView.ColumnAutoSizeMode.AllItemsInView),Infragistics.Win.UltraWinListView.ColumnAutoSizeMode)
        Me.ListViewLog.MainColumn.Key = "Name"
        Me.ListViewLog.MainColumn.Text = "Nom"
        Me.ListViewLog.Name = "ListViewLog"
        Me.ListViewLog.Size = New System.Drawing.Size(567, 131)
        UltraListViewSubItemColumn1.Key = "Status"
        UltraListViewSubItemColumn1.Text = "Status"
        UltraListViewSubItemColumn1.Width = 100
        Me.ListViewLog.SubItemColumns.AddRange(New Infragistics.Win.UltraWinListView.UltraListViewSubItemColumn() {UltraListViewSubItemColumn1})
        Me.ListViewLog.TabIndex = 29
        Me.ListViewLog.Text = "Log"
        Me.ListViewLog.UseOsThemes = Infragistics.Win.DefaultableBoolean.[True]
        Me.ListViewLog.View = Infragistics.Win.UltraWinListView.UltraListViewStyle.Details
        Me.ListViewLog.ViewSettingsDetails.AllowColumnMoving = false
        Me.ListViewLog.ViewSettingsDetails.AllowColumnSizing = false
        Me.ListViewLog.ViewSettingsDetails.AutoFitColumns = Infragistics.Win.UltraWinListView.AutoFitColumns.ResizeAllColumns
        Me.ListViewLog.ViewSettingsDetails.CheckBoxStyle = Infragistics.Win.UltraWinListView.CheckBoxStyle.CheckBox
        Me.ListViewLog.ViewSettingsDetails.FullRowSelect = true
        '
        'ContextMenuStrip
        '
        Me.ContextMenuStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TsOpenFile, Me.ToolStripSeparator1, Me.TsSelectAll, Me.TsSelectNone, Me.TsSelectInverse})
        Me.ContextMenuStrip.Name = "ContextMenuStrip"
        Me.ContextMenuStrip.Size = New System.Drawing.Size(172, 98)
        '
        'TsOpenFile
        '
        Me.TsOpenFile.Image = CType(resources.GetObject("TsOpenFile.Image"),System.Drawing.Image)
        Me.TsOpenFile.Name = "TsOpenFile"
        Me.TsOpenFile.Size = New System.Drawing.Size(171, 22)
        Me.TsOpenFile.Text = "Ouvrir"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(168, 6)
        '
        'TsSelectAll
        '
        Me.TsSelectAll.Name = "TsSelectAll"
        Me.TsSelectAll.Size = New System.Drawing.Size(171, 22)
        Me.TsSelectAll.Text = "Sélectionne Tous"
        '
        'TsSelectNone
        '
        Me.TsSelectNone.Name = "TsSelectNone"
        Me.TsSelectNone.Size = New System.Drawing.Size(171, 22)
        Me.TsSelectNone.Text = "Sélectionne aucun"
        '
        'TsSelectInverse
        '
        Me.TsSelectInverse.Name = "TsSelectInverse"
        Me.TsSelectInverse.Size = New System.Drawing.Size(171, 22)
        Me.TsSelectInverse.Text = "Sélection Inverse"
        '
        'PanelListView
        '
        Me.PanelListView.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.PanelListView.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanelListView.Controls.Add(Me.ListViewLog)
        Me.PanelListView.Controls.Add(Me.PanelToolBar)
        Me.PanelListView.Location = New System.Drawing.Point(5, 229)
        Me.PanelListView.Name = "PanelListView"
        Me.PanelListView.Padding = New System.Windows.Forms.Padding(3)
        Me.PanelListView.Size = New System.Drawing.Size(575, 170)
        Me.PanelListView.TabIndex = 31
        '
        'PanelToolBar
        '
        Me.PanelToolBar.Controls.Add(Me.BtnUpgradeFiles)
        Me.PanelToolBar.Controls.Add(Me.BtnRechercheFiles)
        Me.PanelToolBar.Controls.Add(Me.BtnSelectInverse)
        Me.PanelToolBar.Controls.Add(Me.BtnSelectAll)
        Me.PanelToolBar.Controls.Add(Me.BtnSelectNone)
        Me.PanelToolBar.Controls.Add(Me.BtnSelectByCheck)
        Me.PanelToolBar.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelToolBar.Location = New System.Drawing.Point(3, 3)
        Me.PanelToolBar.Name = "PanelToolBar"
        Me.PanelToolBar.Padding = New System.Windows.Forms.Padding(3)
        Me.PanelToolBar.Size = New System.Drawing.Size(567, 31)
        Me.PanelToolBar.TabIndex = 30
        '
        'CFUpgrader_Fill_Panel.ClientArea
        '
        Me.CFUpgrader_Fill_Panel.ClientArea.Controls.Add(Me.PanelListView)
        Me.CFUpgrader_Fill_Panel.ClientArea.Controls.Add(Me.BtnClose)
        Me.CFUpgrader_Fill_Panel.ClientArea.Controls.Add(Me.GrpTypeFiles)
        Me.CFUpgrader_Fill_Panel.ClientArea.Controls.Add(Me.GrpFolderCible)
        Me.CFUpgrader_Fill_Panel.ClientArea.Controls.Add(Me.GrpFolderSource)
        Me.CFUpgrader_Fill_Panel.ClientArea.Controls.Add(Me.BtnAppliquer)
        Me.CFUpgrader_Fill_Panel.ClientArea.Controls.Add(Me.BtnCancel)
        Me.CFUpgrader_Fill_Panel.Cursor = System.Windows.Forms.Cursors.Default
        Me.CFUpgrader_Fill_Panel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CFUpgrader_Fill_Panel.Location = New System.Drawing.Point(0, 0)
        Me.CFUpgrader_Fill_Panel.Name = "CFUpgrader_Fill_Panel"
        Me.CFUpgrader_Fill_Panel.Size = New System.Drawing.Size(584, 436)
        Me.CFUpgrader_Fill_Panel.TabIndex = 33
        '
        'CFUpgrader
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6!, 13!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.BtnCancel
        Me.ClientSize = New System.Drawing.Size(584, 461)
        Me.Controls.Add(Me.CFUpgrader_Fill_Panel)
        Me.Controls.Add(Me.StatusStrip)
        Me.Icon = CType(resources.GetObject("$this.Icon"),System.Drawing.Icon)
        Me.MaximizeBox = false
        Me.MaximumSize = New System.Drawing.Size(700, 700)
        Me.MinimizeBox = false
        Me.MinimumSize = New System.Drawing.Size(600, 500)
        Me.Name = "CFUpgrader"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Mise à niveau de fichiers Revit"
        CType(Me.BtnSelectByCheck, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CbSourcePath, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CbCiblePath, System.ComponentModel.ISupportInitialize).EndInit()
        Me.StatusStrip.ResumeLayout(false)
        Me.StatusStrip.PerformLayout
        CType(Me.GrpFolderSource, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GrpFolderSource.ResumeLayout(false)
        Me.GrpFolderSource.PerformLayout
        CType(Me.GrpFolderCible, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GrpFolderCible.ResumeLayout(false)
        Me.GrpFolderCible.PerformLayout
        CType(Me.GrpTypeFiles, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GrpTypeFiles.ResumeLayout(false)
        Me.Panel1.ResumeLayout(false)
        Me.Panel1.PerformLayout
        CType(Me.ListViewLog, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuStrip.ResumeLayout(false)
        Me.PanelListView.ResumeLayout(false)
        Me.PanelToolBar.ResumeLayout(false)
        Me.CFUpgrader_Fill_Panel.ClientArea.ResumeLayout(false)
        Me.CFUpgrader_Fill_Panel.ResumeLayout(false)
        Me.ResumeLayout(false)
        Me.PerformLayout

End Sub

    Private WithEvents CkRTE As CheckBox
    Private WithEvents CkRFA As CheckBox
    Private WithEvents CkRVT As CheckBox
    Private WithEvents BtnPathCible As Button
    Private WithEvents BtnPathSource As Button
    Friend WithEvents FolderBrowserDialog As FolderBrowserDialog
    Private WithEvents BtnCancel As Button
    Friend WithEvents OptIncludeSubFolder As CheckBox
    Friend WithEvents ToolTip1 As ToolTip
    Friend WithEvents BtnAppliquer As Button
    Friend WithEvents StatusStrip As StatusStrip
    Friend WithEvents Status As ToolStripStatusLabel
    Friend WithEvents ProgressBar As ToolStripProgressBar
    Friend WithEvents OptOverrideFile As CheckBox
    Private WithEvents BtnOpenPathCible As Button
    Private WithEvents BtnOpenPathSource As Button
    Friend WithEvents OptNotBackupFile As CheckBox
    Friend WithEvents GrpFolderSource As UltraGroupBox
    Friend WithEvents GrpFolderCible As UltraGroupBox
    Friend WithEvents GrpTypeFiles As UltraGroupBox
    Friend WithEvents Panel1 As Panel
    Friend WithEvents ListViewLog As Infragistics.Win.UltraWinListView.UltraListView
    Friend WithEvents BtnClose As Button
    Friend WithEvents ContextMenuStrip As ContextMenuStrip
    Friend WithEvents TsOpenFile As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As ToolStripSeparator
    Friend WithEvents TsSelectAll As ToolStripMenuItem
    Friend WithEvents TsSelectNone As ToolStripMenuItem
    Friend WithEvents TsSelectInverse As ToolStripMenuItem
    Friend WithEvents PanelListView As Panel
    Friend WithEvents PanelToolBar As Panel
    Friend WithEvents CFUpgrader_Fill_Panel As UltraPanel
    Friend WithEvents BtnSelectByCheck As UltraWinEditors.UltraCheckEditor
    Friend WithEvents BtnSelectInverse As UltraButton
    Friend WithEvents BtnSelectAll As UltraButton
    Friend WithEvents BtnSelectNone As UltraButton
    Friend WithEvents BtnUpgradeFiles As UltraButton
    Friend WithEvents BtnRechercheFiles As UltraButton
    Friend WithEvents CbSourcePath As UltraWinEditors.UltraComboEditor
    Friend WithEvents CbCiblePath As UltraWinEditors.UltraComboEditor
End Class
