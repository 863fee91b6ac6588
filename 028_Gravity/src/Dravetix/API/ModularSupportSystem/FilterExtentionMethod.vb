' Decides whether an element is a clamp of a given kind by comparing the Api_Type parameter on its
' family type with the supplied text. Option Compare Text makes the string comparisons here ignore
' case.
Option Compare Text

Imports Autodesk.Revit.DB

Namespace Dravetix.API.ModularSupportSystem
Public Module FilterExtentionMethod

    <System.Runtime.CompilerServices.Extension()>
    Public Function IsClamp(ByVal e As Element, ApiType As String) As Boolean

        ' Only family instances can match, so anything else, including Nothing, returns False.
        Dim eInstance = TryCast(e, FamilyInstance)
        If eInstance IsNot Nothing Then
            Dim lstfamilyPar = eInstance.Symbol.GetParameters("Api_Type")
            Dim par = eInstance.Symbol.LookupParameter("Api_Type")
            If par IsNot Nothing Then
                Return par.AsString() = ApiType

            Else
                ' If LookupParameter finds nothing, this scans the type's parameters by definition
                ' name and returns at the first match; when nothing matches, the result is False.
                For Each eParam As Parameter In eInstance.Symbol.Parameters
                    If eParam.Definition.Name = "Api_Type" Then
                        Return eParam.AsString() = ApiType
                    End If
                Next
            End If

        End If
        Return False

    End Function
End Module
End Namespace
