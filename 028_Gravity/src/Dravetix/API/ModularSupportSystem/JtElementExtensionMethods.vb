Imports Autodesk.Revit.DB

Namespace Dravetix.API.ModularSupportSystem
Public Module JtElementExtensionMethods

    '' <summary>
    '' Get the first curve of the element.
    '' </summary>
    <System.Runtime.CompilerServices.Extension()>
    Public Function GetCurve(ByVal e As Element) As Curve
        ' Only for curve-based elements; for any other element the TryCast gives Nothing and
        ' reading Curve throws.
        Return TryCast(e.Location, LocationCurve).Curve
    End Function

End Module
End Namespace
