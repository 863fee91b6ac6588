Imports Autodesk.Revit.Attributes
Imports Autodesk.Revit.DB
Imports Autodesk.Revit.DB.ExtensibleStorage
Imports Autodesk.Revit.UI

''' <summary>
''' A command to test reading a
''' data storage schema.
''' </summary>
<Autodesk.Revit.Attributes.TransactionAttribute(Autodesk.Revit.Attributes.TransactionMode.Manual)>
Public Class CmdReadExplorerDataStorage
  Implements Autodesk.Revit.UI.IExternalCommand
  ''' <summary>
  ''' Diagnostic command that shows the fields stored in the first DataStorage of the document. It
  ''' returns Succeeded whatever it finds.
  ''' </summary>
  Public Function Execute(ByVal CommandData As Autodesk.Revit.UI.ExternalCommandData, ByRef Message As String, ByVal Elements As Autodesk.Revit.DB.ElementSet) As Autodesk.Revit.UI.Result Implements Autodesk.Revit.UI.IExternalCommand.Execute

    ' Get the Revit document
    Dim doc As Document = CommandData.Application.ActiveUIDocument.Document

    ' Get the data storage element
    Dim ds As DataStorage = Nothing

    ' Collect the storage data for the family in the current document
    ds = DirectCast(New FilteredElementCollector(doc).OfClass(GetType(DataStorage)).FirstElement(), DataStorage)

    ' Check if the data storage exists
    If ds IsNot Nothing Then

      ' The DataStorage above is the first one of any schema, not only the explorer schema; when
      ' it carries no explorer entity, the invalid-entity message is shown.
      Dim schema As Schema = ExplorerDocumentSchema.GetExplorerSchema

      If schema IsNot Nothing Then

        ' Get the entity by schema
        Dim entity As Entity = ds.GetEntity(schema)

        ' Check if the entity is valid
        If entity IsNot Nothing AndAlso entity.IsValid() Then
          ' Field names and value types must match the schema definition exactly, or Get throws.
          Dim PathName As String = entity.[Get](Of String)("DocumentPathName")
          Dim Title As String = entity.[Get](Of String)("DocumentTitle")
          Dim LastCategorie As ElementId = entity.[Get](Of ElementId)("LastCategorie")
          Dim IntegerIds As IList(Of Integer) = entity.[Get](Of IList(Of Integer))("IntegerIds")
          Dim ElementIds As IList(Of ElementId) = entity.[Get](Of IList(Of ElementId))("ElementIds")

          ' Display a TaskDialog with the main content
          TaskDialog.Show("Data Storage Explorer", _
                          String.Format("PathName: {0}{1}Title: {2}{3}LastCategorie: {4}{5}IntegerIds Count: {6}{7}ElementIds Count: {8}", _
                                        PathName, ControlChars.NewLine, _
                                        Title, ControlChars.NewLine, _
                                        LastCategorie.IntegerValue, ControlChars.NewLine, _
                                        IntegerIds.Count, ControlChars.NewLine, _
                                        ElementIds.Count))

        Else
          ' Display a TaskDialog indicating that the entity is null or invalid
          TaskDialog.Show("Data Storage Explorer", "L'entité est nulle ou non valide.")

        End If

      Else

        ' Display a TaskDialog indicating that the schema is not found
        TaskDialog.Show("Data Storage Explorer", "Schéma introuvable.")

      End If

    Else
      ' Display a TaskDialog indicating that no data storage is found in the document
      TaskDialog.Show("Data Storage Explorer", "Aucun stockage de données trouvé dans le document.")

    End If

    Return Autodesk.Revit.UI.Result.Succeeded

  End Function

End Class
