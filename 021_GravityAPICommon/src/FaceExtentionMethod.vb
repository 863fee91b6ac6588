' Adds Id extensions to Face and PlanarFace that pull an integer face number out of a
' colon-separated stable representation string; the face itself is not read.
Imports System.Runtime.CompilerServices
Imports Autodesk.Revit.DB

Module FaceExtentionMethod

    <Extension()>
    Public Function Id(e As Face, StableRepresentation As String) As Integer
        ' With three parts the number is taken from index 1, so "a:7:b" gives 7; otherwise index 4
        ' is used, and fewer than five parts throws IndexOutOfRangeException.
        Dim StbrParts As String() = StableRepresentation.Split(":"c)
        Dim faceId As Integer

        If StbrParts.Length = 3 Then
            ' CType throws InvalidCastException when the part is not numeric.
            faceId = CType(StbrParts(1), Integer)
        Else
            faceId = CType(StbrParts(4), Integer)
        End If

        Return faceId
    End Function
    <Extension()>
    Public Function Id(e As PlanarFace, StableRepresentation As String) As Integer
        Dim StbrParts As String() = StableRepresentation.Split(":"c)
        Dim faceId As Integer

        If StbrParts.Length = 3 Then
            faceId = CType(StbrParts(1), Integer)
        Else
            faceId = CType(StbrParts(4), Integer)
        End If

        Return faceId
    End Function
End Module
