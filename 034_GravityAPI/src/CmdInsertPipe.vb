' Revit external command that joins two picked pipe fittings or fixtures with a new pipe running
' between the connectors nearest each click. Execute gets each connector through one shared
' SelectNearConnector. It rejects picking the same instance twice and connector directions that
' are not collinear. When no reference pipe comes from the picks, it asks the user to pick one.
' Inside a manual transaction it then creates the pipe with that pipe's type and level. Option
' Compare Text makes every string comparison in the file case-insensitive, including the
' system-name match in GetNamedSystemPipe.
Option Compare Text

Imports System.Windows.Controls.Primitives.ButtonBase

Imports Autodesk.Revit
Imports Autodesk.Revit.ApplicationServices
Imports Autodesk.Revit.Attributes
Imports Autodesk.Revit.DB
Imports Autodesk.Revit.UI.Selection

Imports Gravity.API.Common
Imports Autodesk.Revit.UI
Imports Autodesk.Revit.DB.Electrical

''' <summary>
''' Manual transaction mode means Revit opens no transaction for this command, so Execute must
''' start, commit or roll back its own before changing the model.
''' </summary>
<Transaction(TransactionMode.Manual)> _
<Regeneration(RegenerationOption.Manual)>
<Journaling(JournalingMode.UsingCommandData)>
Public Class CmdInsertPipe
    Implements IExternalCommand
    Implements IExternalCommandAvailability

    ''' <summary>
    ''' Diameter parameter that CopyParameters reads from one pipe and writes to another.
    ''' </summary>
    Private Const BipDiameter As BuiltInParameter = DB.BuiltInParameter.RBS_PIPE_DIAMETER_PARAM
    ''' <summary>
    ''' Tolerance, in Revit internal length units, that IsXYAligned uses when comparing connector
    ''' origin coordinates.
    ''' </summary>
    Const _eps As Double = 0.0001

    ''' <summary>
    ''' Returns Cancelled for a cancelled pick, a pick with no nearby connector, the same instance
    ''' picked twice or non-collinear connectors. Returns Failed when creation throws and Succeeded
    ''' otherwise.
    ''' </summary>
    Public Function Execute(
          CommandData As ExternalCommandData,
          ByRef Message As String,
          Elements As ElementSet
        ) As Autodesk.Revit.UI.Result Implements IExternalCommand.Execute

        Dim uiapp As UIApplication = CommandData.Application
        Dim uidoc As UIDocument = uiapp.ActiveUIDocument
        Dim app As Application = uiapp.Application
        Dim doc As Document = uidoc.Document
        Dim CurrentFamilyInstance As FamilyInstance = Nothing
        Dim NearFamilyInstance As FamilyInstance = Nothing
        Dim ConnectorOne As Connector = Nothing
        Dim ConnectorTwo As Connector = Nothing
        Dim CurrentPipe As DB.Plumbing.Pipe = Nothing
        ' One instance serves both picks, so its Element, FamilyInstance, Diameter and Pipe
        ' properties describe only the latest SelNearConnector call and are read right after each
        ' pick.
        Dim NearConnector As New SelectNearConnector(uidoc)
        Try

            Try
                ' Pressing Esc makes PickObject throw OperationCanceledException, which the Catch
                ' below turns into Cancelled instead of Failed.
                Dim selectedRef As Reference = uidoc.Selection.PickObject(ObjectType.Element, New FittingAndFixturesSelectionFilter(), "Sélectionnez le premier raccord de canalisation en cliquant près d'un connecteur...")
                If selectedRef IsNot Nothing Then
                    With NearConnector
                        ConnectorOne = .SelNearConnector(selectedRef)
                        If ConnectorOne IsNot Nothing Then
                            Dim Element As Element = .Element
                            CurrentFamilyInstance = .FamilyInstance
                            Dim CurrentDiameter As Double = .Diameter
                            ' The second pick assigns CurrentPipe again, so the reference pipe
                            ' used later is the one reported for the second selection.
                            CurrentPipe = NearConnector.Pipe
                        Else
                            Return Autodesk.Revit.UI.Result.Cancelled
                        End If

                    End With
                Else
                    Return Autodesk.Revit.UI.Result.Cancelled

                End If
            Catch ex As Autodesk.Revit.Exceptions.OperationCanceledException
                Return Autodesk.Revit.UI.Result.Cancelled
            End Try

            Try
                Dim selectedRef1 As Reference = uidoc.Selection.PickObject(ObjectType.Element, New FittingAndFixturesSelectionFilter(), "Sélectionnez le deuxième raccord de canalisation en cliquant près d'un connecteur....")
                If selectedRef1 IsNot Nothing Then

                    With NearConnector
                        ConnectorTwo = .SelNearConnector(selectedRef1)
                        If ConnectorTwo IsNot Nothing Then
                            Dim Element As Element = .Element
                            NearFamilyInstance = .FamilyInstance
                            Dim CurrentDiameter As Double = .Diameter
                            CurrentPipe = NearConnector.Pipe
                        Else
                            Return Autodesk.Revit.UI.Result.Cancelled
                        End If

                    End With
                Else
                    Return Autodesk.Revit.UI.Result.Cancelled
                End If

            Catch ex As Autodesk.Revit.Exceptions.OperationCanceledException
                Return Autodesk.Revit.UI.Result.Cancelled
            End Try

            ' Ids are compared so that two clicks on the same fitting, possibly near its two
            ' different connectors, are refused before anything is created.
            If CurrentFamilyInstance IsNot Nothing Then
                If CurrentFamilyInstance.Id.Equals(NearFamilyInstance.Id) Then
                    Message = My.Resources.Cls_ElementMustDifferent
                    TaskDialog.Show(My.Resources.Com_MsgErrorTitle, Message)
                    Return Autodesk.Revit.UI.Result.Cancelled

                End If
            End If

            ' BasisZ is each connector's direction axis; the check runs before any transaction
            ' starts, so a rejection leaves the model untouched.
            If CsGeometrieUtils.IsCollinear(ConnectorOne.CoordinateSystem.BasisZ, ConnectorTwo.CoordinateSystem.BasisZ) = False Then
                Message = "Les éléments doivent être collinéaires !."
                TaskDialog.Show(My.Resources.Com_MsgErrorTitle, Message)
                Return Autodesk.Revit.UI.Result.Cancelled
            End If

            Dim Trans As New Transaction(CommandData.Application.ActiveUIDocument.Document, "Place Tuyau")

            ' With no reference pipe from the picks, the user must pick one, because its type and
            ' level drive the new pipe.
            If (CurrentPipe Is Nothing) Then
                CurrentPipe = PickPipe(uidoc)
                If CurrentPipe Is Nothing Then Return Autodesk.Revit.UI.Result.Cancelled
                Dim SystemTypes As IEnumerable(Of Autodesk.Revit.DB.Plumbing.PipingSystemType) =
                    New FilteredElementCollector(doc).OfClass(GetType(Autodesk.Revit.DB.Plumbing.PipingSystemType)).OfType(Of Autodesk.Revit.DB.Plumbing.PipingSystemType)()

                SystemTypes.FirstOrDefault(Function(st) st.SystemClassification = MEPSystemClassification.DomesticHotWater)
            End If

            ' Without a reference pipe the command has already returned Cancelled.
            If CurrentPipe IsNot Nothing Then
                ' Start with a name replaces the name given to the constructor.
                Trans.Start("Insère un Tuyau")
                Try

                    Dim PipeType As DB.Plumbing.PipeType =
                        CurrentPipe.PipeType

                    Dim LevelId As ElementId = CurrentPipe.LevelId
                    ' An id value of -1 means the pipe reports no level, so the level is read from
                    ' its start-level parameter instead.
                    If (LevelId.Value = -1) Then
                        LevelId = CurrentPipe.get_Parameter(DB.BuiltInParameter.RBS_START_LEVEL_PARAM).AsElementId()
                    End If

                    If Not (CurrentPipe.MEPSystem Is Nothing) Then
                        Dim systemTypeElementId As ElementId = CurrentPipe.MEPSystem.GetTypeId()
                        Dim iSystemId As ElementId = CurrentPipe.MEPSystem.Id
                        GetSystemPipe(uidoc, iSystemId)
                        GetSystemPipe(uidoc, systemTypeElementId)
                        GetNamedSystemPipe(uidoc, CurrentPipe.MEPSystem.Name)
                    End If

                    ' Pipe.Create places the pipe between the two connectors and connects both of
                    ' its ends to them in one call.
                    DB.Plumbing.Pipe.Create(doc, PipeType.Id, LevelId, ConnectorOne, ConnectorTwo)
                    Trans.Commit()

                Catch ex As Exception
                    ' Rolling back discards anything created inside the transaction, so a failed
                    ' creation leaves the model as it was before the command.
                    Trans.RollBack()
                    TaskDialog.Show(My.Resources.Com_MsgErrorTitle, ex.Message)
                    Return Autodesk.Revit.UI.Result.Failed
                End Try
            End If

            Return Autodesk.Revit.UI.Result.Succeeded

        Catch ex As Exception
            ' Failures outside the transaction block return Failed without setting Message or
            ' showing a dialog.
            Return Autodesk.Revit.UI.Result.Failed
        End Try
    End Function
    ''' <summary>
    ''' Get Existing tube
    ''' </summary>
    ''' <param name="uidoc"></param>
    Private Function PickPipe(
                      uidoc As UIDocument
                      ) As DB.Plumbing.Pipe

        ' Returns the picked pipe, or Nothing when the pick is cancelled or the element is not a
        ' pipe curve; Execute treats Nothing as Cancelled.
        Dim doc As Document = uidoc.Document
        Dim Tuyau As DB.Plumbing.Pipe
        Tuyau = Nothing
        Try


            ' A cancelled pick gives the caller Nothing; other errors propagate to it.
            Dim selectedRef As Reference = uidoc.Selection.PickObject(ObjectType.Element, New PipeSelectionFilter(), "Sélectionnez un Tuyau...")
            If selectedRef IsNot Nothing Then
                Dim globalPoint As XYZ = selectedRef.GlobalPoint
                CsGeometrieUtils.PointToString(globalPoint, UnitDisplayType.Feet)
                Dim elem As Element = doc.GetElement( _
                                                     selectedRef.ElementId
                                                    )

                ' The category id value is cast to BuiltInCategory so the Select Case can match
                ' it. Only OST_PipeCurves assigns a result; fittings, accessories and plumbing
                ' fixtures fall through and leave Tuyau as Nothing.
                Select Case CType(elem.Category.Id.Value, BuiltInCategory)
                    Case BuiltInCategory.OST_PipeCurves

                        Tuyau = elem

                    Case BuiltInCategory.OST_PipeFitting

                    Case BuiltInCategory.OST_PipeAccessory

                    Case BuiltInCategory.OST_PlumbingFixtures

                End Select
            End If

        Catch ex As Autodesk.Revit.Exceptions.OperationCanceledException
        End Try

        Return Tuyau
    End Function
    ''' <summary>
    ''' Scans every PipingSystemType, keeps those classified as domestic hot or cold water, and
    ''' returns the name of the first one whose id equals Id. It returns an empty string when none
    ''' matches, including when Id is not a piping system type id.
    ''' </summary>
    Private Function GetSystemPipe(uidoc As UIDocument, Id As ElementId) As String
        Dim SystemName As String = String.Empty
        Dim doc As Document = uidoc.Document
        Dim dimensions As IList(Of Element) =
        New FilteredElementCollector(doc).OfClass(GetType(Autodesk.Revit.DB.Plumbing.PipingSystemType)).ToElements()

        For Each pipingType As Autodesk.Revit.DB.Plumbing.PipingSystemType In dimensions

            If (pipingType.SystemClassification = MEPSystemClassification.DomesticHotWater OrElse
            pipingType.SystemClassification = MEPSystemClassification.DomesticColdWater) Then

                If Id = pipingType.Id Then
                        SystemName = pipingType.Name
                        Exit For
                    End If
                End If

        Next

        Return SystemName
    End Function


    ''' <summary>
    ''' Inverse of GetSystemPipe: finds a domestic hot or cold water system type by name. For
    ''' example, "domestic cold water" matches a type named "Domestic Cold Water" because of Option
    ''' Compare Text. The result is InvalidElementId when nothing matches.
    ''' </summary>
    Private Function GetNamedSystemPipe(uidoc As UIDocument, SystemName As String) As ElementId
        Dim doc As Document = uidoc.Document
        Dim SystemId As ElementId = ElementId.InvalidElementId
        Dim dimensions As IList(Of Element) =
        New FilteredElementCollector(doc).OfClass(GetType(Autodesk.Revit.DB.Plumbing.PipingSystemType)).ToElements()

        For Each pipingType As Autodesk.Revit.DB.Plumbing.PipingSystemType In dimensions

            If (pipingType.SystemClassification = MEPSystemClassification.DomesticHotWater OrElse
            pipingType.SystemClassification = MEPSystemClassification.DomesticColdWater) Then

                If SystemName = pipingType.Name Then
                    SystemId = pipingType.Id
                    Exit For
                End If
            End If

        Next

        Return SystemId
    End Function

    ''' <summary>
    ''' The diameter is read with AsDouble and written back unchanged, so it moves in internal units
    ''' with no conversion.
    ''' </summary>
    Private Sub CopyParameters(Source As DB.Plumbing.Pipe, Target As DB.Plumbing.Pipe)

        Dim Dia As Double =
            Source.get_Parameter(BipDiameter).AsDouble()

        Target.get_Parameter(BipDiameter).Set(Dia)
    End Sub

    ''' <summary>
    ''' Returns True when the connector directions are parallel. It also returns True when, for both
    ''' X and Y, the first origin's absolute coordinate minus the second's is below _eps. Otherwise
    ''' the function's default value of False is returned.
    ''' </summary>
    Private Function IsXYAligned(Cn1 As Connector,
                        Cn2 As Connector) As Boolean
        If CsGeometrieUtils.IsParallel(Cn1.CoordinateSystem.BasisZ, Cn2.CoordinateSystem.BasisZ) Then
            IsXYAligned = True
        End If

        If Math.Abs(Cn1.CoordinateSystem.Origin.X) -
           Math.Abs(Cn2.CoordinateSystem.Origin.X) < _eps And
           Math.Abs(Cn1.CoordinateSystem.Origin.Y) -
           Math.Abs(Cn2.CoordinateSystem.Origin.Y) < _eps Then
            IsXYAligned = True
        End If
    End Function
    ''' <summary>
    ''' The command is disabled when no document is open and inside the family editor, since it
    ''' places pipes that need a project document.
    ''' </summary>
    Public Function IsCommandAvailable(applicationData As UIApplication,
                                       selectedCategories As CategorySet) As Boolean _
    Implements IExternalCommandAvailability.IsCommandAvailable

        If applicationData.ActiveUIDocument IsNot Nothing Then
            Return Not applicationData.ActiveUIDocument.Document.IsFamilyDocument
        Else
            Return False
        End If

    End Function
End Class
