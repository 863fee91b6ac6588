Imports Autodesk.Revit.DB

''' <summary>
''' Whether the document holds any DataStorage element (extensible storage held apart from the
''' model's elements).
''' </summary>
Public Class StorageUtility
    Public Shared Function DoesAnyStorageExist(ByVal doc As Document) As Boolean
        Return New FilteredElementCollector(doc).OfClass(GetType(DataStorage)).Any()
    End Function
End Class
