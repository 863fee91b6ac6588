' Holds the state and controls of a Windows Forms dialog that picks family symbols for three
' categories: Pipe, Duct and Formwork. Each category keeps a default family and symbol, plus an
' automatic mode that switches between an "Up" and a "Dw" family across a per-category diameter
' threshold. The fields start at sentinel values until selections are made. The designer container
' and WithEvents controls are set up by InitializeComponent in the constructor.
Imports Gravity.API
Imports Gravity.API.Common
Imports Infragistics.Win.UltraWinGrid
Namespace Gravity.API.ModularSupportSystem
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class CFListClampsV2
    Inherits System.Windows.Forms.Form

#Region "Events"

    ''' <summary>
    ''' Subscribers attach through the SetDefaultSettingsEventHandler delegate type, which fixes the
    ''' arguments any raise of this event must supply.
    ''' </summary>
    Public Event SetDefaultSettings As SetDefaultSettingsEventHandler

#End Region

#Region "Variables"

    ''' <summary>
    ''' Starts False, as a Boolean field does until assigned.
    ''' </summary>
    Private m_FormLoaded As Boolean        '2021

    '---------------------------------------------------------------------------
    '2021 new features
    Private m_CollFamilySymbol As List(Of FamilySymbolItem)

    ''' <summary>
    ''' The value -1 marks "no family or symbol chosen", and String.Empty marks an empty name, model
    ''' or description. Checks for a selection should test these sentinels rather than zero or
    ''' Nothing.
    ''' </summary>
    Private m_SelectedFamilyId As Integer = -1
    Private m_SelectedFamilySymbolId As Integer = -1
    Private m_SelectedFamilyName As String = String.Empty
    Private m_SelectedFamilySymbolName As String = String.Empty
    Private m_SelectedModel As String = String.Empty
    Private m_SelectedDescription As String = String.Empty

    ''' <summary>
    ''' Each category repeats the same shape: a default family and symbol with its texts, and Up and
    ''' Dw family and symbol ids for automatic mode, an on flag and a threshold.
    ''' </summary>
    Private m_PipeDefaultFamilyId As Integer = -1
    Private m_PipeDefaultFamilySymbolId As Integer = -1
    Private m_PipeDefaultFamilyName As String = String.Empty
    Private m_PipeDefaultFamilySymbolName As String = String.Empty
    Private m_PipeDefaultModel As String = String.Empty
    Private m_PipeDefaultDescription As String = String.Empty
    Private m_PipeAutoDiameterUpFamilyId As Integer = -1
    Private m_PipeAutoDiameterDwFamilyId As Integer = -1
    Private m_PipeAutoDiameterUpFamilySymbolId As Integer = -1
    Private m_PipeAutoDiameterDwFamilySymbolId As Integer = -1
    Private m_PipeAutoDiameterOn As Boolean
    ''' <summary>
    ''' Thresholds differ per category: 20.0 for Pipe, 200.0 for Duct and 110.0 for Formwork.
    ''' Changing one does not affect the others.
    ''' </summary>
    Private m_PipeAutoBigDiameter As Double = 20.0

    Private m_DuctDefaultFamilyId As Integer = -1
    Private m_DuctDefaultFamilySymbolId As Integer = -1
    Private m_DuctDefaultFamilyName As String = String.Empty
    Private m_DuctDefaultFamilySymbolName As String = String.Empty
    Private m_DuctDefaultModel As String = String.Empty
    Private m_DuctDefaultDescription As String = String.Empty
    Private m_DuctAutoDiameterUpFamilyId As Integer = -1
    Private m_DuctAutoDiameterDwFamilyId As Integer = -1
    Private m_DuctAutoDiameterUpFamilySymbolId As Integer = -1
    Private m_DuctAutoDiameterDwFamilySymbolId As Integer = -1
    Private m_DuctAutoDiameterOn As Boolean
    Private m_DuctAutoBigDiameter As Double = 200.0

    Private m_FormworkDefaultFamilyId As Integer = -1
    Private m_FormworkDefaultFamilySymbolId As Integer = -1
    Private m_FormworkDefaultFamilyName As String = String.Empty
    Private m_FormworkDefaultFamilySymbolName As String = String.Empty
    Private m_FormworkDefaultModel As String = String.Empty
    Private m_FormworkDefaultDescription As String = String.Empty
    Private m_FormworkAutoDiameterUpFamilyId As Integer = -1
    Private m_FormworkAutoDiameterDwFamilyId As Integer = -1
    Private m_FormworkAutoDiameterUpFamilySymbolId As Integer = -1
    Private m_FormworkAutoDiameterDwFamilySymbolId As Integer = -1
    Private m_FormworkAutoDiameterOn As Boolean
    Private m_FormworkAutoBigDiameter As Double = 110.0

#End Region

    ''' <summary>
    ''' InitializeComponent must run first; every WithEvents control field stays Nothing until it
    ''' does.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form remplace la méthode Dispose pour nettoyer la liste des composants.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block ensures the base form is disposed even if disposing the components
        ' container throws.
        Try
            ' When disposing is False, the call comes from finalization, so the managed container
            ' is left alone.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Declaring controls WithEvents lets handlers bind through Handles clauses. Reassigning one of
    ''' these fields moves those bindings to the new instance.
    ''' </summary>
    Friend WithEvents LblDuctDefault As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents BtnDuctDefault As Infragistics.Win.Misc.UltraButton
    Friend WithEvents PanelFormworkAuto As Panel
    Friend WithEvents CkFormworkUseAutoDiameter As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents ChpFormworkAutoBig As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents ChpFormworkDiameterBig As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents ChpFormworkAutoSmall As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents LblFormworkAutoBig As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents LblFormworkAutoSmall As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents ChpFormworkDiameterSmall As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents PanelFormworkDefault As Panel
    Friend WithEvents ChpFormworkDefault As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents LblFormworkDefault As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents BtnFormworkAutoSmall As Infragistics.Win.Misc.UltraButton
    Friend WithEvents BtnFormworkAutoBig As Infragistics.Win.Misc.UltraButton
    Friend WithEvents BtnFormworkDefault As Infragistics.Win.Misc.UltraButton

End Class
End Namespace
