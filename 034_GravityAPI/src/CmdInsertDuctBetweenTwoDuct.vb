' Places a new duct between connectors the user picks on two different existing ducts, using the
' first duct's type and level. Execute runs two PickObject prompts through a single
' SelectNearConnector helper, which resolves each click to its nearest connector and exposes the
' picked Duct. The picks are rejected if the two connector origins coincide or if both belong to
' one duct. Unlike the fitting variant, the reference duct is kept from the first pick, and no
' direction check is made. The transaction starts only after every prompt and check has passed.
Option Compare Text

Imports Autodesk.Revit.Attributes
Imports Autodesk.Revit.DB
Imports Autodesk.Revit.DB.Mechanical
Imports Autodesk.Revit.DB.Plumbing
Imports Autodesk.Revit.UI
Imports Autodesk.Revit.UI.Selection
Imports Gravity.API.Common

''' <summary>
''' Manual transaction mode means Execute must open and commit its own transaction for Duct.Create
''' to modify the document.
''' </summary>
<Transaction(TransactionMode.Manual), Regeneration(RegenerationOption.Manual), Journaling(JournalingMode.UsingCommandData)>
Public Class CmdInsertDuctBetweenTwoDuct
    Implements IExternalCommand, IExternalCommandAvailability

    ''' <summary>
    ''' Built-in diameter parameter id, the one CopyParameters copies between ducts.
    ''' </summary>
    Private Const BipDiameter As Autodesk.Revit.DB.BuiltInParameter = BuiltInParameter.RBS_CURVE_DIAMETER_PARAM
    ''' <summary>
    ''' Tolerance in Revit internal units (feet) that IsXYAligned uses on connector origin
    ''' coordinates.
    ''' </summary>
    Private Const _eps As Double = 0.0001

    ''' <summary>
    ''' Cancelled covers Escape, empty picks and rejected selections; Failed covers any thrown
    ''' exception; Succeeded follows a committed duct.
    ''' </summary>
    Public Function Execute(CommandData As ExternalCommandData, ByRef Message As String, Elements As ElementSet) As Result Implements IExternalCommand.Execute

        Dim Uiapp As UIApplication = CommandData.Application
        Dim Uidoc As UIDocument = Uiapp.ActiveUIDocument
        Dim App As Autodesk.Revit.ApplicationServices.Application = Uiapp.Application
        Dim Doc As Document = Uidoc.Document

        ' Duct behind the first pick, compared by id with DuctTeeTaken.
        Dim DuctSelected As Duct = Nothing
        Dim DuctTeeTaken As Duct = Nothing
        Dim Cn1 As Connector = Nothing
        Dim Cn2 As Connector = Nothing
        Dim Duct As Duct = Nothing
        ' Shared by both picks; its properties describe only the most recent SelNearConnector
        ' call, so they are read immediately after each one.
        Dim snc As New SelectNearConnector(Uidoc)
        Try


            ' OperationCanceledException from PickObject means the user pressed Escape, which ends
            ' the command as Cancelled, the same as a Nothing reference or connector.
            Try
                Dim r1 As Reference = Uidoc.Selection.PickObject(ObjectType.Element, New DuctSelectionFilter, "Sélectionnez la première Gaine en cliquant près d'un connecteur...")
                If r1 IsNot Nothing Then
                    With snc
                        Cn1 = .SelNearConnector(r1)
                        If Cn1 IsNot Nothing Then
                            Dim el As Element = .Element
                            DuctSelected = .Duct
                            Dim dia As Double = .Diameter
                            ' The first duct becomes the reference for type and level; the second
                            ' pick below does not replace it.
                            Duct = snc.Duct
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

            Try
                Dim r2 As Reference = Uidoc.Selection.PickObject(ObjectType.Element, New DuctSelectionFilter, "Sélectionnez la deuxième Gaine en cliquant près d'un connecteur...")
                If r2 IsNot Nothing Then
                    With snc
                        Cn2 = .SelNearConnector(r2)
                        If Cn2 IsNot Nothing Then
                            Dim el As Element = .Element
                            DuctTeeTaken = .Duct
                            Dim dia As Double = .Diameter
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

            If Cn1 IsNot Nothing Then
                ' Coincident origins would give a zero-length duct. IsAlmostEqualTo compares
                ' within Revit's default tolerance, so connectors already touching end to end are
                ' refused.
                If Cn1.Origin.IsAlmostEqualTo(Cn2.Origin) Then
                    Message = "Les connecteurs doivent être moins proche !."
                    TaskDialog.Show(My.Resources.Com_MsgErrorTitle, Message)
                    Return Result.Cancelled
                End If
            End If

            If DuctSelected IsNot Nothing Then
                ' Two connectors of the same duct are refused, even when they are at opposite
                ' ends.
                If DuctSelected.Id.Equals(DuctTeeTaken.Id) Then
                    Message = "Les Gaines doivent être différents !."
                    TaskDialog.Show(My.Resources.Com_MsgErrorTitle, Message)
                    Return Result.Cancelled
                End If
            End If

            ' Not started yet, so returning from the fallback prompt below leaves no open
            ' transaction.
            Dim t As New Transaction(CommandData.Application.ActiveUIDocument.Document, "Place une Gaine")
            ' Only reached if the helper gave no duct for the first pick; the user then chooses
            ' one explicitly.
            If Duct Is Nothing Then
                Duct = PickDuct(Uidoc)
                If Duct Is Nothing Then Return Result.Cancelled
                Dim PipeSystemType = (New FilteredElementCollector(Doc).OfClass(GetType(PipingSystemType))).OfType(Of PipingSystemType).FirstOrDefault(Function(st As PipingSystemType) st.SystemClassification = MEPSystemClassification.SupplyHydronic)
            End If

            ' Without a reference duct the command has already returned Cancelled.
            If Duct IsNot Nothing Then
                t.Start("Insère une Gaine")
                Try
                    Dim dtyp = Duct.DuctType
                    Dim lvl = Duct.LevelId
                    ' A LevelId value of -1 (InvalidElementId) falls back to the duct's
                    ' start-level parameter.
                    If lvl.Value = -1 Then
                        lvl = Duct.Parameter(BuiltInParameter.RBS_START_LEVEL_PARAM).AsElementId
                    End If
                    Dim MEPSTypeId As ElementId = Nothing
                    Dim MEPSId As ElementId = Nothing
                    ' Both ids stay Nothing when the duct belongs to no system.
                    If Duct.MEPSystem IsNot Nothing Then
                        MEPSTypeId = Duct.MEPSystem.GetTypeId
                        MEPSId = Duct.MEPSystem.Id
                        GetSystemDuct(Uidoc, MEPSId)
                        GetSystemDuct(Uidoc, MEPSTypeId)
                        GetNamedSystemDuct(Uidoc, Duct.MEPSystem.Name)
                    End If

                    ' The new duct joins Cn1 to Cn2 and is connected to both, with the first
                    ' duct's type and level.
                    Dim nDuct = Duct.Create(Doc, dtyp.Id, lvl, Cn1, Cn2)
                    t.Commit()
                Catch ex As Exception
                    ' Rolling back discards anything Duct.Create did before failing; the exception
                    ' message is shown to the user.
                    t.RollBack()
                    TaskDialog.Show(My.Resources.Com_MsgErrorTitle, ex.Message)
                    Return Result.Failed
                End Try
            End If

            Return Result.Succeeded

        Catch ex As Exception
            ' Exceptions outside the transaction block return Failed silently.
            Return Result.Failed
        End Try

    End Function


    Public Function IsCommandAvailable(applicationData As UIApplication, selectedCategories As CategorySet) As Boolean Implements IExternalCommandAvailability.IsCommandAvailable
        If applicationData.ActiveUIDocument Is Nothing Then
            Return False
        Else
            ' Disabled in the family editor and when no document is active.
            Return Not applicationData.ActiveUIDocument.Document.IsFamilyDocument
        End If
    End Function


    ''' <summary>
    ''' Returns Nothing on cancel; other errors propagate to the caller.
    ''' </summary>
    Private Function PickDuct(uidoc As UIDocument) As Duct
        Dim doc As Document = uidoc.Document
        Dim duct As Duct = Nothing
        Try
            Dim pRef As Reference = uidoc.Selection.PickObject(Autodesk.Revit.UI.Selection.ObjectType.Element, New DuctSelectionFilter, "Sélectionnez une Gaine...")
            If pRef IsNot Nothing Then

                Dim pnt As String = pRef.GlobalPoint.PointToString(UnitDisplayType.Coordinates)
                Dim el As Element = doc.GetElement(pRef.ElementId)
                ' VB Select Case does not fall through, so only OST_DuctCurves sets duct; every
                ' other category returns Nothing.
                Select Case CType(el.Category.Id.Value, BuiltInCategory)
                    Case BuiltInCategory.OST_DuctFitting
                    Case BuiltInCategory.OST_DuctAccessory
                    Case BuiltInCategory.OST_PlumbingFixtures
                    Case BuiltInCategory.OST_DuctCurves
                        duct = el
                End Select

            End If
        Catch ex As Autodesk.Revit.Exceptions.OperationCanceledException

        End Try
        Return duct
    End Function

    ''' <summary>
    ''' Returns the name of the supply or return hydronic PipingSystemType whose id matches Id.
    ''' </summary>
    Private Function GetSystemDuct(uidoc As UIDocument, Id As ElementId) As String
        Dim SystemName As String = String.Empty
        Dim doc As Document = uidoc.Document
        Dim MEPSyst As IList(Of Element) = New FilteredElementCollector(doc).
                                        OfClass(GetType(PipingSystemType)).
                                        ToElements()

        For Each SystType As PipingSystemType In MEPSyst
            If SystType.SystemClassification = MEPSystemClassification.SupplyHydronic OrElse SystType.SystemClassification = MEPSystemClassification.ReturnHydronic Then
                If Id = SystType.Id Then Return SystType.Name
            End If
        Next
        ' Empty string when nothing matches.
        Return SystemName
    End Function
    ''' <summary>
    ''' Returns the id of the first supply or return hydronic PipingSystemType named SystemName.
    ''' </summary>
    Private Function GetNamedSystemDuct(uidoc As UIDocument, SystemName As String) As ElementId
        Dim MEPSyst As ElementId = ElementId.InvalidElementId

        Dim doc As Document = uidoc.Document
        Dim MEPSyst_Coll As IList(Of Element) = New FilteredElementCollector(doc).
                                        OfClass(GetType(PipingSystemType)).
                                        ToElements()

        For Each SystType As PipingSystemType In MEPSyst_Coll
            If SystType.SystemClassification = MEPSystemClassification.SupplyHydronic OrElse SystType.SystemClassification = MEPSystemClassification.ReturnHydronic Then
                ' With Option Compare Text this comparison ignores case, so "return" and "Return"
                ' match.
                If SystemName = SystType.Name Then Return SystType.Id
            End If
        Next
        ' InvalidElementId when no type has that name.
        Return MEPSyst
    End Function

    Private Sub CopyParameters(Source As Duct, Target As Duct)
        ' Copies the value as a raw double in internal units; this throws if either duct lacks the
        ' parameter, because Parameter then returns Nothing.
        Dim dia As Double = Source.Parameter(BuiltInParameter.RBS_CURVE_DIAMETER_PARAM).AsDouble()
        Target.Parameter(BuiltInParameter.RBS_CURVE_DIAMETER_PARAM).Set(dia)
    End Sub

    Private Function IsXYAligned(Cn1 As Connector, Cn2 As Connector) As Boolean
        ' Parallel Z axes as judged by IsParallel are enough for True.
        If IsParallel(Cn1.CoordinateSystem.BasisZ, Cn2.CoordinateSystem.BasisZ) Then
            Return True
        End If
        ' Failing that, the absolute X values and then the absolute Y values of the two origins
        ' are compared against _eps, and both comparisons must hold.
        If Math.Abs(Cn1.CoordinateSystem.Origin.X) - Math.Abs(Cn2.CoordinateSystem.Origin.X) < _eps _
            And Math.Abs(Cn1.CoordinateSystem.Origin.Y) - Math.Abs(Cn2.CoordinateSystem.Origin.Y) < _eps Then
            Return True
        End If
        Return False
    End Function

End Class
