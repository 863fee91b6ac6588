Option Compare Text

Imports Autodesk.Revit.Attributes
Imports Autodesk.Revit.UI
Imports Autodesk.Revit.DB
Imports Autodesk.Revit.DB.Mechanical
Imports Autodesk.Revit.UI.Selection


''' <summary>
''' Manual mode: the command opens and commits its own transaction for the move.
''' </summary>
<Autodesk.Revit.Attributes.Transaction(Autodesk.Revit.Attributes.TransactionMode.Manual)>
Public Class CmdAlignDuctToFitting
    Implements IExternalCommand
    Implements IExternalCommandAvailability

    Const _prompt = ""

    Public Function Execute(ByVal commandData As Autodesk.Revit.UI.ExternalCommandData, ByRef message As String, ByVal elements As Autodesk.Revit.DB.ElementSet) As Autodesk.Revit.UI.Result Implements Autodesk.Revit.UI.IExternalCommand.Execute

        Dim revitApp As UIApplication = commandData.Application()
        Dim revitDoc As UIDocument = revitApp.ActiveUIDocument
        Dim app As Autodesk.Revit.ApplicationServices.Application = revitApp.Application
        Dim doc As Document = revitDoc.Document
        Dim windowHandle As IntPtr = revitApp.MainWindowHandle

        Dim ductToAlign As Duct
        Dim ductElt As Element
        Dim connParallel As Connector = Nothing
        Dim FamilyElement As FamilyInstance = Nothing

        Dim connectorSelector = New Common.SelectNearConnector(revitDoc)

        Dim warning As String = String.Empty

        '----- Selection d'un raccord -----
        Try
            ' Esc during picking raises OperationCanceledException, which is caught below and
            ' reported as Cancelled rather than Failed.
            Dim r As Reference = revitDoc.Selection.PickObject(ObjectType.Element, New Common.FittingAndFixturesSelectionFilter(), My.Resources.Cls_SelectFittingNearConnector)

            If Not r Is Nothing Then
                ' Get the connector to which the duct will be aligned.
                With connectorSelector
                    ' A Nothing connector cancels the command before any change to the model.
                    connParallel = .SelNearConnector(r)
                    If Not connParallel Is Nothing Then
                        Dim elementParallel As Element = .Element
                        FamilyElement = .FamilyInstance
                        Dim FamilyLocation As Location = FamilyElement.Location
                        Dim conDiameter = .Diameter
                    Else
                        Return Result.Cancelled
                    End If
                End With
            Else
                Return Result.Cancelled
            End If

        Catch ex As Autodesk.Revit.Exceptions.OperationCanceledException
            Return Result.Cancelled
        End Try

        '----- Selection d'une gaine -----
        Try
            Dim r = revitDoc.Selection.PickObject(ObjectType.Element, New Common.DuctSelectionFilter(), My.Resources.Cls_SelectTheDuct)
            If Not r Is Nothing Then

                Dim PickedPoint As XYZ = r.GlobalPoint
                Dim PickedPointText As String = Common.CsGeometrieUtils.PointToString(PickedPoint, Common.UnitDisplayType.Default)

                '----- Test sur l'element selectionné --> gaine ---- 
                ' renvoi si l'element selectionné n'est pas une gaine
                ductElt = doc.GetElement(r.ElementId)
                ' Anything outside the duct curve category cancels here, before the cast to
                ' Duct.
                If Not (ductElt.Category.Id.Value = BuiltInCategory.OST_DuctCurves) Then
                    Return Result.Cancelled
                End If
                ductToAlign = DirectCast(ductElt, Duct)
            Else
                Return Result.Cancelled
            End If
        Catch ex As Autodesk.Revit.Exceptions.OperationCanceledException
            Return Result.Cancelled
        End Try

        If Not ductToAlign.MEPSystem Is Nothing Then
            Dim _systTypeId As ElementId = ductToAlign.MEPSystem.GetTypeId
            Dim _systId As ElementId = ductToAlign.MEPSystem.Id

            Dim _systnameDuct As String = DuctUtils.GetSystemDuct(revitDoc, _systId)
            Dim _systnameTypeName As String = DuctUtils.GetSystemDuct(revitDoc, _systTypeId)
            Dim _systNamedDuct As ElementId = DuctUtils.GetNamedSystemDuct(revitDoc, ductToAlign.MEPSystem.Name)
        End If

        ' Make sure we didn't select the same element twice.
        If Not FamilyElement Is Nothing AndAlso FamilyElement.Id.Equals(ductToAlign.Id) Then
            message = My.Resources.Cls_ElementMustDifferent
            TaskDialog.Show(My.Resources.Com_MsgErrorTitle, message)
            Return Result.Cancelled
        End If

        ' Checked before any geometry work or transaction, so a rejected duct leaves the model
        ' untouched.
        If Not DuctIsParallelToFitting(ductToAlign, connParallel) Then
            message = My.Resources.Cls_ElementMustPerpendicular
            TaskDialog.Show(My.Resources.Com_MsgErrorTitle, message)
            Return Result.Cancelled
        End If

        ' Must have an active view, and so can't be in a family document here.

        Dim activeView As View = doc.ActiveView

        ' Find the center line of the duct.

        Dim ductLine As Line = DuctUtils.GetDuctCenterline(ductToAlign)
        ' Without a centerline there is nothing to project or align, so the command cancels
        ' before any change.
        If ductLine Is Nothing Then
            Return Result.Cancelled
        End If

        ' Connector located at "origin", and parallel to transformedBasisZ
        ' We need to align the line with this.

        Dim connectorLine As Line = Line.CreateBound(connParallel.Origin, connParallel.Origin + connParallel.CoordinateSystem.BasisZ)

        If connectorLine Is Nothing Then
            Return Result.Cancelled
        End If

        ' Temporarily extend the connector infinitely so that the projection
        ' will always succeed.
        Dim infConnector As Curve = connectorLine.Clone()

        ' The bound line is only BasisZ long. Once unbound, the projected point is the
        ' perpendicular foot on the whole connector axis.
        infConnector.MakeUnbound()

        ' Project the duct line onto the temporary connector.
        ' Move the duct by the same amount.

        Dim projection As IntersectionResult = infConnector.Project(ductLine.Origin)

        ' When Project gives Nothing, no transaction is opened and the command still returns
        ' Succeeded.
        If Not projection Is Nothing Then

            ' Notez que le résultat est inversé, car le sens cliqué du conduit est différent dle sens de visé du connecteur du raccord

            Dim projectedPoint As XYZ = projection.XYZPoint
            ' With the axis through (0,0,0) along X and the duct origin at (3,2,0), the
            ' projection is (3,0,0) and the move is (0,-2,0). Only the offset across the axis
            ' is removed; the position along the axis is kept.
            Dim moveVector As XYZ = (ductLine.Origin - projectedPoint).Negate

            ' Perform the move and draw an alignment in the active view.

            Using transAlignToFitting As New Transaction(doc)
                Try
                    transAlignToFitting.Start(My.Resources.Cls_Trans_CmdAlignDuctToFitting_Title)

                    ' The move and the alignment share one transaction, so a failure in the
                    ' alignment rolls back the move too.
                    ElementTransformUtils.MoveElement(doc, ductToAlign.Id, moveVector)

                    If activeView.ViewType <> ViewType.ThreeD Then ' 3D views don't allow this type of alignment
                        ' Find a reference to the connector.
                        Dim connref As Reference = GetReference(doc, connParallel)

                        ' Perform the alignment.

                        If Not connref Is Nothing Then
                            ' ductLine.Reference exists only because the centerline was read
                            ' with ComputeReferences set.
                            doc.Create.NewAlignment(activeView, ductLine.Reference, connref)
                        End If
                    End If
                    transAlignToFitting.Commit()
                    'Informe l'utilisateur de la noncorrespondance des noms obtenus par API.
                    If Not (warning = String.Empty) Then
                        Dim dialog As TaskDialog = New TaskDialog("Alignement d'une gaine sur un connecteur de raccord de gaine , le premier parallèle au second...")
                        dialog.MainIcon = TaskDialogIcon.TaskDialogIconWarning
                        dialog.MainInstruction = warning
                        dialog.Show()
                    End If
                Catch ex As Exception
                    ' Any exception undoes the move and reports Failed with the exception's
                    ' message.
                    transAlignToFitting.RollBack()
                    TaskDialog.Show(My.Resources.Com_MsgErrorTitle, ex.Message)
                    Return Autodesk.Revit.UI.Result.Failed
                End Try
            End Using
        End If

        Return Autodesk.Revit.UI.Result.Succeeded
    End Function

    ''' <summary>
    ''' Disabled with no open document or in a family document, which is why Execute can rely on
    ''' an active view. Selected categories are not consulted.
    ''' </summary>
    Function IsCommandAvailable(ByVal applicationData As UIApplication, ByVal selectedCategories As CategorySet) As Boolean Implements IExternalCommandAvailability.IsCommandAvailable

        If Not (applicationData.ActiveUIDocument Is Nothing) Then
            Return Not applicationData.ActiveUIDocument.Document.IsFamilyDocument
        Else
            Return False
        End If

    End Function

    Private Shared Function DuctIsParallelToFitting(ByVal eDuct As Duct, ByVal Conn As Connector) As Boolean
        Dim lineDuct As Curve = eDuct.GetCurve
        Dim p1 As XYZ = lineDuct.GetEndPoint(0)
        Dim p2 As XYZ = lineDuct.GetEndPoint(1)
        ' The duct direction is compared with the connector's Z axis, the same axis the duct
        ' is later moved onto.
        Dim v1 As XYZ = p1 - p2

        Dim v2 As XYZ = Conn.CoordinateSystem.BasisZ

        Return Common.CsGeometrieUtils.IsParallel(v1, v2)

    End Function

    ''' <summary>
    ''' Obtenir une référence de l'objet connecteur.
    ''' </summary>
    Private Shared Function GetReference(ByVal doc As Document, ByVal Con As Connector) As Reference

        Dim t As Transform = Con.CoordinateSystem

        Dim p0 As XYZ = Con.Origin
        Dim pz As XYZ = Con.Origin + t.BasisZ
        Dim px As XYZ = t.BasisX

        Try

            ' NewReferencePlane adds an element to the document, so this needs an open
            ' transaction. It is called only inside transAlignToFitting and is committed
            ' together with the move.
            Return doc.Create _
              .NewReferencePlane(p0, pz, px, doc.ActiveView) _
              .GetReference()

        Catch ex As Exception
            ' Any failure to create the plane gives Nothing, and Execute then skips the
            ' alignment.
            Return Nothing
        End Try
    End Function

End Class
