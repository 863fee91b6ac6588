' Adds an extension that renders an ElementId's numeric value as text.
Imports System.Runtime.CompilerServices
Imports Autodesk.Revit.DB


Public Module ElementIdExtensionMethods
  <Extension>
  Public Function ElementIdToString(e As ElementId) As String
        Return e.Value.ToString
    End Function
End Module
