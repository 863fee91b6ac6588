<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CFSettings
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
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Afficher la miniature dans le panneau des propriétés peut provoquer un incident dans " & _
                "Revit 2017 : Désactivez-le si c'est le cas...", Infragistics.Win.ToolTipImage.Warning, "Image miniature", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(CFSettings))
        Dim UltraToolTipInfo4 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Ouvre le dossier dans l'explorer...", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo1x As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Dossier racine alternatif des familles pour l'importation des systèmes", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraTab1 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab2 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Me.UltraTabPageControl1 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.CkPreviewImage = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.UltraTabPageControl2 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.GrpDossier = New Infragistics.Win.Misc.UltraGroupBox()
        Me.UltraFormattedTextEditor1 = New Infragistics.Win.FormattedLinkLabel.UltraFormattedTextEditor()
        Me.CkUsePathBaseFamilyOther = New System.Windows.Forms.CheckBox()
        Me.BtnOpenPathBaseFamiliesSystem = New System.Windows.Forms.Button()
        Me.LblPathBaseFamiliesSystem = New System.Windows.Forms.Label()
        Me.ChpPathBaseFamiliesSystem = New System.Windows.Forms.TextBox()
        Me.BtnFindPathBaseFamiliesSystem = New System.Windows.Forms.Button()
        Me.TbSettings = New Infragistics.Win.UltraWinTabControl.UltraTabControl()
        Me.UltraTabSharedControlsPage1 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage()
        Me.BtnOk = New Infragistics.Win.Misc.UltraButton()
        Me.BtnCancel = New Infragistics.Win.Misc.UltraButton()
        Me.UltraToolTipManager = New Infragistics.Win.UltraWinToolTip.UltraToolTipManager(Me.components)
        Me.FolderBrowserDialog = New System.Windows.Forms.FolderBrowserDialog()
        Me.OpenFileDialog = New System.Windows.Forms.OpenFileDialog()
        Me.UltraTabPageControl1.SuspendLayout()
        CType(Me.CkPreviewImage, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl2.SuspendLayout()
        CType(Me.GrpDossier, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GrpDossier.SuspendLayout()
        CType(Me.TbSettings, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TbSettings.SuspendLayout()
        Me.SuspendLayout()
        '
        'UltraTabPageControl1
        '
        Me.UltraTabPageControl1.Controls.Add(Me.CkPreviewImage)
        Me.UltraTabPageControl1.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl1.Name = "UltraTabPageControl1"
        Me.UltraTabPageControl1.Size = New System.Drawing.Size(480, 192)
        '
        'CkPreviewImage
        '
        Me.CkPreviewImage.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CkPreviewImage.BackColor = System.Drawing.Color.Transparent
        Me.CkPreviewImage.BackColorInternal = System.Drawing.Color.Transparent
        Me.CkPreviewImage.Location = New System.Drawing.Point(11, 12)
        Me.CkPreviewImage.Name = "CkPreviewImage"
        Me.CkPreviewImage.Size = New System.Drawing.Size(460, 21)
        Me.CkPreviewImage.TabIndex = 0
        Me.CkPreviewImage.Text = "Afficher la miniature dans le panneau des propriétés"
        UltraToolTipInfo1.ToolTipImage = Infragistics.Win.ToolTipImage.Warning
        UltraToolTipInfo1.ToolTipText = "Afficher la miniature dans le panneau des propriétés peut provoquer un incident d" & _
            "ans Revit 2017 : Désactivez-le si c'est le cas..."
        UltraToolTipInfo1.ToolTipTitle = "Image miniature"
        Me.UltraToolTipManager.SetUltraToolTip(Me.CkPreviewImage, UltraToolTipInfo1)
        '
        'UltraTabPageControl2
        '
        Me.UltraTabPageControl2.Controls.Add(Me.GrpDossier)
        Me.UltraTabPageControl2.Location = New System.Drawing.Point(1, 23)
        Me.UltraTabPageControl2.Name = "UltraTabPageControl2"
        Me.UltraTabPageControl2.Padding = New System.Windows.Forms.Padding(5)
        Me.UltraTabPageControl2.Size = New System.Drawing.Size(730, 192)
        '
        'GrpDossier
        '
        Appearance3.BackColor = System.Drawing.Color.Transparent
        Appearance3.BackColor2 = System.Drawing.Color.Transparent
        Me.GrpDossier.ContentAreaAppearance = Appearance3
        Me.GrpDossier.Controls.Add(Me.UltraFormattedTextEditor1)
        Me.GrpDossier.Controls.Add(Me.CkUsePathBaseFamilyOther)
        Me.GrpDossier.Controls.Add(Me.BtnOpenPathBaseFamiliesSystem)
        Me.GrpDossier.Controls.Add(Me.LblPathBaseFamiliesSystem)
        Me.GrpDossier.Controls.Add(Me.ChpPathBaseFamiliesSystem)
        Me.GrpDossier.Controls.Add(Me.BtnFindPathBaseFamiliesSystem)
        Me.GrpDossier.Dock = System.Windows.Forms.DockStyle.Fill
        Appearance4.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Appearance4.BackColor2 = System.Drawing.Color.Gray
        Appearance4.BackGradientStyle = Infragistics.Win.GradientStyle.Elevator
        Me.GrpDossier.HeaderAppearance = Appearance4
        Me.GrpDossier.Location = New System.Drawing.Point(5, 5)
        Me.GrpDossier.Name = "GrpDossier"
        Me.GrpDossier.Size = New System.Drawing.Size(720, 182)
        Me.GrpDossier.TabIndex = 24
        Me.GrpDossier.Text = "Dossier racine des familles pour l'importation des systèmes"
        Me.GrpDossier.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2003
        '
        'UltraFormattedTextEditor1
        '
        Me.UltraFormattedTextEditor1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UltraFormattedTextEditor1.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.UltraFormattedTextEditor1.Location = New System.Drawing.Point(8, 80)
        Me.UltraFormattedTextEditor1.Name = "UltraFormattedTextEditor1"
        Me.UltraFormattedTextEditor1.ReadOnly = True
        Me.UltraFormattedTextEditor1.Size = New System.Drawing.Size(707, 97)
        Me.UltraFormattedTextEditor1.TabIndex = 11
        Me.UltraFormattedTextEditor1.Value = resources.GetString("UltraFormattedTextEditor1.Value")
        '
        'CkUsePathBaseFamilyOther
        '
        Me.CkUsePathBaseFamilyOther.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CkUsePathBaseFamilyOther.BackColor = System.Drawing.Color.Transparent
        Me.CkUsePathBaseFamilyOther.Location = New System.Drawing.Point(92, 50)
        Me.CkUsePathBaseFamilyOther.Name = "CkUsePathBaseFamilyOther"
        Me.CkUsePathBaseFamilyOther.Size = New System.Drawing.Size(618, 24)
        Me.CkUsePathBaseFamilyOther.TabIndex = 9
        Me.CkUsePathBaseFamilyOther.Text = "Utiliser un autre dossier ( réseau ou autre...)"
        Me.CkUsePathBaseFamilyOther.UseVisualStyleBackColor = False
        '
        'BtnOpenPathBaseFamiliesSystem
        '
        Me.BtnOpenPathBaseFamiliesSystem.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnOpenPathBaseFamiliesSystem.Image = CType(resources.GetObject("BtnOpenPathBaseFamiliesSystem.Image"), System.Drawing.Image)
        Me.BtnOpenPathBaseFamiliesSystem.Location = New System.Drawing.Point(635, 23)
        Me.BtnOpenPathBaseFamiliesSystem.Name = "BtnOpenPathBaseFamiliesSystem"
        Me.BtnOpenPathBaseFamiliesSystem.Size = New System.Drawing.Size(37, 21)
        Me.BtnOpenPathBaseFamiliesSystem.TabIndex = 8
        UltraToolTipInfo4.ToolTipText = "Ouvre le dossier dans l'explorer..."
        Me.UltraToolTipManager.SetUltraToolTip(Me.BtnOpenPathBaseFamiliesSystem, UltraToolTipInfo4)
        Me.BtnOpenPathBaseFamiliesSystem.UseVisualStyleBackColor = True
        '
        'LblPathBaseFamiliesSystem
        '
        Me.LblPathBaseFamiliesSystem.Location = New System.Drawing.Point(5, 27)
        Me.LblPathBaseFamiliesSystem.Name = "LblPathBaseFamiliesSystem"
        Me.LblPathBaseFamiliesSystem.Size = New System.Drawing.Size(81, 17)
        Me.LblPathBaseFamiliesSystem.TabIndex = 2
        Me.LblPathBaseFamiliesSystem.Text = "Dossier racine"
        '
        'ChpPathBaseFamiliesSystem
        '
        Me.ChpPathBaseFamiliesSystem.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ChpPathBaseFamiliesSystem.Location = New System.Drawing.Point(92, 24)
        Me.ChpPathBaseFamiliesSystem.Name = "ChpPathBaseFamiliesSystem"
        Me.ChpPathBaseFamiliesSystem.Size = New System.Drawing.Size(537, 20)
        Me.ChpPathBaseFamiliesSystem.TabIndex = 3
        UltraToolTipInfo1x.ToolTipText = "Dossier racine alternatif des familles pour l'importation des systèmes"
        Me.UltraToolTipManager.SetUltraToolTip(Me.ChpPathBaseFamiliesSystem, UltraToolTipInfo1x)
        '
        'BtnFindPathBaseFamiliesSystem
        '
        Me.BtnFindPathBaseFamiliesSystem.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnFindPathBaseFamiliesSystem.Image = CType(resources.GetObject("BtnFindPathBaseFamiliesSystem.Image"), System.Drawing.Image)
        Me.BtnFindPathBaseFamiliesSystem.Location = New System.Drawing.Point(678, 24)
        Me.BtnFindPathBaseFamiliesSystem.Name = "BtnFindPathBaseFamiliesSystem"
        Me.BtnFindPathBaseFamiliesSystem.Size = New System.Drawing.Size(37, 20)
        Me.BtnFindPathBaseFamiliesSystem.TabIndex = 4
        Me.BtnFindPathBaseFamiliesSystem.UseVisualStyleBackColor = True
        '
        'TbSettings
        '
        Me.TbSettings.Controls.Add(Me.UltraTabSharedControlsPage1)
        Me.TbSettings.Controls.Add(Me.UltraTabPageControl1)
        Me.TbSettings.Controls.Add(Me.UltraTabPageControl2)
        Me.TbSettings.Dock = System.Windows.Forms.DockStyle.Top
        Me.TbSettings.Location = New System.Drawing.Point(0, 0)
        Me.TbSettings.Name = "TbSettings"
        Me.TbSettings.SharedControlsPage = Me.UltraTabSharedControlsPage1
        Me.TbSettings.Size = New System.Drawing.Size(734, 218)
        Me.TbSettings.TabIndex = 2
        UltraTab1.Key = "General"
        UltraTab1.TabPage = Me.UltraTabPageControl1
        UltraTab1.Text = "Général"
        UltraTab2.Key = "ImportSystem"
        UltraTab2.TabPage = Me.UltraTabPageControl2
        UltraTab2.Text = "Charger Systèmes"
        Me.TbSettings.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {UltraTab1, UltraTab2})
        '
        'UltraTabSharedControlsPage1
        '
        Me.UltraTabSharedControlsPage1.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabSharedControlsPage1.Name = "UltraTabSharedControlsPage1"
        Me.UltraTabSharedControlsPage1.Size = New System.Drawing.Size(730, 192)
        '
        'BtnOk
        '
        Me.BtnOk.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnOk.ButtonStyle = Infragistics.Win.UIElementButtonStyle.Office2003Button
        Me.BtnOk.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.BtnOk.Location = New System.Drawing.Point(636, 224)
        Me.BtnOk.Name = "BtnOk"
        Me.BtnOk.Size = New System.Drawing.Size(80, 25)
        Me.BtnOk.TabIndex = 1
        Me.BtnOk.Text = "&Ok"
        '
        'BtnCancel
        '
        Me.BtnCancel.ButtonStyle = Infragistics.Win.UIElementButtonStyle.Office2003Button
        Me.BtnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.BtnCancel.Location = New System.Drawing.Point(6, 224)
        Me.BtnCancel.Name = "BtnCancel"
        Me.BtnCancel.Size = New System.Drawing.Size(80, 25)
        Me.BtnCancel.TabIndex = 0
        Me.BtnCancel.Text = "&Annuler"
        '
        'UltraToolTipManager
        '
        Me.UltraToolTipManager.ContainingControl = Me
        '
        'OpenFileDialog
        '
        Me.OpenFileDialog.FileName = "OpenFileDialog1"
        '
        'CFSettings
        '
        Me.AcceptButton = Me.BtnOk
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.BtnCancel
        Me.ClientSize = New System.Drawing.Size(734, 261)
        Me.Controls.Add(Me.BtnCancel)
        Me.Controls.Add(Me.BtnOk)
        Me.Controls.Add(Me.TbSettings)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.SizableToolWindow
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximumSize = New System.Drawing.Size(750, 300)
        Me.MinimumSize = New System.Drawing.Size(500, 300)
        Me.Name = "CFSettings"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Options / Préférences"
        Me.UltraTabPageControl1.ResumeLayout(False)
        CType(Me.CkPreviewImage, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl2.ResumeLayout(False)
        CType(Me.GrpDossier, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GrpDossier.ResumeLayout(False)
        Me.GrpDossier.PerformLayout()
        CType(Me.TbSettings, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TbSettings.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TbSettings As Infragistics.Win.UltraWinTabControl.UltraTabControl
    Friend WithEvents UltraTabSharedControlsPage1 As Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
    Friend WithEvents UltraTabPageControl1 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents BtnOk As Infragistics.Win.Misc.UltraButton
    Friend WithEvents BtnCancel As Infragistics.Win.Misc.UltraButton
    Friend WithEvents CkPreviewImage As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents UltraToolTipManager As Infragistics.Win.UltraWinToolTip.UltraToolTipManager
    Friend WithEvents UltraTabPageControl2 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents GrpDossier As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents BtnOpenPathBaseFamiliesSystem As Button
    Friend WithEvents LblPathBaseFamiliesSystem As Label
    Friend WithEvents ChpPathBaseFamiliesSystem As TextBox
    Friend WithEvents BtnFindPathBaseFamiliesSystem As Button
    Friend WithEvents FolderBrowserDialog As FolderBrowserDialog
    Friend WithEvents OpenFileDialog As OpenFileDialog
    Friend WithEvents UltraFormattedTextEditor1 As Infragistics.Win.FormattedLinkLabel.UltraFormattedTextEditor
    Friend WithEvents CkUsePathBaseFamilyOther As CheckBox
End Class
