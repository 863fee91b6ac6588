Imports Autodesk.Revit.DB
Imports Autodesk.Revit.UI
Imports Autodesk.Revit.UI.Events

''' <summary>
''' Raises SelectionChanged when the active document's selection differs from the one seen at
''' the last Idling call (Revit raises no selection event of its own). Selection holds the
''' selected elements, Nothing when no document is active.
''' </summary>
Public Class SelectionChangedWatcher

    Public Event SelectionChanged As EventHandler

    Private m_LastIds As List(Of ElementId) = New List(Of ElementId)

    Public Sub New(ByVal App As UIControlledApplication)
        AddHandler App.Idling, AddressOf OnIdling
    End Sub

    Public Property Selection As List(Of Element)

    Private Sub OnIdling(ByVal sender As Object, ByVal e As IdlingEventArgs)
        Dim UiApp As UIApplication = TryCast(sender, UIApplication)
        Dim UiDoc As UIDocument = If(UiApp IsNot Nothing, UiApp.ActiveUIDocument, Nothing)
        If UiDoc Is Nothing Then
            If Selection IsNot Nothing Then
                Selection = Nothing
                m_LastIds.Clear()
                RaiseEvent SelectionChanged(Me, EventArgs.Empty)
            End If
            Return
        End If

        Dim Ids As List(Of ElementId) = UiDoc.Selection.GetElementIds().OrderBy(Function(i) i.Value).ToList()
        If Selection IsNot Nothing AndAlso Ids.SequenceEqual(m_LastIds) Then Return

        m_LastIds = Ids
        Selection = Ids.Select(Function(i) UiDoc.Document.GetElement(i)).Where(Function(el) el IsNot Nothing).ToList()
        RaiseEvent SelectionChanged(Me, EventArgs.Empty)
    End Sub

End Class
