' Shared helpers for Revit references and face geometry. They rebuild a Reference from its stable
' representation string, detect duplicates among ReferenceWithContext hits and sort them by
' proximity, and project a point onto a planar face. The helpers keep no state between calls.
Option Compare Text

Imports Autodesk.Revit.UI
Imports Autodesk.Revit.DB


Namespace Gravity.API.ModularSupportSystem

Public Class CsIntersectionUtils

    ''' <summary>
    ''' Returns Nothing for an empty string or when parsing throws; every exception is caught and
    ''' dropped without a message.
    ''' </summary>
    Public Shared Function ParseReference(doc As Document, StableRepresentation As String) As Reference
        Dim Ref As Reference = Nothing
        ' Parse the stable representation to a Reference object
        If (StableRepresentation <> String.Empty) Then
            Try
                Ref = Reference.ParseFromStableRepresentation(doc, StableRepresentation)
            Catch ex As Autodesk.Revit.Exceptions.ArgumentNullException
            Catch ex As Autodesk.Revit.Exceptions.ArgumentException
            Catch ex As System.Exception

            End Try

        End If
        Return Ref
    End Function

    ''' <summary>
    ''' Same parsing, but it collects a text for an empty string, a Nothing result or an exception,
    ''' and shows that text in a TaskDialog only when ShowMessage is True.
    ''' </summary>
    Public Shared Function ParseReference(doc As Document, StableRepresentation As String, ShowMessage As Boolean) As Reference
        Dim Ref As Reference = Nothing
        Dim ReturnMsg As String = String.Empty
        ' Parse the stable representation to a Reference object
        If (StableRepresentation <> String.Empty) Then
            Try
                Ref = Reference.ParseFromStableRepresentation(doc, StableRepresentation)
                If (Ref Is Nothing) Then
                    ReturnMsg = "Reference is Null."
                End If

            Catch ex As Autodesk.Revit.Exceptions.ArgumentNullException
                ReturnMsg = "Erreur ParseFromStableRepresentation : ArgumentNullException " & vbCrLf & ex.Message
            Catch ex As Autodesk.Revit.Exceptions.ArgumentException
                ReturnMsg = "Erreur ParseFromStableRepresentation : ArgumentException " & vbCrLf & ex.Message
            Catch ex As System.Exception
                ReturnMsg = "Erreur ParseFromStableRepresentation : System.Exception " & vbCrLf & ex.Message
            End Try

        Else
            ReturnMsg = "StableRepresentation is Null."
        End If

        If (ShowMessage And ReturnMsg <> String.Empty) Then
            TaskDialog.Show("ParseReference", ReturnMsg)

        End If
        Return Ref
    End Function

    ''' <summary>
    ''' Counts two hits as the same when their proximities differ by less than 1e-9 and they point
    ''' to the same element. Two faces of one element at the same distance therefore count as one
    ''' hit.
    ''' </summary>
    Public Shared Function InArray(arr As List(Of ReferenceWithContext), entry As ReferenceWithContext) As Boolean
        For Each e As ReferenceWithContext In arr
            If (Math.Abs(e.Proximity - entry.Proximity) < 0.000000001) Then
                If (e.GetReference().ElementId = entry.GetReference().ElementId) Then
                    Return True
                End If
            End If
        Next
        Return False
    End Function

    ''' <summary>
    ''' Orders hits by ascending proximity for List.Sort; for example, a hit at 2.5 sorts before one
    ''' at 3.0.
    ''' </summary>
    Public Shared Function CompareReferencesWithContext(a As ReferenceWithContext, b As ReferenceWithContext) As Integer
        If (a.Proximity > b.Proximity) Then
            Return 1
        ElseIf (a.Proximity < b.Proximity) Then
            Return -1
        Else
            Return 0
        End If
    End Function

    ''' <summary>
    ''' Face.Project returns Nothing when the perpendicular foot falls outside the face's
    ''' boundaries. In that case the point is projected onto the face's unbounded surface. eDistance
    ''' is an output and is left unchanged if both attempts fail.
    ''' </summary>
    Public Shared Function GetIntersectionFace(ByVal InstancePlanarFace As Autodesk.Revit.DB.PlanarFace,
                                               ByVal ePosition As Autodesk.Revit.DB.XYZ,
                                               ByRef eDistance As Double) As Autodesk.Revit.DB.XYZ

        Dim eIntersection As XYZ = Nothing

        Dim eIntersectionResult As Autodesk.Revit.DB.IntersectionResult = InstancePlanarFace.Project(ePosition)
        If Not eIntersectionResult Is Nothing Then

            eIntersection = eIntersectionResult.XYZPoint
            eDistance = ePosition.DistanceTo(eIntersection)
        Else

            Try
                Dim eUV As New UV(0, 0)
                ' The surface projection fills eUV and eDistance; evaluating the face at eUV then
                ' gives the 3D point.
                InstancePlanarFace.GetSurface.Project(ePosition, eUV, eDistance)

                eIntersection = InstancePlanarFace.Evaluate(eUV)
            Catch ex As Autodesk.Revit.Exceptions.InvalidOperationException


            End Try

        End If

        Return eIntersection
    End Function

End Class

End Namespace
