Option Compare Text
Imports System.Runtime.CompilerServices
Imports Autodesk.Revit.DB

Public Module FilterExtentionMethod
    <Extension()>
    Public Function IsClamp(e As Element, ApiType As String) As Boolean
        ' Only family instances can match, so any other element, or Nothing, returns False.
        Dim Fi As FamilyInstance = TryCast(e, FamilyInstance)
        Dim parameter As Parameter
        If Fi Is Nothing Then Return False
        Fi.Symbol.GetParameters("Api_Type")
        parameter = Fi.Symbol.LookupParameter("Api_Type")
        If parameter IsNot Nothing Then
            ' Api_Type is read from the family type rather than the instance, and Option Compare
            ' Text makes the match case-insensitive, so "clamp" equals "Clamp".
            Return parameter.AsString = ApiType
        Else
            ' Fallback scans every type parameter by definition name.
            For Each p As Parameter In Fi.Symbol.Parameters
                If p.Definition.Name = "Api_Type" Then
                    Return p.AsString = ApiType
                End If
            Next
            ' A type with no Api_Type parameter never matches.
            Return False
        End If
    End Function
End Module
