' Splits a picked pipe with a tee fitting. It gathers tee families from the pipe type's junction
' routing preferences and offers them in a WPF list owned by the Revit window. The chosen tee is
' placed at the picked point and its d, d1 and d2 instance parameters are set to the pipe
' diameter. The tee is then rotated so its X axis follows the pipe. Inside one transaction, the
' original pipe is cut back to the tee connector nearest its start, and a new pipe is drawn from
' the connector nearest the old end out to that end, with both pipes connected to the tee.
' Failures report through message and return Failed. A cancelled pick, a dismissed dialog or a
' pipe with no system returns Cancelled.
Imports System.Collections.Generic
Imports System.Linq

Imports System.Windows.Media.Imaging
Imports System.Drawing
Imports System.Drawing.Imaging
Imports System.IO
Imports System.Windows.Interop

Imports Autodesk.Revit
Imports Autodesk.Revit.Attributes
Imports Autodesk.Revit.UI
Imports Autodesk.Revit.DB
Imports Autodesk.Revit.DB.Plumbing
Imports Autodesk.Revit.DB.Structure

Imports Gravity.API.Common
Imports Gravity.API.RoutingPreference.Tools
Imports Gravity.WPF

<Autodesk.Revit.Attributes.Transaction(TransactionMode.Manual),
     Autodesk.Revit.Attributes.Regeneration(RegenerationOption.Manual),
     Autodesk.Revit.Attributes.Journaling(JournalingMode.UsingCommandData)>
Public Class CmdPlaceTeeFitting
    Implements IExternalCommand
    Implements IExternalCommandAvailability

    ''' <summary>
    ''' The run follows a fixed order: selection and level lookup, tee choice, then one "Place Tee"
    ''' transaction. In that transaction the tee is placed, sized, rotated, and then connected.
    ''' Connector positions are only read after the rotation, because they move with the instance.
    ''' </summary>
    Public Function Execute(commandData As ExternalCommandData, ByRef message As String, elements As ElementSet) As Result Implements IExternalCommand.Execute
        Dim uiapp As UIApplication = commandData.Application
        Dim uidoc As UIDocument = uiapp.ActiveUIDocument
        Dim app As Autodesk.Revit.ApplicationServices.Application = uiapp.Application
        Dim doc As Document = uidoc.Document
        Dim Selection As Autodesk.Revit.UI.Selection.Selection = uidoc.Selection
        Dim ElectedPipe As Pipe = Nothing
        Dim ActionMessage As String = String.Empty

        Try

            ' On commence par sélectionner le pipe sur lequel on va placer le Té
            Dim SelectionPipeUtils As New Gravity.API.Common.CsSelectionPipeUtils(uidoc, "Piquez un endroit sur le tuyau pour placer le Té...")
            ' The selection helper gives the pipe, the picked point on its line, both pipe end
            ' points and the connectors at those ends. Start is the end kept by the shortened
            ' pipe, and Ended becomes the far end of the new pipe.
            ElectedPipe = SelectionPipeUtils.SelectPipe
            If SelectionPipeUtils.IsCanceled Then Return Result.Cancelled
            Dim MedianLinePoint As XYZ = SelectionPipeUtils.MedianLinePoint
            Dim SelectedLinePoint As String = MedianLinePoint.PointToString(Gravity.API.Common.UnitDisplayType.DisplayUnit)
            Dim Start As XYZ = SelectionPipeUtils.Start
            Dim Ended As XYZ = SelectionPipeUtils.End
            Dim StartConnector As Connector = SelectionPipeUtils.ChildConnectorStart
            Dim EndConnector As Connector = SelectionPipeUtils.ChildConnectorEnd

            ' GetLevelId falls back to the start-level parameter when the pipe reports no LevelId.
            Dim NewLevelId As ElementId = GetLevelId(ElectedPipe)
            ' If the id does not resolve to a Level, OldLevel is Nothing and the elevation read
            ' throws; the outer Catch turns that into Result.Failed.
            Dim OldLevel As Level = TryCast(ElectedPipe.Document.GetElement(NewLevelId), Level)
            Dim OldLevelElevation As Double = Gravity.API.Common.CsConvertUnitUtils.ConvertValueFromInternalUnits(OldLevel.Elevation, Gravity.API.Common.UnitDisplayType.DisplayUnit)
            Dim LevelOffset As Double = ElectedPipe.LevelOffset
            Dim LevelOffsetDisplay As Double = Gravity.API.Common.CsConvertUnitUtils.ConvertValueFromInternalUnits(ElectedPipe.LevelOffset, Gravity.API.Common.UnitDisplayType.DisplayUnit)
            Dim ReferenceLevel As Level = ElectedPipe.ReferenceLevel
            ' The diameter stays in Revit internal units (feet) and is reused both for the tee
            ' parameters and for the new pipe.
            Dim Diameter As Double = ElectedPipe.Parameter(BuiltInParameter.RBS_PIPE_DIAMETER_PARAM).AsDouble

            ' Affectation du FamilySymbole que l'on va placer sur le Té de Piquage
            Dim FamilySymbol As FamilySymbol = Nothing
            Dim FamilyName As String = String.Empty
            ' Only tee items allowed as a tee branch in the Junctions group of this pipe type's
            ' routing preferences are returned. The first item's key is kept as FamilyName, the
            ' fallback used when the list has no selection.
            Dim PipeTeeItems As List(Of PipeTeeItem) = PipePreferencesUtils.GetPipeTeeInGroupType(doc,
                                                                                                  ElectedPipe.PipeType,
                                                                                                  RoutingPreferenceRuleGroupType.Junctions,
                                                                                                  CanBeUsedFor.TeeBranch)
            ' With no such tee, nothing is placed. The message tells the user to load a suitable
            ' tee and add it to the routing preferences.
            If PipeTeeItems.Count > 0 Then
                FamilyName = PipeTeeItems(0).Key
            Else
                message = "Piquage sur un Tuyau pour placer un té..." & vbCrLf &
                          "Ne trouve pas de Té approprié pour ce type de tuyau..." & vbCrLf &
                          "Charger dans ce document un Té approprié pour ce type de tuyau, et placez le dans les préférences de routage ..."
                Return Result.Failed
            End If

            Dim Tees As New ListTee
            ' Setting the WindowInteropHelper owner to Revit's main window keeps the WPF dialog in
            ' front of, and tied to, Revit.
            Dim wih As New WindowInteropHelper(Tees)
            With Tees
                wih.Owner = uiapp.MainWindowHandle
                ' The collection is cleared and then filled in PipeTeeItems order, so the dialog's
                ' SelectedIndex indexes straight back into PipeTeeItems.
                .TeeCollection.Clear()
                .LimitPreference = True
                With .TeeCollection
                    For Items As Integer = 0 To PipeTeeItems.Count - 1
                        ' Each row carries the preview image converted for WPF, the family and
                        ' type names, the description and the symbol's integer id.
                        .Add(
                            New TeeItem With {
                                    .Image = ToBitmapImage(PipeTeeItems(Items).ImageBitmap),
                                    .FamilyName = PipeTeeItems(Items).FamilyName,
                                    .Name = PipeTeeItems(Items).Name,
                                    .Description = PipeTeeItems(Items).Description,
                                    .IdValue = PipeTeeItems(Items).FamilySymbol.Id.IntegerValue
                                 })
                    Next
                End With
                .Status = "Sélectionnez un té dans la liste..."
                .ShowDialog()
                ' DialogResult is a nullable Boolean: False or Nothing (window closed) goes to the
                ' Else branch and returns Cancelled.
                If .DialogResult Then
                    If CBool(.DialogResult) Then
                        ' An accepted dialog with no row selected falls back to the first
                        ' pipe-fitting symbol whose family name contains FamilyName, which may be
                        ' Nothing.
                        If .SelectedIndex = -1 Then
                            FamilySymbol = (From items As FamilySymbol In
                                                      New FilteredElementCollector(doc).OfClass(GetType(FamilySymbol)).OfCategory(BuiltInCategory.OST_PipeFitting)
                                            Where items.Family.Name.Contains(FamilyName)
                                            ).FirstOrDefault

                        Else
                            FamilySymbol = PipeTeeItems(.SelectedIndex).FamilySymbol
                        End If
                    End If
                Else
                    Return Result.Cancelled
                End If
            End With

            ' This catches the fallback query finding no matching symbol.
            If FamilySymbol Is Nothing Then
                message = "Piquage sur un Tuyau pour placer un té..." & vbCrLf &
                          "Ne trouve pas de Té approprié pour ce type de tuyau..."
                Return Result.Failed
            End If

            ' The Using block disposes the transaction on every exit. A return before Commit
            ' discards everything done inside it.
            Using ts As New Transaction(commandData.Application.ActiveUIDocument.Document)
                Try
                    ts.Start("Place Tee")

                    ' The transform converting between world coordinates 
                    ' and this instance family coordinates:

                    Dim et As Transform = Transform.Identity

                    ' The direction runs from the kept pipe end to the picked point, so it lies
                    ' along the pipe.
                    Dim DirectionWS As XYZ = MedianLinePoint - Start

                    Dim nz As XYZ = DirectionWS.Normalize
                    ' If the pipe is within about 2.6 degrees of vertical (|cos| above 0.999),
                    ' crossing it with Z would give a near-zero vector, so X is used as the
                    ' reference instead.
                    Dim RefAxis As XYZ = If(Math.Abs(nz.DotProduct(XYZ.BasisZ)) > 0.999, XYZ.BasisX, XYZ.BasisZ)
                    ' nx is the part of RefAxis at right angles to the pipe: -(nz × (nz × Ref)).
                    ' For a pipe along +X, nz × Z = (0,-1,0) and nz × that = (0,0,-1). Negated,
                    ' this gives nx = (0,0,1), and then ny = nx × nz = (0,1,0).
                    Dim nx As XYZ = nz.CrossProduct(nz.CrossProduct(RefAxis)).Normalize.Negate
                    Dim ny As XYZ = nx.CrossProduct(nz)

                    ' Mapping X to the pipe direction, Y to ny and Z to nx gives a right-handed
                    ' frame, since nz × ny = nx. For a pipe along +X this frame equals the
                    ' identity rotation, with its origin moved to the picked point.
                    et.BasisX = nz
                    et.BasisY = ny
                    et.BasisZ = nx
                    et.Origin = MedianLinePoint

                    'Place Tee complete 
                    Dim OrigineTEE = New XYZ(MedianLinePoint.X, MedianLinePoint.Y, MedianLinePoint.Z - OldLevel.ProjectElevation)
                    ' A symbol must be activated before instances of it can be created, and the
                    ' regeneration makes the activation take effect first.
                    If Not FamilySymbol.IsActive Then
                        FamilySymbol.Activate()
                        doc.Regenerate()
                    End If
                    Dim fi As FamilyInstance = doc.Create.NewFamilyInstance(OrigineTEE, FamilySymbol, OldLevel, StructuralType.NonStructural)
                    SelectedLinePoint = CType(fi.Location, LocationPoint).Point.PointToString(Gravity.API.Common.UnitDisplayType.DisplayUnit)
                    ' Regenerating updates the new instance's location and geometry before later
                    ' steps read them.
                    doc.Regenerate()
                    SelectedLinePoint = CType(fi.Location, LocationPoint).Point.PointToString(Gravity.API.Common.UnitDisplayType.DisplayUnit)

                    'Pour ajuster les diamètres formes D,D1 et D2
                    'Dans cette partie le Té est déjà placé à 90 degrés par rapport au Piquage.
                    'Il n'y a pas de position à corriger. À condition que les formes d,d1 et d2 soient correctement positionnées
                    If Not SetDiameters(fi, Diameter, Gravity.API.Common.CsRollingEnumerators.RollingTypeElement.Permanent, ActionMessage) Then
                        message = "Piquage sur un Tuyau pour placer un té..." & vbCrLf & ActionMessage
                        ts.RollBack()
                        Return Result.Failed
                    End If

                    'on fait pivoter le piquez pour être dans le même alignement que le Tuyau Original
                    Gravity.API.Common.CsTransformUtils.SetTransform(doc, fi, et)

                    'Renvoi dans le Té, le connecteur le plus proche du point de piquage 
                    Dim NearestConnectorFamilyInstance As Connector = CsConnectorUtils.GetConnectorClosestTo(fi, Start)

                    'on raccourcit le tuyau selectionné
                    CType(ElectedPipe.Location, LocationCurve).Curve = Autodesk.Revit.DB.Line.CreateBound(Start, NearestConnectorFamilyInstance.Origin)

                    ' On connecte le tuyau au Fitting
                    CsConnectorUtils.Connect(NearestConnectorFamilyInstance.Origin, ElectedPipe, fi)

                    'on trouve le connecteur du Té le plus proche de l'extrémité du tuyau
                    Dim NearestConnectorFamilyInstance1 As Connector = CsConnectorUtils.GetConnectorClosestTo(fi, Ended)

                    ' On crée un nouveau tuyau, sur le niveau du premier et reconnecté au té.
                    If ElectedPipe.MEPSystem Is Nothing Then
                        Dim td As New TaskDialog("Place Tee") With {.MainIcon = TaskDialogIcon.TaskDialogIconWarning,
                                                                    .MainContent = "le Type de System est non défini !." & vbCrLf &
                                                                                   "L'action va être annulé !."}
                        td.Show()
                        Return Result.Cancelled
                    End If

                    ' The new segment takes the system type, pipe type and reference level of the
                    ' original pipe.
                    Dim PipingSystemType As ElementId = New ElementId(ElectedPipe.MEPSystem.GetTypeId.Value)
                    Dim pipetypeId As ElementId = New ElementId(ElectedPipe.PipeType.Id.Value)
                    Dim levelId As ElementId = New ElementId(ElectedPipe.ReferenceLevel.Id.Value)
                    ' The new pipe spans from the tee connector to the old end point, Ended, on
                    ' the original reference level.
                    Dim NewPipe As Autodesk.Revit.DB.Plumbing.Pipe = Autodesk.Revit.DB.Plumbing.Pipe.Create(doc, PipingSystemType, pipetypeId, levelId, NearestConnectorFamilyInstance1.Origin, Ended)
                    Dim NewCurve As Curve = NewPipe.GetCurve

                    ' affecte le même diamètre que le piquage original
                    NewPipe.Parameter(BuiltInParameter.RBS_PIPE_DIAMETER_PARAM).[Set](Diameter)

                    'Connecte le nouveau tuyau au Té
                    CsConnectorUtils.Connect(NearestConnectorFamilyInstance1.Origin, NewPipe, fi)

                    ' When FisEnd is set, connector 1 of the new pipe is linked to EndConnector
                    ' from the selection, unless it is already connected.
                    If Not SelectionPipeUtils.FisEnd Is Nothing Then ' Il se peut que le piquage soit à mi-distance de la ligne.
                        If Not NewPipe.ConnectorManager.Lookup(1).IsConnected Then
                            NewPipe.ConnectorManager.Lookup(1).ConnectTo(EndConnector)
                        End If
                    End If

                    ts.Commit()

                Catch ex As Exception
                    ' The full exception text is appended to message, then the transaction is
                    ' rolled back.
                    message = message & ex.ToString
                    ts.RollBack()
                    Return Result.Failed
                End Try
            End Using

        Catch ex As Exception
            ' This outer handler covers the selection, level lookup and dialog steps, which run
            ' before any transaction is open.
            message = message & ex.ToString
            Return Result.Failed
        End Try

        Return Result.Succeeded

    End Function

    ''' <summary>
    ''' The command is enabled only with an open document that is a project, not a family being
    ''' edited.
    ''' </summary>
    Function IsCommandAvailable(applicationData As UIApplication, selectedCategories As CategorySet) As Boolean Implements IExternalCommandAvailability.IsCommandAvailable
        Return applicationData.ActiveUIDocument IsNot Nothing AndAlso
               Not applicationData.ActiveUIDocument.Document.IsFamilyDocument

    End Function

    ''' <summary>
    ''' Vérifier d'abord s'il n'y pas un D pour l'occurence avant de vérifier pour un D1 ou un D2.
    ''' P-e un D1 aussi s'il n'y a pas de D. (Cas des pièces formées sans aucun D qui doit donc être vérifié par D1,D2...)
    ''' 
    ''' </summary>
    ''' <param name="fis"></param>
    ''' <param name="Diameter"></param>
    ''' <param name="RollingType"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function SetDiameters(fis As FamilyInstance,
                                  Diameter As Double,
                                  RollingType As CsRollingEnumerators.RollingTypeElement,
                                  ByRef ErrorMessage As String) As Boolean

        ' Result starts False and becomes True if at least one of d, d1 or d2 exists. Every one
        ' present is set to the same diameter. For example, a family with only d1 and d2 gets both
        ' set and returns True.
        Dim Result As Boolean
        ' Only the Permanent rolling type writes parameters. Any other type returns False at once.
        If RollingType = CsRollingEnumerators.RollingTypeElement.Permanent Then
            With fis
            If Not .LookupParameter("d") Is Nothing Then
                .LookupParameter("d").[Set](Diameter)
                Result = True
            End If
            If Not .LookupParameter("d1") Is Nothing Then
                .LookupParameter("d1").[Set](Diameter)
                Result = True
            End If
            If Not .LookupParameter("d2") Is Nothing Then
                .LookupParameter("d2").[Set](Diameter)
                Result = True
            End If
            End With
            If Not Result Then
                ErrorMessage = "Pas de paramètre d'occurence de diamètre correspondant trouvé !." & vbCrLf &
                                "Contrôler les paramètres de diamètres de la famille pour qu'il correspondent à d,d1 ou d2"
            End If
        Else
            ' ErrorMessage is always written for non-Permanent types. In Permanent mode it is
            ' written only when none of d, d1 or d2 exists.
            ErrorMessage = "Pas de paramètre d'occurence de diamètre correspondant trouvé !." & vbCrLf &
                            "Contrôler les paramètres de diamètres de la famille pour qu'il correspondent à d,d1 ou d2"
        End If
        Return Result

    End Function

    ''' <summary>
    ''' A pipe whose LevelId is invalid is given the level from its start-level parameter. That id
    ''' is returned as is, even if it is invalid too.
    ''' </summary>
    Private Function GetLevelId(ePipe As Pipe) As ElementId
            Dim LevelId As ElementId = ePipe.LevelId
            If ePipe.LevelId.Value = ElementId.InvalidElementId.Value Then
                LevelId = ePipe.Parameter(BuiltInParameter.RBS_START_LEVEL_PARAM).AsElementId()
            End If
            Return LevelId
    End Function

    ''' <summary>
    ''' An element with no level gets a notice and an early return. Otherwise its level name and
    ''' elevation, in display units, are shown.
    ''' </summary>
    Private Sub GetLevelInformation(eElement As Element)
        If eElement.LevelId.Equals(ElementId.InvalidElementId) Then
            TaskDialog.Show("Revit", "L'élément n'est pas basé sur un niveau.")
            Return
        End If
        Dim CurrentLevel As Level = TryCast(eElement.Document.GetElement(eElement.LevelId), Level)
        Dim ElevationInFeet As Double = CsConvertUnitUtils.ConvertValueFromInternalUnits(CurrentLevel.Elevation, UnitDisplayType.DisplayUnit)
        Dim messageString As String = "L'élément est basé sur un niveau."
        messageString += ControlChars.Lf & "Le nom du niveau est:" & CurrentLevel.Name
        messageString += ControlChars.Lf & "L'élévation du niveau est:  " & ElevationInFeet.ToString() & "cm"
        TaskDialog.Show("Revit", messageString)
    End Sub
    ''' <summary>
    ''' This overload works on a Level directly, so it skips the level-based check.
    ''' </summary>
    Private Sub GetLevelInformation(eLevel As Level)
        Dim ElevationInFeet As Double = CsConvertUnitUtils.ConvertValueFromInternalUnits(eLevel.Elevation, UnitDisplayType.DisplayUnit)

        Dim messageString As String = "L'élément est basé sur un niveau."
        messageString += ControlChars.Lf & "Le nom du niveau est: " & eLevel.Name
        messageString += ControlChars.Lf & "L'élévation du niveau est: " & ElevationInFeet.ToString() & "cm"
        TaskDialog.Show("Revit", messageString)
    End Sub

    ''' <summary>Retourne le BitmapImage pour être affiché par WPF</summary>
    ''' <param name="sBitmap">System.Drawing.Bitmap</param>
    ''' <returns>System.Windows.Media.Imaging.BitmapImage</returns>
    ''' <remarks></remarks>
    Private Function ToBitmapImage(sBitmap As System.Drawing.Bitmap) As BitmapImage
        ' L'image est stocké temporairement en mémoire le temps de l'éxecution, aucune donnée n'est enregistré physiquement sur le disque !.
        Dim BitmapImage As New BitmapImage()

        ' A Nothing bitmap yields an empty, uninitialised BitmapImage, and no exception is thrown.
        If sBitmap IsNot Nothing Then
            Using memory As New MemoryStream()
                ' The bitmap is encoded as PNG in memory, and the stream is rewound to 0 so the
                ' decoder reads it from the start.
                sBitmap.Save(memory, ImageFormat.Png)
                memory.Position = 0
                BitmapImage.BeginInit()
                BitmapImage.StreamSource = memory
                ' OnLoad decodes the whole image during EndInit, so the stream can be disposed
                ' when the Using block ends.
                BitmapImage.CacheOption = BitmapCacheOption.OnLoad
                BitmapImage.EndInit()
                ' Freezing makes the image read-only, so WPF can use it from any thread.
                BitmapImage.Freeze()
            End Using
        End If
        Return BitmapImage

    End Function


End Class
