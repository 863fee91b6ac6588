<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CFListFamilySymbol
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
        Me.components = New System.ComponentModel.Container
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraGridBand1 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("Band 0", -1)
        Dim UltraGridColumn1 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Id")
        Dim UltraGridColumn2 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Image")
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(CFListFamilySymbol))
        Dim UltraGridColumn3 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("FamilyName", -1, Nothing, 0, Infragistics.Win.UltraWinGrid.SortIndicator.Ascending, False)
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraGridColumn5 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Model")
        Dim UltraGridColumn6 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Description")
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraGridColumn4 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("TypeName")
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim RowLayout1 As Infragistics.Win.UltraWinGrid.RowLayout = New Infragistics.Win.UltraWinGrid.RowLayout("Standard")
        Dim RowLayoutColumnInfo1 As Infragistics.Win.UltraWinGrid.RowLayoutColumnInfo = New Infragistics.Win.UltraWinGrid.RowLayoutColumnInfo(Infragistics.Win.UltraWinGrid.RowLayoutColumnInfoContext.Row, "Id", -1, Infragistics.Win.DefaultableBoolean.[True])
        Dim RowLayoutColumnInfo2 As Infragistics.Win.UltraWinGrid.RowLayoutColumnInfo = New Infragistics.Win.UltraWinGrid.RowLayoutColumnInfo(Infragistics.Win.UltraWinGrid.RowLayoutColumnInfoContext.Row, "Image", -1, Infragistics.Win.DefaultableBoolean.[False])
        Dim RowLayoutColumnInfo3 As Infragistics.Win.UltraWinGrid.RowLayoutColumnInfo = New Infragistics.Win.UltraWinGrid.RowLayoutColumnInfo(Infragistics.Win.UltraWinGrid.RowLayoutColumnInfoContext.Row, "FamilyName", -1, Infragistics.Win.DefaultableBoolean.[False])
        Dim RowLayoutColumnInfo4 As Infragistics.Win.UltraWinGrid.RowLayoutColumnInfo = New Infragistics.Win.UltraWinGrid.RowLayoutColumnInfo(Infragistics.Win.UltraWinGrid.RowLayoutColumnInfoContext.Row, "Model", -1, Infragistics.Win.DefaultableBoolean.[Default])
        Dim RowLayoutColumnInfo5 As Infragistics.Win.UltraWinGrid.RowLayoutColumnInfo = New Infragistics.Win.UltraWinGrid.RowLayoutColumnInfo(Infragistics.Win.UltraWinGrid.RowLayoutColumnInfoContext.Row, "Description", -1, Infragistics.Win.DefaultableBoolean.[False])
        Dim RowLayoutColumnInfo6 As Infragistics.Win.UltraWinGrid.RowLayoutColumnInfo = New Infragistics.Win.UltraWinGrid.RowLayoutColumnInfo(Infragistics.Win.UltraWinGrid.RowLayoutColumnInfoContext.Row, "TypeName", -1, Infragistics.Win.DefaultableBoolean.[False])
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance16 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance17 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance18 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance19 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance20 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance21 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance22 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Liste des symboles dans le document actif", Infragistics.Win.ToolTipImage.None, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraDataColumn1 As Infragistics.Win.UltraWinDataSource.UltraDataColumn = New Infragistics.Win.UltraWinDataSource.UltraDataColumn("Id")
        Dim UltraDataColumn2 As Infragistics.Win.UltraWinDataSource.UltraDataColumn = New Infragistics.Win.UltraWinDataSource.UltraDataColumn("Image")
        Dim UltraDataColumn3 As Infragistics.Win.UltraWinDataSource.UltraDataColumn = New Infragistics.Win.UltraWinDataSource.UltraDataColumn("FamilyName")
        Dim UltraDataColumn4 As Infragistics.Win.UltraWinDataSource.UltraDataColumn = New Infragistics.Win.UltraWinDataSource.UltraDataColumn("Model")
        Dim UltraDataColumn5 As Infragistics.Win.UltraWinDataSource.UltraDataColumn = New Infragistics.Win.UltraWinDataSource.UltraDataColumn("Description")
        Dim UltraDataColumn6 As Infragistics.Win.UltraWinDataSource.UltraDataColumn = New Infragistics.Win.UltraWinDataSource.UltraDataColumn("TypeName")
        Dim EditorButton1 As Infragistics.Win.UltraWinEditors.EditorButton = New Infragistics.Win.UltraWinEditors.EditorButton("EditListFilter")
        Dim Appearance23 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Filtre la zone Titre", Infragistics.Win.ToolTipImage.None, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo3 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Affiche / cache la zone de filtrage", Infragistics.Win.ToolTipImage.None, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo4 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Annuler", Infragistics.Win.ToolTipImage.None, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo5 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Place le symbole sélectionné", Infragistics.Win.ToolTipImage.None, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Me.PanelGrid = New System.Windows.Forms.Panel
        Me.ListSymbol = New Infragistics.Win.UltraWinGrid.UltraGrid
        Me.UltraDataSource = New Infragistics.Win.UltraWinDataSource.UltraDataSource(Me.components)
        Me.PanelFilter = New System.Windows.Forms.Panel
        Me.CbFilter = New Infragistics.Win.UltraWinEditors.UltraComboEditor
        Me.BdsCategoryToFilter = New System.Windows.Forms.BindingSource(Me.components)
        Me.BdsFilter = New System.Windows.Forms.BindingSource(Me.components)
        Me.DataSet = New System.Data.DataSet
        Me.DataTableCategory = New System.Data.DataTable
        Me.DataColumnCategorie = New System.Data.DataColumn
        Me.DataTableFilter = New System.Data.DataTable
        Me.DataColumn1 = New System.Data.DataColumn
        Me.DataColumn2 = New System.Data.DataColumn
        Me.DataColumn3 = New System.Data.DataColumn
        Me.CkFilter = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.PanelBouton = New System.Windows.Forms.Panel
        Me.BtnAppliquer = New System.Windows.Forms.Button
        Me.BtnAnnuler = New System.Windows.Forms.Button
        Me.BtnOk = New System.Windows.Forms.Button
        Me.UltraToolTipManager1 = New Infragistics.Win.UltraWinToolTip.UltraToolTipManager(Me.components)
        Me.DataSetFamilies = New System.Data.DataSet
        Me.TblFamily = New System.Data.DataTable
        Me.Column_TblFamily_ElementId = New System.Data.DataColumn
        Me.Column_TblFamily_UniqueId = New System.Data.DataColumn
        Me.Column_TblFamily_Model = New System.Data.DataColumn
        Me.Column_TblFamily_Description = New System.Data.DataColumn
        Me.Column_TblFamily_Image = New System.Data.DataColumn
        Me.Column_TblFamily_FamilyName = New System.Data.DataColumn
        Me.TblSymbol = New System.Data.DataTable
        Me.Column_TblSymbol_ElementId = New System.Data.DataColumn
        Me.Column_TblSymbol_UniqueId = New System.Data.DataColumn
        Me.Column_TblSymbol_SymbolName = New System.Data.DataColumn
        Me.PanelGrid.SuspendLayout()
        CType(Me.ListSymbol, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UltraDataSource, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelFilter.SuspendLayout()
        CType(Me.CbFilter, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BdsCategoryToFilter, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BdsFilter, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataSet, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataTableCategory, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataTableFilter, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CkFilter, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelBouton.SuspendLayout()
        CType(Me.DataSetFamilies, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TblFamily, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TblSymbol, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PanelGrid
        '
        Me.PanelGrid.Controls.Add(Me.ListSymbol)
        Me.PanelGrid.Controls.Add(Me.PanelFilter)
        Me.PanelGrid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelGrid.Location = New System.Drawing.Point(0, 0)
        Me.PanelGrid.Name = "PanelGrid"
        Me.PanelGrid.Padding = New System.Windows.Forms.Padding(3)
        Me.PanelGrid.Size = New System.Drawing.Size(384, 462)
        Me.PanelGrid.TabIndex = 0
        '
        'ListSymbol
        '
        Me.ListSymbol.DataMember = "Band 0"
        Me.ListSymbol.DataSource = Me.UltraDataSource
        Appearance1.BackColor = System.Drawing.SystemColors.Window
        Appearance1.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.ListSymbol.DisplayLayout.Appearance = Appearance1
        Me.ListSymbol.DisplayLayout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn
        UltraGridColumn1.Header.VisiblePosition = 0
        UltraGridColumn1.Hidden = True
        UltraGridColumn1.RowLayoutColumnInfo.OriginX = 0
        UltraGridColumn1.RowLayoutColumnInfo.OriginY = 0
        UltraGridColumn1.RowLayoutColumnInfo.PreferredCellSize = New System.Drawing.Size(0, 101)
        UltraGridColumn1.RowLayoutColumnInfo.PreferredLabelSize = New System.Drawing.Size(0, 92)
        UltraGridColumn1.RowLayoutColumnInfo.SpanX = 2
        UltraGridColumn1.RowLayoutColumnInfo.SpanY = 4
        UltraGridColumn2.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.[False]
        Appearance2.BorderColor = System.Drawing.Color.Black
        UltraGridColumn2.CellAppearance = Appearance2
        UltraGridColumn2.FilterOperandStyle = Infragistics.Win.UltraWinGrid.FilterOperandStyle.Disabled
        Appearance3.Image = CType(resources.GetObject("Appearance3.Image"), Object)
        Appearance3.ImageHAlign = Infragistics.Win.HAlign.Center
        Appearance3.ImageVAlign = Infragistics.Win.VAlign.Middle
        Appearance3.TextHAlignAsString = "Center"
        UltraGridColumn2.Header.Appearance = Appearance3
        UltraGridColumn2.Header.Caption = ""
        UltraGridColumn2.Header.ToolTipText = "Image du symbole"
        UltraGridColumn2.Header.VisiblePosition = 1
        UltraGridColumn2.RowLayoutColumnInfo.CellInsets.Bottom = 2
        UltraGridColumn2.RowLayoutColumnInfo.CellInsets.Left = 2
        UltraGridColumn2.RowLayoutColumnInfo.CellInsets.Right = 2
        UltraGridColumn2.RowLayoutColumnInfo.CellInsets.Top = 2
        UltraGridColumn2.RowLayoutColumnInfo.OriginX = 0
        UltraGridColumn2.RowLayoutColumnInfo.OriginY = 0
        UltraGridColumn2.RowLayoutColumnInfo.PreferredCellSize = New System.Drawing.Size(80, 77)
        UltraGridColumn2.RowLayoutColumnInfo.PreferredLabelSize = New System.Drawing.Size(0, 80)
        UltraGridColumn2.RowLayoutColumnInfo.SpanX = 2
        UltraGridColumn2.RowLayoutColumnInfo.SpanY = 5
        Appearance4.TextVAlignAsString = "Middle"
        UltraGridColumn3.CellAppearance = Appearance4
        UltraGridColumn3.Header.Caption = "Nom"
        UltraGridColumn3.Header.VisiblePosition = 2
        UltraGridColumn3.RowLayoutColumnInfo.CellInsets.Bottom = 2
        UltraGridColumn3.RowLayoutColumnInfo.CellInsets.Left = 2
        UltraGridColumn3.RowLayoutColumnInfo.CellInsets.Right = 2
        UltraGridColumn3.RowLayoutColumnInfo.CellInsets.Top = 2
        UltraGridColumn3.RowLayoutColumnInfo.OriginX = 2
        UltraGridColumn3.RowLayoutColumnInfo.OriginY = 0
        UltraGridColumn3.RowLayoutColumnInfo.PreferredCellSize = New System.Drawing.Size(213, 18)
        UltraGridColumn3.RowLayoutColumnInfo.SpanX = 2
        UltraGridColumn3.RowLayoutColumnInfo.SpanY = 1
        UltraGridColumn5.Header.Caption = "Modèle"
        UltraGridColumn5.Header.VisiblePosition = 5
        UltraGridColumn5.RowLayoutColumnInfo.CellInsets.Bottom = 1
        UltraGridColumn5.RowLayoutColumnInfo.CellInsets.Left = 2
        UltraGridColumn5.RowLayoutColumnInfo.CellInsets.Right = 2
        UltraGridColumn5.RowLayoutColumnInfo.CellInsets.Top = 1
        UltraGridColumn5.RowLayoutColumnInfo.OriginX = 2
        UltraGridColumn5.RowLayoutColumnInfo.OriginY = 2
        UltraGridColumn5.RowLayoutColumnInfo.PreferredCellSize = New System.Drawing.Size(0, 18)
        UltraGridColumn5.RowLayoutColumnInfo.SpanX = 2
        UltraGridColumn5.RowLayoutColumnInfo.SpanY = 1
        Appearance5.TextVAlignAsString = "Middle"
        UltraGridColumn6.CellAppearance = Appearance5
        UltraGridColumn6.Header.VisiblePosition = 3
        UltraGridColumn6.RowLayoutColumnInfo.CellInsets.Bottom = 1
        UltraGridColumn6.RowLayoutColumnInfo.CellInsets.Left = 2
        UltraGridColumn6.RowLayoutColumnInfo.CellInsets.Right = 2
        UltraGridColumn6.RowLayoutColumnInfo.CellInsets.Top = 1
        UltraGridColumn6.RowLayoutColumnInfo.OriginX = 2
        UltraGridColumn6.RowLayoutColumnInfo.OriginY = 3
        UltraGridColumn6.RowLayoutColumnInfo.PreferredCellSize = New System.Drawing.Size(213, 18)
        UltraGridColumn6.RowLayoutColumnInfo.SpanX = 2
        UltraGridColumn6.RowLayoutColumnInfo.SpanY = 1
        Appearance6.TextVAlignAsString = "Middle"
        UltraGridColumn4.CellAppearance = Appearance6
        UltraGridColumn4.Header.Caption = "Type"
        UltraGridColumn4.Header.VisiblePosition = 4
        UltraGridColumn4.RowLayoutColumnInfo.CellInsets.Bottom = 1
        UltraGridColumn4.RowLayoutColumnInfo.CellInsets.Left = 2
        UltraGridColumn4.RowLayoutColumnInfo.CellInsets.Right = 2
        UltraGridColumn4.RowLayoutColumnInfo.CellInsets.Top = 1
        UltraGridColumn4.RowLayoutColumnInfo.OriginX = 2
        UltraGridColumn4.RowLayoutColumnInfo.OriginY = 4
        UltraGridColumn4.RowLayoutColumnInfo.PreferredCellSize = New System.Drawing.Size(213, 18)
        UltraGridColumn4.RowLayoutColumnInfo.SpanX = 2
        UltraGridColumn4.RowLayoutColumnInfo.SpanY = 1
        UltraGridBand1.Columns.AddRange(New Object() {UltraGridColumn1, UltraGridColumn2, UltraGridColumn3, UltraGridColumn5, UltraGridColumn6, UltraGridColumn4})
        UltraGridBand1.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        RowLayoutColumnInfo1.OriginX = 0
        RowLayoutColumnInfo1.OriginY = 0
        RowLayoutColumnInfo1.PreferredCellSize = New System.Drawing.Size(0, 101)
        RowLayoutColumnInfo1.PreferredLabelSize = New System.Drawing.Size(0, 92)
        RowLayoutColumnInfo1.SpanX = 2
        RowLayoutColumnInfo1.SpanY = 4
        RowLayoutColumnInfo2.OriginX = 0
        RowLayoutColumnInfo2.OriginY = 0
        RowLayoutColumnInfo2.PreferredCellSize = New System.Drawing.Size(80, 80)
        RowLayoutColumnInfo2.SpanX = 2
        RowLayoutColumnInfo2.SpanY = 4
        RowLayoutColumnInfo3.CellInsets.Left = 2
        RowLayoutColumnInfo3.CellInsets.Right = 2
        RowLayoutColumnInfo3.CellInsets.Top = 12
        RowLayoutColumnInfo3.OriginX = 2
        RowLayoutColumnInfo3.OriginY = 0
        RowLayoutColumnInfo3.PreferredCellSize = New System.Drawing.Size(345, 21)
        RowLayoutColumnInfo3.SpanX = 2
        RowLayoutColumnInfo3.SpanY = 1
        RowLayoutColumnInfo5.CellInsets.Left = 2
        RowLayoutColumnInfo5.CellInsets.Right = 2
        RowLayoutColumnInfo5.OriginX = 2
        RowLayoutColumnInfo5.OriginY = 1
        RowLayoutColumnInfo5.PreferredCellSize = New System.Drawing.Size(345, 21)
        RowLayoutColumnInfo5.SpanX = 2
        RowLayoutColumnInfo5.SpanY = 1
        RowLayoutColumnInfo6.CellInsets.Bottom = 2
        RowLayoutColumnInfo6.CellInsets.Left = 2
        RowLayoutColumnInfo6.CellInsets.Right = 2
        RowLayoutColumnInfo6.OriginX = 2
        RowLayoutColumnInfo6.OriginY = 2
        RowLayoutColumnInfo6.PreferredCellSize = New System.Drawing.Size(345, 21)
        RowLayoutColumnInfo6.SpanX = 2
        RowLayoutColumnInfo6.SpanY = 1
        RowLayout1.ColumnInfos.AddRange(New Infragistics.Win.UltraWinGrid.RowLayoutColumnInfo() {RowLayoutColumnInfo1, RowLayoutColumnInfo2, RowLayoutColumnInfo3, RowLayoutColumnInfo4, RowLayoutColumnInfo5, RowLayoutColumnInfo6})
        RowLayout1.RowLayoutStyle = Infragistics.Win.UltraWinGrid.RowLayoutStyle.ColumnLayout
        UltraGridBand1.RowLayouts.AddRange(New Infragistics.Win.UltraWinGrid.RowLayout() {RowLayout1})
        UltraGridBand1.RowLayoutStyle = Infragistics.Win.UltraWinGrid.RowLayoutStyle.ColumnLayout
        Me.ListSymbol.DisplayLayout.BandsSerializer.Add(UltraGridBand1)
        Appearance7.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.ListSymbol.DisplayLayout.CaptionAppearance = Appearance7
        Me.ListSymbol.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[True]
        Appearance8.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance8.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance8.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance8.BorderColor = System.Drawing.SystemColors.Window
        Me.ListSymbol.DisplayLayout.GroupByBox.Appearance = Appearance8
        Appearance9.ForeColor = System.Drawing.SystemColors.GrayText
        Me.ListSymbol.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance9
        Me.ListSymbol.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance10.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance10.BackColor2 = System.Drawing.SystemColors.Control
        Appearance10.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance10.ForeColor = System.Drawing.SystemColors.GrayText
        Me.ListSymbol.DisplayLayout.GroupByBox.PromptAppearance = Appearance10
        Me.ListSymbol.DisplayLayout.LoadStyle = Infragistics.Win.UltraWinGrid.LoadStyle.LoadOnDemand
        Me.ListSymbol.DisplayLayout.MaxColScrollRegions = 1
        Me.ListSymbol.DisplayLayout.MaxRowScrollRegions = 1
        Appearance11.BackColor = System.Drawing.SystemColors.Window
        Appearance11.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ListSymbol.DisplayLayout.Override.ActiveCellAppearance = Appearance11
        Me.ListSymbol.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.ListSymbol.DisplayLayout.Override.BorderStyleRow = CType(11, Infragistics.Win.UIElementBorderStyle)
        Appearance12.BackColor = System.Drawing.SystemColors.Window
        Me.ListSymbol.DisplayLayout.Override.CardAreaAppearance = Appearance12
        Appearance13.BorderColor = System.Drawing.Color.Transparent
        Appearance13.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.ListSymbol.DisplayLayout.Override.CellAppearance = Appearance13
        Me.ListSymbol.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.ListSymbol.DisplayLayout.Override.CellPadding = 1
        Appearance14.BorderColor = System.Drawing.Color.Black
        Me.ListSymbol.DisplayLayout.Override.FilterCellAppearance = Appearance14
        Appearance15.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ListSymbol.DisplayLayout.Override.FilterRowAppearance = Appearance15
        Appearance16.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ListSymbol.DisplayLayout.Override.FilterRowAppearanceActive = Appearance16
        Me.ListSymbol.DisplayLayout.Override.FilterRowSpacingAfter = 5
        Me.ListSymbol.DisplayLayout.Override.FilterRowSpacingBefore = 5
        Me.ListSymbol.DisplayLayout.Override.FilterUIType = Infragistics.Win.UltraWinGrid.FilterUIType.FilterRow
        Appearance17.BackColor = System.Drawing.Color.Red
        Me.ListSymbol.DisplayLayout.Override.FixedRowAppearance = Appearance17
        Appearance18.BackColor = System.Drawing.SystemColors.Control
        Appearance18.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance18.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance18.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance18.BorderColor = System.Drawing.SystemColors.Window
        Me.ListSymbol.DisplayLayout.Override.GroupByRowAppearance = Appearance18
        Appearance19.BackColor = System.Drawing.Color.Silver
        Appearance19.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Appearance19.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance19.ForeColor = System.Drawing.Color.White
        Appearance19.TextHAlignAsString = "Left"
        Me.ListSymbol.DisplayLayout.Override.HeaderAppearance = Appearance19
        Me.ListSymbol.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.ListSymbol.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.Standard
        Appearance20.BackColor = System.Drawing.Color.Transparent
        Me.ListSymbol.DisplayLayout.Override.RowAppearance = Appearance20
        Me.ListSymbol.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[True]
        Me.ListSymbol.DisplayLayout.Override.RowSpacingAfter = 2
        Me.ListSymbol.DisplayLayout.Override.RowSpacingBefore = 2
        Appearance21.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Appearance21.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ListSymbol.DisplayLayout.Override.SelectedRowAppearance = Appearance21
        Me.ListSymbol.DisplayLayout.Override.SelectTypeCell = Infragistics.Win.UltraWinGrid.SelectType.None
        Me.ListSymbol.DisplayLayout.Override.SelectTypeCol = Infragistics.Win.UltraWinGrid.SelectType.None
        Me.ListSymbol.DisplayLayout.Override.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.Single
        Appearance22.BackColor = System.Drawing.SystemColors.ControlLight
        Me.ListSymbol.DisplayLayout.Override.TemplateAddRowAppearance = Appearance22
        Me.ListSymbol.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToLastItem
        Me.ListSymbol.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.ListSymbol.DisplayLayout.ViewStyle = Infragistics.Win.UltraWinGrid.ViewStyle.SingleBand
        Me.ListSymbol.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ListSymbol.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ListSymbol.Location = New System.Drawing.Point(3, 42)
        Me.ListSymbol.Name = "ListSymbol"
        Me.ListSymbol.Size = New System.Drawing.Size(378, 417)
        Me.ListSymbol.TabIndex = 1
        Me.ListSymbol.Text = "Liste des symboles"
        UltraToolTipInfo1.ToolTipText = "Liste des symboles dans le document actif"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.ListSymbol, UltraToolTipInfo1)
        Me.ListSymbol.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'UltraDataSource
        '
        Me.UltraDataSource.AllowDelete = False
        UltraDataColumn1.ReadOnly = Infragistics.Win.DefaultableBoolean.[True]
        UltraDataColumn2.DataType = GetType(System.Drawing.Bitmap)
        UltraDataColumn3.DefaultValue = ""
        UltraDataColumn5.DefaultValue = ""
        UltraDataColumn6.DefaultValue = ""
        Me.UltraDataSource.Band.Columns.AddRange(New Object() {UltraDataColumn1, UltraDataColumn2, UltraDataColumn3, UltraDataColumn4, UltraDataColumn5, UltraDataColumn6})
        '
        'PanelFilter
        '
        Me.PanelFilter.Controls.Add(Me.CbFilter)
        Me.PanelFilter.Controls.Add(Me.CkFilter)
        Me.PanelFilter.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelFilter.Location = New System.Drawing.Point(3, 3)
        Me.PanelFilter.Name = "PanelFilter"
        Me.PanelFilter.Padding = New System.Windows.Forms.Padding(10)
        Me.PanelFilter.Size = New System.Drawing.Size(378, 39)
        Me.PanelFilter.TabIndex = 0
        '
        'CbFilter
        '
        Me.CbFilter.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CbFilter.BorderStyle = Infragistics.Win.UIElementBorderStyle.InsetSoft
        Appearance23.Image = CType(resources.GetObject("Appearance23.Image"), Object)
        EditorButton1.Appearance = Appearance23
        EditorButton1.Key = "EditListFilter"
        Me.CbFilter.ButtonsRight.Add(EditorButton1)
        Me.CbFilter.DataSource = Me.BdsCategoryToFilter
        Me.CbFilter.DisplayMember = "Description"
        Me.CbFilter.Location = New System.Drawing.Point(92, 9)
        Me.CbFilter.Name = "CbFilter"
        Me.CbFilter.Size = New System.Drawing.Size(277, 19)
        Me.CbFilter.SortStyle = Infragistics.Win.ValueListSortStyle.Ascending
        Me.CbFilter.TabIndex = 0
        UltraToolTipInfo2.ToolTipText = "Filtre la zone Titre"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.CbFilter, UltraToolTipInfo2)
        Me.CbFilter.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        Me.CbFilter.ValueMember = "Filter"
        '
        'BdsCategoryToFilter
        '
        Me.BdsCategoryToFilter.DataMember = "CategoryToFilter"
        Me.BdsCategoryToFilter.DataSource = Me.BdsFilter
        '
        'BdsFilter
        '
        Me.BdsFilter.DataMember = "TableCategory"
        Me.BdsFilter.DataSource = Me.DataSet
        '
        'DataSet
        '
        Me.DataSet.DataSetName = "NewDataSet"
        Me.DataSet.Relations.AddRange(New System.Data.DataRelation() {New System.Data.DataRelation("CategoryToFilter", "TableCategory", "TableFilter", New String() {"CategoryName"}, New String() {"CategoryName"}, False)})
        Me.DataSet.Tables.AddRange(New System.Data.DataTable() {Me.DataTableCategory, Me.DataTableFilter})
        '
        'DataTableCategory
        '
        Me.DataTableCategory.Columns.AddRange(New System.Data.DataColumn() {Me.DataColumnCategorie})
        Me.DataTableCategory.Constraints.AddRange(New System.Data.Constraint() {New System.Data.UniqueConstraint("Constraint1", New String() {"CategoryName"}, True)})
        Me.DataTableCategory.PrimaryKey = New System.Data.DataColumn() {Me.DataColumnCategorie}
        Me.DataTableCategory.TableName = "TableCategory"
        '
        'DataColumnCategorie
        '
        Me.DataColumnCategorie.AllowDBNull = False
        Me.DataColumnCategorie.Caption = "Categorie"
        Me.DataColumnCategorie.ColumnName = "CategoryName"
        '
        'DataTableFilter
        '
        Me.DataTableFilter.Columns.AddRange(New System.Data.DataColumn() {Me.DataColumn1, Me.DataColumn2, Me.DataColumn3})
        Me.DataTableFilter.Constraints.AddRange(New System.Data.Constraint() {New System.Data.UniqueConstraint("Constraint1", New String() {"CategoryName", "Filter"}, True)})
        Me.DataTableFilter.PrimaryKey = New System.Data.DataColumn() {Me.DataColumn1, Me.DataColumn2}
        Me.DataTableFilter.TableName = "TableFilter"
        '
        'DataColumn1
        '
        Me.DataColumn1.AllowDBNull = False
        Me.DataColumn1.Caption = "Categorie"
        Me.DataColumn1.ColumnName = "CategoryName"
        '
        'DataColumn2
        '
        Me.DataColumn2.AllowDBNull = False
        Me.DataColumn2.Caption = "Filtre"
        Me.DataColumn2.ColumnName = "Filter"
        '
        'DataColumn3
        '
        Me.DataColumn3.AllowDBNull = False
        Me.DataColumn3.Caption = "Description"
        Me.DataColumn3.ColumnName = "Description"
        '
        'CkFilter
        '
        Me.CkFilter.Location = New System.Drawing.Point(10, 10)
        Me.CkFilter.Name = "CkFilter"
        Me.CkFilter.Size = New System.Drawing.Size(76, 19)
        Me.CkFilter.TabIndex = 1
        Me.CkFilter.Text = "Filtre"
        UltraToolTipInfo3.ToolTipText = "Affiche / cache la zone de filtrage"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.CkFilter, UltraToolTipInfo3)
        '
        'PanelBouton
        '
        Me.PanelBouton.Controls.Add(Me.BtnAppliquer)
        Me.PanelBouton.Controls.Add(Me.BtnAnnuler)
        Me.PanelBouton.Controls.Add(Me.BtnOk)
        Me.PanelBouton.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PanelBouton.Location = New System.Drawing.Point(0, 462)
        Me.PanelBouton.Name = "PanelBouton"
        Me.PanelBouton.Size = New System.Drawing.Size(384, 42)
        Me.PanelBouton.TabIndex = 1
        '
        'BtnAppliquer
        '
        Me.BtnAppliquer.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnAppliquer.Location = New System.Drawing.Point(186, 6)
        Me.BtnAppliquer.Name = "BtnAppliquer"
        Me.BtnAppliquer.Size = New System.Drawing.Size(90, 28)
        Me.BtnAppliquer.TabIndex = 2
        Me.BtnAppliquer.Text = "Appliquer"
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
        UltraToolTipInfo4.ToolTipText = "Annuler"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.BtnAnnuler, UltraToolTipInfo4)
        Me.BtnAnnuler.UseVisualStyleBackColor = True
        '
        'BtnOk
        '
        Me.BtnOk.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnOk.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.BtnOk.Location = New System.Drawing.Point(282, 6)
        Me.BtnOk.Name = "BtnOk"
        Me.BtnOk.Size = New System.Drawing.Size(90, 28)
        Me.BtnOk.TabIndex = 0
        Me.BtnOk.Text = "Ok"
        UltraToolTipInfo5.ToolTipText = "Place le symbole sélectionné"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.BtnOk, UltraToolTipInfo5)
        Me.BtnOk.UseVisualStyleBackColor = True
        '
        'UltraToolTipManager1
        '
        Me.UltraToolTipManager1.ContainingControl = Me
        '
        'DataSetFamilies
        '
        Me.DataSetFamilies.DataSetName = "NewDataSet"
        Me.DataSetFamilies.Relations.AddRange(New System.Data.DataRelation() {New System.Data.DataRelation("FamilyToSymbol", "TblFamily", "TblSymbol", New String() {"UniqueId"}, New String() {"UniqueId"}, False)})
        Me.DataSetFamilies.Tables.AddRange(New System.Data.DataTable() {Me.TblFamily, Me.TblSymbol})
        '
        'TblFamily
        '
        Me.TblFamily.Columns.AddRange(New System.Data.DataColumn() {Me.Column_TblFamily_ElementId, Me.Column_TblFamily_UniqueId, Me.Column_TblFamily_Model, Me.Column_TblFamily_Description, Me.Column_TblFamily_Image, Me.Column_TblFamily_FamilyName})
        Me.TblFamily.Constraints.AddRange(New System.Data.Constraint() {New System.Data.UniqueConstraint("Constraint1", New String() {"ElementId"}, False), New System.Data.UniqueConstraint("Constraint2", New String() {"UniqueId"}, False)})
        Me.TblFamily.TableName = "TblFamily"
        '
        'Column_TblFamily_ElementId
        '
        Me.Column_TblFamily_ElementId.ColumnName = "ElementId"
        Me.Column_TblFamily_ElementId.DataType = GetType(Integer)
        Me.Column_TblFamily_ElementId.DefaultValue = -1
        '
        'Column_TblFamily_UniqueId
        '
        Me.Column_TblFamily_UniqueId.ColumnName = "UniqueId"
        Me.Column_TblFamily_UniqueId.DefaultValue = ""
        '
        'Column_TblFamily_Model
        '
        Me.Column_TblFamily_Model.ColumnName = "Model"
        Me.Column_TblFamily_Model.DefaultValue = ""
        '
        'Column_TblFamily_Description
        '
        Me.Column_TblFamily_Description.ColumnName = "Description"
        Me.Column_TblFamily_Description.DefaultValue = ""
        '
        'Column_TblFamily_Image
        '
        Me.Column_TblFamily_Image.ColumnName = "Image"
        Me.Column_TblFamily_Image.DataType = GetType(Byte())
        '
        'Column_TblFamily_FamilyName
        '
        Me.Column_TblFamily_FamilyName.ColumnName = "FamilyName"
        Me.Column_TblFamily_FamilyName.DefaultValue = ""
        '
        'TblSymbol
        '
        Me.TblSymbol.Columns.AddRange(New System.Data.DataColumn() {Me.Column_TblSymbol_ElementId, Me.Column_TblSymbol_UniqueId, Me.Column_TblSymbol_SymbolName})
        Me.TblSymbol.Constraints.AddRange(New System.Data.Constraint() {New System.Data.ForeignKeyConstraint("FamilyToSymbol", "TblFamily", New String() {"UniqueId"}, New String() {"UniqueId"}, System.Data.AcceptRejectRule.None, System.Data.Rule.Cascade, System.Data.Rule.Cascade)})
        Me.TblSymbol.TableName = "TblSymbol"
        '
        'Column_TblSymbol_ElementId
        '
        Me.Column_TblSymbol_ElementId.ColumnName = "ElementId"
        Me.Column_TblSymbol_ElementId.DataType = GetType(Integer)
        Me.Column_TblSymbol_ElementId.DefaultValue = -1
        '
        'Column_TblSymbol_UniqueId
        '
        Me.Column_TblSymbol_UniqueId.ColumnName = "UniqueId"
        Me.Column_TblSymbol_UniqueId.DefaultValue = ""
        '
        'Column_TblSymbol_SymbolName
        '
        Me.Column_TblSymbol_SymbolName.ColumnName = "SymbolName"
        Me.Column_TblSymbol_SymbolName.DefaultValue = ""
        '
        'CFListFamilySymbol
        '
        Me.AcceptButton = Me.BtnOk
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.BtnAnnuler
        Me.ClientSize = New System.Drawing.Size(384, 504)
        Me.Controls.Add(Me.PanelGrid)
        Me.Controls.Add(Me.PanelBouton)
        Me.MaximizeBox = False
        Me.MaximumSize = New System.Drawing.Size(600, 800)
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(400, 530)
        Me.Name = "CFListFamilySymbol"
        Me.ShowIcon = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Gestionnaire de symboles"
        Me.PanelGrid.ResumeLayout(False)
        CType(Me.ListSymbol, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UltraDataSource, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelFilter.ResumeLayout(False)
        Me.PanelFilter.PerformLayout()
        CType(Me.CbFilter, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BdsCategoryToFilter, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BdsFilter, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataSet, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataTableCategory, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataTableFilter, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CkFilter, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelBouton.ResumeLayout(False)
        CType(Me.DataSetFamilies, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TblFamily, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TblSymbol, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PanelGrid As System.Windows.Forms.Panel
    Friend WithEvents PanelBouton As System.Windows.Forms.Panel
    Friend WithEvents BtnAnnuler As System.Windows.Forms.Button
    Friend WithEvents BtnOk As System.Windows.Forms.Button
    Friend WithEvents ListSymbol As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents UltraDataSource As Infragistics.Win.UltraWinDataSource.UltraDataSource
    Friend WithEvents CkFilter As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents PanelFilter As System.Windows.Forms.Panel
    Friend WithEvents BtnAppliquer As System.Windows.Forms.Button
    Friend WithEvents CbFilter As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents UltraToolTipManager1 As Infragistics.Win.UltraWinToolTip.UltraToolTipManager
    Friend WithEvents DataSet As System.Data.DataSet
    Friend WithEvents DataTableCategory As System.Data.DataTable
    Friend WithEvents DataColumnCategorie As System.Data.DataColumn
    Friend WithEvents DataTableFilter As System.Data.DataTable
    Friend WithEvents DataColumn1 As System.Data.DataColumn
    Friend WithEvents DataColumn2 As System.Data.DataColumn
    Friend WithEvents DataColumn3 As System.Data.DataColumn
    Friend WithEvents BdsFilter As System.Windows.Forms.BindingSource
    Friend WithEvents BdsCategoryToFilter As System.Windows.Forms.BindingSource
    Friend WithEvents DataSetFamilies As System.Data.DataSet
    Friend WithEvents TblFamily As System.Data.DataTable
    Friend WithEvents Column_TblFamily_ElementId As System.Data.DataColumn
    Friend WithEvents Column_TblFamily_UniqueId As System.Data.DataColumn
    Friend WithEvents Column_TblFamily_FamilyName As System.Data.DataColumn
    Friend WithEvents Column_TblFamily_Image As System.Data.DataColumn
    Friend WithEvents Column_TblFamily_Model As System.Data.DataColumn
    Friend WithEvents Column_TblFamily_Description As System.Data.DataColumn
    Friend WithEvents TblSymbol As System.Data.DataTable
    Friend WithEvents Column_TblSymbol_ElementId As System.Data.DataColumn
    Friend WithEvents Column_TblSymbol_UniqueId As System.Data.DataColumn
    Friend WithEvents Column_TblSymbol_SymbolName As System.Data.DataColumn
End Class
