' Disconnects every connected connector on the selected elements whose category id equals a fixed
' value, then reports how many elements were found in a task dialog. Execute filters the current
' selection first and then, inside one transaction, narrows the selection to the matches, walks
' their connectors and commits. ShowMessageDialog and ShowErrorDialog give the outcome.
' IsCommandAvailable turns the command off when no document is open and in family documents. The
' other private helpers list the sprinkler-category instances, add a colored selection filter of
' room tags to a view, and reduce the selection to walls.
Imports Autodesk.Revit.Attributes
Imports Autodesk.Revit.UI
Imports Autodesk.Revit.DB
Imports System.Collections.Generic
Imports Autodesk.Revit.UI.Selection
Imports Gravity.API.Common
''' <summary>
''' Manual transaction mode means Revit opens no transaction for Execute, so every model change here
''' must sit inside a Transaction that the code starts itself.
''' </summary>
<Transaction(TransactionMode.Manual)>
<Regeneration(RegenerationOption.Manual)>
<Journaling(JournalingMode.UsingCommandData)>
Public Class CmdDisconnectSprinkler
    Implements IExternalCommand
    Implements IExternalCommandAvailability


    Public Function Execute(ByVal CommandData As ExternalCommandData, ByRef Message As String, ByVal Elements As ElementSet) As Result Implements IExternalCommand.Execute
        Dim app As UIApplication = CommandData.Application
        Dim uidoc As UIDocument = app.ActiveUIDocument
        Dim rvtApp As Autodesk.Revit.ApplicationServices.Application = app.Application
        Dim doc As Document = uidoc.Document
        Dim sprinkers As New List(Of ElementId)
        Dim CurrentElem As Element
        Dim idList As New List(Of Element)
        Dim selectedIds As List(Of ElementId)
        Dim elem As Element
        Dim elemId As ElementId

        Try
            ' ToList copies the selected ids into a new list, so the loop does not walk the live
            ' selection; an exception anywhere in this scan returns Failed without showing a
            ' dialog.
            selectedIds = app.ActiveUIDocument.Selection.GetElementIds().ToList

            For Each elemId In selectedIds
                elem = app.ActiveUIDocument.Document.GetElement(elemId)
                ' Elements without a category are skipped, so Category.Id is read only when a
                ' category exists.
                If elem.Category IsNot Nothing Then
                    ' Only elements whose category id value equals this fixed id are kept; any
                    ' other element, even one with connectors, is left untouched.
                    If elem.Category.Id.Value = -2008099 Then
                        sprinkers.Add(elem.Id)
                    End If
                End If
            Next
        Catch ex As Exception
            Return Result.Failed
        End Try

        ' With no match, no transaction is opened and nothing changes; the Else branch only
        ' reports that the selection held none.
        If sprinkers.Count > 0 Then
            Using T As New Transaction(doc, "Disconnect Sprinkler Elements")
                Try
                    T.Start()
                    ' The selection is reduced to the matching elements, so only they stay
                    ' selected after the command.
                    uidoc.Selection.SetElementIds(sprinkers)
                    For Each eId In sprinkers
                        Dim Connectors As List(Of Connector) = CsConnectorUtils.GetConnectors(app.ActiveUIDocument.Document.GetElement(eId), Nothing).ToList
                        For Each item In Connectors
                            ' Only connectors that report a connection are handled;
                            ' GetIsConnectedAt supplies the partner connector that DisconnectFrom
                            ' is given.
                            If item.IsConnected Then
                                Dim conCon As Connector = CsConnectorUtils.GetIsConnectedAt(item)
                                item.DisconnectFrom(conCon)
                            End If
                        Next
                    Next

                    T.Commit()

                    ' The count is the number of matched elements, not the number of links broken,
                    ' so 1 picks the singular message and 2 or more pick the plural one.
                    If sprinkers.Count = 1 Then
                        ShowMessageDialog("Disconnect Sprinkler Elements", $"{sprinkers.Count} élément Sprinkler a été déconnecté", TaskDialogIcon.TaskDialogIconInformation)
                    Else
                        ShowMessageDialog("Disconnect Sprinkler Elements", $"{sprinkers.Count} éléments Sprinkler ont été déconnectés", TaskDialogIcon.TaskDialogIconInformation)
                    End If

                Catch ex As Exception
                    ' A throw from any disconnect rolls back the whole transaction, so either all
                    ' the disconnects in the loop are kept or none are.
                    T.RollBack()
                    ShowErrorDialog("Error disconnect Sprinkler Elements", "Une erreur c'est produite lors de la déconnection d'éléments !.", ex)
                    Return Result.Failed
                End Try
            End Using
        Else
            ShowMessageDialog("Disconnect Sprinkler Elements", "Aucun élément Sprinkler dans la sélection !.", TaskDialogIcon.TaskDialogIconInformation)
        End If

        Return Result.Succeeded
    End Function
    Public Function IsCommandAvailable(ByVal applicationData As Autodesk.Revit.UI.UIApplication, ByVal selectedCategories As Autodesk.Revit.DB.CategorySet) As Boolean Implements IExternalCommandAvailability.IsCommandAvailable
        ' Returns True only when a document is active and it is a project rather than a family
        ' document.
        If applicationData.ActiveUIDocument IsNot Nothing Then Return (Not applicationData.ActiveUIDocument.Document.IsFamilyDocument) Else Return False
    End Function

    ''' <summary>
    ''' Collects the instances (element types excluded) in the sprinkler category and shows their
    ''' names one per line under a header; three instances give the header plus three lines.
    ''' </summary>
    Private Sub GetSprinklerElement(doc As Document)

        Dim catFilter As New ElementCategoryFilter(BuiltInCategory.OST_Sprinklers)

        Dim SprinklerElements As IList(Of Element) = New FilteredElementCollector(doc).WherePasses(catFilter).WhereElementIsNotElementType().ToElements()

        Dim resultText As String = "Les éléments Sprinkler dans le document actuel sont les suivants :" & vbLf

        For Each SprinklerElement As Element In SprinklerElements
            resultText = resultText & SprinklerElement.Name & vbLf
        Next

        TaskDialog.Show("Revit", resultText)

    End Sub

    ''' <summary>
    ''' Selects the room tags in targetView whose room number is a multiple of 3, stores them in a
    ''' new selection filter element, and colors that filter's projection lines in the view.
    ''' </summary>
    Private Sub CreateSelectionFilter(doc As Document, targetView As View)
        Dim collector As New FilteredElementCollector(doc, targetView.Id)
        collector.WherePasses(New Architecture.RoomTagFilter())
        Dim newSelected As New List(Of ElementId)()
        For Each roomTag As Architecture.RoomTag In collector.Cast(Of Architecture.RoomTag)()
            ' Each room number must parse as an integer, or Integer.Parse throws; for example "12"
            ' is kept (12 Mod 3 = 0) and "10" is not.
            If Integer.Parse(roomTag.Room.Number) Mod 3 = 0 Then
                newSelected.Add(roomTag.Id)
            End If
        Next

        Using tx As New Transaction(doc, "Create SelectionFilterElement")
            tx.Start()
            Dim sfe As SelectionFilterElement = SelectionFilterElement.Create(doc, "Room tags filter")

            sfe.SetElementIds(newSelected)

            Dim sfid As ElementId = sfe.Id
            targetView.AddFilter(sfid)
            ' The document is regenerated after the filter is added and before its overrides are
            ' read back and changed.
            doc.Regenerate()

            Dim ogs As OverrideGraphicSettings = targetView.GetFilterOverrides(sfid)
            ' Red and green are 0 and blue is 255, so the filtered tags draw with blue projection
            ' lines.
            ogs.SetProjectionLineColor(New Color(0, 0, CType(255, Byte)))
            targetView.SetFilterOverrides(sfid, ogs)
            tx.Commit()
        End Using

    End Sub

    ''' <summary>
    ''' Shows how many elements are selected, then keeps only the walls among them as the new
    ''' selection and reports how many walls remain.
    ''' </summary>
    Private Sub ChangeSelection(uidoc As UIDocument)
        Dim selectedElementIds As ICollection(Of ElementId) = uidoc.Selection.GetElementIds()

        TaskDialog.Show("Revit", "Number of selected elements: " & selectedElementIds.Count.ToString())
        Dim newSelection As ICollection(Of ElementId) = New List(Of ElementId)()
        For Each id As ElementId In selectedElementIds
            Dim e As Element = uidoc.Document.GetElement(id)
            If TypeOf e Is Wall Then
                newSelection.Add(id)
            End If
        Next

        uidoc.Selection.SetElementIds(newSelection)

        If newSelection.Count <> 0 Then
            TaskDialog.Show("Revit", newSelection.Count.ToString() & " Walls are selected!")
        Else
            TaskDialog.Show("Revit", "No Walls have been selected!")
        End If
    End Sub

    Private Sub ShowMessageDialog(title As String, message As String, DialogIcon As TaskDialogIcon)

        ' TitleAutoPrefix set to False keeps the title exactly as passed, without an added prefix.
        Dim dialog = New TaskDialog(title) With {
                .MainInstruction = message,
                .TitleAutoPrefix = False,
                .MainIcon = DialogIcon
            }
        dialog.Show()
    End Sub

    Private Shared Sub ShowErrorDialog(title As String, message As String, DataException As Exception)

        ' The main text shows the message, and the expandable area shows the exception's Source
        ' and Message for diagnosis.
        Dim dialog = New TaskDialog(title) With {
            .MainInstruction = message,
            .ExpandedContent = "Source : " & DataException.Source & vbCrLf & "Message : " & DataException.Message,
            .TitleAutoPrefix = False,
            .MainIcon = TaskDialogIcon.TaskDialogIconError
        }
        dialog.Show()
    End Sub

End Class
