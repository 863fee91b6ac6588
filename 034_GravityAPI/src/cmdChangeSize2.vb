' Resizes the ducts and fittings picked by rectangle to 800 by 400 mm in one transaction. Each
' fitting's connectors are set first. isChange then decides whether the ducts get 800 wide by 400
' high or the swapped 400 by 800.
Imports Autodesk.Revit.Attributes
Imports Autodesk.Revit.DB
Imports Autodesk.Revit.DB.Plumbing
Imports Autodesk.Revit.DB.Mechanical
Imports System.Collections.Generic
Imports Autodesk.Revit.UI
Imports Autodesk.Revit.UI.Selection

<Transaction(TransactionMode.Manual)>
Public Class cmdChangeSize2
    Implements Autodesk.Revit.UI.IExternalCommand

    Public Function Execute(ByVal commandData As ExternalCommandData, ByRef message As String, ByVal elements As ElementSet) As Result Implements Autodesk.Revit.UI.IExternalCommand.Execute

        Dim application As UIApplication = commandData.Application
        Dim doc As Document = application.ActiveUIDocument.Document
        Dim uiSelection As Autodesk.Revit.UI.Selection.Selection = application.ActiveUIDocument.Selection
        ' Sizes are in millimetres: ChangeFittingSize converts them to feet, while the duct
        ' strings are parsed in display units.
        Dim duct_width As Double = 800 'duct width, 800 mm
        Dim duct_height As Double = 400

        Dim selectedElements As IList(Of Element) = uiSelection.PickElementsByRectangle("Sélectionnez un coude et deux tubes connectés à la")

        Dim transaction As New Transaction(doc, "mdurand")
        transaction.Start()
        ' Récupérer toutes les gaines de la sélection
        Dim listDuct As List(Of Duct) = RevitTool.GetDuctsFromElements(selectedElements)
        ' Récupérer tous les fittings de la sélection
        Dim listFitting As List(Of FamilyInstance) = RevitTool.GetFittingsFromElements(selectedElements)

        ' Ducts are resized once per family instance, so with several fittings the last one
        ' decides the final orientation. With no fittings, the ducts keep their size.
        For Each f As FamilyInstance In listFitting
            RevitTool.ChangeFittingSize(f, duct_width, duct_height)
            If (RevitTool.isChange(f)) Then
                For Each d In listDuct
                    ' isChange returns True when no horizontal perpendicular face is found, and in
                    ' that case width and height text are swapped.
                    RevitTool.ChangeDuctSize(d, duct_height.ToString(), duct_width.ToString())
                Next
            Else
                For Each d In listDuct
                    RevitTool.ChangeDuctSize(d, duct_width.ToString(), duct_height.ToString())
                Next
            End If
        Next

        transaction.Commit()
        Return Result.Succeeded

    End Function
End Class
