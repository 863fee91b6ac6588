Imports Autodesk.Revit.Attributes
Imports Autodesk.Revit.UI
Imports Autodesk.Revit.DB
Imports Autodesk.Revit.DB.Plumbing
Imports Gravity.API.Common

Namespace Gravity.API.ModularSupportSystem

    ''' <summary>
    ''' Manual transaction mode means every change below is made inside explicit transactions.
    ''' </summary>
    <Transaction(TransactionMode.Manual)>
    <Regeneration(RegenerationOption.Manual)>
    <Journaling(JournalingMode.UsingCommandData)>
    Public Class CmdUpdateDiameterClamps
        Implements IExternalCommand, IExternalCommandAvailability

        Public Function Execute(commandData As ExternalCommandData, ByRef message As String, elements As ElementSet) As Result Implements IExternalCommand.Execute
            Dim msgText As String = String.Empty
            Dim msgHead As String = String.Empty

            Dim uiApp As UIApplication = commandData.Application
            Dim uiDoc As UIDocument = uiApp.ActiveUIDocument
            Dim app As Autodesk.Revit.ApplicationServices.Application = uiApp.Application
            Dim doc As Document = uiDoc.Document

            ' Récupération de la version Révit
            Dim APP_VERSION As String = app.VersionNumber

            ' Si aucune vue 3D n'est disponible il faut en créer une
            If Not CsViewUtils.View3DNoTemplateExist(doc) Then
                Try
                    ' The 3D view is created and committed in its own transaction before
                    ' selection, so the query for a non-template View3D below finds at least one.
                    Using t As New Transaction(doc, "Création d'une vue 3D")
                        t.Start()
                        CsViewUtils.CreateView3D(doc)
                        t.Commit()
                    End Using
                Catch ex As Exception
                    message = ex.Message
                    Return Autodesk.Revit.UI.Result.Failed
                End Try
            End If

            ' Récupération d'une vue 3D 
            Dim view3D As View3D = New FilteredElementCollector(doc).
                OfClass(GetType(Autodesk.Revit.DB.View3D)).
                Cast(Of Autodesk.Revit.DB.View3D).
    Where(Function(v3) Not v3.IsTemplate).
    First()

            ' Sélection du tuyau concerné...
            Dim oPipeUtils As New CsSelectionPipeUtils(uiDoc, My.Resources.Cls_SelectThePipe)
            Dim pipe As Pipe = oPipeUtils.SelectPipe()

            ' Return here before the pipe is used, when the user cancelled the selection.
            If oPipeUtils.IsCanceled Then
                Return Result.Cancelled
            End If

            ' Récupération des coordonnées du tuyau
            Dim pipeCurve As Curve = pipe.GetCurve()

            ' Récupération des extrémités
            Dim startPoint As XYZ = pipeCurve.GetEndPoint(0)
            Dim endPoint As XYZ = pipeCurve.GetEndPoint(1)

            ' Récupération des extrémités
            Dim locationLine = TryCast(pipe.Location, LocationCurve)
            Dim curveCurrent As Curve = locationLine.Curve

            ' Récupération du diamétre
            Dim diameterValue As Double = pipe.Diameter

            Dim options As New Options() With {
                .ComputeReferences = True,
                .IncludeNonVisibleObjects = True
            }

            ' Récupération de l'objet physique pour vérifier si c'est un solide valide
            Dim geom As GeometryElement = pipe.Geometry(options)

            ' Récupérer l'intersection s'il y en a une
            For Each obj As GeometryObject In geom
                Dim geomSolid As Solid = TryCast(obj, Solid)
                If geomSolid IsNot Nothing Then
                    Exit For
                End If
            Next

            ' Récupérer les colliers qui sont attachés au tuyau
            Dim instancesOnPipe As FilteredElementCollector = New FilteredElementCollector(doc).OfClass(GetType(FamilyInstance)).WherePasses(New ElementIntersectsElementFilter(pipe))

            ' ElementIntersectsElementFilter keeps every family instance whose solid geometry
            ' meets the pipe, not only clamps. That is why the loop below checks for the "d"
            ' parameter.
            Dim numberOfElements As Integer = instancesOnPipe.Count()
            Dim noClampDialog As TaskDialog = New TaskDialog("Recherche de colliers")

            ' No intersecting instance was found, so the command reports it and returns Cancelled
            ' without opening a transaction.
            If numberOfElements = 0 Then
                noClampDialog.MainIcon = TaskDialogIcon.TaskDialogIconInformation
                noClampDialog.MainContent = "Aucun collier a été trouvé sur ce tuyau..."
                noClampDialog.Show()
                Return Result.Cancelled
            End If

            'récupération des colliers pour mettre à jour leurs diamètres
            Using t As New Transaction(commandData.Application.ActiveUIDocument.Document, "Update Clamps on Pipe...")
                t.Start()
                Try
                    For Each familyInstance As FamilyInstance In instancesOnPipe
                        'récupération de l'objet physique
                        If Not familyInstance.LookupParameter("d") Is Nothing Then
                            ' Instances without a "d" parameter are skipped. The pipe diameter is
                            ' written in internal units (feet), so a 100 mm pipe writes about
                            ' 0.328.
                            familyInstance.LookupParameter("d").Set(diameterValue)
                        End If
                    Next
                    t.Commit()
                Catch ex As Exception
                    ' Rolling back means either every matched instance gets the new diameter or
                    ' none does.
                    t.RollBack()
                    TaskDialog.Show(My.Resources.Com_MsgErrorTitle, ex.Message)
                    Return Result.Failed
                End Try
            End Using
            Return Result.Succeeded

        End Function
        ''' <summary>
        ''' Gets an array of ReferenceWithContext objects from a reference intersector.
        ''' </summary>
        ''' <param name="doc">Document.</param>
        ''' <param name="boundLine">Line to start the search.</param>
        ''' <returns>ReferenceWithContext objects.</returns>
        Public Function GetClampsOnPipe(ByVal doc As Document,
                                        ByVal boundLine As Line,
                                        View3D As Autodesk.Revit.DB.View3D) As List(Of ReferenceWithContext)
            ' create a reference intersector
            Dim intersector As New ReferenceIntersector(View3D)
            ' Element targets make each hit refer to a whole element rather than a face.
            intersector.TargetType = FindReferenceTarget.Element

            ' Find the first clamps if exist
            Dim startPoint As XYZ = boundLine.GetEndPoint(0)
            ' The ray starts at the first end point and points toward the second. Find casts it
            ' without limit, so hits beyond the second end point also come back and are filtered
            ' below.
            Dim translation As XYZ = (boundLine.GetEndPoint(1) - startPoint).Normalize()

            ' Result on the Line
            Dim ListOfReferences = intersector.Find(startPoint, translation)

            'Get elements list via reference
            Dim res As New List(Of ReferenceWithContext)

            For Each nextRef As ReferenceWithContext In ListOfReferences
                Dim r As Reference = nextRef.GetReference
                doc.GetElement(r)
                Dim g As XYZ = r.GlobalPoint

                ' Only hits lying on the bounded segment, within 1e-9 feet, are kept.
                If boundLine.Distance(g) < 0.000000001 Then
                    'Collier detected
                    If Not InArray(res, nextRef) Then
                        res.Add(nextRef)
                    End If
                End If
            Next

            ' Sort by proximity
            res.Sort(AddressOf CompareReferencesWithContext)

            ' Results are ordered by Proximity, nearest to the start point first.
            Return res

        End Function
        ''' <summary>
        ''' Checks wether a ReferenceWithContext instance is already in an array.
        ''' </summary>
        ''' <param name="arr">Haystack.</param>
        ''' <param name="entry">Needle.</param>
        ''' <returns>True if found, false otherwise.</returns>
        Private Function InArray(ByVal arr As List(Of ReferenceWithContext), ByVal entry As ReferenceWithContext) As Boolean
            For Each nextEntry As ReferenceWithContext In arr
                ' An entry counts as a duplicate only when it has the same ElementId and nearly
                ' the same Proximity. The same element hit at two distances stays as two entries.
                If Math.Abs(nextEntry.Proximity - entry.Proximity) < 0.000000001 AndAlso nextEntry.GetReference().ElementId = entry.GetReference().ElementId Then
                    Return True
                End If
            Next

            Return False
        End Function
        ''' <summary>
        ''' Sorts an array of ReferenceWithContext instances.
        ''' </summary>
        ''' <param name="a">First ReferenceWithContext.</param>
        ''' <param name="b">Second ReferenceWithContext.</param>
        ''' <returns>Sort index.</returns>
        Private Function CompareReferencesWithContext(ByVal a As ReferenceWithContext, ByVal b As ReferenceWithContext) As Integer

            ' This gives ascending Proximity. Equal values return 0, and List.Sort is not stable,
            ' so ties may come back in any order.
            If a.Proximity > b.Proximity Then
                Return 1
            ElseIf a.Proximity < b.Proximity Then
                Return -1
            Else
                Return 0
            End If

        End Function


        Public Function IsCommandAvailable(applicationData As UIApplication, selectedCategories As CategorySet) As Boolean Implements IExternalCommandAvailability.IsCommandAvailable
            ' The command is available only when a document is open and it is a project, not a
            ' family document.
            Return If(applicationData.ActiveUIDocument IsNot Nothing, Not applicationData.ActiveUIDocument.Document.IsFamilyDocument, False)
        End Function
    End Class

End Namespace
