' Part bases its identity on PartId alone: equality, hash code and the default ordering all use it
' and ignore PartName. Sample.SortMain builds a list, sorts it by that default ordering, and then
' sorts it by name through a lambda that puts parts without a name first.
Imports System.Collections.Generic

Public Class Part
    Implements IEquatable(Of Part)
    Implements IComparable(Of Part)

    Public Property PartName() As String

    Public Property PartId() As Integer

    Public Overrides Function ToString() As String
        Return "ID: " & PartId & "   Name: " & PartName
    End Function

    Public Overrides Function Equals(obj As Object) As Boolean
        If obj Is Nothing Then
            Return False
        End If

        Dim objAsPart As Part = TryCast(obj, Part)
        If objAsPart Is Nothing Then
            Return False
        Else
            Return Equals(objAsPart)
        End If
    End Function

    ''' <summary>
    ''' Plain String.Compare, which is culture-sensitive and case-sensitive and does not use this
    ''' instance.
    ''' </summary>
    Public Function SortByNameAscending(name1 As String, name2 As String) As Integer
        Return String.Compare(name1, name2)
    End Function

    ' Default comparer for Part type.
    Public Function CompareTo(comparePart As Part) As Integer _
        Implements IComparable(Of Part).CompareTo
        ' A null value means that this object is greater.
        If comparePart Is Nothing Then
            ' Any Part ranks after Nothing, so Nothing entries come first in an ascending sort.
            Return 1
        Else
            Return Me.PartId.CompareTo(comparePart.PartId)
        End If
    End Function

Public Overrides Function GetHashCode() As Integer
    ' Agrees with Equals, which compares only PartId, so equal parts always get the same hash.
    Return PartId
End Function

Public Overloads Function Equals(other As Part) As Boolean _
    Implements IEquatable(Of Part).Equals

    If other Is Nothing Then
        Return False
    End If

    Return Me.PartId.Equals(other.PartId)
End Function
End Class

Public Class Sample

    Shared Sub SortMain()

        Dim parts As New List(Of Part)()

        parts.Add(New Part() With {.PartName = "regular seat", .PartId = 1434})
        parts.Add(New Part() With {.PartName = "crank arm", .PartId = 1234})
        parts.Add(New Part() With {.PartName = "shift lever", .PartId = 1634})
        parts.Add(New Part() With {.PartId = 1334})
        parts.Add(New Part() With {.PartName = "banana seat", .PartId = 1444})
        parts.Add(New Part() With {.PartName = "cassette", .PartId = 1534})

        Dim aPart As Part
        For Each aPart In parts
        Next

        ' This default sort uses CompareTo and yields the ids 1234, 1334, 1434, 1444, 1534, 1634.
        parts.Sort()

        For Each aPart In parts
        Next

        ' Name sort order is ascending, assign delegate method.
        parts.Sort(Function(x, y)
                       ' Part 1334 has no name, so it comes first, followed by banana seat,
                       ' cassette, crank arm, regular seat and shift lever.
                       If x.PartName Is Nothing AndAlso y.PartName Is Nothing Then Return 0
                       If x.PartName Is Nothing Then Return -1
                       If y.PartName Is Nothing Then Return 1

                       Return String.Compare(x.PartName, y.PartName)
                   End Function)

        For Each aPart In parts
        Next
    End Sub
End Class
