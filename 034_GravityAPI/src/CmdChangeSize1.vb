' Resizes the pipes and fittings picked by rectangle to a fixed size of 35, in three steps
' committed separately on the same Transaction object: fitting connectors first, then pipe
' diameters, then a second pass over the pipes. Fittings get a connector radius from half the size
' converted to internal units. Pipes get the text "35", which Revit parses in the document's
' display units.
Imports Autodesk.Revit.Attributes
Imports Autodesk.Revit.DB
Imports Autodesk.Revit.DB.Plumbing
Imports Autodesk.Revit.DB.Mechanical
Imports System.Collections.Generic
Imports Autodesk.Revit.UI
Imports Autodesk.Revit.UI.Selection

Imports Gravity.API.Common

<Transaction(TransactionMode.Manual)>
Public Class CmdChangeSize1
    Implements Autodesk.Revit.UI.IExternalCommand

    Public Function Execute(ByVal commandData As ExternalCommandData, ByRef message As String, ByVal elements As ElementSet) As Result Implements Autodesk.Revit.UI.IExternalCommand.Execute

        Dim application As UIApplication = commandData.Application
        Dim doc As Document = application.ActiveUIDocument.Document
        Dim uidoc As Autodesk.Revit.UI.Selection.Selection = application.ActiveUIDocument.Selection

        Dim transaction As New Transaction(doc, "mdurand")

        ' Initialization of Revit UIDocument, Document
        ' Initialization des données 
        Dim size As Double = 35

        Dim units = doc.GetUnits()
        Dim internalSize = CsConvertUnitUtils.ConvertValueToInternalUnits(size / 2, UnitDisplayType.Metric)

        ' Every element in the rectangle is returned, so the lists below filter by type. The
        ' FamilyInstance list holds every family instance, not only fittings.
        Dim selectedElements As IList(Of Element) = uidoc.PickElementsByRectangle("Sélectionnez un coude et deux tubes connectés à celui-ci")

        ' Récupérer tous les tubes de la sélection
        Dim listPipe As List(Of Pipe) = RevitTool.GetPipesFromElements(selectedElements)
        ' Récupérer tous les fittings de la sélection
        Dim listFitting As List(Of FamilyInstance) = RevitTool.GetFittingsFromElements(selectedElements)

        ' Modifier les tailles des fittings
        transaction.Start()
        For Each f As FamilyInstance In listFitting
            RevitTool.ChangeFittingSize(f, size)
        Next
        transaction.Commit()

        ' Modifier les tailles des tubes
        transaction.Start()
        For Each p As Pipe In listPipe
            RevitTool.ChangePipeSize(p, size.ToString())
        Next
        transaction.Commit()

        ' Modifier les tailles des tubes connectés directement avec les fittings
        transaction.Start()
        ' For each fitting that IsConnectToPipe reports as joined to something other than a pipe,
        ' every selected pipe is set to the same size again. IsConnectToPipe also shows a diameter
        ' dialog for each pipe it finds connected.
        For Each f As FamilyInstance In listFitting
            If (RevitTool.IsConnectToPipe(f) = False) Then
                For Each p As Pipe In listPipe
                    RevitTool.ChangePipeSize(p, size.ToString())
                Next
            End If
        Next
        transaction.Commit()

        Return Result.Succeeded

    End Function

End Class
