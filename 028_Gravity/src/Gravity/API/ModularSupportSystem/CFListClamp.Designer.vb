Namespace Gravity.API.ModularSupportSystem
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CFListClamp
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
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo5 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Sélectionez un collier par défault...", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraGridBand3 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("TableFamilySymbol", -1)
        Dim UltraGridColumn10 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("IdFamily")
        Dim UltraGridColumn11 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("IdFamilySymbol")
        Dim UltraGridColumn12 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("FamilySymbolName")
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraGridColumn17 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Model")
        Dim UltraGridColumn18 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Description")
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo4 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Sélectionez un collier par défault...", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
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
        Me.SuspendLayout()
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
        Me.PanelBouton.Size = New System.Drawing.Size(584, 59)
        Me.PanelBouton.TabIndex = 2
        '
        'StatusStrip
        '
        Me.StatusStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.StatusLabel})
        Me.StatusStrip.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.Flow
        Me.StatusStrip.Location = New System.Drawing.Point(0, 39)
        Me.StatusStrip.Name = "StatusStrip"
        Me.StatusStrip.Size = New System.Drawing.Size(584, 20)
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
        Me.BtnAppliquer.Location = New System.Drawing.Point(386, 6)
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
        Me.BtnOk.Location = New System.Drawing.Point(482, 6)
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
        Me.PanelGrid.Location = New System.Drawing.Point(0, 0)
        Me.PanelGrid.Name = "PanelGrid"
        Me.PanelGrid.Padding = New System.Windows.Forms.Padding(3)
        Me.PanelGrid.Size = New System.Drawing.Size(584, 402)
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
        Me.SplitContainer1.Size = New System.Drawing.Size(578, 396)
        Me.SplitContainer1.SplitterDistance = 301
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
        Appearance11.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.GridFamily.DisplayLayout.CaptionAppearance = Appearance11
        Me.GridFamily.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[True]
        Appearance1.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Appearance1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.GridFamily.DisplayLayout.Override.ActiveRowAppearance = Appearance1
        Me.GridFamily.DisplayLayout.Override.AllowAddNew = Infragistics.Win.UltraWinGrid.AllowAddNew.No
        Me.GridFamily.DisplayLayout.Override.AllowColMoving = Infragistics.Win.UltraWinGrid.AllowColMoving.NotAllowed
        Me.GridFamily.DisplayLayout.Override.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.None
        Me.GridFamily.DisplayLayout.Override.AllowColSwapping = Infragistics.Win.UltraWinGrid.AllowColSwapping.NotAllowed
        Me.GridFamily.DisplayLayout.Override.AllowDelete = Infragistics.Win.DefaultableBoolean.[False]
        Me.GridFamily.DisplayLayout.Override.DefaultColWidth = 50
        Me.GridFamily.DisplayLayout.Override.DefaultRowHeight = 50
        Me.GridFamily.DisplayLayout.Override.MinRowHeight = 50
        Appearance2.ImageHAlign = Infragistics.Win.HAlign.Center
        Appearance2.ImageVAlign = Infragistics.Win.VAlign.Middle
        Me.GridFamily.DisplayLayout.Override.RowAppearance = Appearance2
        Appearance6.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.GridFamily.DisplayLayout.Override.SelectedRowAppearance = Appearance6
        Me.GridFamily.DisplayLayout.Override.SelectTypeCell = Infragistics.Win.UltraWinGrid.SelectType.None
        Me.GridFamily.DisplayLayout.Override.SelectTypeCol = Infragistics.Win.UltraWinGrid.SelectType.None
        Me.GridFamily.DisplayLayout.Override.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.[Single]
        Me.GridFamily.DisplayLayout.ViewStyle = Infragistics.Win.UltraWinGrid.ViewStyle.SingleBand
        Me.GridFamily.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridFamily.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GridFamily.Location = New System.Drawing.Point(0, 0)
        Me.GridFamily.Name = "GridFamily"
        Me.GridFamily.Size = New System.Drawing.Size(301, 396)
        Me.GridFamily.TabIndex = 0
        Me.GridFamily.Text = "Familles"
        UltraToolTipInfo5.ToolTipText = "Sélectionez un collier par défault..."
        Me.UltraToolTipManager1.SetUltraToolTip(Me.GridFamily, UltraToolTipInfo5)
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
        Appearance4.AlphaLevel = CType(128, Short)
        UltraGridColumn12.CellAppearance = Appearance4
        UltraGridColumn12.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        UltraGridColumn12.Header.Caption = "Type"
        UltraGridColumn12.Header.VisiblePosition = 2
        UltraGridColumn12.Hidden = True
        UltraGridColumn17.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        UltraGridColumn17.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        UltraGridColumn17.Header.VisiblePosition = 3
        UltraGridColumn18.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        UltraGridColumn18.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        UltraGridColumn18.Header.VisiblePosition = 4
        UltraGridBand3.Columns.AddRange(New Object() {UltraGridColumn10, UltraGridColumn11, UltraGridColumn12, UltraGridColumn17, UltraGridColumn18})
        Me.GridFamilySymbol.DisplayLayout.BandsSerializer.Add(UltraGridBand3)
        Appearance3.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.GridFamilySymbol.DisplayLayout.CaptionAppearance = Appearance3
        Me.GridFamilySymbol.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[True]
        Appearance7.BackColor = System.Drawing.Color.White
        Me.GridFamilySymbol.DisplayLayout.Override.ActiveRowAppearance = Appearance7
        Me.GridFamilySymbol.DisplayLayout.Override.AllowColMoving = Infragistics.Win.UltraWinGrid.AllowColMoving.NotAllowed
        Me.GridFamilySymbol.DisplayLayout.Override.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.None
        Me.GridFamilySymbol.DisplayLayout.Override.AllowColSwapping = Infragistics.Win.UltraWinGrid.AllowColSwapping.NotAllowed
        Appearance8.BackColor = System.Drawing.Color.WhiteSmoke
        Appearance8.BackColor2 = System.Drawing.Color.Silver
        Appearance8.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance8.ImageHAlign = Infragistics.Win.HAlign.Left
        Appearance8.TextHAlignAsString = "Center"
        Appearance8.TextVAlignAsString = "Middle"
        Me.GridFamilySymbol.DisplayLayout.Override.CardCaptionAppearance = Appearance8
        Me.GridFamilySymbol.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        Me.GridFamilySymbol.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.[Select]
        Me.GridFamilySymbol.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[True]
        Appearance10.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Appearance10.ForeColor = System.Drawing.Color.White
        Me.GridFamilySymbol.DisplayLayout.Override.SelectedCardCaptionAppearance = Appearance10
        Appearance9.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Appearance9.ForeColor = System.Drawing.SystemColors.WindowText
        Me.GridFamilySymbol.DisplayLayout.Override.SelectedRowAppearance = Appearance9
        Me.GridFamilySymbol.DisplayLayout.Override.SelectTypeCol = Infragistics.Win.UltraWinGrid.SelectType.None
        Me.GridFamilySymbol.DisplayLayout.Override.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.[Single]
        Me.GridFamilySymbol.DisplayLayout.Scrollbars = Infragistics.Win.UltraWinGrid.Scrollbars.Automatic
        Me.GridFamilySymbol.DisplayLayout.ViewStyle = Infragistics.Win.UltraWinGrid.ViewStyle.SingleBand
        Me.GridFamilySymbol.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridFamilySymbol.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GridFamilySymbol.Location = New System.Drawing.Point(0, 0)
        Me.GridFamilySymbol.Name = "GridFamilySymbol"
        Me.GridFamilySymbol.Size = New System.Drawing.Size(273, 396)
        Me.GridFamilySymbol.TabIndex = 0
        Me.GridFamilySymbol.Text = "Type de symbole"
        UltraToolTipInfo4.ToolTipText = "Sélectionez un collier par défault..."
        Me.UltraToolTipManager1.SetUltraToolTip(Me.GridFamilySymbol, UltraToolTipInfo4)
        Me.GridFamilySymbol.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'UltraToolTipManager1
        '
        Me.UltraToolTipManager1.ContainingControl = Me
        '
        'CFListClamp
        '
        Me.AcceptButton = Me.BtnOk
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.BtnAnnuler
        Me.ClientSize = New System.Drawing.Size(584, 461)
        Me.Controls.Add(Me.PanelGrid)
        Me.Controls.Add(Me.PanelBouton)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.SizableToolWindow
        Me.MinimumSize = New System.Drawing.Size(600, 500)
        Me.Name = "CFListClamp"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Liste des colliers"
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
End Class
End Namespace
