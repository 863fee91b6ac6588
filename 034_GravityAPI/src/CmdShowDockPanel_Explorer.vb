' Brings the Explorer dockable pane, registered under DockConstants.IdDpExplorer, into view and
' asks its page to refresh. Nothing happens when the pane is already shown, and any exception is
' reported through message with Failed.
#Region "Imports"
Imports Autodesk.Revit.Attributes
Imports Autodesk.Revit.DB
Imports Autodesk.Revit.UI
Imports Gravity.WIN.Common.Constant
#End Region
<Transaction(TransactionMode.Manual)>
Public Class CmdShowDockPanel_Explorer
    Implements IExternalCommand
    Implements IExternalCommandAvailability
    Public Function Execute(commandData As ExternalCommandData, ByRef message As String, elements As ElementSet) As Result Implements IExternalCommand.Execute
        Dim ExplorerPane As DockablePane
        Try
            ExplorerPane = commandData.Application.GetDockablePane(New DockablePaneId(DockConstants.IdDpExplorer))
            If (ExplorerPane Is Nothing) Then
                Return Result.Failed
            End If
            If (ExplorerPane.IsShown() = False) Then
                ExplorerPane.Show()
                ' The refresh runs only right after the pane is shown, and only if the page object
                ' exists.
                If GravityApplication.DockPage_Explorer IsNot Nothing Then
                    GravityApplication.DockPage_Explorer.RefreshDatas()
                End If
            End If
        Catch ex As System.Exception
            message = ex.Message
            Return Result.Failed
        End Try
        Return Result.Succeeded
    End Function

    ''' <summary>
    ''' Unlike the show/hide command, this one is also available in family documents.
    ''' </summary>
    Public Function IsCommandAvailable(applicationData As UIApplication, selectedCategories As CategorySet) As Boolean Implements IExternalCommandAvailability.IsCommandAvailable
        If (applicationData.ActiveUIDocument IsNot Nothing) Then
            Return True
        Else
            Return False
        End If
    End Function
End Class
