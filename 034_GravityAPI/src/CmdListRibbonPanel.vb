' Disables every item on each panel of the Gravity™ ribbon tab except the Infos panel, then hides
' the properties and explorer dockable panes when they are shown. _isVisible stays False, so
' Enabled is always set False and each pane is hidden whenever IsShown returns True.
Option Compare Text

Imports Autodesk.Revit.ApplicationServices
Imports Autodesk.Revit.Attributes
Imports Autodesk.Revit.DB
Imports Autodesk.Revit.DB.Architecture
Imports Autodesk.Revit.DB.Electrical
Imports Autodesk.Revit.DB.Mechanical
Imports Autodesk.Revit.UI
Imports Autodesk.Revit.UI.Selection
Imports Gravity.API.Common
Imports Gravity.WIN.Common.Constant

<Transaction(TransactionMode.Manual)>
<Regeneration(RegenerationOption.Manual)>
<Journaling(JournalingMode.UsingCommandData)>
Public Class CmdListRibbonPanel
    Implements IExternalCommand
    Public Function Execute(CommandData As ExternalCommandData, ByRef Message As String, Elements As ElementSet) As Result Implements IExternalCommand.Execute
        Dim m_app As UIApplication = CommandData.Application
        Dim _isVisible As Boolean = False
        Dim rbs = m_app.GetRibbonPanels("Gravity™")
        For Each rb In rbs
            ' Option Compare Text makes this name test case-insensitive, so a panel named INFOS is
            ' skipped too.
            If rb.Name = "Infos" Then
                Continue For
            End If

            ' Only the panel's items are disabled; the panel itself is left in place.
            For Each bt In rb.GetItems()
                bt.Enabled = _isVisible
            Next
        Next

        Dim dpId As DockablePaneId = New DockablePaneId(DockConstants.IdDpProperties)
        Dim dp As DockablePane = m_app.GetDockablePane(dpId)
        If dp IsNot Nothing Then
            If dp.IsShown() And _isVisible = False Then
                dp.Hide()
            End If
        End If


        dpId = New DockablePaneId(DockConstants.IdDpExplorer)
        dp = m_app.GetDockablePane(dpId)
        If dp IsNot Nothing Then
            If dp.IsShown() And _isVisible = False Then
                dp.Hide()
            End If
        End If

        Return Result.Succeeded
    End Function
End Class
