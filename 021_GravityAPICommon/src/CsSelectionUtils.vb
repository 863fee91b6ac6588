' Static pick helpers that each prompt for one element or face and return it, or Nothing when the
' pick does not succeed. Each takes a prompt, substitutes a default when it is empty, and reports
' cancellation through a ByRef flag instead of an exception. The pipe, clamp and support picks
' combine a selection filter with a fixed category id check. The face pick uses a planar-face
' filter and also returns the picked reference.
Option Compare Text
Imports Autodesk.Revit.DB
Imports Autodesk.Revit.DB.Plumbing
Imports Autodesk.Revit.UI
Imports Autodesk.Revit.UI.Selection

Public Class CsSelectionUtils
    ''' <summary>
    ''' IsCanceled is only ever set True here, never cleared, so callers must set it False
    ''' beforehand. A category mismatch returns Nothing with the flag set, and Esc is caught rather
    ''' than thrown.
    ''' </summary>
    Public Shared Function SelectPipe(uidoc As UIDocument, SelectionMessage As String, ByRef IsCanceled As Boolean) As Pipe

        Dim eDoc As Document = uidoc.Document
        Dim ePickobj As Reference = Nothing
        Dim eElement As Element
        Dim ePipe As Pipe = Nothing
        If SelectionMessage = String.Empty Then
            ' The default prompt comes from the project resources rather than a literal string.
            SelectionMessage = My.Resources.Cls_SelectThePipe

        End If

        Try
            ePickobj = uidoc.Selection.PickObject(ObjectType.Element, New PipeSelectionFilter(), SelectionMessage)
            If Not ePickobj Is Nothing Then
                Dim ePickedPoint As XYZ = ePickobj.GlobalPoint
                eElement = eDoc.GetElement(ePickobj.ElementId)
                If eElement.Category.Id.Value = -2008044 Then
                    ' Implicit narrowing conversion from Element, which throws
                    ' InvalidCastException if the element is not a Pipe.
                    ePipe = eElement
                Else

                    IsCanceled = True
                End If
            Else
                IsCanceled = True
            End If

        Catch eOperationCanceledException As Autodesk.Revit.Exceptions.OperationCanceledException
            IsCanceled = True
        End Try

        Return ePipe

    End Function


    ''' <summary>
    ''' Same flow as SelectPipe with a clamp filter and its own category id. Assigning the element
    ''' to a FamilyInstance throws if the accepted element is of another class.
    ''' </summary>
    Public Shared Function SelectClamp(uidoc As UIDocument, SelectionMessage As String, ByRef IsCanceled As Boolean) As FamilyInstance

        Dim eDoc As Document = uidoc.Document
        Dim ePickobj As Reference = Nothing
        Dim eElement As Element
        Dim eClamp As FamilyInstance = Nothing
        If SelectionMessage = String.Empty Then
            SelectionMessage = "Sélectionnez un collier..."

        End If

        Try
            ePickobj = uidoc.Selection.PickObject(ObjectType.Element, New ClampSelectionFilter(), SelectionMessage)
            If Not ePickobj Is Nothing Then
                Dim ePickedPoint As XYZ = ePickobj.GlobalPoint
                eElement = eDoc.GetElement(ePickobj.ElementId)
                If eElement.Category.Id.Value = -2008055 Then
                    eClamp = eElement
                Else

                    IsCanceled = True
                End If
            Else
                IsCanceled = True
            End If

        Catch eOperationCanceledException As Autodesk.Revit.Exceptions.OperationCanceledException
            IsCanceled = True
        End Try

        Return eClamp

    End Function

    ''' <summary>
    ''' Same flow for supports, with its own filter and category id; the result is Nothing whenever
    ''' IsCanceled ends True.
    ''' </summary>
    Public Shared Function SelectSupport(uidoc As UIDocument, SelectionMessage As String, ByRef IsCanceled As Boolean) As FamilyInstance

        Dim eDoc As Document = uidoc.Document
        Dim ePickobj As Reference = Nothing
        Dim eElement As Element
        Dim eSupport As FamilyInstance = Nothing
        If SelectionMessage = String.Empty Then
            SelectionMessage = "Sélectionnez un supportage..."

        End If

        Try
            ePickobj = uidoc.Selection.PickObject(ObjectType.Element, New SupportSelectionFilter(), SelectionMessage)
            If Not ePickobj Is Nothing Then
                Dim ePickedPoint As XYZ = ePickobj.GlobalPoint
                eElement = eDoc.GetElement(ePickobj.ElementId)
                If eElement.Category.Id.Value = -2001350 Then
                    eSupport = eElement
                Else

                    IsCanceled = True
                End If
            Else
                IsCanceled = True
            End If

        Catch eOperationCanceledException As Autodesk.Revit.Exceptions.OperationCanceledException
            IsCanceled = True
        End Try

        Return eSupport

    End Function

    ''' <summary>
    ''' Picks a face through PlanarFacesSelectionFilter and returns its geometry, handing the picked
    ''' reference back through eReference. A null reference leaves IsCanceled untouched and returns
    ''' Nothing; only Esc sets the flag.
    ''' </summary>
    Public Shared Function SelectFace(uidoc As UIDocument, ByRef eReference As Reference, SelectionMessage As String, ByRef IsCanceled As Boolean) As Face

        Dim eFace As Face = Nothing

        If SelectionMessage = String.Empty Then
            SelectionMessage = "Veuillez choisir une face plane pour définir le plan de travail. ESC pour annuler."
        End If

        Try
            eReference = uidoc.Selection.PickObject(
                                 ObjectType.Face,
                                 New PlanarFacesSelectionFilter(uidoc.Document), SelectionMessage)

            If Not eReference Is Nothing Then
                Dim eElement As Element = uidoc.Document.GetElement(eReference)
                ' GetGeometryObjectFromReference resolves the face on the element that owns the
                ' reference; TryCast gives Nothing if the object is not a Face.
                eFace = TryCast(eElement.GetGeometryObjectFromReference(eReference), Face)
            End If
        Catch eOperationCanceledException As Autodesk.Revit.Exceptions.OperationCanceledException
            IsCanceled = True
        End Try

        Return eFace

    End Function

End Class
