' Connects two existing pipes with a new pipe segment in the active Revit document. The user picks
' two pipes, each near a connector, and one shared SelectNearConnector resolves the nearest
' connector and the owning pipe after each pick. The command rejects connectors at the same
' location and a pipe picked twice. It then opens a transaction, takes the pipe type and level
' from a reference pipe, and calls Pipe.Create between the two connectors. It commits on success
' and rolls back on any exception. Option Compare Text makes every string = comparison in this
' file case-insensitive, which affects the system-name lookup.
Option Compare Text
#Region "Imports"
Imports Autodesk.Revit
Imports Autodesk.Revit.ApplicationServices
Imports Autodesk.Revit.Attributes
Imports Autodesk.Revit.DB
Imports Autodesk.Revit.DB.Plumbing
Imports Autodesk.Revit.UI
Imports Autodesk.Revit.UI.Selection
Imports Gravity.API.Common

#End Region

''' <summary>
''' Manual transaction mode means Revit opens no transaction for this command, so Execute must start
''' and commit its own before it changes the model.
''' </summary>
<TransactionAttribute(TransactionMode.Manual), _
RegenerationAttribute(RegenerationOption.Manual), JournalingAttribute(JournalingMode.NoCommandData)> _
Public Class CmdInsertPipeBetweenTwoPipe
    Implements IExternalCommand
    Implements IExternalCommandAvailability
    'Constants
    Private Const BipDiameter As BuiltInParameter = BuiltInParameter.RBS_PIPE_DIAMETER_PARAM
    ''' <summary>
    ''' Tolerance in Revit internal units (feet) for comparing connector X and Y coordinates in
    ''' IsXYAligned.
    ''' </summary>
    Private Const _eps As Double = 0.0001

#Region "Methods"
    Public Function Execute(ByVal CommandData As Autodesk.Revit.UI.ExternalCommandData, ByRef Message As String, ByVal Elements As Autodesk.Revit.DB.ElementSet) As Autodesk.Revit.UI.Result _
    Implements Autodesk.Revit.UI.IExternalCommand.Execute
        Dim UiApp As Autodesk.Revit.UI.UIApplication = CommandData.Application
        Dim UiDoc As Autodesk.Revit.UI.UIDocument = UiApp.ActiveUIDocument
        Dim RvtApp As Autodesk.Revit.ApplicationServices.Application = UiApp.Application
        Dim Doc As Autodesk.Revit.DB.Document = UiDoc.Document
        Dim Refer As Autodesk.Revit.DB.Reference
        Dim SelFirstPipe As Autodesk.Revit.DB.Plumbing.Pipe = Nothing
        Dim SelSecondPipe As Autodesk.Revit.DB.Plumbing.Pipe = Nothing
        Dim i1 As Connector = Nothing
        Dim i2 As Connector = Nothing
        Dim SelThirdPipe As Autodesk.Revit.DB.Plumbing.Pipe = Nothing

        ' One instance serves both picks, so its Element, Pipe and Diameter are read right after
        ' each SelNearConnector call.
        Dim SnrFirstPipe As New SelectNearConnector(UiDoc)
        Try
            ' --------------------------------------------------------
            '   Sélectionnez le premier Tuyau (Depart).
            '--------------------------------------------------------
            Try
                ' Pressing Esc during PickObject raises OperationCanceledException, which the
                ' matching Catch turns into Cancelled rather than Failed.
                Refer = UiDoc.Selection().PickObject(ObjectType.Element,
                                                     New PipeSelectionFilter(),
                                            "Sélectionnez le premier Tuyau en cliquant près d'un connecteur...")
                If Refer IsNot Nothing Then
                    With SnrFirstPipe
                        i1 = .SelNearConnector(Refer)
                        If i1 IsNot Nothing Then
                            Dim el1 As Element = .Element
                            SelFirstPipe = .Pipe
                            Dim Dia1 As Double = .Diameter
                            ' The first pipe also becomes the reference pipe, whose type and level
                            ' the new segment inherits.
                            SelThirdPipe = .Pipe
                        Else
                            Return Result.Cancelled
                        End If
                    End With
                Else
                    Return Autodesk.Revit.UI.Result.Cancelled
                End If
            Catch ex As Autodesk.Revit.Exceptions.OperationCanceledException
                Return Autodesk.Revit.UI.Result.Cancelled
            End Try
            ' --------------------------------------------------------
            '   Sélectionnez le deuxieme Tuyau (Destination).
            '--------------------------------------------------------
            Try
                Refer = UiDoc.Selection().PickObject(ObjectType.Element,
                                                     New PipeSelectionFilter(),
                                             "Sélectionnez le deuxième Tuyau en cliquant près d'un connecteur...")
                If Refer IsNot Nothing Then
                    With SnrFirstPipe
                        i2 = .SelNearConnector(Refer)
                        If i2 IsNot Nothing Then
                            Dim el1 As Element = .Element
                            SelSecondPipe = .Pipe
                            Dim Dia1 As Double = .Diameter
                        Else
                            Return Result.Cancelled
                        End If
                    End With
                Else
                    Return Autodesk.Revit.UI.Result.Cancelled
                End If
            Catch ex As Autodesk.Revit.Exceptions.OperationCanceledException
                Return Autodesk.Revit.UI.Result.Cancelled
            End Try
            ' Both connectors are non-null here, because a missing connector returns earlier. Two
            ' connectors at the same point, such as ends that are already joined, cannot bound a
            ' pipe of non-zero length.
            If i1 IsNot Nothing AndAlso i1.Origin.IsAlmostEqualTo(i2.Origin) Then
                '
                ' point de Connexion
                Message = "Les connecteurs doivent être moins proche !."
                TaskDialog.Show(My.Resources.Com_MsgErrorTitle, Message)
                Return Autodesk.Revit.UI.Result.Cancelled
            End If
            ' Picking two connectors on the same pipe would make the new segment run along that
            ' pipe, so identical ids are refused.
            If SelFirstPipe IsNot Nothing AndAlso SelFirstPipe.Id.Equals(SelSecondPipe.Id) Then
                Message = "Les Tuyaux doivent être différents !."
                TaskDialog.Show(My.Resources.Com_MsgErrorTitle, Message)
                Return Autodesk.Revit.UI.Result.Cancelled
            End If
            Dim TOZTrans = New Transaction(CommandData.Application.ActiveUIDocument.Document, "Place un Tuyau")
            ' With no reference pipe, the user picks one through PickPipe. A cancel or a non-pipe
            ' pick there returns Cancelled before any transaction starts.
            If SelThirdPipe Is Nothing Then
                SelThirdPipe = PickPipe(UiDoc)
                If SelThirdPipe Is Nothing Then Return Autodesk.Revit.UI.Result.Cancelled
                Dim sysTypes = New FilteredElementCollector(Doc).OfClass(GetType(Plumbing.PipingSystemType)).OfType(Of Plumbing.PipingSystemType)()
                Dim sysType = sysTypes.FirstOrDefault(Function(st As Plumbing.PipingSystemType) st.SystemClassification = MEPSystemClassification.SupplyHydronic)
            End If
            If SelThirdPipe IsNot Nothing Then
                TOZTrans.Start("Insère un Tuyau")
                Try
                    ' Crée nouveau tuyau 
                    ' Crée un nouveau Tuyau avec segment.
                    Dim thirdPipeType As PipeType = SelThirdPipe.PipeType
                    Dim LevId As ElementId = SelThirdPipe.LevelId
                    ' A LevelId of -1 is the invalid id, so the level then comes from the pipe's
                    ' start-level parameter and Pipe.Create receives a real level.
                    If LevId.Value = -1 Then
                        LevId = SelThirdPipe.Parameter(BuiltInParameter.RBS_START_LEVEL_PARAM).AsElementId
                    End If

                    Dim Id3 As ElementId = Nothing
                    Dim ids As ElementId = Nothing
                    ' MEPSystem is Nothing for a pipe that belongs to no system, and the system
                    ' lookups are then skipped.
                    If Not SelThirdPipe.MEPSystem Is Nothing Then
                        Id3 = SelThirdPipe.MEPSystem.GetTypeId
                        ids = SelThirdPipe.MEPSystem.Id
                        ' Obtenir le nom du Systeme du tuyau sélectionnée .
                        ' pour alimenter  le nouveau tuyau.
                        Dim SystemName As String = GetSystemPipe(UiDoc, ids) ' Systeme sélectionnée par Id.
                        Dim SystemName2 As String = GetSystemPipe(UiDoc, Id3)  ' Typesysteme

                        Dim SysId As ElementId = GetNamedSystemPipe(UiDoc, SelThirdPipe.MEPSystem.Name)
                    End If

                    ' Pipe.Create with two connectors places the segment between i1 and i2 and
                    ' joins it to them. If Revit rejects the geometry, the exception reaches the
                    ' Catch below.
                    Autodesk.Revit.DB.Plumbing.Pipe.Create(Doc, thirdPipeType.Id, LevId, i1, i2)

                    TOZTrans.Commit()
                Catch ex As Exception
                    ' RollBack discards everything done since Start, so a failed creation leaves
                    ' the document unchanged before the error is shown and Failed is returned.
                    TOZTrans.RollBack()
                    TaskDialog.Show(My.Resources.Com_MsgErrorTitle, ex.Message)
                    Return Autodesk.Revit.UI.Result.Failed
                End Try
            End If
            Return Autodesk.Revit.UI.Result.Succeeded
        Catch Ex As Exception
            ' Exceptions raised outside the transaction block end here as Failed, and Message is
            ' left as it was.
            Return Autodesk.Revit.UI.Result.Failed
        End Try

    End Function

    Public Function IsCommandAvailable(ByVal applicationData As UIApplication, ByVal selectedCategories As CategorySet) As Boolean _
    Implements IExternalCommandAvailability.IsCommandAvailable
        ' The command is greyed out when no document is open or when a family document is active.
        ' The selected categories play no part.
        If Not applicationData.ActiveUIDocument Is Nothing Then
            Return Not applicationData.ActiveUIDocument.Document.IsFamilyDocument
        Else
            Return False
        End If
    End Function

#End Region

#Region "Private Methods"

    ''' <summary>
    ''' Returns Nothing for fittings, accessories and fixtures, and also when the pick is cancelled;
    ''' other exceptions propagate to the caller.
    ''' </summary>
    Private Function PickPipe(uidoc As UIDocument) As Autodesk.Revit.DB.Plumbing.Pipe
        Dim doc As Document = uidoc.Document
        '
        Dim ThirdPipe As Autodesk.Revit.DB.Plumbing.Pipe = Nothing

        Try
            Dim refer As Reference = uidoc.Selection().PickObject(ObjectType.Element, New PipeSelectionFilter(), "Sélectionnez un Tuyau...")
            If refer IsNot Nothing Then
                Dim PointOnElement As XYZ = refer.GlobalPoint
                Dim StringCord As String = CsGeometrieUtils.PointToString(PointOnElement, UnitDisplayType.Internal)
                Dim elem As Element = doc.GetElement(refer.ElementId)
                ' Only OST_PipeCurves produces a result. The empty case and any unlisted category
                ' both leave ThirdPipe as Nothing.
                Select Case CType(elem.Category.Id.Value, BuiltInCategory)
                    Case BuiltInCategory.OST_PipeAccessory, _
                        BuiltInCategory.OST_PipeFitting, _
                        BuiltInCategory.OST_PlumbingFixtures
                    Case BuiltInCategory.OST_PipeCurves
                        ThirdPipe = CType(elem, Autodesk.Revit.DB.Plumbing.Pipe)
                End Select

            End If

        Catch Ex As Autodesk.Revit.Exceptions.OperationCanceledException
            ' Ne rien faire
        End Try
        Return ThirdPipe
    End Function
    ''' <summary>
    ''' Scans every PipingSystemType in the document and considers only the hydronic supply and
    ''' return classifications. It returns the name of the first one whose Id equals Id. Any other
    ''' Id, including one with a different classification, yields String.Empty.
    ''' </summary>
    Private Function GetSystemPipe(uidoc As UIDocument, Id As ElementId) As String
        Dim doc As Document = uidoc.Document
        Dim ret As String = String.Empty
        ' parcours liste coillection.
        Dim listdRefPlan As IList(Of Element) = New FilteredElementCollector(doc) _
                                                     .OfClass(GetType(Autodesk.Revit.DB.Plumbing.PipingSystemType)) _
                                                     .ToElements()
        For Each st As Plumbing.PipingSystemType In listdRefPlan
            If st.SystemClassification = MEPSystemClassification.SupplyHydronic OrElse
                 st.SystemClassification = MEPSystemClassification.ReturnHydronic Then
                ' Check current piping system
                ' to see if it matches the selected one
                If Id = st.Id Then
                    ret = st.Name
                    Exit For
                End If
            End If
        Next
        Return ret

    End Function

    ''' <summary>
    ''' Runs the same scan as GetSystemPipe but matches by name and returns the type's Id, or
    ''' InvalidElementId when nothing matches.
    ''' </summary>
    Private Function GetNamedSystemPipe(uidoc As UIDocument, SystemName As String) As ElementId
        Dim doc As Document = uidoc.Document
        Dim ret As ElementId = Autodesk.Revit.DB.ElementId.InvalidElementId
        ' parcours liste coillection.
        Dim listdRefPlan As IList(Of Element) = New FilteredElementCollector(doc) _
                                                     .OfClass(GetType(Autodesk.Revit.DB.Plumbing.PipingSystemType)) _
                                                     .ToElements()
        For Each st As Plumbing.PipingSystemType In listdRefPlan
            If st.SystemClassification = MEPSystemClassification.SupplyHydronic OrElse
                 st.SystemClassification = MEPSystemClassification.ReturnHydronic Then
                ' Check current piping system
                ' to see if it matches the selected one
                If SystemName = st.Name Then
                    ret = st.Id
                    Exit For
                End If
            End If
        Next
        Return ret
    End Function
    ''' <summary>
    ''' Copies the diameter as the raw internal-unit double, so no unit conversion takes place
    ''' between the two pipes.
    ''' </summary>
    Private Sub CopyParameters(Source As Plumbing.Pipe, Target As Plumbing.Pipe)
        Dim Dia As Double = Source.Parameter(BipDiameter).AsDouble
        Target.Parameter(BipDiameter).Set(Dia)
    End Sub

    ''' <summary>
    ''' Returns True when CsGeometrieUtils.IsParallel reports the connectors' Z axes parallel, or
    ''' when their origins match in X and Y within _eps, ignoring Z. For example, origins (1, 2, 0)
    ''' and (1.00005, 2, 5) differ by 0.00005 in X, below 0.0001, so the result is True even if the
    ''' axes are not parallel. Because `And` does not short-circuit, both differences are always
    ''' computed.
    ''' </summary>
    Private Function IsXYAligned(Cn1 As Connector, Cn2 As Connector) As Boolean
        Dim ret As Boolean
        ' verifie si les deux point sont parralele.
        If CsGeometrieUtils.IsParallel(Cn1.CoordinateSystem.BasisZ, Cn2.CoordinateSystem.BasisZ) Then
            ret = True
        End If
        If (Math.Abs(Cn1.CoordinateSystem.Origin.X - Cn2.CoordinateSystem.Origin.X) < _eps) And
           (Math.Abs(Cn1.CoordinateSystem.Origin.Y - Cn2.CoordinateSystem.Origin.Y) < _eps) Then
            ret = True
        End If
        Return ret
    End Function

#End Region

End Class
