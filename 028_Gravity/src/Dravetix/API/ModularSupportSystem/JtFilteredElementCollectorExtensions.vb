Imports Autodesk.Revit.DB

Namespace Dravetix.API.ModularSupportSystem
Public Module JtFilteredElementCollectorExtensions
  

    ''' <summary>
    ''' Return a new filter element collector to search the entire document.
    ''' </summary>
    <System.Runtime.CompilerServices.Extension()>
    Public Function OfClass(Of T As Element)(collector As FilteredElementCollector) As FilteredElementCollector
        ' Applies a class filter for T to the given collector and returns that same collector.
        Return collector.OfClass(GetType(T))
    End Function

    ''' <summary>
    ''' This method is another version to return final results. An unsure user may request a generic type T which will always fails. This wrapped method avoids this situation.
    ''' </summary>
    <System.Runtime.CompilerServices.Extension()>
    Public Function OfType(Of T As Element)(collector As FilteredElementCollector) As IEnumerable(Of T)
        ' OfClass filters natively. Enumerable.OfType then types each result as T, skipping any
        ' that is not.
        Return Enumerable.OfType(Of T)(collector.OfClass(Of T)())
    End Function
End Module
End Namespace
