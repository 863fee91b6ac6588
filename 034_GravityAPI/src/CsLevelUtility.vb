Imports Autodesk.Revit.DB

Namespace Common

    ''' <summary>
    ''' The level an element stands on: its own level, else its MEP curve's reference level,
    ''' else its start level parameter; InvalidElementId when none is set.
    ''' </summary>
    Public Class CsLevelUtility

        Public Shared Function GetLevelId(ByVal e As Element) As ElementId
            If e Is Nothing Then Return ElementId.InvalidElementId
            If e.LevelId IsNot Nothing AndAlso e.LevelId <> ElementId.InvalidElementId Then Return e.LevelId

            Dim curve As MEPCurve = TryCast(e, MEPCurve)
            If curve IsNot Nothing AndAlso curve.ReferenceLevel IsNot Nothing Then Return curve.ReferenceLevel.Id

            Dim p As Autodesk.Revit.DB.Parameter = e.Parameter(BuiltInParameter.RBS_START_LEVEL_PARAM)
            If p IsNot Nothing AndAlso p.AsElementId() IsNot Nothing AndAlso p.AsElementId() <> ElementId.InvalidElementId Then Return p.AsElementId()
            Return ElementId.InvalidElementId
        End Function

    End Class

End Namespace
