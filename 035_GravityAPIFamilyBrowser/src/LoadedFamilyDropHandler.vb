' Handles a drop in Revit by reading the dropped data as an element id and, if that element is a
' family symbol, starting interactive placement of an instance.
Imports Autodesk.Revit.DB
Imports Autodesk.Revit.UI

Public Class LoadedFamilyDropHandler
    Implements IDropHandler

    Public Sub Execute(ByVal document As UIDocument, ByVal data As Object) Implements IDropHandler.Execute
        Try
            Dim elementId As Autodesk.Revit.DB.ElementId = data
            Dim familySymbol As FamilySymbol = TryCast(document.Document.GetElement(elementId), FamilySymbol)
            If familySymbol IsNot Nothing Then
                ' If the user cancels placement, the OperationCanceledException is caught and
                ' ignored.
                document.PromptForFamilyInstancePlacement(familySymbol)
            End If
        Catch ex As Autodesk.Revit.Exceptions.OperationCanceledException
        End Try
    End Sub
End Class
