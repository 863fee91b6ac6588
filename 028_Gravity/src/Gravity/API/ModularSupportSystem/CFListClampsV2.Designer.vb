Namespace Gravity.API.ModularSupportSystem
Partial Class CFListClampsV2
    Inherits System.Windows.Forms.Form

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l’aide de l’éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Type de collier utilisé pour les diamètres supérieur à ...", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo4 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Définissez le diamètre supérieur", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Type de collier utilisé pour les diamètres inférieur à ...", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo10 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Choisissez un collier dans la liste, et appliquer pour définir ce collier à utiliser pour les diamètres inférieurs à ...", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance16 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo11 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Choisissez un collier dans la liste, et appliquer pour définir ce collier à utiliser pour les diamètres supérieur à ...", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo12 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Définissez le diamètre supérieur", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo21 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Type de collier utilisé par défaut pour les canalisations", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo20 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Choisissez un collier dans la liste, et appliquer pour définir ce collier par défaut pour les canalisations...", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo5 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Type de collier utilisé pour les diamètres supérieur à ...", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo6 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Définissez le diamètre supérieur", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo3 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Type de collier utilisé pour les diamètres inférieur à ...", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance18 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance17 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance19 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo13 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Choisissez un collier dans la liste, et appliquer pour définir ce collier à utiliser pour les diamètres inférieurs à ...", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance22 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo14 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Choisissez un collier dans la liste, et appliquer pour définir ce collier à utiliser pour les diamètres supérieur à ...", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance21 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo15 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Définissez le diamètre supérieur", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance20 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo22 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Type de collier utilisé par défaut pour les gaines", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance24 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance23 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo23 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Choisissez un collier dans la liste, et appliquer pour définir ce collier par défaut pour les gaines rondes...", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance26 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance25 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance28 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo7 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Type de collier utilisé pour les diamètres supérieur à ...", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo8 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Définissez le diamètre supérieur", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance27 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo9 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Type de collier utilisé pour les diamètres inférieur à ...", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance30 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance29 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance31 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo16 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Choisissez un collier dans la liste, et appliquer pour définir ce collier à utiliser pour les diamètres inférieurs à ...", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance34 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo17 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Choisissez un collier dans la liste, et appliquer pour définir ce collier à utiliser pour les diamètres supérieurs à ...", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance33 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo18 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Définissez le diamètre supérieur", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance32 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo19 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Type de collier utilisé par défaut pour les canalisations ou gaines sur coffrage", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance36 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance35 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo24 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Choisissez un collier dans la liste, et appliquer pour définir ce collier par défaut pour les canalisations sur coffrage...", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraGridBand6 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("TableFamily", -1)
        Dim UltraGridColumn1 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("IdFamily")
        Dim UltraGridColumn2 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("FamilyName", -1, Nothing, 0, Infragistics.Win.UltraWinGrid.SortIndicator.Ascending, False)
        Dim UltraGridColumn3 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PreviewImage")
        Dim UltraGridColumn4 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("FamilyToFamily")
        Dim UltraGridBand7 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("FamilyToFamily", 0)
        Dim UltraGridColumn5 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("IdFamily")
        Dim UltraGridColumn6 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("IdFamilySymbol")
        Dim UltraGridColumn7 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("FamilySymbolName")
        Dim UltraGridColumn8 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Model")
        Dim UltraGridColumn9 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Description")
        Dim Appearance37 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance38 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance39 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance40 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo25 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Sélectionez un collier par défault...", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraGridBand4 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("TableFamilySymbol", -1)
        Dim UltraGridColumn10 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("IdFamily")
        Dim UltraGridColumn11 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("IdFamilySymbol")
        Dim UltraGridColumn12 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("FamilySymbolName")
        Dim Appearance41 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraGridColumn13 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Model")
        Dim UltraGridColumn14 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Description")
        Dim Appearance42 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance43 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance44 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance45 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance46 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo26 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Sélectionez un collier par défault...", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance47 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance48 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTab1 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab2 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab3 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Me.TbPipes = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.PanelPipeAuto = New System.Windows.Forms.Panel()
        Me.CkPipeUseAutoDiameter = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.ChpPipeAutoBig = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.ChpPipeDiameterBig = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.ChpPipeAutoSmall = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.LblPipeAutoBig = New Infragistics.Win.Misc.UltraLabel()
        Me.LblPipeAutoSmall = New Infragistics.Win.Misc.UltraLabel()
        Me.BtnPipeAutoSmall = New Infragistics.Win.Misc.UltraButton()
        Me.BtnPipeAutoBig = New Infragistics.Win.Misc.UltraButton()
        Me.ChpPipeDiameterSmall = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.PanelPipeDefault = New System.Windows.Forms.Panel()
        Me.ChpPipeDefault = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.LblPipeDefault = New Infragistics.Win.Misc.UltraLabel()
        Me.BtnPipeDefault = New Infragistics.Win.Misc.UltraButton()
        Me.TbDucts = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.PanelDuctAuto = New System.Windows.Forms.Panel()
        Me.CkDuctUseAutoDiameter = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.ChpDuctAutoBig = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.ChpDuctDiameterBig = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.ChpDuctAutoSmall = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.LblDuctAutoBig = New Infragistics.Win.Misc.UltraLabel()
        Me.LblDuctAutoSmall = New Infragistics.Win.Misc.UltraLabel()
        Me.BtnDuctAutoSmall = New Infragistics.Win.Misc.UltraButton()
        Me.BtnDuctAutoBig = New Infragistics.Win.Misc.UltraButton()
        Me.ChpDuctDiameterSmall = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.PanelDuctDefault = New System.Windows.Forms.Panel()
        Me.ChpDuctDefault = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.LblDuctDefault = New Infragistics.Win.Misc.UltraLabel()
        Me.BtnDuctDefault = New Infragistics.Win.Misc.UltraButton()
        Me.TbFormwoks = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.PanelFormworkAuto = New System.Windows.Forms.Panel()
        Me.CkFormworkUseAutoDiameter = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.ChpFormworkAutoBig = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.ChpFormworkDiameterBig = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.ChpFormworkAutoSmall = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.LblFormworkAutoBig = New Infragistics.Win.Misc.UltraLabel()
        Me.LblFormworkAutoSmall = New Infragistics.Win.Misc.UltraLabel()
        Me.BtnFormworkAutoSmall = New Infragistics.Win.Misc.UltraButton()
        Me.BtnFormworkAutoBig = New Infragistics.Win.Misc.UltraButton()
        Me.ChpFormworkDiameterSmall = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.PanelFormworkDefault = New System.Windows.Forms.Panel()
        Me.ChpFormworkDefault = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.LblFormworkDefault = New Infragistics.Win.Misc.UltraLabel()
        Me.BtnFormworkDefault = New Infragistics.Win.Misc.UltraButton()
        Me.PanelBouton = New System.Windows.Forms.Panel()
        Me.StatusStrip = New System.Windows.Forms.StatusStrip()
        Me.StatusLabel = New System.Windows.Forms.ToolStripStatusLabel()
        Me.BtnDefaultValues = New System.Windows.Forms.Button()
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
        Me.TbPipes.SuspendLayout()
        Me.PanelPipeAuto.SuspendLayout()
        CType(Me.CkPipeUseAutoDiameter, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ChpPipeAutoBig, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ChpPipeDiameterBig, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ChpPipeAutoSmall, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ChpPipeDiameterSmall, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelPipeDefault.SuspendLayout()
        CType(Me.ChpPipeDefault, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TbDucts.SuspendLayout()
        Me.PanelDuctAuto.SuspendLayout()
        CType(Me.CkDuctUseAutoDiameter, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ChpDuctAutoBig, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ChpDuctDiameterBig, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ChpDuctAutoSmall, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ChpDuctDiameterSmall, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelDuctDefault.SuspendLayout()
        CType(Me.ChpDuctDefault, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TbFormwoks.SuspendLayout()
        Me.PanelFormworkAuto.SuspendLayout()
        CType(Me.CkFormworkUseAutoDiameter, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ChpFormworkAutoBig, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ChpFormworkDiameterBig, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ChpFormworkAutoSmall, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ChpFormworkDiameterSmall, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelFormworkDefault.SuspendLayout()
        CType(Me.ChpFormworkDefault, System.ComponentModel.ISupportInitialize).BeginInit()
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
        'TbPipes
        '
        Me.TbPipes.Controls.Add(Me.PanelPipeAuto)
        Me.TbPipes.Controls.Add(Me.PanelPipeDefault)
        Me.TbPipes.Location = New System.Drawing.Point(2, 29)
        Me.TbPipes.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.TbPipes.Name = "TbPipes"
        Me.TbPipes.Padding = New System.Windows.Forms.Padding(3)
        Me.TbPipes.Size = New System.Drawing.Size(1168, 204)
        '
        'PanelPipeAuto
        '
        Me.PanelPipeAuto.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.PanelPipeAuto.Controls.Add(Me.CkPipeUseAutoDiameter)
        Me.PanelPipeAuto.Controls.Add(Me.ChpPipeAutoBig)
        Me.PanelPipeAuto.Controls.Add(Me.ChpPipeDiameterBig)
        Me.PanelPipeAuto.Controls.Add(Me.ChpPipeAutoSmall)
        Me.PanelPipeAuto.Controls.Add(Me.LblPipeAutoBig)
        Me.PanelPipeAuto.Controls.Add(Me.LblPipeAutoSmall)
        Me.PanelPipeAuto.Controls.Add(Me.BtnPipeAutoSmall)
        Me.PanelPipeAuto.Controls.Add(Me.BtnPipeAutoBig)
        Me.PanelPipeAuto.Controls.Add(Me.ChpPipeDiameterSmall)
        Me.PanelPipeAuto.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelPipeAuto.Location = New System.Drawing.Point(3, 61)
        Me.PanelPipeAuto.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.PanelPipeAuto.Name = "PanelPipeAuto"
        Me.PanelPipeAuto.Size = New System.Drawing.Size(1162, 140)
        Me.PanelPipeAuto.TabIndex = 13
        '
        'CkPipeUseAutoDiameter
        '
        Me.CkPipeUseAutoDiameter.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance2.BackColor = System.Drawing.Color.Transparent
        Me.CkPipeUseAutoDiameter.Appearance = Appearance2
        Me.CkPipeUseAutoDiameter.BackColorInternal = System.Drawing.Color.Transparent
        Appearance3.BackColor = System.Drawing.Color.Transparent
        Me.CkPipeUseAutoDiameter.CheckedAppearance = Appearance3
        Me.CkPipeUseAutoDiameter.Location = New System.Drawing.Point(12, 92)
        Me.CkPipeUseAutoDiameter.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.CkPipeUseAutoDiameter.Name = "CkPipeUseAutoDiameter"
        Me.CkPipeUseAutoDiameter.Size = New System.Drawing.Size(1136, 31)
        Me.CkPipeUseAutoDiameter.TabIndex = 1
        Me.CkPipeUseAutoDiameter.Text = "Utiliser la fonction de reconnaissance des colliers en fonction du diamètre"
        '
        'ChpPipeAutoBig
        '
        Me.ChpPipeAutoBig.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance1.BackColor = System.Drawing.Color.White
        Me.ChpPipeAutoBig.Appearance = Appearance1
        Me.ChpPipeAutoBig.Location = New System.Drawing.Point(220, 9)
        Me.ChpPipeAutoBig.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.ChpPipeAutoBig.Name = "ChpPipeAutoBig"
        Me.ChpPipeAutoBig.NullText = "Sélectionnez un collier dans la liste"
        Me.ChpPipeAutoBig.ReadOnly = True
        Me.ChpPipeAutoBig.Size = New System.Drawing.Size(722, 28)
        Me.ChpPipeAutoBig.TabIndex = 2
        UltraToolTipInfo1.ToolTipText = "Type de collier utilisé pour les diamètres supérieur à ..."
        Me.UltraToolTipManager1.SetUltraToolTip(Me.ChpPipeAutoBig, UltraToolTipInfo1)
        '
        'ChpPipeDiameterBig
        '
        Me.ChpPipeDiameterBig.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ChpPipeDiameterBig.FormatString = """>"" #.0"
        Me.ChpPipeDiameterBig.Location = New System.Drawing.Point(952, 9)
        Me.ChpPipeDiameterBig.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.ChpPipeDiameterBig.MaskInput = "{LOC}nnn.n"
        Me.ChpPipeDiameterBig.MaxValue = 350
        Me.ChpPipeDiameterBig.MinValue = 8.0R
        Me.ChpPipeDiameterBig.Name = "ChpPipeDiameterBig"
        Me.ChpPipeDiameterBig.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.ChpPipeDiameterBig.Size = New System.Drawing.Size(82, 28)
        Me.ChpPipeDiameterBig.TabIndex = 4
        UltraToolTipInfo4.ToolTipText = "Définissez le diamètre supérieur"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.ChpPipeDiameterBig, UltraToolTipInfo4)
        Me.ChpPipeDiameterBig.Value = 35.0R
        '
        'ChpPipeAutoSmall
        '
        Me.ChpPipeAutoSmall.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance4.BackColor = System.Drawing.Color.White
        Me.ChpPipeAutoSmall.Appearance = Appearance4
        Me.ChpPipeAutoSmall.Location = New System.Drawing.Point(220, 49)
        Me.ChpPipeAutoSmall.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.ChpPipeAutoSmall.Name = "ChpPipeAutoSmall"
        Me.ChpPipeAutoSmall.NullText = "Sélectionnez un collier dans la liste"
        Me.ChpPipeAutoSmall.ReadOnly = True
        Me.ChpPipeAutoSmall.Size = New System.Drawing.Size(722, 28)
        Me.ChpPipeAutoSmall.TabIndex = 6
        UltraToolTipInfo2.ToolTipText = "Type de collier utilisé pour les diamètres inférieur à ..."
        Me.UltraToolTipManager1.SetUltraToolTip(Me.ChpPipeAutoSmall, UltraToolTipInfo2)
        '
        'LblPipeAutoBig
        '
        Appearance6.BackColor = System.Drawing.Color.Transparent
        Appearance6.TextVAlignAsString = "Middle"
        Me.LblPipeAutoBig.Appearance = Appearance6
        Me.LblPipeAutoBig.Location = New System.Drawing.Point(10, 12)
        Me.LblPipeAutoBig.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.LblPipeAutoBig.Name = "LblPipeAutoBig"
        Me.LblPipeAutoBig.Size = New System.Drawing.Size(200, 28)
        Me.LblPipeAutoBig.TabIndex = 3
        Me.LblPipeAutoBig.Text = "Collier grand diamètres"
        '
        'LblPipeAutoSmall
        '
        Appearance5.BackColor = System.Drawing.Color.Transparent
        Appearance5.TextVAlignAsString = "Middle"
        Me.LblPipeAutoSmall.Appearance = Appearance5
        Me.LblPipeAutoSmall.Location = New System.Drawing.Point(9, 54)
        Me.LblPipeAutoSmall.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.LblPipeAutoSmall.Name = "LblPipeAutoSmall"
        Me.LblPipeAutoSmall.Size = New System.Drawing.Size(201, 28)
        Me.LblPipeAutoSmall.TabIndex = 7
        Me.LblPipeAutoSmall.Text = "Collier petit diamètres"
        '
        'BtnPipeAutoSmall
        '
        Me.BtnPipeAutoSmall.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance7.BackColor = System.Drawing.Color.Lime
        Appearance7.ForeColorDisabled = System.Drawing.Color.Red
        Me.BtnPipeAutoSmall.Appearance = Appearance7
        Me.BtnPipeAutoSmall.Enabled = False
        Me.BtnPipeAutoSmall.Location = New System.Drawing.Point(1044, 48)
        Me.BtnPipeAutoSmall.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.BtnPipeAutoSmall.Name = "BtnPipeAutoSmall"
        Me.BtnPipeAutoSmall.Size = New System.Drawing.Size(105, 35)
        Me.BtnPipeAutoSmall.TabIndex = 5
        Me.BtnPipeAutoSmall.Text = "Appliquer"
        UltraToolTipInfo10.ToolTipText = "Choisissez un collier dans la liste, et appliquer pour définir ce collier à util" &
    "iser pour les diamètres inférieurs à ..."
        Me.UltraToolTipManager1.SetUltraToolTip(Me.BtnPipeAutoSmall, UltraToolTipInfo10)
        Me.BtnPipeAutoSmall.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'BtnPipeAutoBig
        '
        Me.BtnPipeAutoBig.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance16.ForeColorDisabled = System.Drawing.Color.Red
        Me.BtnPipeAutoBig.Appearance = Appearance16
        Me.BtnPipeAutoBig.Enabled = False
        Me.BtnPipeAutoBig.Location = New System.Drawing.Point(1044, 9)
        Me.BtnPipeAutoBig.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.BtnPipeAutoBig.Name = "BtnPipeAutoBig"
        Me.BtnPipeAutoBig.Size = New System.Drawing.Size(105, 35)
        Me.BtnPipeAutoBig.TabIndex = 0
        Me.BtnPipeAutoBig.Text = "Appliquer"
        UltraToolTipInfo11.ToolTipText = "Choisissez un collier dans la liste, et appliquer pour définir ce collier à util" &
    "iser pour les diamètres supérieur à ..."
        Me.UltraToolTipManager1.SetUltraToolTip(Me.BtnPipeAutoBig, UltraToolTipInfo11)
        '
        'ChpPipeDiameterSmall
        '
        Me.ChpPipeDiameterSmall.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance15.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ChpPipeDiameterSmall.Appearance = Appearance15
        Me.ChpPipeDiameterSmall.FormatString = """<"" #.0"
        Me.ChpPipeDiameterSmall.Location = New System.Drawing.Point(952, 49)
        Me.ChpPipeDiameterSmall.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.ChpPipeDiameterSmall.MaskInput = "{LOC}nnn.n"
        Me.ChpPipeDiameterSmall.MaxValue = 350
        Me.ChpPipeDiameterSmall.MinValue = 8.0R
        Me.ChpPipeDiameterSmall.Name = "ChpPipeDiameterSmall"
        Me.ChpPipeDiameterSmall.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.ChpPipeDiameterSmall.ReadOnly = True
        Me.ChpPipeDiameterSmall.Size = New System.Drawing.Size(82, 28)
        Me.ChpPipeDiameterSmall.TabIndex = 8
        UltraToolTipInfo12.ToolTipText = "Définissez le diamètre supérieur"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.ChpPipeDiameterSmall, UltraToolTipInfo12)
        Me.ChpPipeDiameterSmall.Value = 35.0R
        '
        'PanelPipeDefault
        '
        Me.PanelPipeDefault.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.PanelPipeDefault.Controls.Add(Me.ChpPipeDefault)
        Me.PanelPipeDefault.Controls.Add(Me.LblPipeDefault)
        Me.PanelPipeDefault.Controls.Add(Me.BtnPipeDefault)
        Me.PanelPipeDefault.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelPipeDefault.Location = New System.Drawing.Point(3, 3)
        Me.PanelPipeDefault.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.PanelPipeDefault.Name = "PanelPipeDefault"
        Me.PanelPipeDefault.Size = New System.Drawing.Size(1162, 58)
        Me.PanelPipeDefault.TabIndex = 14
        '
        'ChpPipeDefault
        '
        Me.ChpPipeDefault.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance14.BackColor = System.Drawing.Color.White
        Me.ChpPipeDefault.Appearance = Appearance14
        Me.ChpPipeDefault.Location = New System.Drawing.Point(220, 12)
        Me.ChpPipeDefault.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.ChpPipeDefault.Name = "ChpPipeDefault"
        Me.ChpPipeDefault.NullText = "Sélectionnez un collier dans la liste"
        Me.ChpPipeDefault.ReadOnly = True
        Me.ChpPipeDefault.Size = New System.Drawing.Size(814, 28)
        Me.ChpPipeDefault.TabIndex = 10
        UltraToolTipInfo21.ToolTipText = "Type de collier utilisé par défaut pour les canalisations"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.ChpPipeDefault, UltraToolTipInfo21)
        '
        'LblPipeDefault
        '
        Appearance9.BackColor = System.Drawing.Color.Transparent
        Appearance9.TextVAlignAsString = "Middle"
        Me.LblPipeDefault.Appearance = Appearance9
        Me.LblPipeDefault.Location = New System.Drawing.Point(12, 15)
        Me.LblPipeDefault.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.LblPipeDefault.Name = "LblPipeDefault"
        Me.LblPipeDefault.Size = New System.Drawing.Size(200, 28)
        Me.LblPipeDefault.TabIndex = 11
        Me.LblPipeDefault.Text = "Collier par défaut"
        '
        'BtnPipeDefault
        '
        Me.BtnPipeDefault.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance8.BackGradientStyle = Infragistics.Win.GradientStyle.GlassTop37
        Appearance8.ForeColorDisabled = System.Drawing.Color.Red
        Me.BtnPipeDefault.Appearance = Appearance8
        Me.BtnPipeDefault.Enabled = False
        Me.BtnPipeDefault.Location = New System.Drawing.Point(1044, 11)
        Me.BtnPipeDefault.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.BtnPipeDefault.Name = "BtnPipeDefault"
        Me.BtnPipeDefault.Size = New System.Drawing.Size(105, 35)
        Me.BtnPipeDefault.TabIndex = 9
        Me.BtnPipeDefault.Text = "Appliquer"
        UltraToolTipInfo20.ToolTipText = "Choisissez un collier dans la liste, et appliquer pour définir ce collier par dé" &
    "faut pour les canalisations..."
        Me.UltraToolTipManager1.SetUltraToolTip(Me.BtnPipeDefault, UltraToolTipInfo20)
        '
        'TbDucts
        '
        Me.TbDucts.Controls.Add(Me.PanelDuctAuto)
        Me.TbDucts.Controls.Add(Me.PanelDuctDefault)
        Me.TbDucts.Location = New System.Drawing.Point(-10000, -10000)
        Me.TbDucts.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.TbDucts.Name = "TbDucts"
        Me.TbDucts.Padding = New System.Windows.Forms.Padding(3)
        Me.TbDucts.Size = New System.Drawing.Size(1168, 204)
        '
        'PanelDuctAuto
        '
        Me.PanelDuctAuto.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.PanelDuctAuto.Controls.Add(Me.CkDuctUseAutoDiameter)
        Me.PanelDuctAuto.Controls.Add(Me.ChpDuctAutoBig)
        Me.PanelDuctAuto.Controls.Add(Me.ChpDuctDiameterBig)
        Me.PanelDuctAuto.Controls.Add(Me.ChpDuctAutoSmall)
        Me.PanelDuctAuto.Controls.Add(Me.LblDuctAutoBig)
        Me.PanelDuctAuto.Controls.Add(Me.LblDuctAutoSmall)
        Me.PanelDuctAuto.Controls.Add(Me.BtnDuctAutoSmall)
        Me.PanelDuctAuto.Controls.Add(Me.BtnDuctAutoBig)
        Me.PanelDuctAuto.Controls.Add(Me.ChpDuctDiameterSmall)
        Me.PanelDuctAuto.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelDuctAuto.Location = New System.Drawing.Point(3, 61)
        Me.PanelDuctAuto.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.PanelDuctAuto.Name = "PanelDuctAuto"
        Me.PanelDuctAuto.Size = New System.Drawing.Size(1162, 140)
        Me.PanelDuctAuto.TabIndex = 15
        '
        'CkDuctUseAutoDiameter
        '
        Me.CkDuctUseAutoDiameter.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance11.BackColor = System.Drawing.Color.Transparent
        Me.CkDuctUseAutoDiameter.Appearance = Appearance11
        Me.CkDuctUseAutoDiameter.BackColorInternal = System.Drawing.Color.Transparent
        Appearance10.BackColor = System.Drawing.Color.Transparent
        Me.CkDuctUseAutoDiameter.CheckedAppearance = Appearance10
        Me.CkDuctUseAutoDiameter.Location = New System.Drawing.Point(12, 92)
        Me.CkDuctUseAutoDiameter.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.CkDuctUseAutoDiameter.Name = "CkDuctUseAutoDiameter"
        Me.CkDuctUseAutoDiameter.Size = New System.Drawing.Size(1136, 31)
        Me.CkDuctUseAutoDiameter.TabIndex = 1
        Me.CkDuctUseAutoDiameter.Text = "Utiliser la fonction de reconnaissance des colliers en fonction du diamètre"
        '
        'ChpDuctAutoBig
        '
        Me.ChpDuctAutoBig.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance13.BackColor = System.Drawing.Color.White
        Me.ChpDuctAutoBig.Appearance = Appearance13
        Me.ChpDuctAutoBig.Location = New System.Drawing.Point(220, 9)
        Me.ChpDuctAutoBig.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.ChpDuctAutoBig.Name = "ChpDuctAutoBig"
        Me.ChpDuctAutoBig.NullText = "Sélectionnez un collier dans la liste"
        Me.ChpDuctAutoBig.ReadOnly = True
        Me.ChpDuctAutoBig.Size = New System.Drawing.Size(722, 28)
        Me.ChpDuctAutoBig.TabIndex = 2
        UltraToolTipInfo5.ToolTipText = "Type de collier utilisé pour les diamètres supérieur à ..."
        Me.UltraToolTipManager1.SetUltraToolTip(Me.ChpDuctAutoBig, UltraToolTipInfo5)
        '
        'ChpDuctDiameterBig
        '
        Me.ChpDuctDiameterBig.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ChpDuctDiameterBig.FormatString = """>"" #.0"
        Me.ChpDuctDiameterBig.Location = New System.Drawing.Point(952, 9)
        Me.ChpDuctDiameterBig.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.ChpDuctDiameterBig.MaskInput = "{LOC}nnn.n"
        Me.ChpDuctDiameterBig.MaxValue = 350
        Me.ChpDuctDiameterBig.MinValue = 8.0R
        Me.ChpDuctDiameterBig.Name = "ChpDuctDiameterBig"
        Me.ChpDuctDiameterBig.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.ChpDuctDiameterBig.Size = New System.Drawing.Size(82, 28)
        Me.ChpDuctDiameterBig.TabIndex = 4
        UltraToolTipInfo6.ToolTipText = "Définissez le diamètre supérieur"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.ChpDuctDiameterBig, UltraToolTipInfo6)
        Me.ChpDuctDiameterBig.Value = 35.0R
        '
        'ChpDuctAutoSmall
        '
        Me.ChpDuctAutoSmall.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance12.BackColor = System.Drawing.Color.White
        Me.ChpDuctAutoSmall.Appearance = Appearance12
        Me.ChpDuctAutoSmall.Location = New System.Drawing.Point(220, 49)
        Me.ChpDuctAutoSmall.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.ChpDuctAutoSmall.Name = "ChpDuctAutoSmall"
        Me.ChpDuctAutoSmall.NullText = "Sélectionnez un collier dans la liste"
        Me.ChpDuctAutoSmall.ReadOnly = True
        Me.ChpDuctAutoSmall.Size = New System.Drawing.Size(722, 28)
        Me.ChpDuctAutoSmall.TabIndex = 6
        UltraToolTipInfo3.ToolTipText = "Type de collier utilisé pour les diamètres inférieur à ..."
        Me.UltraToolTipManager1.SetUltraToolTip(Me.ChpDuctAutoSmall, UltraToolTipInfo3)
        '
        'LblDuctAutoBig
        '
        Appearance18.BackColor = System.Drawing.Color.Transparent
        Appearance18.TextVAlignAsString = "Middle"
        Me.LblDuctAutoBig.Appearance = Appearance18
        Me.LblDuctAutoBig.Location = New System.Drawing.Point(10, 12)
        Me.LblDuctAutoBig.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.LblDuctAutoBig.Name = "LblDuctAutoBig"
        Me.LblDuctAutoBig.Size = New System.Drawing.Size(200, 28)
        Me.LblDuctAutoBig.TabIndex = 3
        Me.LblDuctAutoBig.Text = "Collier grand diamètres"
        '
        'LblDuctAutoSmall
        '
        Appearance17.BackColor = System.Drawing.Color.Transparent
        Appearance17.TextVAlignAsString = "Middle"
        Me.LblDuctAutoSmall.Appearance = Appearance17
        Me.LblDuctAutoSmall.Location = New System.Drawing.Point(9, 54)
        Me.LblDuctAutoSmall.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.LblDuctAutoSmall.Name = "LblDuctAutoSmall"
        Me.LblDuctAutoSmall.Size = New System.Drawing.Size(201, 28)
        Me.LblDuctAutoSmall.TabIndex = 7
        Me.LblDuctAutoSmall.Text = "Collier petit diamètres"
        '
        'BtnDuctAutoSmall
        '
        Me.BtnDuctAutoSmall.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance19.ForeColorDisabled = System.Drawing.Color.Red
        Me.BtnDuctAutoSmall.Appearance = Appearance19
        Me.BtnDuctAutoSmall.Enabled = False
        Me.BtnDuctAutoSmall.Location = New System.Drawing.Point(1044, 48)
        Me.BtnDuctAutoSmall.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.BtnDuctAutoSmall.Name = "BtnDuctAutoSmall"
        Me.BtnDuctAutoSmall.Size = New System.Drawing.Size(105, 35)
        Me.BtnDuctAutoSmall.TabIndex = 5
        Me.BtnDuctAutoSmall.Text = "Appliquer"
        UltraToolTipInfo13.ToolTipText = "Choisissez un collier dans la liste, et appliquer pour définir ce collier à util" &
    "iser pour les diamètres inférieurs à ..."
        Me.UltraToolTipManager1.SetUltraToolTip(Me.BtnDuctAutoSmall, UltraToolTipInfo13)
        '
        'BtnDuctAutoBig
        '
        Me.BtnDuctAutoBig.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance22.ForeColorDisabled = System.Drawing.Color.Red
        Me.BtnDuctAutoBig.Appearance = Appearance22
        Me.BtnDuctAutoBig.Enabled = False
        Me.BtnDuctAutoBig.Location = New System.Drawing.Point(1044, 9)
        Me.BtnDuctAutoBig.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.BtnDuctAutoBig.Name = "BtnDuctAutoBig"
        Me.BtnDuctAutoBig.Size = New System.Drawing.Size(105, 35)
        Me.BtnDuctAutoBig.TabIndex = 0
        Me.BtnDuctAutoBig.Text = "Appliquer"
        UltraToolTipInfo14.ToolTipText = "Choisissez un collier dans la liste, et appliquer pour définir ce collier à util" &
    "iser pour les diamètres supérieur à ..."
        Me.UltraToolTipManager1.SetUltraToolTip(Me.BtnDuctAutoBig, UltraToolTipInfo14)
        '
        'ChpDuctDiameterSmall
        '
        Me.ChpDuctDiameterSmall.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance21.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ChpDuctDiameterSmall.Appearance = Appearance21
        Me.ChpDuctDiameterSmall.FormatString = """<"" #.0"
        Me.ChpDuctDiameterSmall.Location = New System.Drawing.Point(952, 49)
        Me.ChpDuctDiameterSmall.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.ChpDuctDiameterSmall.MaskInput = "{LOC}nnn.n"
        Me.ChpDuctDiameterSmall.MaxValue = 350
        Me.ChpDuctDiameterSmall.MinValue = 8.0R
        Me.ChpDuctDiameterSmall.Name = "ChpDuctDiameterSmall"
        Me.ChpDuctDiameterSmall.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.ChpDuctDiameterSmall.ReadOnly = True
        Me.ChpDuctDiameterSmall.Size = New System.Drawing.Size(82, 28)
        Me.ChpDuctDiameterSmall.TabIndex = 8
        UltraToolTipInfo15.ToolTipText = "Définissez le diamètre supérieur"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.ChpDuctDiameterSmall, UltraToolTipInfo15)
        Me.ChpDuctDiameterSmall.Value = 35.0R
        '
        'PanelDuctDefault
        '
        Me.PanelDuctDefault.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.PanelDuctDefault.Controls.Add(Me.ChpDuctDefault)
        Me.PanelDuctDefault.Controls.Add(Me.LblDuctDefault)
        Me.PanelDuctDefault.Controls.Add(Me.BtnDuctDefault)
        Me.PanelDuctDefault.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelDuctDefault.Location = New System.Drawing.Point(3, 3)
        Me.PanelDuctDefault.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.PanelDuctDefault.Name = "PanelDuctDefault"
        Me.PanelDuctDefault.Size = New System.Drawing.Size(1162, 58)
        Me.PanelDuctDefault.TabIndex = 16
        '
        'ChpDuctDefault
        '
        Me.ChpDuctDefault.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance20.BackColor = System.Drawing.Color.White
        Me.ChpDuctDefault.Appearance = Appearance20
        Me.ChpDuctDefault.Location = New System.Drawing.Point(220, 12)
        Me.ChpDuctDefault.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.ChpDuctDefault.Name = "ChpDuctDefault"
        Me.ChpDuctDefault.NullText = "Sélectionnez un collier dans la liste"
        Me.ChpDuctDefault.ReadOnly = True
        Me.ChpDuctDefault.Size = New System.Drawing.Size(814, 28)
        Me.ChpDuctDefault.TabIndex = 10
        UltraToolTipInfo22.ToolTipText = "Type de collier utilisé par défaut pour les gaines"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.ChpDuctDefault, UltraToolTipInfo22)
        '
        'LblDuctDefault
        '
        Appearance24.BackColor = System.Drawing.Color.Transparent
        Appearance24.TextVAlignAsString = "Middle"
        Me.LblDuctDefault.Appearance = Appearance24
        Me.LblDuctDefault.Location = New System.Drawing.Point(12, 15)
        Me.LblDuctDefault.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.LblDuctDefault.Name = "LblDuctDefault"
        Me.LblDuctDefault.Size = New System.Drawing.Size(200, 28)
        Me.LblDuctDefault.TabIndex = 11
        Me.LblDuctDefault.Text = "Collier par défaut"
        '
        'BtnDuctDefault
        '
        Me.BtnDuctDefault.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance23.ForeColorDisabled = System.Drawing.Color.Red
        Me.BtnDuctDefault.Appearance = Appearance23
        Me.BtnDuctDefault.Enabled = False
        Me.BtnDuctDefault.Location = New System.Drawing.Point(1044, 11)
        Me.BtnDuctDefault.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.BtnDuctDefault.Name = "BtnDuctDefault"
        Me.BtnDuctDefault.Size = New System.Drawing.Size(105, 35)
        Me.BtnDuctDefault.TabIndex = 9
        Me.BtnDuctDefault.Text = "Appliquer"
        UltraToolTipInfo23.ToolTipText = "Choisissez un collier dans la liste, et appliquer pour définir ce collier par dé" &
    "faut pour les gaines rondes..."
        Me.UltraToolTipManager1.SetUltraToolTip(Me.BtnDuctDefault, UltraToolTipInfo23)
        '
        'TbFormwoks
        '
        Me.TbFormwoks.Controls.Add(Me.PanelFormworkAuto)
        Me.TbFormwoks.Controls.Add(Me.PanelFormworkDefault)
        Me.TbFormwoks.Location = New System.Drawing.Point(-10000, -10000)
        Me.TbFormwoks.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.TbFormwoks.Name = "TbFormwoks"
        Me.TbFormwoks.Padding = New System.Windows.Forms.Padding(3)
        Me.TbFormwoks.Size = New System.Drawing.Size(1168, 204)
        '
        'PanelFormworkAuto
        '
        Me.PanelFormworkAuto.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.PanelFormworkAuto.Controls.Add(Me.CkFormworkUseAutoDiameter)
        Me.PanelFormworkAuto.Controls.Add(Me.ChpFormworkAutoBig)
        Me.PanelFormworkAuto.Controls.Add(Me.ChpFormworkDiameterBig)
        Me.PanelFormworkAuto.Controls.Add(Me.ChpFormworkAutoSmall)
        Me.PanelFormworkAuto.Controls.Add(Me.LblFormworkAutoBig)
        Me.PanelFormworkAuto.Controls.Add(Me.LblFormworkAutoSmall)
        Me.PanelFormworkAuto.Controls.Add(Me.BtnFormworkAutoSmall)
        Me.PanelFormworkAuto.Controls.Add(Me.BtnFormworkAutoBig)
        Me.PanelFormworkAuto.Controls.Add(Me.ChpFormworkDiameterSmall)
        Me.PanelFormworkAuto.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelFormworkAuto.Location = New System.Drawing.Point(3, 61)
        Me.PanelFormworkAuto.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.PanelFormworkAuto.Name = "PanelFormworkAuto"
        Me.PanelFormworkAuto.Size = New System.Drawing.Size(1162, 140)
        Me.PanelFormworkAuto.TabIndex = 15
        '
        'CkFormworkUseAutoDiameter
        '
        Me.CkFormworkUseAutoDiameter.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance26.BackColor = System.Drawing.Color.Transparent
        Me.CkFormworkUseAutoDiameter.Appearance = Appearance26
        Me.CkFormworkUseAutoDiameter.BackColorInternal = System.Drawing.Color.Transparent
        Appearance25.BackColor = System.Drawing.Color.Transparent
        Me.CkFormworkUseAutoDiameter.CheckedAppearance = Appearance25
        Me.CkFormworkUseAutoDiameter.Location = New System.Drawing.Point(12, 92)
        Me.CkFormworkUseAutoDiameter.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.CkFormworkUseAutoDiameter.Name = "CkFormworkUseAutoDiameter"
        Me.CkFormworkUseAutoDiameter.Size = New System.Drawing.Size(1136, 31)
        Me.CkFormworkUseAutoDiameter.TabIndex = 1
        Me.CkFormworkUseAutoDiameter.Text = "Utiliser la fonction de reconnaissance des colliers en fonction du diamètre"
        '
        'ChpFormworkAutoBig
        '
        Me.ChpFormworkAutoBig.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance28.BackColor = System.Drawing.Color.White
        Me.ChpFormworkAutoBig.Appearance = Appearance28
        Me.ChpFormworkAutoBig.Location = New System.Drawing.Point(220, 9)
        Me.ChpFormworkAutoBig.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.ChpFormworkAutoBig.Name = "ChpFormworkAutoBig"
        Me.ChpFormworkAutoBig.NullText = "Sélectionnez un collier dans la liste"
        Me.ChpFormworkAutoBig.ReadOnly = True
        Me.ChpFormworkAutoBig.Size = New System.Drawing.Size(722, 28)
        Me.ChpFormworkAutoBig.TabIndex = 2
        UltraToolTipInfo7.ToolTipText = "Type de collier utilisé pour les diamètres supérieur à ..."
        Me.UltraToolTipManager1.SetUltraToolTip(Me.ChpFormworkAutoBig, UltraToolTipInfo7)
        '
        'ChpFormworkDiameterBig
        '
        Me.ChpFormworkDiameterBig.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ChpFormworkDiameterBig.FormatString = """>"" #.0"
        Me.ChpFormworkDiameterBig.Location = New System.Drawing.Point(952, 9)
        Me.ChpFormworkDiameterBig.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.ChpFormworkDiameterBig.MaskInput = "{LOC}nnn.n"
        Me.ChpFormworkDiameterBig.MaxValue = 350
        Me.ChpFormworkDiameterBig.MinValue = 8.0R
        Me.ChpFormworkDiameterBig.Name = "ChpFormworkDiameterBig"
        Me.ChpFormworkDiameterBig.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.ChpFormworkDiameterBig.Size = New System.Drawing.Size(82, 28)
        Me.ChpFormworkDiameterBig.TabIndex = 4
        UltraToolTipInfo8.ToolTipText = "Définissez le diamètre supérieur"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.ChpFormworkDiameterBig, UltraToolTipInfo8)
        Me.ChpFormworkDiameterBig.Value = 35.0R
        '
        'ChpFormworkAutoSmall
        '
        Me.ChpFormworkAutoSmall.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance27.BackColor = System.Drawing.Color.White
        Me.ChpFormworkAutoSmall.Appearance = Appearance27
        Me.ChpFormworkAutoSmall.Location = New System.Drawing.Point(220, 49)
        Me.ChpFormworkAutoSmall.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.ChpFormworkAutoSmall.Name = "ChpFormworkAutoSmall"
        Me.ChpFormworkAutoSmall.NullText = "Sélectionnez un collier dans la liste"
        Me.ChpFormworkAutoSmall.ReadOnly = True
        Me.ChpFormworkAutoSmall.Size = New System.Drawing.Size(722, 28)
        Me.ChpFormworkAutoSmall.TabIndex = 6
        UltraToolTipInfo9.ToolTipText = "Type de collier utilisé pour les diamètres inférieur à ..."
        Me.UltraToolTipManager1.SetUltraToolTip(Me.ChpFormworkAutoSmall, UltraToolTipInfo9)
        '
        'LblFormworkAutoBig
        '
        Appearance30.BackColor = System.Drawing.Color.Transparent
        Appearance30.TextVAlignAsString = "Middle"
        Me.LblFormworkAutoBig.Appearance = Appearance30
        Me.LblFormworkAutoBig.Location = New System.Drawing.Point(10, 12)
        Me.LblFormworkAutoBig.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.LblFormworkAutoBig.Name = "LblFormworkAutoBig"
        Me.LblFormworkAutoBig.Size = New System.Drawing.Size(200, 28)
        Me.LblFormworkAutoBig.TabIndex = 3
        Me.LblFormworkAutoBig.Text = "Collier grand diamètres"
        '
        'LblFormworkAutoSmall
        '
        Appearance29.BackColor = System.Drawing.Color.Transparent
        Appearance29.TextVAlignAsString = "Middle"
        Me.LblFormworkAutoSmall.Appearance = Appearance29
        Me.LblFormworkAutoSmall.Location = New System.Drawing.Point(9, 54)
        Me.LblFormworkAutoSmall.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.LblFormworkAutoSmall.Name = "LblFormworkAutoSmall"
        Me.LblFormworkAutoSmall.Size = New System.Drawing.Size(201, 28)
        Me.LblFormworkAutoSmall.TabIndex = 7
        Me.LblFormworkAutoSmall.Text = "Collier petit diamètres"
        '
        'BtnFormworkAutoSmall
        '
        Me.BtnFormworkAutoSmall.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance31.ForeColorDisabled = System.Drawing.Color.Red
        Me.BtnFormworkAutoSmall.Appearance = Appearance31
        Me.BtnFormworkAutoSmall.Enabled = False
        Me.BtnFormworkAutoSmall.Location = New System.Drawing.Point(1044, 48)
        Me.BtnFormworkAutoSmall.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.BtnFormworkAutoSmall.Name = "BtnFormworkAutoSmall"
        Me.BtnFormworkAutoSmall.Size = New System.Drawing.Size(105, 35)
        Me.BtnFormworkAutoSmall.TabIndex = 5
        Me.BtnFormworkAutoSmall.Text = "Appliquer"
        UltraToolTipInfo16.ToolTipText = "Choisissez un collier dans la liste, et appliquer pour définir ce collier à util" &
    "iser pour les diamètres inférieurs à ..."
        Me.UltraToolTipManager1.SetUltraToolTip(Me.BtnFormworkAutoSmall, UltraToolTipInfo16)
        '
        'BtnFormworkAutoBig
        '
        Me.BtnFormworkAutoBig.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance34.ForeColorDisabled = System.Drawing.Color.Red
        Me.BtnFormworkAutoBig.Appearance = Appearance34
        Me.BtnFormworkAutoBig.Enabled = False
        Me.BtnFormworkAutoBig.Location = New System.Drawing.Point(1044, 9)
        Me.BtnFormworkAutoBig.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.BtnFormworkAutoBig.Name = "BtnFormworkAutoBig"
        Me.BtnFormworkAutoBig.Size = New System.Drawing.Size(105, 35)
        Me.BtnFormworkAutoBig.TabIndex = 0
        Me.BtnFormworkAutoBig.Text = "Appliquer"
        UltraToolTipInfo17.ToolTipText = "Choisissez un collier dans la liste, et appliquer pour définir ce collier à util" &
    "iser pour les diamètres supérieurs à ..."
        Me.UltraToolTipManager1.SetUltraToolTip(Me.BtnFormworkAutoBig, UltraToolTipInfo17)
        '
        'ChpFormworkDiameterSmall
        '
        Me.ChpFormworkDiameterSmall.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance33.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ChpFormworkDiameterSmall.Appearance = Appearance33
        Me.ChpFormworkDiameterSmall.FormatString = """<"" #.0"
        Me.ChpFormworkDiameterSmall.Location = New System.Drawing.Point(952, 49)
        Me.ChpFormworkDiameterSmall.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.ChpFormworkDiameterSmall.MaskInput = "{LOC}nnn.n"
        Me.ChpFormworkDiameterSmall.MaxValue = 350
        Me.ChpFormworkDiameterSmall.MinValue = 8.0R
        Me.ChpFormworkDiameterSmall.Name = "ChpFormworkDiameterSmall"
        Me.ChpFormworkDiameterSmall.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.ChpFormworkDiameterSmall.ReadOnly = True
        Me.ChpFormworkDiameterSmall.Size = New System.Drawing.Size(82, 28)
        Me.ChpFormworkDiameterSmall.TabIndex = 8
        UltraToolTipInfo18.ToolTipText = "Définissez le diamètre supérieur"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.ChpFormworkDiameterSmall, UltraToolTipInfo18)
        Me.ChpFormworkDiameterSmall.Value = 35.0R
        '
        'PanelFormworkDefault
        '
        Me.PanelFormworkDefault.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.PanelFormworkDefault.Controls.Add(Me.ChpFormworkDefault)
        Me.PanelFormworkDefault.Controls.Add(Me.LblFormworkDefault)
        Me.PanelFormworkDefault.Controls.Add(Me.BtnFormworkDefault)
        Me.PanelFormworkDefault.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelFormworkDefault.Location = New System.Drawing.Point(3, 3)
        Me.PanelFormworkDefault.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.PanelFormworkDefault.Name = "PanelFormworkDefault"
        Me.PanelFormworkDefault.Size = New System.Drawing.Size(1162, 58)
        Me.PanelFormworkDefault.TabIndex = 16
        '
        'ChpFormworkDefault
        '
        Me.ChpFormworkDefault.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance32.BackColor = System.Drawing.Color.White
        Me.ChpFormworkDefault.Appearance = Appearance32
        Me.ChpFormworkDefault.Location = New System.Drawing.Point(220, 12)
        Me.ChpFormworkDefault.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.ChpFormworkDefault.Name = "ChpFormworkDefault"
        Me.ChpFormworkDefault.NullText = "Sélectionnez un collier dans la liste"
        Me.ChpFormworkDefault.ReadOnly = True
        Me.ChpFormworkDefault.Size = New System.Drawing.Size(814, 28)
        Me.ChpFormworkDefault.TabIndex = 10
        UltraToolTipInfo19.ToolTipText = "Type de collier utilisé par défaut pour les canalisations ou gaines sur coffrage"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.ChpFormworkDefault, UltraToolTipInfo19)
        '
        'LblFormworkDefault
        '
        Appearance36.BackColor = System.Drawing.Color.Transparent
        Appearance36.TextVAlignAsString = "Middle"
        Me.LblFormworkDefault.Appearance = Appearance36
        Me.LblFormworkDefault.Location = New System.Drawing.Point(12, 15)
        Me.LblFormworkDefault.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.LblFormworkDefault.Name = "LblFormworkDefault"
        Me.LblFormworkDefault.Size = New System.Drawing.Size(200, 28)
        Me.LblFormworkDefault.TabIndex = 11
        Me.LblFormworkDefault.Text = "Collier par défaut"
        '
        'BtnFormworkDefault
        '
        Me.BtnFormworkDefault.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance35.ForeColorDisabled = System.Drawing.Color.Red
        Me.BtnFormworkDefault.Appearance = Appearance35
        Me.BtnFormworkDefault.Enabled = False
        Me.BtnFormworkDefault.Location = New System.Drawing.Point(1044, 11)
        Me.BtnFormworkDefault.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.BtnFormworkDefault.Name = "BtnFormworkDefault"
        Me.BtnFormworkDefault.Size = New System.Drawing.Size(105, 35)
        Me.BtnFormworkDefault.TabIndex = 9
        Me.BtnFormworkDefault.Text = "Appliquer"
        UltraToolTipInfo24.ToolTipText = "Choisissez un collier dans la liste, et appliquer pour définir ce collier par dé" &
    "faut pour les canalisations sur coffrage..."
        Me.UltraToolTipManager1.SetUltraToolTip(Me.BtnFormworkDefault, UltraToolTipInfo24)
        '
        'PanelBouton
        '
        Me.PanelBouton.Controls.Add(Me.StatusStrip)
        Me.PanelBouton.Controls.Add(Me.BtnDefaultValues)
        Me.PanelBouton.Controls.Add(Me.BtnAnnuler)
        Me.PanelBouton.Controls.Add(Me.BtnOk)
        Me.PanelBouton.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PanelBouton.Location = New System.Drawing.Point(0, 623)
        Me.PanelBouton.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.PanelBouton.Name = "PanelBouton"
        Me.PanelBouton.Size = New System.Drawing.Size(1176, 86)
        Me.PanelBouton.TabIndex = 2
        '
        'StatusStrip
        '
        Me.StatusStrip.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.StatusStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.StatusLabel})
        Me.StatusStrip.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.Flow
        Me.StatusStrip.Location = New System.Drawing.Point(0, 54)
        Me.StatusStrip.Name = "StatusStrip"
        Me.StatusStrip.Padding = New System.Windows.Forms.Padding(2, 0, 21, 0)
        Me.StatusStrip.Size = New System.Drawing.Size(1176, 32)
        Me.StatusStrip.TabIndex = 3
        '
        'StatusLabel
        '
        Me.StatusLabel.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.StatusLabel.Name = "StatusLabel"
        Me.StatusLabel.Size = New System.Drawing.Size(24, 25)
        Me.StatusLabel.Text = "..."
        Me.StatusLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'BtnDefaultValues
        '
        Me.BtnDefaultValues.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnDefaultValues.Location = New System.Drawing.Point(837, 9)
        Me.BtnDefaultValues.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.BtnDefaultValues.Name = "BtnDefaultValues"
        Me.BtnDefaultValues.Size = New System.Drawing.Size(177, 43)
        Me.BtnDefaultValues.TabIndex = 2
        Me.BtnDefaultValues.Text = "Valeurs par défaut"
        Me.ToolTip1.SetToolTip(Me.BtnDefaultValues, "Redéfini les valeurs par défaut")
        Me.BtnDefaultValues.UseVisualStyleBackColor = True
        '
        'BtnAnnuler
        '
        Me.BtnAnnuler.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.BtnAnnuler.Location = New System.Drawing.Point(18, 9)
        Me.BtnAnnuler.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.BtnAnnuler.Name = "BtnAnnuler"
        Me.BtnAnnuler.Size = New System.Drawing.Size(135, 43)
        Me.BtnAnnuler.TabIndex = 1
        Me.BtnAnnuler.Text = "Annuler"
        Me.ToolTip1.SetToolTip(Me.BtnAnnuler, "Annuler")
        Me.BtnAnnuler.UseVisualStyleBackColor = True
        '
        'BtnOk
        '
        Me.BtnOk.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnOk.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.BtnOk.Location = New System.Drawing.Point(1023, 9)
        Me.BtnOk.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.BtnOk.Name = "BtnOk"
        Me.BtnOk.Size = New System.Drawing.Size(135, 43)
        Me.BtnOk.TabIndex = 0
        Me.BtnOk.Text = "Ok"
        Me.ToolTip1.SetToolTip(Me.BtnOk, "défini le collier par défault et Fermer")
        Me.BtnOk.UseVisualStyleBackColor = True
        '
        'PanelGrid
        '
        Me.PanelGrid.Controls.Add(Me.SplitContainer1)
        Me.PanelGrid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelGrid.Location = New System.Drawing.Point(0, 262)
        Me.PanelGrid.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.PanelGrid.Name = "PanelGrid"
        Me.PanelGrid.Padding = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.PanelGrid.Size = New System.Drawing.Size(1176, 361)
        Me.PanelGrid.TabIndex = 3
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitContainer1.Location = New System.Drawing.Point(4, 5)
        Me.SplitContainer1.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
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
        Me.SplitContainer1.Size = New System.Drawing.Size(1168, 351)
        Me.SplitContainer1.SplitterDistance = 300
        Me.SplitContainer1.SplitterWidth = 6
        Me.SplitContainer1.TabIndex = 0
        '
        'GridFamily
        '
        Me.GridFamily.DataMember = "TableFamily"
        Me.GridFamily.DataSource = Me.DataSet
        Me.GridFamily.DisplayLayout.AllowAutoScrollOnMouseActivation = True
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
        UltraGridBand6.Columns.AddRange(New Object() {UltraGridColumn1, UltraGridColumn2, UltraGridColumn3, UltraGridColumn4})
        UltraGridColumn5.Header.VisiblePosition = 0
        UltraGridColumn6.Header.VisiblePosition = 1
        UltraGridColumn7.Header.VisiblePosition = 2
        UltraGridColumn8.Header.VisiblePosition = 3
        UltraGridColumn9.Header.VisiblePosition = 4
        UltraGridBand7.Columns.AddRange(New Object() {UltraGridColumn5, UltraGridColumn6, UltraGridColumn7, UltraGridColumn8, UltraGridColumn9})
        Me.GridFamily.DisplayLayout.BandsSerializer.Add(UltraGridBand6)
        Me.GridFamily.DisplayLayout.BandsSerializer.Add(UltraGridBand7)
        Appearance37.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.GridFamily.DisplayLayout.CaptionAppearance = Appearance37
        Me.GridFamily.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[True]
        Appearance38.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Appearance38.ForeColor = System.Drawing.SystemColors.WindowText
        Me.GridFamily.DisplayLayout.Override.ActiveRowAppearance = Appearance38
        Me.GridFamily.DisplayLayout.Override.AllowAddNew = Infragistics.Win.UltraWinGrid.AllowAddNew.No
        Me.GridFamily.DisplayLayout.Override.AllowColMoving = Infragistics.Win.UltraWinGrid.AllowColMoving.NotAllowed
        Me.GridFamily.DisplayLayout.Override.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.None
        Me.GridFamily.DisplayLayout.Override.AllowColSwapping = Infragistics.Win.UltraWinGrid.AllowColSwapping.NotAllowed
        Me.GridFamily.DisplayLayout.Override.AllowDelete = Infragistics.Win.DefaultableBoolean.[False]
        Me.GridFamily.DisplayLayout.Override.DefaultColWidth = 50
        Me.GridFamily.DisplayLayout.Override.DefaultRowHeight = 50
        Me.GridFamily.DisplayLayout.Override.MinRowHeight = 50
        Appearance39.ImageHAlign = Infragistics.Win.HAlign.Center
        Appearance39.ImageVAlign = Infragistics.Win.VAlign.Middle
        Me.GridFamily.DisplayLayout.Override.RowAppearance = Appearance39
        Appearance40.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.GridFamily.DisplayLayout.Override.SelectedRowAppearance = Appearance40
        Me.GridFamily.DisplayLayout.Override.SelectTypeCell = Infragistics.Win.UltraWinGrid.SelectType.None
        Me.GridFamily.DisplayLayout.Override.SelectTypeCol = Infragistics.Win.UltraWinGrid.SelectType.None
        Me.GridFamily.DisplayLayout.Override.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.Single
        Me.GridFamily.DisplayLayout.ViewStyle = Infragistics.Win.UltraWinGrid.ViewStyle.SingleBand
        Me.GridFamily.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridFamily.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GridFamily.Location = New System.Drawing.Point(0, 0)
        Me.GridFamily.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.GridFamily.Name = "GridFamily"
        Me.GridFamily.Size = New System.Drawing.Size(300, 351)
        Me.GridFamily.TabIndex = 0
        Me.GridFamily.Text = "Familles"
        UltraToolTipInfo25.ToolTipText = "Sélectionez un collier par défault..."
        Me.UltraToolTipManager1.SetUltraToolTip(Me.GridFamily, UltraToolTipInfo25)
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
        Me.GridFamilySymbol.DisplayLayout.AllowAutoScrollOnMouseActivation = True
        Me.GridFamilySymbol.DisplayLayout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn
        UltraGridBand4.CardSettings.AutoFit = True
        UltraGridBand4.CardSettings.CaptionField = "FamilySymbolName"
        UltraGridBand4.CardSettings.LabelWidth = 85
        UltraGridBand4.CardSettings.Style = Infragistics.Win.UltraWinGrid.CardStyle.MergedLabels
        UltraGridBand4.CardView = True
        UltraGridColumn10.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        UltraGridColumn10.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        UltraGridColumn10.Header.VisiblePosition = 0
        UltraGridColumn10.Hidden = True
        UltraGridColumn11.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        UltraGridColumn11.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        UltraGridColumn11.Header.VisiblePosition = 1
        UltraGridColumn11.Hidden = True
        UltraGridColumn12.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        Appearance41.AlphaLevel = CType(128, Short)
        UltraGridColumn12.CellAppearance = Appearance41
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
        UltraGridBand4.Columns.AddRange(New Object() {UltraGridColumn10, UltraGridColumn11, UltraGridColumn12, UltraGridColumn13, UltraGridColumn14})
        Me.GridFamilySymbol.DisplayLayout.BandsSerializer.Add(UltraGridBand4)
        Appearance42.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.GridFamilySymbol.DisplayLayout.CaptionAppearance = Appearance42
        Me.GridFamilySymbol.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[True]
        Appearance43.BackColor = System.Drawing.Color.White
        Me.GridFamilySymbol.DisplayLayout.Override.ActiveRowAppearance = Appearance43
        Me.GridFamilySymbol.DisplayLayout.Override.AllowColMoving = Infragistics.Win.UltraWinGrid.AllowColMoving.NotAllowed
        Me.GridFamilySymbol.DisplayLayout.Override.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.None
        Me.GridFamilySymbol.DisplayLayout.Override.AllowColSwapping = Infragistics.Win.UltraWinGrid.AllowColSwapping.NotAllowed
        Appearance44.BackColor = System.Drawing.Color.WhiteSmoke
        Appearance44.BackColor2 = System.Drawing.Color.Silver
        Appearance44.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance44.ImageHAlign = Infragistics.Win.HAlign.Left
        Appearance44.TextHAlignAsString = "Center"
        Appearance44.TextVAlignAsString = "Middle"
        Me.GridFamilySymbol.DisplayLayout.Override.CardCaptionAppearance = Appearance44
        Me.GridFamilySymbol.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        Me.GridFamilySymbol.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.[Select]
        Me.GridFamilySymbol.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[True]
        Appearance45.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Appearance45.ForeColor = System.Drawing.Color.White
        Me.GridFamilySymbol.DisplayLayout.Override.SelectedCardCaptionAppearance = Appearance45
        Appearance46.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Appearance46.ForeColor = System.Drawing.SystemColors.WindowText
        Me.GridFamilySymbol.DisplayLayout.Override.SelectedRowAppearance = Appearance46
        Me.GridFamilySymbol.DisplayLayout.Override.SelectTypeCol = Infragistics.Win.UltraWinGrid.SelectType.None
        Me.GridFamilySymbol.DisplayLayout.Override.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.Single
        Me.GridFamilySymbol.DisplayLayout.Scrollbars = Infragistics.Win.UltraWinGrid.Scrollbars.[Default]
        Me.GridFamilySymbol.DisplayLayout.ViewStyle = Infragistics.Win.UltraWinGrid.ViewStyle.SingleBand
        Me.GridFamilySymbol.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridFamilySymbol.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GridFamilySymbol.Location = New System.Drawing.Point(0, 0)
        Me.GridFamilySymbol.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.GridFamilySymbol.Name = "GridFamilySymbol"
        Me.GridFamilySymbol.Size = New System.Drawing.Size(862, 351)
        Me.GridFamilySymbol.TabIndex = 0
        Me.GridFamilySymbol.Text = "Type de symbole"
        UltraToolTipInfo26.ToolTipText = "Sélectionez un collier par défault..."
        Me.UltraToolTipManager1.SetUltraToolTip(Me.GridFamilySymbol, UltraToolTipInfo26)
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
        Me.PanelOptions.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.PanelOptions.Name = "PanelOptions"
        Me.PanelOptions.Size = New System.Drawing.Size(1176, 262)
        Me.PanelOptions.TabIndex = 4
        '
        'GrpOptions
        '
        Me.GrpOptions.CaptionAlignment = Infragistics.Win.Misc.GroupBoxCaptionAlignment.Near
        Appearance47.BackColor = System.Drawing.Color.Transparent
        Me.GrpOptions.ContentAreaAppearance = Appearance47
        Me.GrpOptions.Controls.Add(Me.TabOptions)
        Me.GrpOptions.Dock = System.Windows.Forms.DockStyle.Fill
        Appearance48.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Appearance48.BackColor2 = System.Drawing.Color.Gray
        Appearance48.BackGradientStyle = Infragistics.Win.GradientStyle.GlassTop20
        Me.GrpOptions.HeaderAppearance = Appearance48
        Me.GrpOptions.Location = New System.Drawing.Point(0, 0)
        Me.GrpOptions.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.GrpOptions.Name = "GrpOptions"
        Me.GrpOptions.Size = New System.Drawing.Size(1176, 262)
        Me.GrpOptions.TabIndex = 0
        Me.GrpOptions.Text = "Options - Préférences"
        Me.GrpOptions.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2007
        '
        'TabOptions
        '
        Me.TabOptions.Controls.Add(Me.UltraTabSharedControlsPage1)
        Me.TabOptions.Controls.Add(Me.TbPipes)
        Me.TabOptions.Controls.Add(Me.TbDucts)
        Me.TabOptions.Controls.Add(Me.TbFormwoks)
        Me.TabOptions.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabOptions.Location = New System.Drawing.Point(2, 25)
        Me.TabOptions.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.TabOptions.Name = "TabOptions"
        Me.TabOptions.SharedControlsPage = Me.UltraTabSharedControlsPage1
        Me.TabOptions.Size = New System.Drawing.Size(1172, 235)
        Me.TabOptions.TabIndex = 9
        UltraTab1.Key = "PipeClamps"
        UltraTab1.TabPage = Me.TbPipes
        UltraTab1.Text = "Colliers pour canalisations"
        UltraTab1.ToolTipText = "définissez les colliers pour les canalisations"
        UltraTab2.Key = "DuctClamps"
        UltraTab2.TabPage = Me.TbDucts
        UltraTab2.Text = "Colliers pour gaines"
        UltraTab2.ToolTipText = "définissez les colliers pour les gaines rondes"
        UltraTab3.Key = "FormworkClamps"
        UltraTab3.TabPage = Me.TbFormwoks
        UltraTab3.Text = "Colliers de coffrage"
        UltraTab3.ToolTipText = "définissez les colliers pour les coffrages"
        Me.TabOptions.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {UltraTab1, UltraTab2, UltraTab3})
        Me.TabOptions.ViewStyle = Infragistics.Win.UltraWinTabControl.ViewStyle.Office2007
        '
        'UltraTabSharedControlsPage1
        '
        Me.UltraTabSharedControlsPage1.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabSharedControlsPage1.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.UltraTabSharedControlsPage1.Name = "UltraTabSharedControlsPage1"
        Me.UltraTabSharedControlsPage1.Size = New System.Drawing.Size(1168, 204)
        '
        'CFListClampsV2
        '
        Me.AcceptButton = Me.BtnOk
        Me.AutoScaleDimensions = New System.Drawing.SizeF(9.0!, 20.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.BtnAnnuler
        Me.ClientSize = New System.Drawing.Size(1176, 709)
        Me.Controls.Add(Me.PanelGrid)
        Me.Controls.Add(Me.PanelBouton)
        Me.Controls.Add(Me.PanelOptions)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.SizableToolWindow
        Me.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.MinimumSize = New System.Drawing.Size(1189, 739)
        Me.Name = "CFListClampsV2"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Liste des colliers"
        Me.TbPipes.ResumeLayout(False)
        Me.PanelPipeAuto.ResumeLayout(False)
        Me.PanelPipeAuto.PerformLayout()
        CType(Me.CkPipeUseAutoDiameter, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ChpPipeAutoBig, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ChpPipeDiameterBig, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ChpPipeAutoSmall, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ChpPipeDiameterSmall, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelPipeDefault.ResumeLayout(False)
        Me.PanelPipeDefault.PerformLayout()
        CType(Me.ChpPipeDefault, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TbDucts.ResumeLayout(False)
        Me.PanelDuctAuto.ResumeLayout(False)
        Me.PanelDuctAuto.PerformLayout()
        CType(Me.CkDuctUseAutoDiameter, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ChpDuctAutoBig, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ChpDuctDiameterBig, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ChpDuctAutoSmall, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ChpDuctDiameterSmall, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelDuctDefault.ResumeLayout(False)
        Me.PanelDuctDefault.PerformLayout()
        CType(Me.ChpDuctDefault, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TbFormwoks.ResumeLayout(False)
        Me.PanelFormworkAuto.ResumeLayout(False)
        Me.PanelFormworkAuto.PerformLayout()
        CType(Me.CkFormworkUseAutoDiameter, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ChpFormworkAutoBig, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ChpFormworkDiameterBig, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ChpFormworkAutoSmall, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ChpFormworkDiameterSmall, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelFormworkDefault.ResumeLayout(False)
        Me.PanelFormworkDefault.PerformLayout()
        CType(Me.ChpFormworkDefault, System.ComponentModel.ISupportInitialize).EndInit()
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

End Class
End Namespace
