' Makes two parallel ducts collinear by moving the second duct sideways until its centerline
' passes through the first duct's centerline origin. Execute takes two duct picks and refuses the
' same duct twice or a non-parallel pair. It then projects the first centerline origin onto the
' infinite second centerline and applies the resulting move in one transaction. Outside 3D views
' the same transaction also adds an alignment between the two centerline references.
Option Compare Text

Imports Autodesk.Revit.ApplicationServices
Imports Autodesk.Revit.Attributes
Imports Autodesk.Revit.DB
Imports Autodesk.Revit.DB.Mechanical
Imports Autodesk.Revit.UI
Imports Autodesk.Revit.UI.Selection
Imports Gravity.API.Common

''' <summary>
'''     Aligner 2 Gaines.
'''     Reticle information:
'''     This command is part of the ribbon:
'''     * Tab: Gravity | Panel: Aérolique | Pulldown: Aligner | Split Button: Aligner 2 Gaines
''' </summary>
<Transaction(TransactionMode.Manual)> Public Class CmdAlignTwoDuct

    Implements IExternalCommand
    Implements IExternalCommandAvailability

    Private Const _prompt As String = ""

    ''' <summary>
    '''     The main Execute method (inherited from IExternalCommand) must be public
    ''' </summary>
    Public Function Execute(commandData As ExternalCommandData, ByRef message As String, elements As ElementSet) As Result Implements IExternalCommand.Execute

        Dim uiApp As UIApplication = commandData.Application
        Dim uiDoc As UIDocument = uiApp.ActiveUIDocument
        Dim Revitapp As Application = uiApp.Application
        Dim doc As Document = uiDoc.Document
        Dim Handle As IntPtr = uiApp.MainWindowHandle

        Dim FirstElement As Element
        Dim FirstDuct As Duct
        Dim SecondElement As Element
        Dim SecondDuct As Duct
        Dim systemTypeId As ElementId
        Dim systemId As ElementId

        Dim SystemName As String
        Dim SystemTypeName As String
        Dim NamedSystemId As ElementId

        Dim strPointType As String = String.Empty

        Try

            ' Escape during PickObject raises OperationCanceledException, mapped to Cancelled; the
            ' category check still guards the cast to Duct.
            Dim GetDuctRef As Reference = uiDoc.Selection.PickObject(ObjectType.Element, New DuctSelectionFilter(), My.
                                                                     Resources.
                                                                     Cls_SelectFirstDuct)

            If Not GetDuctRef Is Nothing Then

                Dim PickedPoint = GetDuctRef.GlobalPoint
                Dim DuctPoint As String = UnitsExtensionMethods.PointToString(PickedPoint, UnitDisplayType.Millimeters)
                FirstElement = doc.GetElement(GetDuctRef.ElementId)
                If FirstElement.Category.Id.Value = BuiltInCategory.OST_DuctCurves Then
                    FirstDuct = DirectCast(FirstElement, Duct)
                Else
                    Return Result.Cancelled
                End If
            Else
                Return Result.Cancelled
            End If


        Catch ex As Autodesk.Revit.Exceptions.OperationCanceledException
            Return Result.Cancelled
        End Try

        ' System ids and names are read only when the first duct belongs to an MEP system.
        If FirstDuct.MEPSystem IsNot Nothing Then
            systemTypeId = FirstDuct.MEPSystem.GetTypeId()
            systemId = FirstDuct.MEPSystem.Id

            SystemName = DuctUtils.GetSystemDuct(uiDoc, systemId)
            SystemTypeName = DuctUtils.GetSystemDuct(uiDoc, systemTypeId)

            NamedSystemId = DuctUtils.GetNamedSystemDuct(uiDoc, FirstDuct.MEPSystem.Name)
        End If

        Try
            Dim GetDuctRef2 As Reference = uiDoc.Selection.PickObject(ObjectType.Element, New DuctSelectionFilter(), My.
                                                                     Resources.
                                                                     Cls_SelectSecondDuct)

            If Not GetDuctRef2 Is Nothing Then

                Dim PickedPoint = GetDuctRef2.GlobalPoint
                Dim DuctPoint As String = UnitsExtensionMethods.PointToString(PickedPoint, UnitDisplayType.Millimeters)
                SecondElement = doc.GetElement(GetDuctRef2.ElementId)
                If SecondElement.Category.Id.Value = BuiltInCategory.OST_DuctCurves Then
                    SecondDuct = DirectCast(SecondElement, Duct)
                    ' Equal id values mean the same duct was picked twice, which returns Failed
                    ' with a message, whereas a wrong category or empty pick returns Cancelled.
                    If Not FirstDuct.Id.Value = SecondDuct.Id.Value Then

                    Else
                        message = "Alignement de 2 gaines, la première parallèle au la seconde..." & vbCrLf & My.Resources.Cls_FirstAndSecondDuctMustSame
                        Return Result.Failed
                    End If
                Else
                    Return Result.Cancelled
                End If
            Else
                Return Result.Cancelled
            End If

        Catch ex As Autodesk.Revit.Exceptions.OperationCanceledException
            Return Result.Cancelled
        End Try

        ' Level elevations and level offsets come in Revit internal units, feet, and are converted
        ' to meters for both ducts.
        Dim Ductlvl1 As Level = DirectCast(doc.GetElement(DuctUtils.GetDuctLevelId(FirstDuct)), Level)
        Dim Ductlvl2 As Level = DirectCast(doc.GetElement(DuctUtils.GetDuctLevelId(SecondDuct)), Level)
        Dim nDuctlvl1 As Double = CsConvertUnitUtils.ConvertValueFromInternalUnits(Ductlvl1.Elevation, UnitDisplayType.Meters)
        Dim nDuctlvl2 As Double = CsConvertUnitUtils.ConvertValueFromInternalUnits(Ductlvl2.Elevation, UnitDisplayType.Meters)
        Dim lvl1 As Double = FirstDuct.LevelOffset
        Dim lvl2 As Double = SecondDuct.LevelOffset
        Dim slvl1 As Double = CsConvertUnitUtils.ConvertValueFromInternalUnits(FirstDuct.LevelOffset, UnitDisplayType.Meters)
        Dim slvl2 As Double = CsConvertUnitUtils.ConvertValueFromInternalUnits(SecondDuct.LevelOffset, UnitDisplayType.Meters)

        Dim nrefLVL1 As Level = FirstDuct.ReferenceLevel
        Dim nrefLVL2 As Level = SecondDuct.ReferenceLevel

        ' A non-parallel pair shows a warning and cancels, since a single sideways move can only
        ' make parallel lines coincide.
        If Not DuctUtils.DuctIsParallel(FirstDuct, SecondDuct, False) Then
            Dim taskD As New TaskDialog(My.Resources.Cls_AlignTwoDuct) With {.MainIcon = TaskDialogIcon.TaskDialogIconWarning, .MainInstruction = My.Resources.Cls_TwoDuctNotParallels}
            taskD.Show()
            Return Result.Cancelled
        Else
            Dim view As View = doc.ActiveView

            Dim Curve1 As Line = DuctUtils.GetDuctCenterline(FirstDuct)

            If Curve1 Is Nothing Then
                Return Result.Cancelled
            End If

            Dim Curve2 As Line = DuctUtils.GetDuctCenterline(SecondDuct)

            If Curve2 Is Nothing Then
                Return Result.Cancelled
            End If

            ' Only the clone is made unbound, so Curve2 keeps its bounds and its reference for the
            ' alignment while the copy serves as an infinite line for projection.
            Dim Curve2Unbound As Curve = Curve2.Clone()
            Curve2Unbound.MakeUnbound()

            ' The projection is the foot of the perpendicular from the first origin, so the
            ' translation is perpendicular to the second duct and never slides it along its run.
            ' Example: second centerline along Y through (3, 0, 1), first origin (0, 4, 0);
            ' projection (3, 4, 1), translation (-3, 0, -1), and the moved line passes through (0,
            ' 4, 0). With no projection nothing moves and Succeeded is still returned.
            Dim projectionResult As IntersectionResult = Curve2Unbound.Project(Curve1.Origin)

            If Not projectionResult Is Nothing Then
                Dim projectedOrigin As XYZ = projectionResult.XYZPoint
                Dim curveOrigin As XYZ = Curve1.Origin
                Dim translation As XYZ = curveOrigin - projectedOrigin

                Using TrN As New Transaction(doc)
                    Try

                        TrN.Start(My.Resources.Cls_Trans_CmdAlignTwoDuct_Title)

                        ElementTransformUtils.MoveElement(doc, SecondDuct.Id, translation)

                        ' The alignment between the two centerline references is created only when
                        ' the active view is not 3D, after the move has made them coincide.
                        If view.ViewType <> ViewType.ThreeD Then

                            doc.Create.NewAlignment(view, Curve1.Reference, Curve2.Reference)

                        End If

                        TrN.Commit()

                        If strPointType <> String.Empty Then
                            Dim taskD As New TaskDialog("Alignement de 2 gaines, la première parallèle au la seconde...") With {
                                .MainIcon = TaskDialogIcon.TaskDialogIconWarning,
                                .MainInstruction = strPointType}
                            taskD.Show()

                        End If

                    Catch ex As Exception
                        ' Any failure in the move or the alignment rolls back both, leaving the
                        ' second duct where it was, before Failed is returned.
                        TrN.RollBack()
                        TaskDialog.Show(My.Resources.Com_MsgErrorTitle, ex.Message)
                        Return Result.Failed

                    End Try
                End Using
            End If
        End If

        Return Result.Succeeded
    End Function

    ''' <summary>
    '''     The command is available only when a project document (not a family document) is active
    ''' </summary>
    Public Function IsCommandAvailable(applicationData As UIApplication, selectedCategories As CategorySet) As Boolean Implements _
        IExternalCommandAvailability.IsCommandAvailable
        ' Unavailable when no document is open or a family document is being edited.
        If applicationData.ActiveUIDocument IsNot Nothing Then
            Return Not applicationData.ActiveUIDocument.Document.IsFamilyDocument
        End If
        Return False

    End Function

End Class
