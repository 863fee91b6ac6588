' Toggles the Properties dockable pane and keeps its ribbon button in step with it. The button is
' found by tab name, panel name and button name taken from the constants classes. After hiding,
' its text and large image switch to the show variant, and after showing, to the hide variant, so
' the label always names the next action. Errors come back in Message with Failed.
#Region "Imports"
Imports Autodesk.Revit.Attributes
Imports Autodesk.Revit.DB
Imports Autodesk.Revit.UI
Imports Gravity.API.My.Resources
Imports Gravity.API.UI.Common
Imports Gravity.WIN.Common.Constant
#End Region
<Transaction(TransactionMode.Manual), Regeneration(RegenerationOption.Manual), Journaling(JournalingMode.NoCommandData)>
Public Class CmdShowHideDock
    ' Command triggered when Tab Show/Hide is clicked
    Implements IExternalCommand
    Implements IExternalCommandAvailability

    Public Function Execute(CommandData As ExternalCommandData, ByRef Message As String, Elements As ElementSet) As Result Implements IExternalCommand.Execute
        'Get application and document objects
        Dim uidoc As Autodesk.Revit.UI.UIDocument = CommandData.Application.ActiveUIDocument
        Dim doc As Document = uidoc.Document
        Try
            Dim FamilyPaneDockable As Autodesk.Revit.UI.DockablePane = CommandData.Application.GetDockablePane(New DockablePaneId(DockConstants.IdDpProperties))
            If (FamilyPaneDockable Is Nothing) Then
                Return Result.Failed
            End If
            ' The lookup is by name, so these three strings must match the ones used when the
            ' button was added to the ribbon.
            Dim ribbonItem As PushButton = CommandData.Application.GetRibbonItem(Of PushButton)(RibbonConstants.gGravityTabName, RibbonConstants.gDockPanelName, CommandConstants.Name)
            If (FamilyPaneDockable.IsShown()) Then
                FamilyPaneDockable.Hide()
                ribbonItem.ItemText = CommandConstants.Show
                ' PushButton derives from RibbonButton, so the cast gives access to LargeImage;
                ' the resource bitmap is converted to a BitmapImage first.
                TryCast(ribbonItem, RibbonButton).LargeImage = Gravity.WIN.Common.DrawingUtils.ImageUtils.BitmapToBitmapImage(My.Resources.ShowPanelProperties)
            Else
                FamilyPaneDockable.Show()
                ribbonItem.ItemText = CommandConstants.Hide
                TryCast(ribbonItem, RibbonButton).LargeImage = Gravity.WIN.Common.DrawingUtils.ImageUtils.BitmapToBitmapImage(My.Resources.HideProperties)
            End If
        Catch ex As System.Exception
            Message = ex.Message
            Return Result.Failed
        End Try

        Return Result.Succeeded
    End Function

    ''' <summary>
    ''' Disabled in family documents and when no document is active.
    ''' </summary>
    Public Function IsCommandAvailable(applicationData As UIApplication, selectedCategories As CategorySet) As Boolean Implements IExternalCommandAvailability.IsCommandAvailable
        If (applicationData.ActiveUIDocument IsNot Nothing) Then
            Return Not applicationData.ActiveUIDocument.Document.IsFamilyDocument()
        Else
            Return False
        End If
    End Function

End Class
