' Returns the curve of a line-based element's location.
Imports System.Runtime.CompilerServices
Imports Autodesk.Revit.DB

Public Module JtElementExtensionMethods
    <Extension()>
    Public Function GetCurve(e As Element) As Curve
        Dim lc = TryCast(e.Location, LocationCurve)
        ' Elements without a LocationCurve make lc Nothing, so this throws.
        Return lc.Curve
    End Function

End Module
