Imports Gravity.API.Common
Imports Gravity.API.Common.CsSelectionPipeUtils
Imports Gravity.API.RoutingPreference.Tools
Imports Autodesk.Revit.ApplicationServices
Imports Autodesk.Revit.Attributes
Imports Autodesk.Revit.DB
Imports Autodesk.Revit.DB.Plumbing
Imports Autodesk.Revit.DB.Structure
Imports Autodesk.Revit.UI
Imports Autodesk.Revit.UI.Selection
Imports System.IO
Imports System.Windows.Interop
Imports System.Windows.Media.Imaging

''' <summary>
''' Manual transaction mode: every model change below happens inside the one Transaction opened in
''' Execute.
''' </summary>
<Transaction(TransactionMode.Manual)> _
<Regeneration(RegenerationOption.Manual)> _
<Journaling(JournalingMode.UsingCommandData)>
Public Class CmdPlaceUnionsFitting
    Implements IExternalCommand
    Implements IExternalCommandAvailability

    Public Function Execute(commandData As ExternalCommandData, ByRef message As String, elements As ElementSet) As Result Implements IExternalCommand.Execute
        'Grab the active document
        Dim uiapp As UIApplication = commandData.Application
        Dim uidoc As UIDocument = uiapp.ActiveUIDocument
        Dim app As Application = uiapp.Application
        Dim doc As Document = uidoc.Document
        Dim sel As Autodesk.Revit.UI.Selection.Selection = uidoc.Selection
        'Affection de variables
        'Initialise la piece a NULL pour traiter le cas ou l'utilisateur la selectionne pas par le suite
        Dim PipeElement As Pipe = Nothing
        Dim LastMessage As String = String.Empty
        Dim objSelectionPipeUtils As New CsSelectionPipeUtils(uidoc, "Piquez un endroit sur le tuyau pour placer l'union...")
        PipeElement = objSelectionPipeUtils.SelectPipe
        ' Cancelling the pick ends the command before anything is read from the pipe or the model
        ' is touched.
        If objSelectionPipeUtils.IsCanceled Then Return Result.Cancelled
        'Applique le Point de selection sur le tuyau relevé.
        Dim pipeLocationMedianPoint As XYZ = objSelectionPipeUtils.MedianLinePoint
        Dim MessageMedianLinePoint As String = pipeLocationMedianPoint.PointToString(UnitDisplayType.Meters)
        'Recupere les points du tuyau parent
        Dim pipeParentStart As XYZ = objSelectionPipeUtils.Start
        Dim pipeParentEnd As XYZ = objSelectionPipeUtils.End
        Dim pipeChildStart As Connector = objSelectionPipeUtils.ChildConnectorStart
        Dim pipeChildEnd As Connector = objSelectionPipeUtils.ChildConnectorEnd
        'Niveau du tuyau parent
        Dim LevelId As ElementId = GetLevelId(PipeElement)
        Dim LevelFromPipe As Level = TryCast(PipeElement.Document.GetElement(LevelId), Level)
        Dim pipeElevationParentValue As String = CsConvertUnitUtils.ConvertValueFromInternalUnits(LevelFromPipe.Elevation, UnitDisplayType.Meters)
        'Decalage du niveau du tuyau parent
        Dim pipeParentLevelOffsetValue As String = PipeElement.LevelOffset
        pipeParentLevelOffsetValue = CsConvertUnitUtils.ConvertValueFromInternalUnits(PipeElement.LevelOffset, UnitDisplayType.Meters)
        Dim pipeParentLevel As Level = PipeElement.ReferenceLevel
        'diamètre du tuyau parent
        Dim PipeParentdiameterValue As Double = PipeElement.Parameter(BuiltInParameter.RBS_PIPE_DIAMETER_PARAM).AsDouble()
        'La Famile Union de ce system si dedition est trouvée
        Dim FamilySymbol As FamilySymbol = Nothing
        'Filter sur la famille si trouvée...
        Dim FamilyKey As String = String.Empty
        'Recupere le FamilyKey depuis les préférences de routage
        Dim RoutingPreference As List(Of PipeUnionItem) = PipePreferencesUtils.GetPipeUnionInGroupType(doc, PipeElement.PipeType, RoutingPreferenceRuleGroupType.Unions, CanBeUsedFor.PipingSystem)
        ' Only the first union's Key is kept. It is used solely as a name filter when the dialog
        ' closes without a selected row.
        If RoutingPreference.Count > 0 Then
            FamilyKey = RoutingPreference(0).Key
        Else
            message = "Piquage sur un Tuyau pour placer un Union..." & Chr(13) & Chr(10) &
                "Ne trouve pas d'union approprié pour ce type de tuyau..." & Chr(13) & Chr(10) &
                "Charger dans ce document un Union approprié pour ce type de tuyau, et placez le dans les préférences de routage ..."
            Return Result.Failed
        End If
        ' Create Window 
        Dim dlg As New Gravity.WPF.ListUnion
        Dim helper As New WindowInteropHelper(dlg)
        With dlg
            ' Owning the dialog by Revit's main window keeps it on top of Revit while ShowDialog
            ' blocks.
            helper.Owner = uiapp.MainWindowHandle
            .UnionCollection.Clear()
            .LimitPreference = True  'To see just the selected family Name
            Dim listUnionCollection As ObjectModel.ObservableCollection(Of Gravity.WPF.UnionItem) = .UnionCollection
            ' Rows are added in the same order as RoutingPreference, so the dialog's SelectedIndex
            ' indexes RoutingPreference directly.
            For FamilyNameP As Integer = 0 To RoutingPreference.Count - 1 Step 1
                listUnionCollection.Add(New Gravity.WPF.UnionItem With {
                .Image = ToBitmapImage(RoutingPreference.Item(FamilyNameP).ImageBitmap),
                .FamilyName = RoutingPreference.Item(FamilyNameP).FamilyName,
                .Name = RoutingPreference.Item(FamilyNameP).Name,
                .Description = RoutingPreference.Item(FamilyNameP).Description,
                .IdValue = RoutingPreference.Item(FamilyNameP).FamilySymbol.Id.IntegerValue
                                        })
            Next
            listUnionCollection = Nothing
            .Status = "Sélectionnez un Union dans la liste..."
            dlg.ShowDialog()
            ' A closed or dismissed dialog returns Cancelled before the transaction starts, so
            ' there is nothing to roll back.
            If dlg.DialogResult.HasValue Then
                If dlg.DialogResult.Value Then
                    ' The index of selected item
                    If dlg.SelectedIndex = -1 Then
                        ' With no row selected, falls back to the first pipe fitting type whose
                        ' family name contains FamilyKey. FamilySymbol stays Nothing if none
                        ' matches.
                        FamilySymbol = New FilteredElementCollector(doc).OfClass(GetType(FamilySymbol)).OfCategory(BuiltInCategory.OST_PipeFitting).Cast(Of FamilySymbol)().Where(Function(e) e.Family.Name.Contains(FamilyKey)).FirstOrDefault()
                    Else
                        FamilySymbol = RoutingPreference.Item(dlg.SelectedIndex).FamilySymbol
                    End If
                Else : Return Result.Cancelled
                End If
            Else : Return Result.Cancelled
            End If
        End With
        ' Early Returns inside this Using leave the transaction uncommitted; disposing it then
        ' rolls back the placed fitting and any pipe edits.
        Using ts As New Transaction(commandData.Application.ActiveUIDocument.Document)
            Try
                ts.Start("Place Union")
                'Obtient l'orientation à partir le'axe du tuyau parent...
                Dim TransformOrientation As Transform = Transform.Identity
                Dim TransformOrientationWay As Transform = Transform.Identity
                ' The X axis follows the pipe from its start toward the picked point.
                Dim vectorX As XYZ = (pipeLocationMedianPoint - pipeParentStart).Normalize()
                ' Up, or Y on a vertical pipe, projected square to the pipe.
                Dim refAxis As XYZ = If(vectorX.CrossProduct(XYZ.BasisZ).IsZeroLength(), XYZ.BasisY, XYZ.BasisZ)
                Dim vectorY As XYZ = vectorX.CrossProduct(vectorX.CrossProduct(refAxis)).Normalize().Negate()
                Dim vectorZ As XYZ = vectorY.CrossProduct(vectorX)
                TransformOrientationWay.BasisX = vectorX
                TransformOrientationWay.BasisY = vectorZ
                TransformOrientationWay.BasisZ = vectorY
                'Origin pour le Transform
                TransformOrientationWay.Origin = pipeLocationMedianPoint
                'Place la famille fiting union a partir du niveau du parent
                Dim LocatePipeZ As XYZ = New XYZ(pipeLocationMedianPoint.X, pipeLocationMedianPoint.Y, pipeLocationMedianPoint.Z - LevelFromPipe.ProjectElevation)
                If Not FamilySymbol.IsActive Then
                    FamilySymbol.Activate()
                    doc.Regenerate()
                End If
                Dim newUnionFitting As FamilyInstance = doc.Create.NewFamilyInstance(LocatePipeZ, FamilySymbol, LevelFromPipe, StructuralType.NonStructural)
                MessageMedianLinePoint = TryCast(newUnionFitting.Location, LocationPoint).Point.PointToString(UnitDisplayType.Meters)
                'recale le fitting
                doc.Regenerate()
                'Donne la position du milieu du fitting après recalage
                MessageMedianLinePoint = TryCast(newUnionFitting.Location, LocationPoint).Point.PointToString(UnitDisplayType.Meters)
                'Applique le diamètre du tuyau selectionné sur la famille avant sa connection.
                If Not SetDiameters(newUnionFitting, PipeParentdiameterValue, CsRollingEnumerators.RollingTypeElement.Pipe, LastMessage) Then
                    message = "Piquage sur un Tuyau pour placer un Union..." & Chr(13) & Chr(10) & LastMessage
                    Return Result.Failed
                End If
                'Place le Fitting à partir de l'axe
                CsTransformUtils.SetTransform(doc, newUnionFitting, TransformOrientationWay)
                'Connect le premier tuyau didjoint en respectant l'integriter du tuyau parent
                Dim FitingCon1 As Connector = CsConnectorUtils.GetConnectorClosestTo(newUnionFitting, pipeParentStart)
                Dim LineParentPipeOne As Line = Line.CreateBound(pipeParentStart, FitingCon1.Origin)
                'Change les données Géométriques du PipeParent
                TryCast(PipeElement.Location, LocationCurve).Curve = LineParentPipeOne
                CsConnectorUtils.Connect(FitingCon1.Origin, PipeElement, newUnionFitting)
                'Connect le deuxieme Tuyau et cree le tuyau didjoint sur l'union...
                Dim FitingCon2 As Connector = CsConnectorUtils.GetConnectorClosestTo(newUnionFitting, pipeParentEnd)
                'Test de la  pointe pour eviter une erreur si pas definie
                If PipeElement.MEPSystem Is Nothing Then
                    Dim TaskDialog As New TaskDialog("Place Union")
                    TaskDialog.MainIcon = TaskDialogIcon.TaskDialogIconWarning
                    TaskDialog.MainContent =
                        "le Type de System est non défini !." & Chr(13) & Chr(10) &
                        "L'action va être annulé !."
                    TaskDialog.Show()
                    Return Result.Cancelled
                End If
                ' The second pipe copies the parent's system type, pipe type and reference level.
                Dim SystemTypeId As New ElementId(PipeElement.MEPSystem.GetTypeId.Value)
                'Pour la Famille de pipeType
                Dim PipeTypeId As New ElementId(PipeElement.PipeType.Id.Value)
                Dim LevelId2ndPipe As New ElementId(PipeElement.ReferenceLevel.Id.Value)
                'Place le 2nd tuyau par extrapolation
                Dim pipeCreateMEP_2nd As Autodesk.Revit.DB.Plumbing.Pipe = Autodesk.Revit.DB.Plumbing.Pipe.Create(doc, SystemTypeId, PipeTypeId, LevelId2ndPipe, FitingCon2.Origin, pipeParentEnd)
                'Donne le diametre au tuyau didjoint
                pipeCreateMEP_2nd.Parameter(BuiltInParameter.RBS_PIPE_DIAMETER_PARAM).Set(PipeParentdiameterValue)
                'Connect le tuyau didjoint
                CsConnectorUtils.Connect(FitingCon2.Origin, pipeCreateMEP_2nd, newUnionFitting)
                'Connecte le deuxieme tuyau au connecteur de fin relevé lors de la selection
                If objSelectionPipeUtils.FisEnd IsNot Nothing Then
                    ' Reattaches the connector captured as ChildConnectorEnd before the parent was
                    ' shortened. This happens only when FisEnd is set and connector 1 is still
                    ' free.
                    If Not pipeCreateMEP_2nd.ConnectorManager.Lookup(1).IsConnected Then pipeCreateMEP_2nd.ConnectorManager.Lookup(1).ConnectTo(pipeChildEnd)
                End If
                ts.Commit()
            Catch ex As Exception
                ts.RollBack()
                ' The full exception text is appended to any existing message so Revit shows it on
                ' failure.
                message = message & ex.ToString
                Return Result.Failed
            End Try
        End Using
        'Return success
        Return Result.Succeeded
    End Function

    ''' <summary>
    ''' Writes Diameter (internal units, as read from the pipe) to every one of d, d1 and d2 that
    ''' exists. Returns True if at least one was set, False if none exist.
    ''' </summary>
    Private Function SetDiameters(ByVal fis As FamilyInstance, ByVal Diameter As Double, ByVal RollingType As CsRollingEnumerators.RollingTypeElement, ByRef ErrorMessage As String) As Boolean
        'Analyse la valeur de CstrollingType
        Select Case RollingType
            Case CsRollingEnumerators.RollingTypeElement.Pipe
                With fis
                    'Ensemble  de If Then Else pour gérer la presence de plusieur configuration de scénario
                    'Premier cas ou la variable est (  d )
                    If .LookupParameter("d") IsNot Nothing Then
                        .LookupParameter("d").Set(Diameter)
                        SetDiameters = True
                    End If
                    'Autre cas ou la variable est (  d1 )
                    If .LookupParameter("d1") IsNot Nothing Then
                        .LookupParameter("d1").Set(Diameter)
                        SetDiameters = True
                    End If
                    'Differente Variantes possibles
                    'Second cas ou la variable est (  d2 )
                    If .LookupParameter("d2") IsNot Nothing Then
                        .LookupParameter("d2").Set(Diameter)
                        SetDiameters = True
                    End If
                End With
                If Not SetDiameters Then
                    ErrorMessage = "Pas de paramètre d'occurence de diamètre correspondant trouvé !." & Chr(13) & Chr(10) &
                        "Contrôler les paramètres de diamètres de la famille pour qu'il correspondent à d,d1 ou d2"
                End If
            Case Else
                ErrorMessage = "Pas de paramètre d'occurence de diamètre correspondant trouvé !." & Chr(13) & Chr(10) &
                    "Contrôler les paramètres de diamètres de la famille pour qu'il correspondent à d,d1 ou d2"
        End Select
    End Function

    ''' <summary>
    ''' Pipes with no LevelId (value -1) fall back to their start level parameter.
    ''' </summary>
    Private Function GetLevelId(ByVal ePipe As Pipe) As ElementId
        'recupere le niveau du tuyau d'origine
        Dim LevelId As ElementId = ePipe.LevelId
        'Recupere l'id  du niveau du tuyau d'origine
        If ePipe.LevelId.Value = -1 Then LevelId = ePipe.Parameter(BuiltInParameter.RBS_START_LEVEL_PARAM).AsElementId()
        Return LevelId
    End Function

    ''' <summary>
    ''' Converts a <see cref="Drawing.Bitmap"/> into a WPF <see cref="BitmapImage"/>.
    ''' </summary>
    ''' <param name="sBitmap">The System.Drawing.Bitmap.</param>
    ''' <returns>A BitmapImage.</returns>
    Private Function ToBitmapImage(ByVal sBitmap As Drawing.Bitmap) As BitmapImage
        ' A Nothing bitmap yields an empty BitmapImage, so a union without a preview image still
        ' gets a row.
        Dim bi As New BitmapImage()
        If sBitmap IsNot Nothing Then
            Using memory As New MemoryStream
                sBitmap.Save(memory, System.Drawing.Imaging.ImageFormat.Png)
                ' Rewind the stream...
                memory.Position = 0
                bi.BeginInit()
                bi.StreamSource = memory
                ' OnLoad reads the whole stream during EndInit, so the image stays usable after
                ' the Using disposes the stream.
                bi.CacheOption = BitmapCacheOption.OnLoad
                bi.EndInit()
                ' Freezing makes the image read-only and usable from any thread.
                bi.Freeze()
            End Using
        End If
        Return bi
    End Function

    ''' <summary>
    ''' Usage: Check whether Pipe Placement Command can be executed in the current context.
    ''' </summary>   
    Public Function IsCommandAvailable(applicationData As UIApplication, selectedCategories As CategorySet) As Boolean Implements IExternalCommandAvailability.IsCommandAvailable
        ' Disabled with no open document and in the family editor, since the command needs project
        ' pipes and levels.
        If applicationData.ActiveUIDocument IsNot Nothing Then
            Return Not applicationData.ActiveUIDocument.Document.IsFamilyDocument
        Else : Return False
        End If
    End Function
End Class
