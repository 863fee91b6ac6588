Namespace Gravity.API.ModularSupportSystem
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CFListClampsV1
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
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(CFListClampsV1))
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo3 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Type de collier utilisé pour les diamètres supérieur à ...", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo4 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Choisissez un collier dans la liste, et appliquer pour définir ce collier à utiliser pour les diamètres supérieur à ...", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo6 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Définissez le diamètre supérieur", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo7 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Choisissez un collier dans la liste, et appliquer pour définir ce collier à utiliser pour les diamètres supérieur à ...", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance22 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo8 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Type de collier utilisé pour les diamètres inférieur à ...", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo9 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Définissez le diamètre supérieur", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraGridBand1 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("TableFamily", -1)
        Dim UltraGridColumn1 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("IdFamily")
        Dim UltraGridColumn2 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("FamilyName", -1, Nothing, 0, Infragistics.Win.UltraWinGrid.SortIndicator.Ascending, False)
        Dim UltraGridColumn3 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PreviewImage")
        Dim UltraGridColumn4 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("FamilyToFamily")
        Dim UltraGridBand2 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("FamilyToFamily", 0)
        Dim UltraGridColumn5 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("IdFamily")
        Dim UltraGridColumn6 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("IdFamilySymbol")
        Dim UltraGridColumn7 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("FamilySymbolName")
        Dim UltraGridColumn8 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Model")
        Dim UltraGridColumn9 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Description")
        Dim Appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo10 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Sélectionez un collier par défault...", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraGridBand3 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("TableFamilySymbol", -1)
        Dim UltraGridColumn10 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("IdFamily")
        Dim UltraGridColumn11 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("IdFamilySymbol")
        Dim UltraGridColumn12 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("FamilySymbolName")
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraGridColumn13 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Model")
        Dim UltraGridColumn14 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Description")
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance16 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance17 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance18 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo5 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Sélectionez un collier par défault...", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance19 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTab18 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab19 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Me.TabPageMain = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.UltraFormattedTextEditor1 = New Infragistics.Win.FormattedLinkLabel.UltraFormattedTextEditor()
        Me.TabPageUseOption = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.ChpClampToUpDiameter = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.BtnDwDiameter = New Infragistics.Win.Misc.UltraButton()
        Me.ChpDwDiameter = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.BtnUpDiameter = New Infragistics.Win.Misc.UltraButton()
        Me.CkUseDiameter = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.LblClampToDwDiameter = New Infragistics.Win.Misc.UltraLabel()
        Me.LblClampToUpDiameter = New Infragistics.Win.Misc.UltraLabel()
        Me.ChpClampToDwDiameter = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.ChpUpDiameter = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.PanelBouton = New System.Windows.Forms.Panel()
        Me.StatusStrip = New System.Windows.Forms.StatusStrip()
        Me.StatusLabel = New System.Windows.Forms.ToolStripStatusLabel()
        Me.BtnAppliquer = New System.Windows.Forms.Button()
        Me.BtnAnnuler = New System.Windows.Forms.Button()
        Me.BtnOk = New System.Windows.Forms.Button()
        Me.PanelGrid = New System.Windows.Forms.Panel()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.GridFamily = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.DataSet = New System.Data.DataSet()
        Me.DataTableFamily = New System.Data.DataTable()
        Me.fId = New System.Data.DataColumn()
        Me.FamilyName = New System.Data.DataColumn()
        Me.PreviewImage = New System.Data.DataColumn()
        Me.DataTableFamilySymbol = New System.Data.DataTable()
        Me.IdFamily = New System.Data.DataColumn()
        Me.IdFamilySymbol = New System.Data.DataColumn()
        Me.FamilySymbolName = New System.Data.DataColumn()
        Me.Model = New System.Data.DataColumn()
        Me.Description = New System.Data.DataColumn()
        Me.GridFamilySymbol = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.UltraToolTipManager1 = New Infragistics.Win.UltraWinToolTip.UltraToolTipManager(Me.components)
        Me.PanelOptions = New System.Windows.Forms.Panel()
        Me.GrpOptions = New Infragistics.Win.Misc.UltraGroupBox()
        Me.TabOptions = New Infragistics.Win.UltraWinTabControl.UltraTabControl()
        Me.UltraTabSharedControlsPage1 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage()
        Me.TabPageMain.SuspendLayout()
        Me.TabPageUseOption.SuspendLayout()
        CType(Me.ChpClampToUpDiameter, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ChpDwDiameter, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CkUseDiameter, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ChpClampToDwDiameter, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ChpUpDiameter, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelBouton.SuspendLayout()
        Me.StatusStrip.SuspendLayout()
        Me.PanelGrid.SuspendLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        CType(Me.GridFamily, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataSet, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataTableFamily, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataTableFamilySymbol, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridFamilySymbol, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelOptions.SuspendLayout()
        CType(Me.GrpOptions, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GrpOptions.SuspendLayout()
        CType(Me.TabOptions, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabOptions.SuspendLayout()
        Me.SuspendLayout()
        '
        'TabPageMain
        '
        Me.TabPageMain.Controls.Add(Me.UltraFormattedTextEditor1)
        Me.TabPageMain.Location = New System.Drawing.Point(2, 24)
        Me.TabPageMain.Name = "TabPageMain"
        Me.TabPageMain.Padding = New System.Windows.Forms.Padding(5)
        Me.TabPageMain.Size = New System.Drawing.Size(717, 87)
        '
        'UltraFormattedTextEditor1
        '
        Appearance1.BackColor = System.Drawing.Color.Transparent
        Me.UltraFormattedTextEditor1.Appearance = Appearance1
        Me.UltraFormattedTextEditor1.BorderStyle = Infragistics.Win.UIElementBorderStyle.Dashed
        Me.UltraFormattedTextEditor1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UltraFormattedTextEditor1.Location = New System.Drawing.Point(5, 5)
        Me.UltraFormattedTextEditor1.Name = "UltraFormattedTextEditor1"
        Me.UltraFormattedTextEditor1.Padding = New System.Drawing.Size(5, 5)
        Me.UltraFormattedTextEditor1.ReadOnly = True
        Me.UltraFormattedTextEditor1.Size = New System.Drawing.Size(707, 77)
        Me.UltraFormattedTextEditor1.TabIndex = 0
        Me.UltraFormattedTextEditor1.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        Me.UltraFormattedTextEditor1.Value = resources.GetString("UltraFormattedTextEditor1.Value")
        '
        'TabPageUseOption
        '
        Me.TabPageUseOption.Controls.Add(Me.ChpClampToUpDiameter)
        Me.TabPageUseOption.Controls.Add(Me.BtnDwDiameter)
        Me.TabPageUseOption.Controls.Add(Me.ChpDwDiameter)
        Me.TabPageUseOption.Controls.Add(Me.BtnUpDiameter)
        Me.TabPageUseOption.Controls.Add(Me.CkUseDiameter)
        Me.TabPageUseOption.Controls.Add(Me.LblClampToDwDiameter)
        Me.TabPageUseOption.Controls.Add(Me.LblClampToUpDiameter)
        Me.TabPageUseOption.Controls.Add(Me.ChpClampToDwDiameter)
        Me.TabPageUseOption.Controls.Add(Me.ChpUpDiameter)
        Me.TabPageUseOption.Location = New System.Drawing.Point(-10000, -10000)
        Me.TabPageUseOption.Name = "TabPageUseOption"
        Me.TabPageUseOption.Size = New System.Drawing.Size(717, 87)
        '
        'ChpClampToUpDiameter
        '
        Me.ChpClampToUpDiameter.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance10.BackColor = System.Drawing.Color.White
        Me.ChpClampToUpDiameter.Appearance = Appearance10
        Me.ChpClampToUpDiameter.BackColor = System.Drawing.Color.White
        Me.ChpClampToUpDiameter.Location = New System.Drawing.Point(142, 4)
        Me.ChpClampToUpDiameter.Name = "ChpClampToUpDiameter"
        Me.ChpClampToUpDiameter.ReadOnly = True
        Me.ChpClampToUpDiameter.Size = New System.Drawing.Size(435, 21)
        Me.ChpClampToUpDiameter.TabIndex = 2
        UltraToolTipInfo3.ToolTipText = "Type de collier utilisé pour les diamètres supérieur à ..."
        Me.UltraToolTipManager1.SetUltraToolTip(Me.ChpClampToUpDiameter, UltraToolTipInfo3)
        '
        'BtnDwDiameter
        '
        Me.BtnDwDiameter.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnDwDiameter.Location = New System.Drawing.Point(644, 30)
        Me.BtnDwDiameter.Name = "BtnDwDiameter"
        Me.BtnDwDiameter.Size = New System.Drawing.Size(70, 23)
        Me.BtnDwDiameter.TabIndex = 5
        Me.BtnDwDiameter.Text = "Appliquer"
        UltraToolTipInfo4.ToolTipText = "Choisissez un collier dans la liste, et appliquer pour définir ce collier à utili" & _
            "ser pour les diamètres supérieur à ..."
        Me.UltraToolTipManager1.SetUltraToolTip(Me.BtnDwDiameter, UltraToolTipInfo4)
        '
        'ChpDwDiameter
        '
        Me.ChpDwDiameter.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance14.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ChpDwDiameter.Appearance = Appearance14
        Me.ChpDwDiameter.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ChpDwDiameter.FormatString = """<"" #.0"
        Me.ChpDwDiameter.Location = New System.Drawing.Point(583, 30)
        Me.ChpDwDiameter.MaskInput = "{LOC}nnn.n"
        Me.ChpDwDiameter.MaxValue = 350
        Me.ChpDwDiameter.MinValue = 8.0R
        Me.ChpDwDiameter.Name = "ChpDwDiameter"
        Me.ChpDwDiameter.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.ChpDwDiameter.ReadOnly = True
        Me.ChpDwDiameter.Size = New System.Drawing.Size(55, 21)
        Me.ChpDwDiameter.TabIndex = 8
        UltraToolTipInfo6.ToolTipText = "Définissez le diamètre supérieur"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.ChpDwDiameter, UltraToolTipInfo6)
        Me.ChpDwDiameter.Value = 35.0R
        '
        'BtnUpDiameter
        '
        Me.BtnUpDiameter.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnUpDiameter.Location = New System.Drawing.Point(644, 3)
        Me.BtnUpDiameter.Name = "BtnUpDiameter"
        Me.BtnUpDiameter.Size = New System.Drawing.Size(70, 23)
        Me.BtnUpDiameter.TabIndex = 0
        Me.BtnUpDiameter.Text = "Appliquer"
        UltraToolTipInfo7.ToolTipText = "Choisissez un collier dans la liste, et appliquer pour définir ce collier à utili" & _
            "ser pour les diamètres supérieur à ..."
        Me.UltraToolTipManager1.SetUltraToolTip(Me.BtnUpDiameter, UltraToolTipInfo7)
        '
        'CkUseDiameter
        '
        Me.CkUseDiameter.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance22.BackColor = System.Drawing.Color.Transparent
        Me.CkUseDiameter.Appearance = Appearance22
        Me.CkUseDiameter.BackColor = System.Drawing.Color.Transparent
        Me.CkUseDiameter.BackColorInternal = System.Drawing.Color.Transparent
        Appearance2.BackColor = System.Drawing.Color.Transparent
        Me.CkUseDiameter.CheckedAppearance = Appearance2
        Me.CkUseDiameter.Location = New System.Drawing.Point(2, 63)
        Me.CkUseDiameter.Name = "CkUseDiameter"
        Me.CkUseDiameter.Size = New System.Drawing.Size(712, 20)
        Me.CkUseDiameter.TabIndex = 1
        Me.CkUseDiameter.Text = "Utiliser la fonction de reconnaissance des colliers en fonction du diamètre"
        '
        'LblClampToDwDiameter
        '
        Appearance3.BackColor = System.Drawing.Color.Transparent
        Appearance3.TextVAlignAsString = "Middle"
        Me.LblClampToDwDiameter.Appearance = Appearance3
        Me.LblClampToDwDiameter.Location = New System.Drawing.Point(2, 32)
        Me.LblClampToDwDiameter.Name = "LblClampToDwDiameter"
        Me.LblClampToDwDiameter.Size = New System.Drawing.Size(134, 18)
        Me.LblClampToDwDiameter.TabIndex = 7
        Me.LblClampToDwDiameter.Text = "Collier petit diamètres"
        '
        'LblClampToUpDiameter
        '
        Appearance4.BackColor = System.Drawing.Color.Transparent
        Appearance4.TextVAlignAsString = "Middle"
        Me.LblClampToUpDiameter.Appearance = Appearance4
        Me.LblClampToUpDiameter.Location = New System.Drawing.Point(3, 6)
        Me.LblClampToUpDiameter.Name = "LblClampToUpDiameter"
        Me.LblClampToUpDiameter.Size = New System.Drawing.Size(133, 18)
        Me.LblClampToUpDiameter.TabIndex = 3
        Me.LblClampToUpDiameter.Text = "Collier grand diamètres"
        '
        'ChpClampToDwDiameter
        '
        Me.ChpClampToDwDiameter.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance5.BackColor = System.Drawing.Color.White
        Me.ChpClampToDwDiameter.Appearance = Appearance5
        Me.ChpClampToDwDiameter.BackColor = System.Drawing.Color.White
        Me.ChpClampToDwDiameter.Location = New System.Drawing.Point(142, 30)
        Me.ChpClampToDwDiameter.Name = "ChpClampToDwDiameter"
        Me.ChpClampToDwDiameter.ReadOnly = True
        Me.ChpClampToDwDiameter.Size = New System.Drawing.Size(435, 21)
        Me.ChpClampToDwDiameter.TabIndex = 6
        UltraToolTipInfo8.ToolTipText = "Type de collier utilisé pour les diamètres inférieur à ..."
        Me.UltraToolTipManager1.SetUltraToolTip(Me.ChpClampToDwDiameter, UltraToolTipInfo8)
        '
        'ChpUpDiameter
        '
        Me.ChpUpDiameter.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ChpUpDiameter.FormatString = """>"" #.0"
        Me.ChpUpDiameter.Location = New System.Drawing.Point(583, 4)
        Me.ChpUpDiameter.MaskInput = "{LOC}nnn.n"
        Me.ChpUpDiameter.MaxValue = 350
        Me.ChpUpDiameter.MinValue = 8.0R
        Me.ChpUpDiameter.Name = "ChpUpDiameter"
        Me.ChpUpDiameter.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.ChpUpDiameter.Size = New System.Drawing.Size(55, 21)
        Me.ChpUpDiameter.TabIndex = 4
        UltraToolTipInfo9.ToolTipText = "Définissez le diamètre supérieur"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.ChpUpDiameter, UltraToolTipInfo9)
        Me.ChpUpDiameter.Value = 35.0R
        '
        'PanelBouton
        '
        Me.PanelBouton.Controls.Add(Me.StatusStrip)
        Me.PanelBouton.Controls.Add(Me.BtnAppliquer)
        Me.PanelBouton.Controls.Add(Me.BtnAnnuler)
        Me.PanelBouton.Controls.Add(Me.BtnOk)
        Me.PanelBouton.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PanelBouton.Location = New System.Drawing.Point(0, 402)
        Me.PanelBouton.Name = "PanelBouton"
        Me.PanelBouton.Size = New System.Drawing.Size(725, 59)
        Me.PanelBouton.TabIndex = 2
        '
        'StatusStrip
        '
        Me.StatusStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.StatusLabel})
        Me.StatusStrip.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.Flow
        Me.StatusStrip.Location = New System.Drawing.Point(0, 39)
        Me.StatusStrip.Name = "StatusStrip"
        Me.StatusStrip.Size = New System.Drawing.Size(725, 20)
        Me.StatusStrip.TabIndex = 3
        '
        'StatusLabel
        '
        Me.StatusLabel.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.StatusLabel.Name = "StatusLabel"
        Me.StatusLabel.Size = New System.Drawing.Size(16, 15)
        Me.StatusLabel.Text = "..."
        Me.StatusLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'BtnAppliquer
        '
        Me.BtnAppliquer.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnAppliquer.Location = New System.Drawing.Point(527, 6)
        Me.BtnAppliquer.Name = "BtnAppliquer"
        Me.BtnAppliquer.Size = New System.Drawing.Size(90, 28)
        Me.BtnAppliquer.TabIndex = 2
        Me.BtnAppliquer.Text = "Appliquer"
        Me.ToolTip1.SetToolTip(Me.BtnAppliquer, "Défini le collier sélectonné par défaut")
        Me.BtnAppliquer.UseVisualStyleBackColor = True
        Me.BtnAppliquer.Visible = False
        '
        'BtnAnnuler
        '
        Me.BtnAnnuler.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.BtnAnnuler.Location = New System.Drawing.Point(12, 6)
        Me.BtnAnnuler.Name = "BtnAnnuler"
        Me.BtnAnnuler.Size = New System.Drawing.Size(90, 28)
        Me.BtnAnnuler.TabIndex = 1
        Me.BtnAnnuler.Text = "Annuler"
        Me.ToolTip1.SetToolTip(Me.BtnAnnuler, "Annuler")
        Me.BtnAnnuler.UseVisualStyleBackColor = True
        '
        'BtnOk
        '
        Me.BtnOk.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnOk.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.BtnOk.Location = New System.Drawing.Point(623, 6)
        Me.BtnOk.Name = "BtnOk"
        Me.BtnOk.Size = New System.Drawing.Size(90, 28)
        Me.BtnOk.TabIndex = 0
        Me.BtnOk.Text = "Ok"
        Me.ToolTip1.SetToolTip(Me.BtnOk, "défini le collier par défault et Fermer")
        Me.BtnOk.UseVisualStyleBackColor = True
        '
        'PanelGrid
        '
        Me.PanelGrid.Controls.Add(Me.SplitContainer1)
        Me.PanelGrid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelGrid.Location = New System.Drawing.Point(0, 133)
        Me.PanelGrid.Name = "PanelGrid"
        Me.PanelGrid.Padding = New System.Windows.Forms.Padding(3)
        Me.PanelGrid.Size = New System.Drawing.Size(725, 269)
        Me.PanelGrid.TabIndex = 3
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Location = New System.Drawing.Point(3, 3)
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.GridFamily)
        Me.SplitContainer1.Panel1MinSize = 300
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.GridFamilySymbol)
        Me.SplitContainer1.Panel2MinSize = 250
        Me.SplitContainer1.Size = New System.Drawing.Size(719, 263)
        Me.SplitContainer1.SplitterDistance = 373
        Me.SplitContainer1.TabIndex = 0
        '
        'GridFamily
        '
        Me.GridFamily.DataMember = "TableFamily"
        Me.GridFamily.DataSource = Me.DataSet
        Me.GridFamily.DisplayLayout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn
        UltraGridColumn1.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        UltraGridColumn1.Header.VisiblePosition = 0
        UltraGridColumn1.Hidden = True
        UltraGridColumn1.MinWidth = 50
        UltraGridColumn1.Width = 50
        UltraGridColumn2.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        UltraGridColumn2.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        UltraGridColumn2.Header.Caption = "Nom"
        UltraGridColumn2.Header.VisiblePosition = 2
        UltraGridColumn3.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        UltraGridColumn3.Header.Caption = "Miniature"
        UltraGridColumn3.Header.VisiblePosition = 1
        UltraGridColumn3.Style = Infragistics.Win.UltraWinGrid.ColumnStyle.Image
        UltraGridColumn4.Header.VisiblePosition = 3
        UltraGridBand1.Columns.AddRange(New Object() {UltraGridColumn1, UltraGridColumn2, UltraGridColumn3, UltraGridColumn4})
        UltraGridColumn5.Header.VisiblePosition = 0
        UltraGridColumn6.Header.VisiblePosition = 1
        UltraGridColumn7.Header.VisiblePosition = 2
        UltraGridColumn8.Header.VisiblePosition = 3
        UltraGridColumn9.Header.VisiblePosition = 4
        UltraGridBand2.Columns.AddRange(New Object() {UltraGridColumn5, UltraGridColumn6, UltraGridColumn7, UltraGridColumn8, UltraGridColumn9})
        Me.GridFamily.DisplayLayout.BandsSerializer.Add(UltraGridBand1)
        Me.GridFamily.DisplayLayout.BandsSerializer.Add(UltraGridBand2)
        Appearance15.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.GridFamily.DisplayLayout.CaptionAppearance = Appearance15
        Me.GridFamily.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[True]
        Appearance6.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Appearance6.ForeColor = System.Drawing.SystemColors.WindowText
        Me.GridFamily.DisplayLayout.Override.ActiveRowAppearance = Appearance6
        Me.GridFamily.DisplayLayout.Override.AllowAddNew = Infragistics.Win.UltraWinGrid.AllowAddNew.No
        Me.GridFamily.DisplayLayout.Override.AllowColMoving = Infragistics.Win.UltraWinGrid.AllowColMoving.NotAllowed
        Me.GridFamily.DisplayLayout.Override.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.None
        Me.GridFamily.DisplayLayout.Override.AllowColSwapping = Infragistics.Win.UltraWinGrid.AllowColSwapping.NotAllowed
        Me.GridFamily.DisplayLayout.Override.AllowDelete = Infragistics.Win.DefaultableBoolean.[False]
        Me.GridFamily.DisplayLayout.Override.DefaultColWidth = 50
        Me.GridFamily.DisplayLayout.Override.DefaultRowHeight = 50
        Me.GridFamily.DisplayLayout.Override.MinRowHeight = 50
        Appearance7.ImageHAlign = Infragistics.Win.HAlign.Center
        Appearance7.ImageVAlign = Infragistics.Win.VAlign.Middle
        Me.GridFamily.DisplayLayout.Override.RowAppearance = Appearance7
        Appearance8.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.GridFamily.DisplayLayout.Override.SelectedRowAppearance = Appearance8
        Me.GridFamily.DisplayLayout.Override.SelectTypeCell = Infragistics.Win.UltraWinGrid.SelectType.None
        Me.GridFamily.DisplayLayout.Override.SelectTypeCol = Infragistics.Win.UltraWinGrid.SelectType.None
        Me.GridFamily.DisplayLayout.Override.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.[Single]
        Me.GridFamily.DisplayLayout.ViewStyle = Infragistics.Win.UltraWinGrid.ViewStyle.SingleBand
        Me.GridFamily.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridFamily.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GridFamily.Location = New System.Drawing.Point(0, 0)
        Me.GridFamily.Name = "GridFamily"
        Me.GridFamily.Size = New System.Drawing.Size(373, 263)
        Me.GridFamily.TabIndex = 0
        Me.GridFamily.Text = "Familles"
        UltraToolTipInfo10.ToolTipText = "Sélectionez un collier par défault..."
        Me.UltraToolTipManager1.SetUltraToolTip(Me.GridFamily, UltraToolTipInfo10)
        Me.GridFamily.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'DataSet
        '
        Me.DataSet.DataSetName = "NewDataSet"
        Me.DataSet.Relations.AddRange(New System.Data.DataRelation() {New System.Data.DataRelation("FamilyToFamily", "TableFamily", "TableFamilySymbol", New String() {"IdFamily"}, New String() {"IdFamily"}, False)})
        Me.DataSet.Tables.AddRange(New System.Data.DataTable() {Me.DataTableFamily, Me.DataTableFamilySymbol})
        '
        'DataTableFamily
        '
        Me.DataTableFamily.Columns.AddRange(New System.Data.DataColumn() {Me.fId, Me.FamilyName, Me.PreviewImage})
        Me.DataTableFamily.Constraints.AddRange(New System.Data.Constraint() {New System.Data.UniqueConstraint("Constraint1", New String() {"IdFamily"}, True)})
        Me.DataTableFamily.PrimaryKey = New System.Data.DataColumn() {Me.fId}
        Me.DataTableFamily.TableName = "TableFamily"
        '
        'fId
        '
        Me.fId.AllowDBNull = False
        Me.fId.ColumnName = "IdFamily"
        Me.fId.DataType = GetType(Integer)
        Me.fId.DefaultValue = 0
        '
        'FamilyName
        '
        Me.FamilyName.ColumnName = "FamilyName"
        Me.FamilyName.DefaultValue = ""
        '
        'PreviewImage
        '
        Me.PreviewImage.ColumnName = "PreviewImage"
        Me.PreviewImage.DataType = GetType(Byte())
        '
        'DataTableFamilySymbol
        '
        Me.DataTableFamilySymbol.Columns.AddRange(New System.Data.DataColumn() {Me.IdFamily, Me.IdFamilySymbol, Me.FamilySymbolName, Me.Model, Me.Description})
        Me.DataTableFamilySymbol.Constraints.AddRange(New System.Data.Constraint() {New System.Data.UniqueConstraint("Constraint1", New String() {"IdFamilySymbol"}, False), New System.Data.ForeignKeyConstraint("FamilyToFamily", "TableFamily", New String() {"IdFamily"}, New String() {"IdFamily"}, System.Data.AcceptRejectRule.None, System.Data.Rule.Cascade, System.Data.Rule.Cascade)})
        Me.DataTableFamilySymbol.TableName = "TableFamilySymbol"
        '
        'IdFamily
        '
        Me.IdFamily.ColumnName = "IdFamily"
        Me.IdFamily.DataType = GetType(Integer)
        Me.IdFamily.DefaultValue = 0
        '
        'IdFamilySymbol
        '
        Me.IdFamilySymbol.ColumnName = "IdFamilySymbol"
        Me.IdFamilySymbol.DataType = GetType(Integer)
        Me.IdFamilySymbol.DefaultValue = 0
        '
        'FamilySymbolName
        '
        Me.FamilySymbolName.ColumnName = "FamilySymbolName"
        Me.FamilySymbolName.DefaultValue = ""
        '
        'Model
        '
        Me.Model.ColumnName = "Model"
        Me.Model.DefaultValue = ""
        '
        'Description
        '
        Me.Description.ColumnName = "Description"
        Me.Description.DefaultValue = ""
        '
        'GridFamilySymbol
        '
        Me.GridFamilySymbol.DataMember = "TableFamily.FamilyToFamily"
        Me.GridFamilySymbol.DataSource = Me.DataSet
        Me.GridFamilySymbol.DisplayLayout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn
        UltraGridBand3.CardSettings.AutoFit = True
        UltraGridBand3.CardSettings.CaptionField = "FamilySymbolName"
        UltraGridBand3.CardSettings.LabelWidth = 85
        UltraGridBand3.CardSettings.Style = Infragistics.Win.UltraWinGrid.CardStyle.MergedLabels
        UltraGridBand3.CardView = True
        UltraGridColumn10.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        UltraGridColumn10.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        UltraGridColumn10.Header.VisiblePosition = 0
        UltraGridColumn10.Hidden = True
        UltraGridColumn11.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        UltraGridColumn11.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        UltraGridColumn11.Header.VisiblePosition = 1
        UltraGridColumn11.Hidden = True
        UltraGridColumn12.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        Appearance11.AlphaLevel = CType(128, Short)
        UltraGridColumn12.CellAppearance = Appearance11
        UltraGridColumn12.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        UltraGridColumn12.Header.Caption = "Type"
        UltraGridColumn12.Header.VisiblePosition = 2
        UltraGridColumn12.Hidden = True
        UltraGridColumn13.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        UltraGridColumn13.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        UltraGridColumn13.Header.VisiblePosition = 3
        UltraGridColumn14.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        UltraGridColumn14.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        UltraGridColumn14.Header.VisiblePosition = 4
        UltraGridBand3.Columns.AddRange(New Object() {UltraGridColumn10, UltraGridColumn11, UltraGridColumn12, UltraGridColumn13, UltraGridColumn14})
        Me.GridFamilySymbol.DisplayLayout.BandsSerializer.Add(UltraGridBand3)
        Appearance17.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.GridFamilySymbol.DisplayLayout.CaptionAppearance = Appearance17
        Me.GridFamilySymbol.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[True]
        Appearance18.BackColor = System.Drawing.Color.White
        Me.GridFamilySymbol.DisplayLayout.Override.ActiveRowAppearance = Appearance18
        Me.GridFamilySymbol.DisplayLayout.Override.AllowColMoving = Infragistics.Win.UltraWinGrid.AllowColMoving.NotAllowed
        Me.GridFamilySymbol.DisplayLayout.Override.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.None
        Me.GridFamilySymbol.DisplayLayout.Override.AllowColSwapping = Infragistics.Win.UltraWinGrid.AllowColSwapping.NotAllowed
        Appearance13.BackColor = System.Drawing.Color.WhiteSmoke
        Appearance13.BackColor2 = System.Drawing.Color.Silver
        Appearance13.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance13.ImageHAlign = Infragistics.Win.HAlign.Left
        Appearance13.TextHAlignAsString = "Center"
        Appearance13.TextVAlignAsString = "Middle"
        Me.GridFamilySymbol.DisplayLayout.Override.CardCaptionAppearance = Appearance13
        Me.GridFamilySymbol.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        Me.GridFamilySymbol.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.[Select]
        Me.GridFamilySymbol.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[True]
        Appearance16.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Appearance16.ForeColor = System.Drawing.Color.White
        Me.GridFamilySymbol.DisplayLayout.Override.SelectedCardCaptionAppearance = Appearance16
        Appearance12.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Appearance12.ForeColor = System.Drawing.SystemColors.WindowText
        Me.GridFamilySymbol.DisplayLayout.Override.SelectedRowAppearance = Appearance12
        Me.GridFamilySymbol.DisplayLayout.Override.SelectTypeCol = Infragistics.Win.UltraWinGrid.SelectType.None
        Me.GridFamilySymbol.DisplayLayout.Override.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.[Single]
        Me.GridFamilySymbol.DisplayLayout.Scrollbars = Infragistics.Win.UltraWinGrid.Scrollbars.[Default]
        Me.GridFamilySymbol.DisplayLayout.ViewStyle = Infragistics.Win.UltraWinGrid.ViewStyle.SingleBand
        Me.GridFamilySymbol.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridFamilySymbol.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GridFamilySymbol.Location = New System.Drawing.Point(0, 0)
        Me.GridFamilySymbol.Name = "GridFamilySymbol"
        Me.GridFamilySymbol.Size = New System.Drawing.Size(342, 263)
        Me.GridFamilySymbol.TabIndex = 0
        Me.GridFamilySymbol.Text = "Type de symbole"
        UltraToolTipInfo5.ToolTipText = "Sélectionez un collier par défault..."
        Me.UltraToolTipManager1.SetUltraToolTip(Me.GridFamilySymbol, UltraToolTipInfo5)
        Me.GridFamilySymbol.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'UltraToolTipManager1
        '
        Me.UltraToolTipManager1.ContainingControl = Me
        '
        'PanelOptions
        '
        Me.PanelOptions.Controls.Add(Me.GrpOptions)
        Me.PanelOptions.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelOptions.Location = New System.Drawing.Point(0, 0)
        Me.PanelOptions.Name = "PanelOptions"
        Me.PanelOptions.Size = New System.Drawing.Size(725, 133)
        Me.PanelOptions.TabIndex = 4
        '
        'GrpOptions
        '
        Me.GrpOptions.CaptionAlignment = Infragistics.Win.Misc.GroupBoxCaptionAlignment.Near
        Appearance9.BackColor = System.Drawing.Color.Transparent
        Me.GrpOptions.ContentAreaAppearance = Appearance9
        Me.GrpOptions.Controls.Add(Me.TabOptions)
        Me.GrpOptions.Dock = System.Windows.Forms.DockStyle.Fill
        Appearance19.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Appearance19.BackColor2 = System.Drawing.Color.Gray
        Appearance19.BackGradientStyle = Infragistics.Win.GradientStyle.GlassBottom37
        Me.GrpOptions.HeaderAppearance = Appearance19
        Me.GrpOptions.Location = New System.Drawing.Point(0, 0)
        Me.GrpOptions.Name = "GrpOptions"
        Me.GrpOptions.Size = New System.Drawing.Size(725, 133)
        Me.GrpOptions.TabIndex = 0
        Me.GrpOptions.Text = "Options - Préférences"
        Me.GrpOptions.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.VisualStudio2005
        '
        'TabOptions
        '
        Me.TabOptions.Controls.Add(Me.UltraTabSharedControlsPage1)
        Me.TabOptions.Controls.Add(Me.TabPageMain)
        Me.TabOptions.Controls.Add(Me.TabPageUseOption)
        Me.TabOptions.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabOptions.Location = New System.Drawing.Point(2, 18)
        Me.TabOptions.Name = "TabOptions"
        Me.TabOptions.SharedControlsPage = Me.UltraTabSharedControlsPage1
        Me.TabOptions.Size = New System.Drawing.Size(721, 113)
        Me.TabOptions.TabIndex = 9
        UltraTab18.Key = "SelectClamps"
        UltraTab18.TabPage = Me.TabPageMain
        UltraTab18.Text = "Sélection de collier"
        UltraTab19.Key = "AutoDiameter"
        UltraTab19.TabPage = Me.TabPageUseOption
        UltraTab19.Text = "Option Auto-diamètre"
        Me.TabOptions.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {UltraTab18, UltraTab19})
        Me.TabOptions.ViewStyle = Infragistics.Win.UltraWinTabControl.ViewStyle.Standard
        '
        'UltraTabSharedControlsPage1
        '
        Me.UltraTabSharedControlsPage1.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabSharedControlsPage1.Name = "UltraTabSharedControlsPage1"
        Me.UltraTabSharedControlsPage1.Size = New System.Drawing.Size(717, 87)
        '
        'CFListClampsV1
        '
        Me.AcceptButton = Me.BtnOk
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.BtnAnnuler
        Me.ClientSize = New System.Drawing.Size(725, 461)
        Me.Controls.Add(Me.PanelGrid)
        Me.Controls.Add(Me.PanelBouton)
        Me.Controls.Add(Me.PanelOptions)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.SizableToolWindow
        Me.MinimumSize = New System.Drawing.Size(600, 500)
        Me.Name = "CFListClampsV1"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Liste des colliers"
        Me.TabPageMain.ResumeLayout(False)
        Me.TabPageUseOption.ResumeLayout(False)
        Me.TabPageUseOption.PerformLayout()
        CType(Me.ChpClampToUpDiameter, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ChpDwDiameter, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CkUseDiameter, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ChpClampToDwDiameter, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ChpUpDiameter, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelBouton.ResumeLayout(False)
        Me.PanelBouton.PerformLayout()
        Me.StatusStrip.ResumeLayout(False)
        Me.StatusStrip.PerformLayout()
        Me.PanelGrid.ResumeLayout(False)
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        CType(Me.GridFamily, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataSet, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataTableFamily, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataTableFamilySymbol, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridFamilySymbol, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelOptions.ResumeLayout(False)
        CType(Me.GrpOptions, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GrpOptions.ResumeLayout(False)
        CType(Me.TabOptions, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabOptions.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PanelBouton As System.Windows.Forms.Panel
    Friend WithEvents BtnAppliquer As System.Windows.Forms.Button
    Friend WithEvents BtnAnnuler As System.Windows.Forms.Button
    Friend WithEvents BtnOk As System.Windows.Forms.Button
    Friend WithEvents PanelGrid As System.Windows.Forms.Panel
    Friend WithEvents DataSet As System.Data.DataSet
    Friend WithEvents DataTableFamily As System.Data.DataTable
    Friend WithEvents fId As System.Data.DataColumn
    Friend WithEvents FamilyName As System.Data.DataColumn
    Friend WithEvents DataTableFamilySymbol As System.Data.DataTable
    Friend WithEvents IdFamily As System.Data.DataColumn
    Friend WithEvents IdFamilySymbol As System.Data.DataColumn
    Friend WithEvents FamilySymbolName As System.Data.DataColumn
    Friend WithEvents Model As System.Data.DataColumn
    Friend WithEvents PreviewImage As System.Data.DataColumn
    Friend WithEvents Description As System.Data.DataColumn
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents GridFamily As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents GridFamilySymbol As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents UltraToolTipManager1 As Infragistics.Win.UltraWinToolTip.UltraToolTipManager
    Friend WithEvents StatusStrip As System.Windows.Forms.StatusStrip
    Friend WithEvents StatusLabel As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents PanelOptions As System.Windows.Forms.Panel
    Friend WithEvents GrpOptions As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents LblClampToUpDiameter As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents ChpClampToUpDiameter As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents CkUseDiameter As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents BtnUpDiameter As Infragistics.Win.Misc.UltraButton
    Friend WithEvents ChpUpDiameter As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents ChpDwDiameter As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents LblClampToDwDiameter As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents ChpClampToDwDiameter As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents BtnDwDiameter As Infragistics.Win.Misc.UltraButton
    Friend WithEvents TabOptions As Infragistics.Win.UltraWinTabControl.UltraTabControl
    Friend WithEvents UltraTabSharedControlsPage1 As Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
    Friend WithEvents TabPageMain As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents TabPageUseOption As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents UltraFormattedTextEditor1 As Infragistics.Win.FormattedLinkLabel.UltraFormattedTextEditor
End Class
End Namespace
