Namespace Gravity.API.ModularSupportSystem
Partial Class CFListClampsV2
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Every field is declared here without being created, so each one stays Nothing until the
    ''' form's setup code assigns it. Because the fields are WithEvents, assigning a new instance
    ''' moves any Handles-clause handlers from the old object to the new one.
    ''' </summary>
    Friend WithEvents PanelBouton As Panel
    Friend WithEvents BtnDefaultValues As Button
    Friend WithEvents BtnAnnuler As Button
    Friend WithEvents BtnOk As Button
    Friend WithEvents PanelGrid As Panel
    ''' <summary>
    ''' The DataSet and the two DataTables are separate fields, so code can reach a table directly
    ''' through its field without looking it up by name in the DataSet's Tables collection.
    ''' </summary>
    Friend WithEvents DataSet As System.Data.DataSet
    Friend WithEvents DataTableFamily As DataTable
    ''' <summary>
    ''' A DataColumn can belong to only one DataTable. So fId and IdFamily are distinct objects even
    ''' if they hold matching identifiers.
    ''' </summary>
    Friend WithEvents fId As DataColumn
    Friend WithEvents FamilyName As DataColumn
    Friend WithEvents DataTableFamilySymbol As DataTable
    Friend WithEvents IdFamily As DataColumn
    Friend WithEvents IdFamilySymbol As DataColumn
    Friend WithEvents FamilySymbolName As DataColumn
    Friend WithEvents Model As DataColumn
    ''' <summary>
    ''' These declarations do not fix the column data types. PreviewImage and Description get
    ''' whatever types the code that configures the columns assigns.
    ''' </summary>
    Friend WithEvents PreviewImage As DataColumn
    Friend WithEvents Description As DataColumn
    Friend WithEvents SplitContainer1 As SplitContainer
    ''' <summary>
    ''' The two UltraGrid instances are independent controls, so each one can be bound to, filtered
    ''' and styled apart from the other.
    ''' </summary>
    Friend WithEvents GridFamily As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents GridFamilySymbol As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents ToolTip1 As ToolTip
    ''' <summary>
    ''' ToolTip1 and UltraToolTipManager1 are separate tooltip providers. A control's tooltip text
    ''' comes from whichever provider it is registered with.
    ''' </summary>
    Friend WithEvents UltraToolTipManager1 As Infragistics.Win.UltraWinToolTip.UltraToolTipManager
    Friend WithEvents StatusStrip As System.Windows.Forms.StatusStrip
    Friend WithEvents StatusLabel As ToolStripStatusLabel
    Friend WithEvents PanelOptions As Panel
    Friend WithEvents GrpOptions As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents LblPipeAutoBig As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents ChpPipeAutoBig As Infragistics.Win.UltraWinEditors.UltraTextEditor
    ''' <summary>
    ''' The check box is not tied to the neighbouring auto and diameter editors by these
    ''' declarations. Any enabling or disabling between them must come from code that handles their
    ''' events.
    ''' </summary>
    Friend WithEvents CkPipeUseAutoDiameter As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents BtnPipeAutoBig As Infragistics.Win.Misc.UltraButton
    ''' <summary>
    ''' The diameter fields are numeric editors, while the auto fields are text editors, so the two
    ''' kinds of field expose their values through different editor types.
    ''' </summary>
    Friend WithEvents ChpPipeDiameterBig As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents ChpPipeDiameterSmall As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents LblPipeAutoSmall As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents ChpPipeAutoSmall As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents BtnPipeAutoSmall As Infragistics.Win.Misc.UltraButton
    Friend WithEvents TabOptions As Infragistics.Win.UltraWinTabControl.UltraTabControl
    Friend WithEvents UltraTabSharedControlsPage1 As Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
    Friend WithEvents TbPipes As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents PanelPipeAuto As Panel
    Friend WithEvents TbDucts As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    ''' <summary>
    ''' Any rename of TbFormwoks must also update every reference to it, including Handles clauses.
    ''' </summary>
    Friend WithEvents TbFormwoks As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents PanelPipeDefault As Panel
    Friend WithEvents ChpPipeDefault As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents LblPipeDefault As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents BtnPipeDefault As Infragistics.Win.Misc.UltraButton
    Friend WithEvents PanelDuctAuto As Panel
    Friend WithEvents CkDuctUseAutoDiameter As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents ChpDuctAutoBig As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents ChpDuctDiameterBig As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents ChpDuctAutoSmall As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents LblDuctAutoBig As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents LblDuctAutoSmall As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents BtnDuctAutoSmall As Infragistics.Win.Misc.UltraButton
    Friend WithEvents BtnDuctAutoBig As Infragistics.Win.Misc.UltraButton
    Friend WithEvents ChpDuctDiameterSmall As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents PanelDuctDefault As Panel
    ''' <summary>
    ''' Unlike the pipe side, no label or button is declared here for the duct default, and no
    ''' control is declared for the formworks tab page.
    ''' </summary>
    Friend WithEvents ChpDuctDefault As Infragistics.Win.UltraWinEditors.UltraTextEditor
End Class
End Namespace
