' Lazily walks the visual tree below an element, depth first, yielding each child before its
' descendants. With recurse set to False, only direct children are returned; a null parent yields
' nothing.
Imports System.Windows.Media

Namespace Gravity.WPF.WpfExtention
Module WpfExtention

    ' Return an enumerator over the visual children of the specified visual.
    Public Iterator Function GetChildren(ByVal parent As Visual, Optional recurse As Boolean = True) As IEnumerable(Of Visual)

        If parent Is Nothing Then

            Return

        End If

        Dim n = VisualTreeHelper.GetChildrenCount(parent) - 1

        For i As Integer = 0 To n

            ' Children that are not Visual, such as Visual3D, are skipped together with their
            ' subtrees.
            Dim child = TryCast(VisualTreeHelper.GetChild(parent, i), Visual)

            If child IsNot Nothing Then

                Yield child

                If recurse Then

                    For Each grandChild In GetChildren(child, True)

                        Yield grandChild

                    Next

                End If

            End If

        Next

    End Function

End Module
End Namespace
