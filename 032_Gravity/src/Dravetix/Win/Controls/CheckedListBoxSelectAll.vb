Imports System.Windows.Forms

Namespace Dravetix.Win.Controls

    ''' <summary>
    ''' A CheckedListBox whose first item, "Sélectionne Tout", checks or unchecks every other item,
    ''' and is itself checked only while every other item is. The item is added on creation and
    ''' again by Clear, so the list never lacks it.
    ''' </summary>
    Public Class CheckedListBoxSelectAll
        Inherits CheckedListBox

        Private Const SELECT_ALL_TEXT As String = "Sélectionne Tout"
        Private m_Updating As Boolean

        Public Sub New()
            MyBase.New()
            Items.Add(SELECT_ALL_TEXT)
        End Sub

        ''' <summary>Removes every item but the select-all one.</summary>
        Public Sub Clear()
            Items.Clear()
            Items.Add(SELECT_ALL_TEXT)
        End Sub

        Protected Overrides Sub OnItemCheck(ByVal ice As ItemCheckEventArgs)
            MyBase.OnItemCheck(ice)
            If m_Updating Then Return
            m_Updating = True
            Try
                If ice.Index = 0 Then
                    For Index As Integer = 1 To Items.Count - 1
                        SetItemCheckState(Index, ice.NewValue)
                    Next
                Else
                    ' The item's own state changes after this event, so its new value is used.
                    Dim AllChecked As Boolean = (ice.NewValue = CheckState.Checked)
                    For Index As Integer = 1 To Items.Count - 1
                        If Index <> ice.Index AndAlso Not GetItemChecked(Index) Then AllChecked = False
                    Next
                    SetItemChecked(0, AllChecked)
                End If
            Finally
                m_Updating = False
            End Try
        End Sub

    End Class
End Namespace
