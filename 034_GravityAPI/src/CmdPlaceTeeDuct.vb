' Two Revit external commands split a picked duct by inserting a fitting at the picked point: a
' tee for junctions or a union. Each command has the user pick a point on a duct, reads its end
' points, end connectors, level and diameter, lists matching fittings from the duct type's routing
' preferences in a WPF dialog, and then works inside one transaction. There it inserts and orients
' the fitting, sizes it, trims the original duct to the fitting and creates a second duct from the
' fitting to the old end. The two classes differ only in the routing rule group, the dialog and
' the fitting kind that SetDiameters accepts.
Imports Autodesk.Revit
Imports Autodesk.Revit.Attributes
Imports Autodesk.Revit.DB
Imports Autodesk.Revit.DB.Mechanical
Imports Autodesk.Revit.DB.Structure
Imports Autodesk.Revit.UI
Imports Gravity.API.Common
Imports Gravity.API.Common.CsRollingEnumerators
Imports Gravity.API.RoutingPreference.Tools
Imports Gravity.WPF

''' <summary>
''' Manual transaction mode means Revit opens no transaction for this command, so Execute starts,
''' commits or rolls back its own "Place Tee" transaction around every model change.
''' </summary>
<Transaction(TransactionMode.Manual)> _
<Regeneration(RegenerationOption.Manual)> _
<Journaling(JournalingMode.NoCommandData)> _
Public Class CmdPlaceTeeDuct
    Implements IExternalCommand
    Implements IExternalCommandAvailability


#Region "Interface"

    ''' <summary>
    ''' Order matters here: the selection helper must run first, because the duct, the picked point
    ''' and both end points feed every later step. The level and the diameter must be read before
    ''' the transaction, and the dialog must finish before anything is written to the model. An
    ''' early return before the transaction leaves the model untouched.
    ''' </summary>
    Public Function Execute(commandData As ExternalCommandData, ByRef message As String, elements As Autodesk.Revit.DB.ElementSet) As Result Implements IExternalCommand.Execute

        Dim uiapp As UIApplication = commandData.Application
        Dim uiDoc As UIDocument = uiapp.ActiveUIDocument
        Dim app As Autodesk.Revit.ApplicationServices.Application = uiapp.Application
        Dim Doc As Document = uiDoc.Document
        Dim eDuctSel As Autodesk.Revit.UI.Selection.Selection = uiDoc.Selection
        Dim fNewfis As FamilyInstance
        Dim eDuct As Duct = Nothing
        Dim strErrorMessage As String = String.Empty

        ' Select an element in Revit
        '-----------------------------------------------------------------------------
        '1.0
        '1.1 Sélectionner une gaine et la couper
        '-----------------------------------------------------------------------------
        Dim osds As New CsSelectionDuctUtils(uiDoc, "Piquez un endroit sur une Gaine pour placer le Té...")
        ' SelectDuct runs the interactive pick. IsCanceled is tested before any result is used,
        ' because a cancelled pick gives no usable duct or point.
        eDuct = osds.SelectDuct
        If osds.IsCanceled Then Return Result.Cancelled
        ' The picked point projected on the duct's centre line. The fitting's origin and the split
        ' position both come from it.
        Dim pLoc1 As XYZ = osds.MedianLinePoint
        '-----------------------------------------------------------------------------
        '2.0
        '2.1 Obtenir les points d'extremités de la gaine
        '-----------------------------------------------------------------------------
        Dim sLoc1 As String = pLoc1.PointToString(UnitDisplayType.CentiMeter)
        ' Both end points are copied before the duct's curve is reassigned in the transaction. The
        ' new duct is still drawn to the original end after the old duct has been shortened.
        Dim ptStart As XYZ = osds.Start
        Dim ptEnd As XYZ = osds.End
        '2.1 .1 determiner les connecteurs existants
        Dim cStart As Connector = osds.ChildConnectorStart
        ' Connectors that were attached to the duct's ends before the split. cEnd is reattached to
        ' the new downstream duct near the end of the transaction.
        Dim cEnd As Connector = osds.ChildConnectorEnd
        '-----------------------------------------------------------------------------
        '3.0
        '3.1 Obtenir le niveau de la gaine
        '-----------------------------------------------------------------------------
        Dim ID As ElementId = GetLevelId(eDuct)
        Dim ductLevel As Level = TryCast(eDuct.Document.GetElement(ID), Level)
        Dim iLevel As Double = CsConvertUnitUtils.ConvertValueFromInternalUnits(ductLevel.Elevation, UnitDisplayType.CentiMeter)
        Dim OffsetDuct As Double = eDuct.LevelOffset
        Dim iOFfset As Double = CsConvertUnitUtils.ConvertValueFromInternalUnits(eDuct.LevelOffset, UnitDisplayType.CentiMeter)
        Dim RefLevel As Level = eDuct.ReferenceLevel
        ' Diameter in internal units, read from the built-in round-duct diameter parameter. The
        ' same raw value is written to the fitting and to the new duct, so all three parts match.
        Dim DiamDuct As Double = eDuct.Parameter(BuiltInParameter.RBS_CURVE_DIAMETER_PARAM).AsDouble
        Dim tapStartType As FamilySymbol = Nothing

        '-----------------------------------------------------------------------------
        '4.0
        '4.1 Sélectionner un Té pour la jonction
        '4.1.1 Rechercher dans le document un Té existant dans le group ayant le meme système
        '4.1.2 Selectionner un Té dans la liste
        '-----------------------------------------------------------------------------
        Dim TapStart As DuctTeeItem
        Dim tapName As String = String.Empty
        ' Only fittings from the junction rule group of this duct's type are offered. An empty
        ' list ends the command with Failed and an explanatory message before any dialog opens.
        Dim lstTapStart As List(Of DuctTeeItem) = DuctPreferencesUtils.GetDuctTeeInGroupType(Doc, eDuct.DuctType, RoutingPreferenceRuleGroupType.Junctions, CanBeUsedFor.Jonction)
        If lstTapStart.Count > 0 Then
            TapStart = lstTapStart(0)
            ' The first candidate's Key is kept as the name fragment for the fallback search when
            ' the dialog closes with no row selected.
            tapName = TapStart.Key
        Else
            message = (((("Piquage sur une Gaine pour placer un té..." & vbCrLf) _
                        + "Ne trouve pas de Té approprié pour ce type de Gaine..." & vbCrLf) _
                        + "Charger dans ce document un Té approprié pour ce type de Gaine, et placez le dans les préférences de routage ..."))
            Return Autodesk.Revit.UI.Result.Failed
        End If
        Dim mWinTeeStart As New ListTee
        ' Setting the WPF window's owner to Revit's main window handle keeps the modal list
        ' parented to Revit instead of floating as a separate top-level window.
        Dim helper As New System.Windows.Interop.WindowInteropHelper(mWinTeeStart)
        With mWinTeeStart
            helper.Owner = uiapp.MainWindowHandle
            .TeeCollection.Clear()
            .LimitPreference = True
            With .TeeCollection
                ' One dialog row per candidate, in list order, so SelectedIndex maps straight back
                ' to lstTapStart. IdValue holds the symbol's integer id.
                For I As Integer = 0 To lstTapStart.Count - 1
                    .Add(New TeeItem With {
                      .Image = ToBitmapImage(lstTapStart(I).ImageBitmap),
                      .FamilyName = lstTapStart(I).FamilyName,
                      .Name = lstTapStart(I).Name,
                      .Description = lstTapStart(I).Description,
                      .IdValue = lstTapStart(I).FamilySymbol.Id.IntegerValue})
                Next
            End With
            .Status = "Sélectionnez un té dans la liste..."
            .ShowDialog()
            ' DialogResult is nullable. No value (window closed) and False both end the command as
            ' Cancelled, and only True goes on to choose a symbol.
            If .DialogResult.HasValue Then
                If .DialogResult.Value Then
                    ' With no row selected, this falls back to the first duct-fitting symbol
                    ' whose family name contains the first list item's Key. It is a substring
                    ' match in collector order. A Nothing result throws inside the Try, and
                    ' the exception rolls back and returns Failed.
                    If .SelectedIndex = -1 Then
                        tapStartType = (From e As FamilySymbol In New FilteredElementCollector(Doc).OfClass(GetType(FamilySymbol)).OfCategory(BuiltInCategory.OST_DuctFitting) _
                                       Where e.Family.Name.Contains(tapName)).FirstOrDefault()
                    Else
                        ' A selected row index picks the FamilySymbol from the same list that
                        ' filled the dialog.
                        tapStartType = lstTapStart(.SelectedIndex).FamilySymbol
                    End If
                Else
                    Return Result.Cancelled
                End If
            Else
                Return Result.Cancelled
            End If
        End With
        '-----------------------------------------------------------------------------
        '4.0
        '4.1 Insérer le Té
        '4.1.1 orienter le Té
        '4.1.2 Affecter le bon diamètre
        '4.1.3 Connecter le Té
        '-----------------------------------------------------------------------------
        Using eTrans = New Transaction(commandData.Application.ActiveUIDocument.Document)
            ' Any exception between Start and Commit reaches the Catch, which rolls the
            ' transaction back, appends the exception text to message and returns Failed.
            Try
                eTrans.Start("Place Tee")

                Dim tfRotate As Transform = Transform.Identity

                Dim tf As Transform = Transform.Identity
                ' The local frame for the fitting, with X pointing from the picked point back
                ' toward the duct start. Y = Z × X is horizontal and perpendicular to the duct,
                ' and Z = X × Y completes a right-handed frame. Example: start (0,0,0), pick
                ' (10,0,0) gives X (-10,0,0), Y (0,-10,0), Z (0,0,100). Once normalised these are
                ' (-1,0,0), (0,-1,0) and (0,0,1).
                Dim Xx As XYZ = ptStart.Subtract(pLoc1)
                Dim Yx As XYZ = XYZ.BasisZ.CrossProduct(Xx)
                Dim Zx As XYZ = Xx.CrossProduct(Yx)

                ' normalize the axes
                Xx = Xx.Normalize()
                Yx = Yx.Normalize()
                Zx = Zx.Normalize()
                ' set transform of current instance
                tf.BasisX = Xx
                tf.BasisY = Yx
                tf.BasisZ = Zx
                ' The origin is the picked point itself, so applying tf moves the fitting onto the
                ' duct's centre line as well as rotating it.
                tf.Origin = pLoc1

                ' The level's project elevation is subtracted from Z. The point passed with the
                ' level then holds the height above that level: a pick at Z 12 on a level at 10 is
                ' placed at 2.
                Dim ptInsert As XYZ = New XYZ(pLoc1.X, pLoc1.Y, (pLoc1.Z - ductLevel.ProjectElevation))
                ' A FamilySymbol must be active before an instance of it can be created. The
                ' regeneration makes the activation take effect before NewFamilyInstance uses it.
                If Not tapStartType.IsActive Then
                    tapStartType.Activate()
                    Doc.Regenerate()
                End If
                Dim Newfis = Doc.Create.NewFamilyInstance(ptInsert, tapStartType, ductLevel, StructuralType.NonStructural)

                Dim ptFinal As XYZ = DirectCast(Newfis.Location, LocationPoint).Point
                Dim sLoc As String = ptFinal.PointToString(UnitDisplayType.CentiMeter)

                ' Regeneration updates the new instance's geometry and location before its
                ' location is read again and before its parameters and connectors are used.
                Doc.Regenerate()

                ptFinal = DirectCast(Newfis.Location, LocationPoint).Point
                sLoc = ptFinal.PointToString(UnitDisplayType.CentiMeter)

                '4.1 .2 donner un diamètre à la jonction
                If SetDiameters(Newfis, DiamDuct, RollingTypeElement.Jonction, strErrorMessage) Then
                Else
                    message = "Piquage sur une Gaine pour placer un té..." & _
                    vbCrLf & strErrorMessage
                    Return Autodesk.Revit.UI.Result.Failed
                End If

                'rotate
                CsTransformUtils.SetTransform(Doc, Newfis, tf)

                '4.1 .3 connecter et couper
                Dim NewStart As Connector = CsConnectorUtils.GetConnectorClosestTo(Newfis, ptStart)
                DirectCast(eDuct.Location, LocationCurve).Curve = Line.CreateBound(ptStart, NewStart.Origin)

                ' Connect joins the trimmed duct to the fitting at the connector origin that the
                ' duct now ends on.
                CsConnectorUtils.Connect(NewStart.Origin, eDuct, Newfis)

                '--------------------------------------------------------------------------------------------
                '4.2 créer une nouvelle gaine avec les connecteurs apropriés
                '--------------------------------------------------------------------------------------------

                '4.2.2 chercher un connecteur libre
                Dim NewEnd As Connector = CsConnectorUtils.GetConnectorClosestTo(Newfis, ptEnd)
                ' The new duct takes its system type, duct type and reference level from the
                ' original duct, through fresh ElementIds built from their integer values.
                Dim NewIdSystem As New ElementId(eDuct.MEPSystem.GetTypeId.IntegerValue)
                Dim NewIdType As New ElementId(eDuct.DuctType.Id.IntegerValue)
                Dim NewIdLevel As New ElementId(eDuct.ReferenceLevel.Id.IntegerValue)
                ' Drawn from the fitting's downstream connector to the original end point captured
                ' before the trim, so together the two ducts cover the old length minus the
                ' fitting.
                Dim NewDuct As Duct = Duct.Create(Doc, NewIdSystem, NewIdType, NewIdLevel, NewEnd.Origin, ptEnd)
                NewDuct.GetCurve()

                'Diam New Duct = Diam Old Duct
                NewDuct.Parameter(BuiltInParameter.RBS_CURVE_DIAMETER_PARAM).[Set](DiamDuct)

                ' Joins the new duct to the fitting before any link to the downstream element is
                ' tried.
                CsConnectorUtils.Connect(NewEnd.Origin, NewDuct, Newfis)
                '4.2.3 Connecter 
                If osds.FisEnd IsNot Nothing Then
                    If Not NewDuct.ConnectorManager.Lookup(1).IsConnected Then
                        NewDuct.ConnectorManager.Lookup(1).ConnectTo(cEnd)
                    End If
                End If

                ' Commit makes the fitting, the trimmed duct and the new duct permanent together,
                ' so a failure at any earlier step leaves none of them in the model.
                eTrans.Commit()

            Catch ex As Exception
                eTrans.RollBack()
                message += ex.ToString()
                Return Autodesk.Revit.UI.Result.Failed
            End Try
        End Using
        Return Autodesk.Revit.UI.Result.Succeeded
    End Function

    ''' <summary>
    ''' The command is enabled only when a document is open in the UI and it is a project, not a
    ''' family document. With no active UI document it returns False.
    ''' </summary>
    Public Function IsCommandAvailable(applicationData As UIApplication, selectedCategories As CategorySet) As Boolean Implements IExternalCommandAvailability.IsCommandAvailable
        Return If(applicationData.ActiveUIDocument IsNot Nothing, Not applicationData.ActiveUIDocument.Document.IsFamilyDocument, False)
    End Function
#End Region

#Region "Private methodes"
    ''' <summary>
    ''' Writes the same diameter to each of the instance parameters d, d1 and d2 that exists and
    ''' returns True if at least one was found. In this class only the Jonction kind is handled: any
    ''' other kind, or a family with none of the three names, returns False and fills ErrorMessage.
    ''' </summary>
    Private Function SetDiameters(fis As FamilyInstance, Diameter As Double, RollingType As RollingTypeElement, ByRef ErrorMessage As String) As Boolean
        Dim bReturn As Boolean
        'Set the diameter parameters of the instance according to type
        If RollingType = RollingTypeElement.Jonction Then
            With fis
                If .LookupParameter("d") IsNot Nothing Then
                    .LookupParameter("d").[Set](Diameter)
                    bReturn = True
                End If
                If .LookupParameter("d1") IsNot Nothing Then
                    .LookupParameter("d1").[Set](Diameter)
                    bReturn = True
                End If
                If .LookupParameter("d2") IsNot Nothing Then
                    .LookupParameter("d2").[Set](Diameter)
                    bReturn = True
                End If
            End With
        End If
        If Not bReturn Then
            ErrorMessage = ("Pas de paramètre d'occurence de diamètre correspondant trouvé !." & vbCrLf) _
                + "Contrôler les paramètres de diamètres de la famille pour qu'il correspondent à d,d1 ou d2"

        End If
        Return bReturn
    End Function

    ''' <summary>
    ''' Uses the duct's LevelId unless its value is -1 (invalid). In that case the level comes from
    ''' the duct's built-in start-level parameter.
    ''' </summary>
    Private Function GetLevelId(eDuct As Duct) As ElementId
        Dim pId As ElementId = eDuct.LevelId
        '  retorne invalidElementId
        If eDuct.LevelId.Value = -1 Then
            pId = eDuct.Parameter(BuiltInParameter.RBS_START_LEVEL_PARAM).AsElementId
        End If
        Return pId
    End Function

    ''' <summary>
    ''' Shows a dialog with the element's level name and elevation converted to centimetres. If
    ''' LevelId is invalid, the dialog says the element is not level-based.
    ''' </summary>
    Private Sub GetLevelInformation(eElement As Element)
        If eElement.LevelId.Equals(ElementId.InvalidElementId) Then
            'Not hosted on a level show some text
            TaskDialog.Show("Revit", "L'élément n'est pas basé sur un niveau.")
        Else
            'Hosted on level get the level information 
            Dim lvl As Level = TryCast(eElement.Document.GetElement(eElement.LevelId), Level)
            Dim lvlElev As Double = CsConvertUnitUtils.ConvertValueFromInternalUnits(lvl.Elevation, UnitDisplayType.CentiMeter)
            Dim dialogText As String = "L'élément est basé sur un niveau."
            dialogText += vbLf + "Le nom du niveau est:" + lvl.Name
            dialogText += vbLf + "L'élévation du niveau est:  " + lvlElev.ToString() + "cm"

            TaskDialog.Show("Revit", dialogText)
        End If
    End Sub

    ''' <summary>
    ''' Overload for a Level already in hand. It shows the same name and centimetre elevation text
    ''' without the hosting check.
    ''' </summary>
    Private Sub GetLevelInformation(eLevel As Level)

        Dim lvlElev As Double = CsConvertUnitUtils.ConvertValueFromInternalUnits(eLevel.Elevation, UnitDisplayType.CentiMeter)
        Dim dialogText As String = "L'élément est basé sur un niveau."
        dialogText += vbLf + "Le nom du niveau est: " + eLevel.Name

        dialogText += vbLf + "L'élévation du niveau est: " + lvlElev.ToString() + "cm"

        TaskDialog.Show("Revit", dialogText)
    End Sub

    ''' <summary>
    ''' Converts a GDI bitmap to a WPF image by encoding it as PNG into a memory stream. OnLoad
    ''' caching reads the whole stream during EndInit, so disposing the stream afterwards is fine.
    ''' Freeze makes the image read-only and usable across threads. A Nothing bitmap yields an
    ''' empty, uninitialised BitmapImage.
    ''' </summary>
    Private Function ToBitmapImage(sBitmap As System.Drawing.Bitmap) As System.Windows.Media.Imaging.BitmapImage
        Dim BtI As New System.Windows.Media.Imaging.BitmapImage
        If sBitmap Is Nothing Then Return BtI
        Using ms As New System.IO.MemoryStream()
            sBitmap.Save(ms, System.Drawing.Imaging.ImageFormat.Png)
            ms.Position = 0
            With BtI
                .BeginInit()
                .StreamSource = ms
                .CacheOption = System.Windows.Media.Imaging.BitmapCacheOption.OnLoad
                .EndInit()
                .Freeze()
            End With
        End Using
        Return BtI
    End Function
#End Region

End Class

''' <summary>
''' Same flow as CmdPlaceTeeDuct, but it offers fittings from the Unions routing group in the union
''' list dialog and runs its own "Place Unions" transaction.
''' </summary>
<Transaction(TransactionMode.Manual)> _
<Regeneration(RegenerationOption.Manual)> _
<Journaling(JournalingMode.NoCommandData)> _
Public Class CmdPlaceUnionsDuct
    Implements IExternalCommand
    Implements IExternalCommandAvailability


#Region "Interface"

    ''' <summary>
    ''' The sequence is identical to the tee command: pick, read geometry and level, choose a union,
    ''' then insert, size, orient, trim, create the downstream duct and reconnect inside one
    ''' transaction.
    ''' </summary>
    Public Function Execute(commandData As ExternalCommandData, ByRef message As String, elements As Autodesk.Revit.DB.ElementSet) As Result Implements IExternalCommand.Execute

        Dim uiapp As UIApplication = commandData.Application
        Dim uiDoc As UIDocument = uiapp.ActiveUIDocument
        Dim app As Autodesk.Revit.ApplicationServices.Application = uiapp.Application
        Dim Doc As Document = uiDoc.Document
        Dim eDuctSel As Autodesk.Revit.UI.Selection.Selection = uiDoc.Selection
        Dim fNewfis As FamilyInstance
        Dim eDuct As Duct = Nothing
        Dim strErrorMessage As String = String.Empty

        ' Select an element in Revit
        '-----------------------------------------------------------------------------
        '1.0
        '1.1 Sélectionner une gaine et la couper
        '-----------------------------------------------------------------------------
        Dim osds As New CsSelectionDuctUtils(uiDoc, "Piquez un endroit sur la Gaine pour placer l'union...")
        ' A cancelled pick returns Cancelled before any duct data is read.
        eDuct = osds.SelectDuct
        If osds.IsCanceled Then Return Result.Cancelled
        Dim pLoc1 As XYZ = osds.MedianLinePoint
        '-----------------------------------------------------------------------------
        '2.0
        '2.1 Obtenir les points d'extremités de la gaine
        '-----------------------------------------------------------------------------
        Dim sLoc1 As String = pLoc1.PointToString(UnitDisplayType.CentiMeter)
        ' The original end points are kept here because the duct's curve is replaced later, and
        ' the new duct must still reach the old end.
        Dim ptStart As XYZ = osds.Start
        Dim ptEnd As XYZ = osds.End
        '2.1 .1 determiner les connecteurs existants
        Dim cStart As Connector = osds.ChildConnectorStart
        Dim cEnd As Connector = osds.ChildConnectorEnd
        '-----------------------------------------------------------------------------
        '3.0
        '3.1 Obtenir le niveau de la gaine
        '-----------------------------------------------------------------------------
        Dim ID As ElementId = GetLevelId(eDuct)
        Dim ductLevel As Level = TryCast(eDuct.Document.GetElement(ID), Level)
        Dim iLevel As Double = CsConvertUnitUtils.ConvertValueFromInternalUnits(ductLevel.Elevation, UnitDisplayType.CentiMeter)
        Dim OffsetDuct As Double = eDuct.LevelOffset
        Dim iOFfset As Double = CsConvertUnitUtils.ConvertValueFromInternalUnits(eDuct.LevelOffset, UnitDisplayType.CentiMeter)
        Dim RefLevel As Level = eDuct.ReferenceLevel
        Dim DiamDuct As Double = eDuct.Parameter(BuiltInParameter.RBS_CURVE_DIAMETER_PARAM).AsDouble
        Dim unionType As FamilySymbol = Nothing

        '-----------------------------------------------------------------------------
        '4.0
        '4.1 Sélectionner un Union pour la gaine
        '4.1.1 Rechercher dans le document un Union existant dans le group ayant le meme système
        '4.1.2 Selectionner un Union dans la liste
        '-----------------------------------------------------------------------------
        Dim UnionStart As DuctUnionItem
        Dim UnionName As String = String.Empty
        ' Candidates come from the Unions rule group of the duct's type. With none, the command
        ' fails with a message asking the user to load a union and add it to the routing
        ' preferences.
        Dim lstUnion As List(Of DuctUnionItem) = DuctPreferencesUtils.GetDuctUnionInGroupType(Doc, eDuct.DuctType, RoutingPreferenceRuleGroupType.Unions, CanBeUsedFor.Jonction)
        If lstUnion.Count > 0 Then
            UnionStart = lstUnion(0)
            UnionName = UnionStart.Key
        Else
            message = (((("Piquage sur une Gaine pour placer un Union..." & vbCrLf) _
                        + "Ne trouve pas d'union approprié pour ce type de gaine..." & vbCrLf) _
                        + "Charger dans ce document un Union approprié pour ce type de gaine, et placez le dans les préférences de routage ..."))
            Return Autodesk.Revit.UI.Result.Failed
        End If
        Dim mWinTeeStart As New ListUnion
        Dim helper As New System.Windows.Interop.WindowInteropHelper(mWinTeeStart)
        With mWinTeeStart
            helper.Owner = uiapp.MainWindowHandle
            .UnionCollection.Clear()
            .LimitPreference = True
            With .UnionCollection
                ' Rows are added in list order, so the dialog's SelectedIndex indexes lstUnion
                ' directly.
                For I As Integer = 0 To lstUnion.Count - 1
                    .Add(New UnionItem With {
                      .Image = ToBitmapImage(lstUnion(I).ImageBitmap),
                      .FamilyName = lstUnion(I).FamilyName,
                      .Name = lstUnion(I).Name,
                      .Description = lstUnion(I).Description,
                      .IdValue = lstUnion(I).FamilySymbol.Id.IntegerValue})
                Next
            End With
            .Status = "Sélectionnez un Union dans la liste..."
            .ShowDialog()
            If .DialogResult.HasValue Then
                If .DialogResult.Value Then
                    ' With no row selected, the first duct-fitting symbol whose family name
                    ' contains the first candidate's Key is used. Nothing found makes the later
                    ' IsActive call throw, and the Catch then returns Failed.
                    If .SelectedIndex = -1 Then
                        unionType = (From e As FamilySymbol In New FilteredElementCollector(Doc).OfClass(GetType(FamilySymbol)).OfCategory(BuiltInCategory.OST_DuctFitting) _
                                       Where e.Family.Name.Contains(UnionName)).FirstOrDefault()
                    Else
                        unionType = lstUnion(.SelectedIndex).FamilySymbol
                    End If
                Else
                    Return Result.Cancelled
                End If
            Else
                Return Result.Cancelled
            End If
        End With
        '-----------------------------------------------------------------------------
        '4.0
        '4.1 Insérer l'Union
        '4.1.1 orienter l'Union
        '4.1.2 Affecter le bon diamètre
        '4.1.3 Connecter l'Union
        '-----------------------------------------------------------------------------
        Using eTrans = New Transaction(commandData.Application.ActiveUIDocument.Document)
            Try
                eTrans.Start("Place Unions")

                Dim tfRotate As Transform = Transform.Identity

                Dim tf As Transform = Transform.Identity
                ' The frame is built as in the tee command: X toward the duct start, Y horizontal
                ' across the duct, Z completing a right-handed frame. All three are normalised
                ' before they go into tf.
                Dim Xx As XYZ = ptStart.Subtract(pLoc1)
                Dim Yx As XYZ = XYZ.BasisZ.CrossProduct(Xx)
                Dim Zx As XYZ = Xx.CrossProduct(Yx)

                ' normalize the axes
                Xx = Xx.Normalize()
                Yx = Yx.Normalize()
                Zx = Zx.Normalize()
                ' set transform of current instance
                tf.BasisX = Xx
                tf.BasisY = Yx
                tf.BasisZ = Zx
                tf.Origin = pLoc1

                ' Subtracting the level's project elevation gives the height above the host level
                ' that NewFamilyInstance expects along with the level.
                Dim ptInsert As XYZ = New XYZ(pLoc1.X, pLoc1.Y, (pLoc1.Z - ductLevel.ProjectElevation))
                ' The union symbol is activated and the document regenerated before the instance
                ' is created, because an inactive symbol cannot be placed.
                If Not unionType.IsActive Then
                    unionType.Activate()
                    Doc.Regenerate()
                End If
                Dim Newfis = Doc.Create.NewFamilyInstance(ptInsert, unionType, ductLevel, StructuralType.NonStructural)

                Dim ptFinal As XYZ = DirectCast(Newfis.Location, LocationPoint).Point
                Dim sLoc As String = ptFinal.PointToString(UnitDisplayType.CentiMeter)

                Doc.Regenerate()

                ptFinal = DirectCast(Newfis.Location, LocationPoint).Point
                sLoc = ptFinal.PointToString(UnitDisplayType.CentiMeter)

                'Diam New family
                Dim DiamFamily As Double = DiamDuct
                ' This class's SetDiameters only acts for the Union kind. A union without a d, d1
                ' or d2 parameter stops the command with Failed and discards the uncommitted
                ' transaction.
                If SetDiameters(Newfis, DiamFamily, RollingTypeElement.Union, strErrorMessage) Then
                Else
                    message = "Piquage sur une Gaine pour placer un Union..." & _
                    vbCrLf & strErrorMessage
                    Return Autodesk.Revit.UI.Result.Failed
                End If

                'rotate
                CsTransformUtils.SetTransform(Doc, Newfis, tf)

                '4.1 .3 connecter et couper
                Dim NewStart As Connector = CsConnectorUtils.GetConnectorClosestTo(Newfis, ptStart)
                DirectCast(eDuct.Location, LocationCurve).Curve = Line.CreateBound(ptStart, NewStart.Origin)

                CsConnectorUtils.Connect(NewStart.Origin, eDuct, Newfis)

                '--------------------------------------------------------------------------------------------
                '4.2 créer une nouvelle gaine avec les connecteurs apropriés
                '--------------------------------------------------------------------------------------------

                '4.2.2 chercher un connecteur libre
                Dim NewEnd As Connector = CsConnectorUtils.GetConnectorClosestTo(Newfis, ptEnd)
                Dim NewIdSystem As New ElementId(eDuct.MEPSystem.GetTypeId.IntegerValue)
                Dim NewIdType As New ElementId(eDuct.DuctType.Id.IntegerValue)
                Dim NewIdLevel As New ElementId(eDuct.ReferenceLevel.Id.IntegerValue)
                Dim NewDuct As Duct = Duct.Create(Doc, NewIdSystem, NewIdType, NewIdLevel, NewEnd.Origin, ptEnd)


                'Diam New Duct = Diam Old Duct
                NewDuct.Parameter(BuiltInParameter.RBS_CURVE_DIAMETER_PARAM).[Set](DiamDuct)

                CsConnectorUtils.Connect(NewEnd.Origin, NewDuct, Newfis)
                '4.2.3 Connecter 
                If osds.FisEnd IsNot Nothing Then
                    If Not NewDuct.ConnectorManager.Lookup(1).IsConnected Then
                        NewDuct.ConnectorManager.Lookup(1).ConnectTo(cEnd)
                    End If
                End If

                eTrans.Commit()

            Catch ex As Exception
                ' The rollback undoes every change made since Start, and the exception text is
                ' appended to any message already set.
                eTrans.RollBack()
                message += ex.ToString()
                Return Autodesk.Revit.UI.Result.Failed
            End Try
        End Using
        Return Autodesk.Revit.UI.Result.Succeeded
    End Function

    ''' <summary>
    ''' Enabled only for an open project document. Family documents and the no-document state
    ''' disable the command.
    ''' </summary>
    Public Function IsCommandAvailable(applicationData As UIApplication, selectedCategories As CategorySet) As Boolean Implements IExternalCommandAvailability.IsCommandAvailable
        Return If(applicationData.ActiveUIDocument IsNot Nothing, Not applicationData.ActiveUIDocument.Document.IsFamilyDocument, False)
    End Function
#End Region

#Region "Private methodes"
    ''' <summary>
    ''' Writes the diameter to each existing d, d1 or d2 parameter and reports True if any was set.
    ''' Here only the Union kind is handled; other kinds return False with the error text.
    ''' </summary>
    Private Function SetDiameters(fis As FamilyInstance, Diameter As Double, RollingType As RollingTypeElement, ByRef ErrorMessage As String) As Boolean
        Dim bReturn As Boolean
        'Set the diameter parameters of the instance according to type
        If RollingType = RollingTypeElement.Union Then
            With fis
                If .LookupParameter("d") IsNot Nothing Then
                    .LookupParameter("d").[Set](Diameter)
                    bReturn = True
                End If
                If .LookupParameter("d1") IsNot Nothing Then
                    .LookupParameter("d1").[Set](Diameter)
                    bReturn = True
                End If
                If .LookupParameter("d2") IsNot Nothing Then
                    .LookupParameter("d2").[Set](Diameter)
                    bReturn = True
                End If
            End With
        End If
        If Not bReturn Then
            ErrorMessage = ("Pas de paramètre d'occurence de diamètre correspondant trouvé !." & vbCrLf) _
                + "Contrôler les paramètres de diamètres de la famille pour qu'il correspondent à d,d1 ou d2"

        End If
        Return bReturn
    End Function

    ''' <summary>
    ''' Falls back to the duct's start-level parameter when its LevelId value is -1.
    ''' </summary>
    Private Function GetLevelId(eDuct As Duct) As ElementId
        Dim pId As ElementId = eDuct.LevelId
        '  retorne invalidElementId
        If eDuct.LevelId.Value = -1 Then
            pId = eDuct.Parameter(BuiltInParameter.RBS_START_LEVEL_PARAM).AsElementId
        End If
        Return pId
    End Function

    ''' <summary>
    ''' PNG round-trip through a memory stream with OnLoad caching, so the stream can be disposed.
    ''' The frozen result can be bound by the dialog. A Nothing input returns an empty BitmapImage.
    ''' </summary>
    Private Function ToBitmapImage(sBitmap As System.Drawing.Bitmap) As System.Windows.Media.Imaging.BitmapImage
        Dim BtI As New System.Windows.Media.Imaging.BitmapImage
        If sBitmap Is Nothing Then Return BtI
        Using ms As New System.IO.MemoryStream()
            sBitmap.Save(ms, System.Drawing.Imaging.ImageFormat.Png)
            ms.Position = 0
            With BtI
                .BeginInit()
                .StreamSource = ms
                .CacheOption = System.Windows.Media.Imaging.BitmapCacheOption.OnLoad
                .EndInit()
                .Freeze()
            End With
        End Using
        Return BtI
    End Function
#End Region

End Class
