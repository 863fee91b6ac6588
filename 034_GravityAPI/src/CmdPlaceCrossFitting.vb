' Revit external command that splits a picked pipe at a picked point by inserting a cross fitting.
' Execute asks CsSelectionPipeUtils for the pipe, the picked point on its centerline, its end
' points and end connectors. It then collects the crosses allowed by the pipe type's routing
' preferences and lists them in the ListCross WPF dialog, converting each preview bitmap with
' ToBitmapImage. Inside one transaction it places the chosen symbol, sizes it with SetDiameters
' and orients it. It then trims the original pipe to the nearest fitting connector and creates a
' second pipe from the opposite connector to the old end. Any exception rolls the whole placement
' back.
Imports System.IO
Imports System.Windows.Interop
Imports System.Windows.Media.Imaging

Imports Autodesk.Revit.ApplicationServices
Imports Autodesk.Revit.Attributes
Imports Autodesk.Revit.DB
Imports Autodesk.Revit.DB.Plumbing
Imports Autodesk.Revit.UI

Imports Gravity.API.Common
Imports Gravity.API.RoutingPreference.Tools
Imports Gravity.WPF

Imports Common = Gravity.API.Common


''' <summary>
''' Manual transaction mode means Revit opens no transaction for the command, so Execute starts,
''' commits or rolls back its own.
''' </summary>
<Transaction(TransactionMode.Manual)>
<Regeneration(RegenerationOption.Manual)>
<Journaling(JournalingMode.UsingCommandData)>
Public Class CmdPlaceCrossFitting
    Implements IExternalCommand
    Implements IExternalCommandAvailability

    Public Function Execute(commandData As ExternalCommandData, ByRef message As String, elements As ElementSet) As Result Implements IExternalCommand.Execute
        Dim uiApp As UIApplication = commandData.Application
        Dim uiDoc As UIDocument = uiApp.ActiveUIDocument
        Dim app As Application = uiApp.Application
        Dim doc As Document = uiDoc.Document
        Dim sel As Selection.Selection = uiDoc.Selection
        Dim errMessage As String = String.Empty
        Dim pipeSel As Pipe = Nothing
        ' After SelectPipe, the selector's properties (cancel flag, picked point, ends, child
        ' connectors, FisEnd) are read throughout Execute.
        Dim csspu As New CsSelectionPipeUtils(uiDoc, "Piquez un endroit sur le tuyau pour placer la Croix...")
        pipeSel = csspu.SelectPipe()
        ' A cancelled pick ends the command before any dialog opens or the model changes.
        If (csspu.IsCanceled) Then
            Return Result.Cancelled
        End If
        Dim thPoint As XYZ = csspu.MedianLinePoint
        Dim strPoint As String = thPoint.PointToString(UnitDisplayType.cm)
        Dim startPoint = csspu.Start
        Dim endPoint = csspu.End
        Dim startConnector = csspu.ChildConnectorStart
        Dim endConnector = csspu.ChildConnectorEnd
        ' GetLevelId falls back to the start-level parameter when LevelId is -1; this level later
        ' hosts the fitting and offsets its insertion height.
        Dim levelpipe As ElementId = GetLevelId(pipeSel)
        Dim basepipeLevel As Level = TryCast(pipeSel.Document.GetElement(levelpipe), Level)
        Dim baseLevelElevation As Double = CsConvertUnitUtils.ConvertValueFromInternalUnits(basepipeLevel.Elevation, UnitDisplayType.cm)
        Dim LevelOffset As Double = pipeSel.LevelOffset
        Dim LevelOffsetConvert = CsConvertUnitUtils.ConvertValueFromInternalUnits(pipeSel.LevelOffset, UnitDisplayType.cm)
        Dim baseLevel As Level = pipeSel.ReferenceLevel
        ' The diameter stays in internal units and is reused unchanged for the fitting's d
        ' parameters and the new downstream pipe, so both halves keep the original size.
        Dim pipeDiameter = pipeSel.Parameter(BuiltInParameter.RBS_PIPE_DIAMETER_PARAM).AsDouble()
        Dim fsCross As FamilySymbol = Nothing
        Dim CrossNameType As String = String.Empty

        ' Only crosses listed in the pipe type's routing preferences are offered; the first
        ' entry's key doubles as a family-name filter when the dialog returns no selection.
        Dim lpCross = Gravity.API.RoutingPreference.Tools.PipePreferencesUtils.GetPipeCrossInGroupType(doc, pipeSel.PipeType, Autodesk.Revit.DB.RoutingPreferenceRuleGroupType.Crosses, CanBeUsedFor.Cross)
        If lpCross.Count > 0 Then
            CrossNameType = lpCross(0).Key
        Else
            ' Returning Failed with a message makes Revit display the text, and nothing has been
            ' modified yet.
            message = "Piquage sur un Tuyau pour placer une Croix..." + vbCrLf +
                "Ne trouve pas de Croix approprié pour ce type de tuyau..." + vbCrLf +
                "Charger dans ce document une Croix approprié pour ce type de tuyau, et placez le dans les préférences de routage ..."
            Return Result.Failed
        End If

        Dim ListCross As New ListCross()
        ' Setting the owner to Revit's main window handle makes the WPF dialog a modal child that
        ' stays in front of Revit.
        Dim wih As New WindowInteropHelper(ListCross)

        With ListCross
            wih.Owner = uiApp.MainWindowHandle
            .CrossCollection.Clear()

            .LimitPreference = True

            With .CrossCollection
                ' CrossCollection is filled in lpCross order, so the dialog's SelectedIndex maps
                ' straight back to an lpCross entry.
                For CptType = 0 To lpCross.Count - 1
                    .Add(New CrossItem With {
                         .Image = ToBitmapImage(lpCross(CptType).ImageBitmap),
                         .FamilyName = lpCross(CptType).FamilyName,
                         .Name = lpCross(CptType).Name,
                         .Description = lpCross(CptType).Description,
                         .IdValue = (lpCross(CptType).FamilySymbol).Id.IntegerValue
                    })
                Next
            End With
            .Status = "Sélectionnez une Croix dans la liste..."
            .ShowDialog()
            If .DialogResult.HasValue Then
                If .DialogResult.Value = True Then
                    ' With OK but no row selected, the first pipe-fitting symbol whose family name
                    ' contains the first preference key is used instead.
                    If .SelectedIndex = -1 Then
                        fsCross = New FilteredElementCollector(doc).OfClass(
                                GetType(FamilySymbol)).OfCategory(
                                    BuiltInCategory.OST_PipeFitting).
                                        Cast(Of FamilySymbol).Where(Function(e As FamilySymbol) _
                                        e.Family.Name.Contains(CrossNameType)).FirstOrDefault()
                    Else
                        fsCross = lpCross(.SelectedIndex).FamilySymbol
                    End If
                Else
                    ' Closing the dialog without OK cancels the command before any transaction
                    ' starts.
                    Return Result.Cancelled
                End If
            Else
                Return Result.Cancelled
            End If
        End With

        ' Transaction
        Using transX = New Transaction(commandData.Application.ActiveUIDocument.Document)

            Try
                transX.Start("Place Cross")

                Dim CoordsTr As Transform

                CoordsTr = Transform.Identity
                CoordsTr = Transform.Identity

                ' The local frame is built from the pipe direction: for X = (1,0,0), X×BasisZ =
                ' (0,-1,0), X×that = (0,0,-1), negated Z = (0,0,1), and Y = Z×X = (0,1,0), a
                ' right-handed frame with Z up. This requires a non-vertical pipe, since X×BasisZ
                ' is zero for a vertical one.
                Dim vecteurX As XYZ = (thPoint - startPoint).Normalize()
                Dim vecteurZ As XYZ = vecteurX.CrossProduct(vecteurX.CrossProduct(XYZ.BasisZ)).Negate
                Dim vecteurY As XYZ = vecteurZ.CrossProduct(vecteurX)

                CoordsTr.BasisX = vecteurX
                CoordsTr.BasisY = vecteurY
                CoordsTr.BasisZ = vecteurZ
                CoordsTr.Origin = thPoint

                ' The level's ProjectElevation is subtracted from the picked Z before placing on
                ' that level; for example, Z 13 ft on a level at 10 ft gives an insertion Z of 3
                ' ft.
                Dim crossStartPoint As New XYZ(thPoint.X, thPoint.Y, thPoint.Z - basepipeLevel.ProjectElevation)

                ' Revit cannot create an instance of an inactive symbol, so it is activated and
                ' the document regenerated first.
                If Not fsCross.IsActive Then
                    fsCross.Activate()
                    doc.Regenerate()
                End If
                Dim fisCross As FamilyInstance = doc.Create.NewFamilyInstance(crossStartPoint, fsCross, basepipeLevel, Autodesk.Revit.DB.Structure.StructuralType.NonStructural)

                Dim pointCross = TryCast(fisCross.Location, LocationPoint).Point.PointToString(UnitDisplayType.cm)
                ' Regenerating updates the new instance before its diameters are set and it is
                ' transformed.
                doc.Regenerate()

                pointCross = TryCast(fisCross.Location, LocationPoint).Point.PointToString(UnitDisplayType.cm)

                ' If no diameter parameter could be written, Failed is returned; the Using block
                ' then disposes the uncommitted transaction, discarding the placed fitting.
                If Not (Me.SetDiameters(fisCross, pipeDiameter, Common.CsRollingEnumerators.RollingTypeElement.Curve, errMessage)) Then
                    message = "Piquage sur un Tuyau pour placer une Croix..." + vbCrLf + errMessage
                    Return Result.Failed
                End If

                ' Orientation is applied after sizing, so the connector positions searched next
                ' reflect the final size and frame.
                CsTransformUtils.SetTransform(doc, fisCross, CoordsTr)
                Dim ptc = CsConnectorUtils.GetConnectorClosestTo(fisCross, startPoint)
                ' The original pipe is trimmed to run from its start to the fitting's nearest
                ' connector, so it becomes the upstream half and keeps its element id.
                TryCast(pipeSel.Location, LocationCurve).Curve = Line.CreateBound(startPoint, ptc.Origin)

                CsConnectorUtils.Connect(ptc.Origin, pipeSel, fisCross)
                ' The fitting connector nearest the old end point feeds the new downstream pipe.
                Dim ptcE = CsConnectorUtils.GetConnectorClosestTo(fisCross, endPoint)

                ' Without a system there is no system type to pass to Pipe.Create, so the user is
                ' warned and Cancelled is returned; disposal then rolls back the fitting and the
                ' trim.
                If pipeSel.MEPSystem Is Nothing Then
                    Dim tTask = New TaskDialog("Place Cross")
                    tTask.MainIcon = TaskDialogIcon.TaskDialogIconWarning
                    tTask.MainContent = "le Type de System est non défini !." & vbCrLf & "L'action va être annulé !."
                    tTask.Show()
                    Return Result.Cancelled
                End If

                ' The system type, pipe type and reference level are copied from the original so
                ' the downstream half matches it.
                Dim systemTypeId As ElementId = New ElementId(pipeSel.MEPSystem.GetTypeId.Value)
                Dim pipeTypeId As ElementId = New ElementId(pipeSel.PipeType.Id.Value)
                Dim levelId As ElementId = New ElementId(pipeSel.ReferenceLevel.Id.Value)

                ' The new pipe runs from the fitting's far connector to the original end point, so
                ' together with the trimmed pipe it covers the original length minus the fitting.
                Dim ndPipe = Pipe.Create(doc, systemTypeId, pipeTypeId, levelId, ptcE.Origin, endPoint)
                ndPipe.Parameter(BuiltInParameter.RBS_PIPE_DIAMETER_PARAM).Set(pipeDiameter)
                CsConnectorUtils.Connect(ptcE.Origin, ndPipe, fisCross)

                ' When the old end was attached to something, Lookup(1) is taken as the new pipe's
                ' end at endPoint and is joined to the saved end connector unless it is already
                ' connected.
                If Not csspu.FisEnd Is Nothing Then
                    If Not ndPipe.ConnectorManager.Lookup(1).IsConnected Then
                        ndPipe.ConnectorManager.Lookup(1).ConnectTo(endConnector)
                    End If
                End If
                transX.Commit()
            Catch xx As Exception
                transX.RollBack()
                message = message & xx.ToString()
                Return Result.Failed
            End Try

        End Using

        Return Result.Succeeded
    End Function

    ''' <summary>
    ''' The command is enabled only in a project document; with no active document, or in the family
    ''' editor, it is greyed out.
    ''' </summary>
    Public Function IsCommandAvailable(applicationData As UIApplication, selectedCategories As CategorySet) As Boolean Implements IExternalCommandAvailability.IsCommandAvailable
        If applicationData.ActiveUIDocument IsNot Nothing Then
            Return Not applicationData.ActiveUIDocument.Document.IsFamilyDocument
        Else
            Return False
        End If
    End Function

#Region "Methods"

    ''' <summary>
    ''' Writes Diameter to each of d, d1, d2 and d3 that exists, skipping d2 or d3 when read-only;
    ''' returns True if at least one was written, otherwise fills ErrorMessage. For a RollingType
    ''' other than Curve nothing is written and False is returned.
    ''' </summary>
    Private Function SetDiameters(fis As FamilyInstance, Diameter As Double, RollingType As Common.CsRollingEnumerators.RollingTypeElement, ByRef ErrorMessage As String) As Boolean
        ' Switch for rolling 
        Dim Sucess As Boolean

        If RollingType = Common.CsRollingEnumerators.RollingTypeElement.Curve Then
            With fis
                If Not .LookupParameter("d") Is Nothing Then
                    .LookupParameter("d").Set(Diameter)
                    Sucess = True
                End If
                If Not .LookupParameter("d1") Is Nothing Then
                    .LookupParameter("d1").Set(Diameter)
                    Sucess = True
                End If
                If Not .LookupParameter("d2") Is Nothing Then
                    If Not .LookupParameter("d2").IsReadOnly Then
                        .LookupParameter("d2").Set(Diameter)
                        Sucess = True
                    End If
                End If
                If Not .LookupParameter("d3") Is Nothing Then
                    If Not .LookupParameter("d3").IsReadOnly Then
                        .LookupParameter("d3").Set(Diameter)
                        Sucess = True
                    End If
                End If
            End With
        End If
        If Not Sucess Then
            ErrorMessage = "Pas de paramètre d'occurence de diamètre correspondant trouvé !." & vbCrLf &
                    "Contrôler les paramètres de diamètres de la famille pour qu'il correspondent à d,d1,d2 ou d3"
        End If

        Return Sucess

    End Function

    ''' <summary>
    ''' A LevelId of -1 marks a pipe without a direct level, so the start-level parameter supplies
    ''' it instead.
    ''' </summary>
    Private Function GetLevelId(ePipe As Pipe) As ElementId

        Dim LevelId = ePipe.LevelId

        If ePipe.LevelId.Value = -1 Then
            LevelId = ePipe.Parameter(BuiltInParameter.RBS_START_LEVEL_PARAM).AsElementId
        End If

        Return LevelId
    End Function

    ''' <summary>
    ''' Shows the element's level name and its elevation in centimetres, or a notice when the
    ''' element has no level.
    ''' </summary>
    Private Sub GetLevelInformation(eElement As Element)

        Dim idlevel As ElementId = eElement.LevelId

        If idlevel.Equals(ElementId.InvalidElementId) Then
            TaskDialog.Show("Revit", "L'élément n'est pas basé sur un niveau.")
        Else
            Dim prLevel As Level = TryCast(eElement.Document.GetElement(eElement.LevelId), Level)
            Dim prElevation As Double = CsConvertUnitUtils.ConvertValueFromInternalUnits(prLevel.Elevation, UnitDisplayType.cm)
            Dim contenu As String = "L'élément est basé sur un niveau."
            contenu += vbLf & "Le nom du niveau est:" & prLevel.Name
            contenu += vbLf & "L'élévation du niveau est:  " + prElevation.ToString() & "cm"
            TaskDialog.Show("Revit", contenu)
        End If

    End Sub

    ''' <summary>
    ''' Same report as the Element overload, for a Level passed directly.
    ''' </summary>
    Private Sub GetLevelInformation(eLevel As Level)

        Dim prElevation As Double = CsConvertUnitUtils.ConvertValueFromInternalUnits(eLevel.Elevation, UnitDisplayType.cm)
        Dim contenu As String = "L'élément est basé sur un niveau."
        contenu += vbLf + "Le nom du niveau est: " + eLevel.Name
        contenu += vbLf + "L'élévation du niveau est: " + prElevation.ToString() + "cm"
        TaskDialog.Show("Revit", contenu)

    End Sub

    ''' <summary>
    ''' Converts a GDI bitmap to a WPF BitmapImage through a PNG stream; a Nothing bitmap yields an
    ''' empty, uninitialised BitmapImage.
    ''' </summary>
    Private Function ToBitmapImage(ByVal sBitmap As System.Drawing.Bitmap) As BitmapImage

        Dim bitmapImage = New BitmapImage()

        If sBitmap Is Nothing Then Return bitmapImage

        Using memory = New MemoryStream()
            sBitmap.Save(memory, System.Drawing.Imaging.ImageFormat.Png)
            ' The stream is rewound after Save so the decoder reads from the start.
            memory.Position = 0
            bitmapImage.BeginInit()
            bitmapImage.StreamSource = memory
            ' OnLoad decodes the whole image during EndInit, so the stream can be disposed
            ' afterwards, and Freeze makes the image usable across threads.
            bitmapImage.CacheOption = BitmapCacheOption.OnLoad
            bitmapImage.EndInit()
            bitmapImage.Freeze()
        End Using
        Return bitmapImage

    End Function

#End Region


End Class
