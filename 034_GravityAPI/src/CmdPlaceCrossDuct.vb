' Lets the user pick a point on a round duct and splits the duct there with a cross fitting chosen
' from the duct type's routing preferences. Execute drives the selection, the lookup of candidate
' crosses, the WPF choice dialog and one transaction that places, sizes and orients the fitting
' and rewires the ducts. The selection helper's picked point, end points and end connectors are
' read first, because the duct's curve is replaced later. SetDiameters, GetLevelId and
' ToBitmapImage support Execute, and IsCommandAvailable decides when Revit enables the command.
Imports System.IO
Imports System.Windows.Media.Imaging
Imports Autodesk.Revit
Imports Autodesk.Revit.DB
Imports Autodesk.Revit.DB.Mechanical
Imports Autodesk.Revit.UI
Imports Gravity.API.Common
Imports Gravity.API.RoutingPreference.Tools
Imports Gravity.WPF

''' <summary>
''' Manual transaction mode means Revit opens no transaction for the command, so Execute opens its
''' own only after the dialog has closed and a family symbol is known.
''' </summary>
<Attributes.Transaction(Attributes.TransactionMode.Manual)>
<Attributes.Regeneration(Attributes.RegenerationOption.Manual)>
<Attributes.Journaling(Attributes.JournalingMode.UsingCommandData)>
Public Class CmdPlaceCrossDuct
    Implements IExternalCommand
    Implements IExternalCommandAvailability

    ''' <summary>
    ''' Returns Cancelled on Escape or a dismissed dialog. Returns Failed when no cross is found,
    ''' when no diameter parameter can be set, or when an exception occurs. Otherwise it returns
    ''' Succeeded after one committed transaction.
    ''' </summary>
    Public Function Execute(ByVal commandData As ExternalCommandData, ByRef message As String, ByVal elements As ElementSet) As Result Implements IExternalCommand.Execute

        Dim uiapp As UIApplication = commandData.Application
        Dim uidoc As UIDocument = uiapp.ActiveUIDocument
        Dim app As ApplicationServices.Application = uiapp.Application
        Dim doc As Document = uidoc.Document
        Dim sel As Selection.Selection = uidoc.Selection
        Dim eFilter As Autodesk.Revit.DB.Mechanical.Duct = Nothing
        Dim StrMsgError As String = String.Empty

        ' Sélectionner un tuyau ...
        Dim FSelectionDuct As CsSelectionDuctUtils = New CsSelectionDuctUtils(uidoc, "Piquez un endroit sur le tuyau pour placer la Croix...")
        eFilter = FSelectionDuct.SelectDuct()

        ' sur Echape Sortie ...
        If FSelectionDuct.IsCanceled Then Return Result.Cancelled
        ' These values are copied now because the duct's curve is shortened inside the
        ' transaction, and StartPoint and EndPoint must still describe the original run.
        Dim MedianPoint As XYZ = FSelectionDuct.MedianLinePoint
        Dim sPoint As String = PointToString(MedianPoint, UnitDisplayType.UseDocumentsUnit)
        Dim StartPoint As XYZ = FSelectionDuct.Start
        Dim EndPoint As XYZ = FSelectionDuct.End
        Dim ChildConnectorStart As Connector = FSelectionDuct.ChildConnectorStart
        Dim ChildConnectorEnd As Connector = FSelectionDuct.ChildConnectorEnd
        ' The level drives both the fitting's host level and the height correction applied to its
        ' insertion point.
        Dim nLevelId As ElementId = GetLevelId(eFilter)
        Dim lvl As Level = TryCast(eFilter.Document.GetElement(nLevelId), Level)
        Dim dValue As Double = CsConvertUnitUtils.ConvertValueFromInternalUnits(lvl.Elevation, UnitDisplayType.UseDocumentsUnit)
        Dim dLevelOffSet As Double = CType(eFilter, Autodesk.Revit.DB.MEPCurve).LevelOffset
        dValue = CsConvertUnitUtils.ConvertValueFromInternalUnits(CType(eFilter, Autodesk.Revit.DB.MEPCurve).LevelOffset, UnitDisplayType.UseDocumentsUnit)
        Dim dUpElevation As Level = CType(eFilter, Autodesk.Revit.DB.MEPCurve).ReferenceLevel
        ' The diameter is kept in internal units and set unchanged on the fitting and on the new
        ' duct, so all three stay the same size.
        Dim dDiameter As Double = eFilter.Parameter(BuiltInParameter.RBS_CURVE_DIAMETER_PARAM).AsDouble()

        Dim eFamilySymbol As FamilySymbol = Nothing
        Dim sCrossInGroupFamilyKey As String = String.Empty

        ' Chercher les Croix possibles ...
        Dim lListDuctCrossItem As List(Of DuctCrossItem) = DuctPreferencesUtils.GetDuctCrossInGroupType(doc, eFilter.DuctType, RoutingPreferenceRuleGroupType.Crosses, CanBeUsedFor.Both)
        If lListDuctCrossItem.Count > 0 Then
            Dim eDuctCrossItem As DuctCrossItem = lListDuctCrossItem.Item(0)
            sCrossInGroupFamilyKey = eDuctCrossItem.Key
        Else
            message = "Piquage sur un Tuyau pour placer une Croix..." & vbCrLf &
                "Ne trouve pas de Croix approprié pour ce type de tuyau..." & vbCrLf &
                "Charger dans ce document une Croix approprié pour ce type de tuyau, et placez le dans les préférences de routage ..."
            Return Result.Failed
        End If

        ' La transaction se fairea dans WPF
        Dim fCross As New ListCross()
        ' Setting the owner to Revit's main window handle keeps the modal dialog tied to and above
        ' the Revit window.
        Dim wih As New System.Windows.Interop.WindowInteropHelper(fCross)

        With fCross
            wih.Owner = uiapp.MainWindowHandle
            .CrossCollection.Clear()
            .LimitPreference = True
            With .CrossCollection
                ' Items are added in list order, so the dialog's SelectedIndex maps straight back
                ' to lListDuctCrossItem.
                For nCounter As Integer = 0 To lListDuctCrossItem.Count - 1 Step 1
                    Dim nCrossItem As New Gravity.WPF.CrossItem()
                    nCrossItem.Image = ToBitmapImage(lListDuctCrossItem.Item(nCounter).ImageBitmap)
                    nCrossItem.FamilyName = lListDuctCrossItem.Item(nCounter).FamilyName
                    nCrossItem.Name = lListDuctCrossItem.Item(nCounter).Name
                    nCrossItem.Description = lListDuctCrossItem.Item(nCounter).Description
                    nCrossItem.IdValue = lListDuctCrossItem.Item(nCounter).FamilySymbol.Id.IntegerValue
                    .Add(nCrossItem)
                Next
            End With
            .Status = "Sélectionnez une Croix dans la liste..."
            .ShowDialog()
            ' A DialogResult with no value, or with False, ends the command as Cancelled before
            ' any model change is made.
            If .DialogResult.HasValue Then
                If .DialogResult.Value Then
                    ' OK with nothing selected falls back to the first duct fitting symbol whose
                    ' family name contains the key of the first candidate. That lookup can yield
                    ' Nothing.
                    If .SelectedIndex = -1 Then
                        eFamilySymbol = (From te As FamilySymbol In New FilteredElementCollector(doc).OfClass(GetType(FamilySymbol)).OfCategory(BuiltInCategory.OST_DuctFitting).Cast(Of FamilySymbol)()
                                         Where te.Family.Name.Contains(sCrossInGroupFamilyKey)).FirstOrDefault
                    Else
                        eFamilySymbol = lListDuctCrossItem.Item(fCross.SelectedIndex).FamilySymbol
                    End If
                Else
                    Return Result.Cancelled
                End If
            Else
                Return Result.Cancelled
            End If
        End With

        Using tTrans As New Transaction(commandData.Application.ActiveUIDocument.Document)
            Try

                tTrans.Start("Place Cross")

                Dim tDefault As Transform = Transform.Identity

                Dim tTransform As Transform = Transform.Identity

                ' Builds a frame along the duct, with Z being world up with its component along
                ' the duct removed. For example, X = (1,0,0) gives BasisZ × X = (0,1,0), then Z =
                ' X × (0,1,0) = (0,0,1) and Y = Z × X = (0,1,0), which is the identity
                ' orientation.
                Dim vVectX As XYZ = (MedianPoint - StartPoint).Normalize()
                Dim vVectZ As XYZ = vVectX.CrossProduct(XYZ.BasisZ.CrossProduct(vVectX)).Normalize()
                Dim vVectY As XYZ = vVectZ.CrossProduct(vVectX)

                tTransform.BasisX = vVectX
                tTransform.BasisY = vVectY
                tTransform.BasisZ = vVectZ
                tTransform.Origin = MedianPoint

                ' The Z value is made relative to the level's project elevation because the
                ' instance is placed on that level. For example, a median Z of 12 on a level at 10
                ' gives 2.
                Dim vLocation As New XYZ(MedianPoint.X, MedianPoint.Y, MedianPoint.Z - lvl.ProjectElevation)
                ' A symbol must be active before it can be instanced, and the regeneration makes
                ' the activation take effect before NewFamilyInstance.
                If Not eFamilySymbol.IsActive Then
                    eFamilySymbol.Activate()
                    doc.Regenerate()
                End If
                Dim fisConduite As FamilyInstance = doc.Create.NewFamilyInstance(vLocation, eFamilySymbol, lvl, Autodesk.Revit.DB.Structure.StructuralType.NonStructural)
                Dim sPoint2 As String = PointToString(CType(fisConduite.Location, LocationPoint).Point, UnitDisplayType.UseDocumentsUnit)

                doc.Regenerate()

                Dim sPoint3 As String = PointToString(CType(fisConduite.Location, LocationPoint).Point, UnitDisplayType.UseDocumentsUnit)

                ' Sizing happens before the transform so that the connector positions read
                ' afterwards match the final geometry. Returning here leaves the Using block
                ' without a commit, so the started transaction is disposed uncommitted.
                If Not SetDiameters(fisConduite, dDiameter, CsRollingEnumerators.RollingTypeElement.EndElement, StrMsgError) Then
                    message = "Piquage sur un Tuyau pour placer une Croix..." & vbCrLf &
                        StrMsgError
                    Return Result.Failed
                End If
                ' The fitting must be oriented before the closest-connector lookups, because
                ' connector origins move with the transform.
                CsTransformUtils.SetTransform(doc, fisConduite, tTransform)

                ' The original duct keeps its start and is cut back to the cross connector nearest
                ' that start. The connection is then made at that connector's origin.
                Dim ConnectorClosestStart As Connector = CsConnectorUtils.GetConnectorClosestTo(fisConduite, StartPoint)
                Dim lLine As Curve = Line.CreateBound(StartPoint, ConnectorClosestStart.Origin)
                CType(eFilter.Location, LocationCurve).Curve = lLine
                CsConnectorUtils.Connect(ConnectorClosestStart.Origin, eFilter, fisConduite)

                ' Création du Tuyau vers Croix...
                Dim ConnectorClosestEnd As Connector = CsConnectorUtils.GetConnectorClosestTo(fisConduite, EndPoint)
                ' The new downstream duct copies the original's system type, duct type and
                ' reference level, so it continues the same run past the cross.
                Dim nSystemTypeId As ElementId = New ElementId(eFilter.MEPSystem.GetTypeId.IntegerValue)
                Dim nDuctTypeId As ElementId = New ElementId(eFilter.DuctType.Id.IntegerValue)
                Dim nReferenceLevelId As ElementId = New ElementId(eFilter.ReferenceLevel.Id.IntegerValue)
                ' This runs from the cross connector nearest the old end point to that end point,
                ' and so covers the part of the duct removed by the shortening.
                Dim UpDuct As Autodesk.Revit.DB.Mechanical.Duct = Autodesk.Revit.DB.Mechanical.Duct.Create(doc, nSystemTypeId, nDuctTypeId, nReferenceLevelId, ConnectorClosestEnd.Origin, EndPoint)
                Dim nDiameterParam As Autodesk.Revit.DB.Parameter = UpDuct.Parameter(BuiltInParameter.RBS_CURVE_DIAMETER_PARAM)
                nDiameterParam.Set(dDiameter)
                CsConnectorUtils.Connect(ConnectorClosestEnd.Origin, UpDuct, fisConduite)

                ' connection Lookup(1)
                If Not FSelectionDuct.FisEnd Is Nothing Then
                    If UpDuct.ConnectorManager.Lookup(1).IsConnected = False Then
                        UpDuct.ConnectorManager.Lookup(1).ConnectTo(ChildConnectorEnd)
                    End If
                End If

                tTrans.Commit()

            Catch ex As Exception
                ' Any exception undoes every change made in this transaction and appends the full
                ' exception text to the message Revit shows.
                tTrans.RollBack()
                message += ex.ToString()
                Return Result.Failed
            End Try

        End Using

        Return Result.Succeeded

    End Function


    ''' <summary>
    ''' ## RP - Verify Availability for Command 
    ''' </summary>
    ''' <param name="applicationData">Revit UIApplication Data</param>
    ''' <param name="selectedCategories">CategorySet</param>
    ''' <returns>True : Command is available for apply in Verify Availability</returns>
    ''' <remarks></remarks>
    Public Function IsCommandAvailable(ByVal applicationData As UIApplication, ByVal selectedCategories As CategorySet) As Boolean Implements IExternalCommandAvailability.IsCommandAvailable
        ' The command is enabled only when a document is open and it is a project document rather
        ' than a family document.
        If applicationData.ActiveUIDocument IsNot Nothing Then
            Return Not applicationData.ActiveUIDocument.Document.IsFamilyDocument
        End If
        Return False
    End Function

    ''' <summary>
    ''' Sets the diameter value for a family instance based on its rolling type.
    ''' </summary>
    ''' <param name="fis">The family instance for which to set the diameter value.</param>
    ''' <param name="Diameter">The desired diameter value.</param>
    ''' <param name="RollingType">An enumeration value specifying the rolling type of the family instance.</param>
    ''' <returns>True if the diameter value is successfully set, False otherwise.</returns>
    ''' <remarks>Recherches les paramètres 'd','d1','d2' et 'd3' des Family et les remplis.</remarks>
    Private Function SetDiameters(ByVal fis As FamilyInstance, Diameter As Double, RollingType As CsRollingEnumerators.RollingTypeElement, ByRef ErrorMessage As String) As Boolean
        ' Only EndElement is handled. Any other rolling type sets the error text and returns the
        ' default False.
        If RollingType = CsRollingEnumerators.RollingTypeElement.EndElement Then
            With fis
                ' Every parameter named d, d1, d2 or d3 that exists receives the same diameter.
                ' Success means at least one of them was set.
                If Not .LookupParameter("d") Is Nothing Then
                    .LookupParameter("d").Set(Diameter)
                    SetDiameters = True
                End If
                If Not .LookupParameter("d1") Is Nothing Then
                    .LookupParameter("d1").Set(Diameter)
                    SetDiameters = True
                End If
                ' For d2 and d3, read-only parameters are skipped and do not count as success. The
                ' checks for d and d1 do not look at IsReadOnly.
                If Not .LookupParameter("d2") Is Nothing AndAlso Not .LookupParameter("d2").IsReadOnly Then
                    .LookupParameter("d2").Set(Diameter)
                    SetDiameters = True
                End If
                If Not .LookupParameter("d3") Is Nothing AndAlso Not .LookupParameter("d3").IsReadOnly Then
                    .LookupParameter("d3").Set(Diameter)
                    SetDiameters = True
                End If
            End With
            ' The function result starts as False, so it stays False here only when none of the
            ' four parameters was set.
            If Not SetDiameters Then
                ErrorMessage = "Pas de paramètre d'occurence de diamètre correspondant trouvé !." & vbCrLf &
                    "Contrôler les paramètres de diamètres de la famille pour qu'il correspondent à d,d1,d2 ou d3"
            End If
        Else
            ErrorMessage = "Pas de paramètre d'occurence de diamètre correspondant trouvé !." & vbCrLf &
                "Contrôler les paramètres de diamètres de la famille pour qu'il correspondent à d,d1,d2 ou d3"

        End If
    End Function

    ''' <summary>
    ''' Gets the ElementId of the level associated with a given Duct element.
    ''' If the Duct's LevelId is invalid, it attempts to use the Reference Level parameter.
    ''' </summary>
    ''' <param name="eDuct">The Duct element.</param>
    ''' <returns>The ElementId of the associated level or an empty ElementId if not found.</returns>
    ''' <remarks>This function handles situations where the Duct might not directly store its level ID but uses the "Reference Level" parameter instead.</remarks>
    Private Function GetLevelId(ByVal eDuct As Autodesk.Revit.DB.Mechanical.Duct) As ElementId
        ' A LevelId value of -1 means the duct has no direct level. In that case the start level
        ' parameter supplies the level instead.
        GetLevelId = eDuct.LevelId
        If eDuct.LevelId.Value = -1 Then GetLevelId = eDuct.Parameter(BuiltInParameter.RBS_START_LEVEL_PARAM).AsElementId
    End Function

    ''' <summary>
    ''' Retrieves and displays information about the level associated with a given element.
    ''' </summary>
    ''' <param name="eElement">The element for which to get level information.</param>
    ''' <remarks>This function displays information using a TaskDialog.</remarks>
    Private Sub GetLevelInformation(ByVal eElement As Element)
        ' Valid Id to determine if element uses level:
        If False = eElement.LevelId.Equals(ElementId.InvalidElementId) Then
            ' This branch runs only for elements whose LevelId is valid. It reports the level name
            ' and its elevation, converted to document units.
            Dim sLevelInformation As String = "L'élément est basé sur un niveau."
            Dim nLevelId As ElementId = eElement.LevelId
            Dim lvl As Level = TryCast(eElement.Document.GetElement(nLevelId), Level)
            Dim dElevation As Double = CsConvertUnitUtils.ConvertValueFromInternalUnits(lvl.Elevation, UnitDisplayType.UseDocumentsUnit)
            sLevelInformation = sLevelInformation & (vbLf & "Le nom du niveau est:") & lvl.Name
            sLevelInformation = sLevelInformation & (vbLf & "L'élévation du niveau est:  ") & dElevation.ToString & "cm"
            TaskDialog.Show("Revit", sLevelInformation)
        Else
            TaskDialog.Show("Revit", "L'élément n'est pas basé sur un niveau.")
        End If
    End Sub

    ''' <summary>
    ''' Retrieves and displays information about a given level.
    ''' </summary>
    ''' <param name="eLevel">The level for which to retrieve information.</param>
    ''' <remarks>This function displays information using a TaskDialog.</remarks>
    Private Sub GetLevelInformation(ByVal eLevel As Level)
        ' Same report as the element overload, but it takes the level directly and skips the
        ' level-based check.
        Dim dElevation As Double = CsConvertUnitUtils.ConvertValueFromInternalUnits(eLevel.Elevation, UnitDisplayType.UseDocumentsUnit)
        Dim sLevelInformation As String = "L'élément est basé sur un niveau."
        sLevelInformation = sLevelInformation & (vbLf & "Le nom du niveau est: ") & eLevel.Name
        sLevelInformation = sLevelInformation & (vbLf & "L'élévation du niveau est: ") & dElevation.ToString & "cm"
        TaskDialog.Show("Revit", sLevelInformation)
    End Sub

    ''' <summary>
    ''' Converts a bitmap into a frozen WPF BitmapImage.
    ''' </summary>
    ''' <param name="sBitmap">The bitmap to convert.</param>
    ''' <returns>The converted image, empty if no bitmap is given.</returns>
    Private Function ToBitmapImage(ByVal sBitmap As System.Drawing.Bitmap) As BitmapImage
        ' A Nothing bitmap gives an empty, unfrozen BitmapImage rather than an exception.
        Dim bImage As New BitmapImage()
        If sBitmap IsNot Nothing Then
            Using mStream As New MemoryStream()
                ' The bitmap is written to the stream as PNG, and the stream is rewound so that
                ' the decoder reads it from the start.
                sBitmap.Save(mStream, System.Drawing.Imaging.ImageFormat.Png)
                mStream.Position = 0
                bImage.BeginInit()
                bImage.StreamSource = mStream
                ' OnLoad decodes the whole stream during EndInit, so the image stays usable after
                ' the Using block disposes the stream.
                bImage.CacheOption = BitmapCacheOption.OnLoad
                bImage.EndInit()
                ' Freezing makes the image read-only, which allows the dialog to use it from any
                ' thread.
                bImage.Freeze()
            End Using
        End If
        Return bImage
    End Function

End Class
