#Region "imports"
Imports Autodesk.Revit.Attributes
Imports Autodesk.Revit.Exceptions
Imports Autodesk.Revit.UI.Selection
Imports DB = Autodesk.Revit.DB
Imports UI = Autodesk.Revit.UI

#End Region

''' <summary>
''' Revit external command that asks the user to pick a planar face through a shared selection
''' helper and turns whether a face came back into the command result; manual transaction mode means
''' Revit opens no transaction around it.
''' </summary>
<Transaction(TransactionMode.Manual)>
Public Class CmdSelectPlanarFace
    Implements Autodesk.Revit.UI.IExternalCommand

    ''' <summary>
    ''' Succeeds only when a planar face is returned. Otherwise Revit shows message as the failure
    ''' reason.
    ''' </summary>
    Public Function Execute(commandData As Autodesk.Revit.UI.ExternalCommandData, ByRef message As String, elements As DB.ElementSet) As Autodesk.Revit.UI.Result Implements Autodesk.Revit.UI.IExternalCommand.Execute

        Dim uiapp As Autodesk.Revit.UI.UIApplication = commandData.Application
        Dim uiDoc As Autodesk.Revit.UI.UIDocument = uiapp.ActiveUIDocument
        Dim Application As Autodesk.Revit.ApplicationServices.Application = uiapp.Application
        Dim Document As DB.Document = uiDoc.Document


        ' Only whether the helper returns Nothing decides the outcome; the picked face itself is
        ' not kept or used afterwards.
        If Common.CsSelectionGeometrieUtils.SelectPlanarFace(uiDoc) IsNot Nothing Then
            Return Autodesk.Revit.UI.Result.Succeeded
        Else
            ' The French failure text reaches the user only because Failed is returned on the next
            ' line.
            message = "La sélection d'un Plan a échoué"
            Return Autodesk.Revit.UI.Result.Failed
        End If

    End Function

End Class
