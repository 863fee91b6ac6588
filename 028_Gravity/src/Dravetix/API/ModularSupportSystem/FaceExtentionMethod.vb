' Reads an integer id from a colon-separated stable reference string for a Face or PlanarFace.
' Only the string is used, and the face argument is never read.
Imports Autodesk.Revit.DB

Namespace Dravetix.API.ModularSupportSystem
Module FaceExtentionMethod

    <System.Runtime.CompilerServices.Extension>
    Public Function Id(ByVal e As Face, StableRepresentation As String) As Integer
        Dim faceElementId As Integer
        Dim splitRef = StableRepresentation.Split(":"c)
        ' With exactly three fields the id is the second one, so "a:123:b" gives 123; any other
        ' count uses the fifth field.
        If (splitRef.Length = 3) Then
            faceElementId = CInt(splitRef(1))
        Else
            ' With fewer than five fields this index is out of range, and a non-numeric field
            ' makes CInt throw.
            faceElementId = CInt(splitRef(4))
        End If
        Return faceElementId
    End Function

    <System.Runtime.CompilerServices.Extension>
    Public Function Id(ByVal e As PlanarFace, StableRepresentation As String) As Integer
        Dim faceElementId As Integer
        Dim splitRef = StableRepresentation.Split(":"c)
        If (splitRef.Length = 3) Then
            faceElementId = CInt(splitRef(1))
        Else
            faceElementId = CInt(splitRef(4))
        End If
        Return faceElementId
    End Function
End Module

End Namespace
