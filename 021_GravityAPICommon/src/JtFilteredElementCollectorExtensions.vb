' Generic wrappers over FilteredElementCollector filtering, with the class given as a type
' argument.
Imports System.Runtime.CompilerServices
Imports Autodesk.Revit.DB

Public Module JtFilteredElementCollectorExtensions

#Region "OfClass"
    <Extension>
    Public Function OfClass(Of T As Element)(ByVal collector As FilteredElementCollector) As FilteredElementCollector
        ' Passes GetType(T) to Revit's own OfClass filter.
        Return collector.OfClass(GetType(T))
    End Function

#End Region


#Region "OfType"
    <Extension>
    Public Function OfType(Of T As Element)(ByVal collector As FilteredElementCollector) As IEnumerable(Of T)
        ' Filters by class first, then casts the results to T through Enumerable.OfType, skipping
        ' any element that is not a T.
        Return Enumerable.OfType(Of T)(collector.OfClass(Of T)())
    End Function
#End Region

End Module
