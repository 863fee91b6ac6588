' Two Revit external commands, both offered only when the active document is a project.
' CmdPlacePipe runs in four steps: the user picks a fitting near one of its connectors; the
' command works out a level and a pipe type; it then creates a 50 mm pipe stub from that connector
' inside one transaction. The pipe type comes from, in order, the pipe already on the connector, a
' pipe the user picks, or a dialog listing all pipe types beside those whose routing preferences
' use the fitting's family. CmdGetInfosConnector finds the connector nearest a picked point and
' shows a text report about it. That report covers its owner, diameter, associated family
' parameter, subcomponents, connections and primary flag.
Option Compare Text

#Region "Namespaces"
Imports Autodesk.Revit.Attributes
Imports Autodesk.Revit.DB
Imports Autodesk.Revit.DB.Electrical
Imports Autodesk.Revit.DB.Mechanical
Imports Autodesk.Revit.DB.Plumbing
Imports Autodesk.Revit.DB.Structure
Imports Autodesk.Revit.UI
Imports Autodesk.Revit.UI.Selection

Imports Gravity.API.Common
Imports Gravity.WPF
Imports Gravity.API.RoutingPreference.Tools
#End Region

''' <summary>
''' Placer un tuyau sur le connecteur d'un raccord
''' </summary>
''' <remarks></remarks>
<Transaction(TransactionMode.Manual), Regeneration(RegenerationOption.Manual), Journaling(JournalingMode.UsingCommandData)>
Public Class CmdPlacePipe
    Implements IExternalCommand, IExternalCommandAvailability

    ''' <summary>
    ''' Built-in id of a pipe's diameter parameter.
    ''' </summary>
    Private Const BipDiameter As BuiltInParameter = BuiltInParameter.RBS_PIPE_DIAMETER_PARAM
    ''' <summary>
    ''' Tolerance in internal units (feet) that IsXYAligned uses when comparing connector origin
    ''' coordinates.
    ''' </summary>
    Const _eps As Double = 0.0001

    ''' <summary>
    ''' Veillez à ce que cette commande soit uniquement disponible dans les projets (pas dans les familles)
    ''' </summary>
    ''' <param name="applicationData">The application.</param>
    ''' <param name="selectedCategories">The categories.</param>
    ''' <returns></returns>
    Public Function IsCommandAvailable(applicationData As UIApplication, selectedCategories As CategorySet) As Boolean Implements IExternalCommandAvailability.IsCommandAvailable
        ' Starts False, so the command stays greyed out when no UI document is active.
        Dim bReturn As Boolean

        If applicationData.ActiveUIDocument IsNot Nothing Then
            ' Family documents are excluded; only project documents enable the command.
            bReturn = Not applicationData.ActiveUIDocument.Document.IsFamilyDocument
        Else
            bReturn = False
        End If

        Return bReturn
    End Function
    ''' <summary>
    ''' Méthode principale
    ''' </summary>
    ''' <param name="CommandData">The command data.</param>
    ''' <param name="Message">The message.</param>
    ''' <param name="Elements">The elements.</param>
    ''' <returns></returns>
    Public Function Execute(ByVal CommandData As ExternalCommandData, ByRef Message As String, ByVal Elements As ElementSet) As Result Implements IExternalCommand.Execute
        Dim uiApp As UIApplication = CommandData.Application
        Dim uiDoc As UIDocument = uiApp.ActiveUIDocument
        Dim app As Autodesk.Revit.ApplicationServices.Application = uiApp.Application
        Dim doc As Document = uiDoc.Document


        Dim fis As FamilyInstance = Nothing
        Dim LevelId As ElementId = ElementId.InvalidElementId
        Dim eConnector As Connector = Nothing
        Dim Diameter As Double
        Dim fPipe As Pipe = Nothing
        Dim fPipeType As PipeType = Nothing


        ' The helper wraps the UI document and, after SelNearConnector, exposes the element,
        ' family instance, diameter and pipe found for the pick.
        Dim snConnector As New SelectNearConnector(uiDoc)


        Dim selRef As Reference


        Try

            ' The filter limits what can be picked; pressing Esc raises
            ' OperationCanceledException, which is caught below and ends the command as Cancelled.
            selRef = uiDoc.Selection.PickObject(ObjectType.Element, New FittingAndFixturesSelectionFilter, "Sélectionnez un raccord de canalisation en cliquant près du connecteur ou placer le tuyau...")
            If selRef IsNot Nothing Then
                With snConnector
                    ' Resolves the connector for the clicked reference; when none is found the
                    ' command cancels before any model change.
                    eConnector = .SelNearConnector(selRef)
                    If eConnector IsNot Nothing Then
                        Dim selElement As Element = .Element
                        fis = .FamilyInstance
                        ' A family instance that has no level of its own reports InvalidElementId,
                        ' whose Value is -1, checked next.
                        LevelId = fis.LevelId

                        ' Fallback order: first the schedule-only level parameter, then, for
                        ' hosted instances, the family level parameter; if neither applies the id
                        ' stays invalid.
                        If LevelId.Value = -1 Then
                            If fis.Parameter(BuiltInParameter.INSTANCE_SCHEDULE_ONLY_LEVEL_PARAM) IsNot Nothing Then
                                LevelId = fis.Parameter(BuiltInParameter.INSTANCE_SCHEDULE_ONLY_LEVEL_PARAM).AsElementId
                            ElseIf fis.Host IsNot Nothing Then
                                LevelId = fis.Parameter(BuiltInParameter.FAMILY_LEVEL_PARAM).AsElementId
                            End If
                        End If

                        Diameter = .Diameter
                        ' When a pipe is already attached at the chosen connector, its type is
                        ' reused and both the second pick and the dialog are skipped.
                        fPipe = snConnector.Pipe
                        If fPipe IsNot Nothing Then
                            fPipeType = fPipe.PipeType
                        End If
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
            'Le pipeType n'a pas pu être initilisé, soit c'est le premier élément cliqué soit il n'y a pas de pipeType sur le connecteur choisi
            If fPipeType Is Nothing Then
                ' Second chance: the user picks a pipe whose type is copied; Esc here returns
                ' Nothing, which leads to the list dialog below.
                fPipe = PickPipe(uiDoc)
                If fPipe IsNot Nothing Then
                    fPipeType = fPipe.PipeType
                    If fPipe.MEPSystem IsNot Nothing Then
                        Dim TypeId As ElementId = fPipe.MEPSystem.GetTypeId
                        Dim SysId As ElementId = fPipe.MEPSystem.Id
                        GetSystemPipe(uiDoc, SysId)
                        GetSystemPipe(uiDoc, TypeId)
                        GetNamedSystemPipe(uiDoc, fPipe.MEPSystem.Name)
                    End If
                End If
            End If

            ' Still no type, so a dialog offers every pipe type alongside those whose routing
            ' preferences reference the fitting's family.
            If fPipeType Is Nothing Then
                Dim AllPipeTypes As IEnumerable(Of PipeType) = GetAllPipeTypes(doc)
                Dim ListAllPipes As New List(Of PipeIdTypeItem)
                ' Lists are filled only when types exist; otherwise the dialog receives empty
                ' lists.
                If AllPipeTypes.Count > 0 Then
                    ListAllPipes = PipePreferencesUtils.ListIdPipesType(doc, AllPipeTypes, "Tous raccords")
                End If


                ' Key is "family name" + space + "type name", the same form that
                ' GetAvailablePipeType compares rule family names against.
                Dim FamilyName As String = fis.Symbol.Family.Name + " " + fis.Name
                Dim AvailablesPipeTypes As IEnumerable(Of PipeType) = GetAvailablePipeType(doc, FamilyName, doc.Application.VersionNumber)
                Dim ListPipesToFamily As New List(Of PipeIdTypeItem)
                If AvailablesPipeTypes.Count > 0 Then
                    ListPipesToFamily = PipePreferencesUtils.ListIdPipesType(doc, AvailablesPipeTypes, FamilyName)
                End If

                Dim revitHandle As IntPtr = uiApp.MainWindowHandle

                Dim oWnd As New ListPipes
                ' Setting the owner to Revit's main window handle keeps the WPF dialog modal to,
                ' and on top of, Revit.
                Dim interopHelper = New System.Windows.Interop.WindowInteropHelper(oWnd)
                ' Assume you have a valid Revit window handle

                interopHelper.Owner = uiApp.MainWindowHandle
                With oWnd
                    .ListAllPipes = ListAllPipes
                    .ListFittingPipes = ListPipesToFamily
                    ' ShowDialog returns a nullable Boolean; a cancelled dialog leaves fPipeType
                    ' as Nothing, so no pipe is created yet the command still returns Succeeded.
                    If oWnd.ShowDialog Then
                        Dim selectedPipe As PipeIdTypeItem = .SelectedPipe
                        ' The chosen item carries the numeric element id, turned back into a
                        ' PipeType; TryCast yields Nothing if that id is not a pipe type.
                        fPipeType = TryCast(doc.GetElement(New ElementId(selectedPipe.Id)), PipeType)
                    End If
                End With
            End If


            ' All piping system types in the document, of which the first with SupplyHydronic
            ' classification is taken next, or Nothing if there is none.
            Dim pipSysTypes As IEnumerable(Of Autodesk.Revit.DB.Plumbing.PipingSystemType) = New FilteredElementCollector(doc).OfClass(GetType(Autodesk.Revit.DB.Plumbing.PipingSystemType)).OfType(Of Autodesk.Revit.DB.Plumbing.PipingSystemType)()

            ' Use the On Board Filter to determin our needed system type
            Dim NeedSysType As Autodesk.Revit.DB.Plumbing.PipingSystemType = pipSysTypes.FirstOrDefault(Function(st) st.SystemClassification = MEPSystemClassification.SupplyHydronic)

            If fPipeType IsNot Nothing Then
                '-- Les Trasactions nécessaire ---
                Dim trans As New Transaction(CommandData.Application.ActiveUIDocument.Document, "Place Tuyau")

                ' The stub length is 50 mm in Revit's internal feet, about 0.164 ft.
                Dim InternalOffest As Double = ConvertValueToInternalUnits(50, UnitDisplayType.Millimeter)
                ' BasisZ of a connector's coordinate system points away from its owner, so the end
                ' lies outside the fitting; for example origin (10, 0, 3) with BasisZ (1, 0, 0)
                ' gives end (10.164, 0, 3).
                Dim EndPoint As XYZ = eConnector.Origin + (InternalOffest * eConnector.CoordinateSystem.BasisZ)



                trans.Start("Place Tuyau")
                Try

                    ' This overload starts the pipe at the connector, joining it to the fitting,
                    ' and runs it to EndPoint on the resolved level.
                    Dim newConduit As Pipe = Pipe.Create(doc, fPipeType.Id, LevelId, eConnector, EndPoint)

                Catch ex As Exception
                    ' On failure the transaction is rolled back before the error dialog; Finally
                    ' still runs on Return but sees RolledBack, so nothing is committed.
                    trans.RollBack()
                    TaskDialog.Show(My.Resources.Resources.Com_MsgErrorTitle, ex.Message)
                    Return Autodesk.Revit.UI.Result.Failed
                Finally
                    ' Commit only while the transaction is still open, which after a successful
                    ' Create is the normal path.
                    If trans.GetStatus() = TransactionStatus.Started Then
                        trans.Commit()
                    End If
                End Try

            End If


            Return Result.Succeeded

        Catch ex As Exception
            ' Any other error ends the command as Failed, with its text in Message.
            Message = ex.Message
            ' Any other error ends the command as Failed, with its text in Message.
            Return Result.Failed
        End Try

    End Function


    ''' <summary>
    ''' Pick a Pipe.
    ''' </summary>
    ''' <param name="uidoc">The revit UI document.</param>
    ''' <returns>The Pipiping picked.</returns>
    Private Function PickPipe(ByVal uidoc As UIDocument) As Pipe

        Dim doc As Document = uidoc.Document
        Dim objRef As Reference

        Dim ePipe As Pipe = Nothing

        Try
            ' Esc or any other exception from the pick is swallowed below, and the function
            ' returns Nothing.
            objRef = uidoc.Selection.PickObject(ObjectType.Element, New PipeSelectionFilter, "Sélectionnez un Tuyau ou <ESC> pour une liste...")
            If objRef IsNot Nothing Then
                Dim PointText As String = CsGeometrieUtils.PointToString(objRef.GlobalPoint, UnitDisplayType.Feet)
                Dim SelectedRefElement As Element = doc.GetElement(objRef.ElementId)

                ' The category id's numeric value is compared with the BuiltInCategory enum, so
                ' only pipe curves are cast to Pipe; anything else leaves ePipe as Nothing.
                Select Case SelectedRefElement.Category.Id.Value

                    Case BuiltInCategory.OST_PipeCurves
                        ePipe = DirectCast(SelectedRefElement, Pipe)

                End Select

            End If
        Catch ex As Exception

        End Try

        Return ePipe
    End Function
    ''' <summary>
    ''' Obtenir le système du tuyau
    ''' </summary>
    ''' <param name="uidoc"></param>
    ''' <param name="Id"></param>
    ''' <returns></returns>
    ''' <remarks>The Pipe system to get whith it Id</remarks>
    Private Function GetSystemPipe(ByVal uidoc As UIDocument, ByVal Id As ElementId) As String
        Dim sysName As String = String.Empty
        Dim doc As Document = uidoc.Document
        ' Collects every piping system type; only hydronic supply or return types are candidates
        ' for a match.
        Dim sysTypes As IList(Of Element) = New FilteredElementCollector(doc).OfClass(GetType(Plumbing.PipingSystemType)).ToElements
        For Each sysType As PipingSystemType In sysTypes
            If sysType.SystemClassification = MEPSystemClassification.SupplyHydronic OrElse sysType.SystemClassification = MEPSystemClassification.ReturnHydronic Then
                ' Returns the name of the first hydronic type whose id equals Id, or an empty
                ' string when none matches.
                If Id = sysType.Id Then
                    sysName = sysType.Name
                    Exit For
                End If
            End If
        Next
        Return sysName
    End Function
    ''' <summary>
    ''' Obtenir le système du tuyau
    ''' </summary>
    ''' <param name="uidoc"></param>
    ''' <param name="SystemName">The Pipe system to get whith her name</param>
    ''' <returns>The Pipe SysType</returns>
    Private Function GetNamedSystemPipe(ByVal uidoc As UIDocument, ByVal SystemName As String) As ElementId
        Dim SysId As ElementId = ElementId.InvalidElementId
        Dim doc As Document = uidoc.Document
        Dim sysTypes As IList(Of Element) = New FilteredElementCollector(doc).OfClass(GetType(Plumbing.PipingSystemType)).ToElements
        For Each sysType As PipingSystemType In sysTypes
            If sysType.SystemClassification = MEPSystemClassification.SupplyHydronic OrElse sysType.SystemClassification = MEPSystemClassification.ReturnHydronic Then
                ' Option Compare Text makes this name match case-insensitive; the first hydronic
                ' type matching wins, else InvalidElementId is returned.
                If SystemName = sysType.Name Then
                    SysId = sysType.Id
                    Exit For
                End If
            End If
        Next
        Return SysId
    End Function

    Private Sub CopyParameters(ByVal Source As Pipe, ByVal Target As Pipe)
        ' Copies the diameter value in internal units from Source onto Target; both pipes must
        ' expose the parameter.
        Dim Diameter = Source.Parameter(BuiltInParameter.RBS_PIPE_DIAMETER_PARAM).AsDouble
        Target.Parameter(BuiltInParameter.RBS_PIPE_DIAMETER_PARAM).Set(Diameter)
    End Sub
    ''' <summary>
    ''' testing of Horizontality of the Conectors 
    ''' </summary>
    ''' <param name="Cn1">The first Connector</param>
    ''' <param name="Cn2">The second Connector</param>
    ''' <returns></returns>
    ''' <remarks> L'axe (Z) des deux connecteurs doivent être parallèles. 
    ''' Ou la différence d'élévation au sol ou d'origine (X) et (Y) doivent être inférieur à _eps</remarks>
    Private Function IsXYAligned(Cn1 As Connector, Cn2 As Connector) As Boolean
        ' Parallel Z axes count as aligned at once; otherwise both X and Y origin coordinates must
        ' differ by less than _eps.
        If IsParallel(Cn1.CoordinateSystem.BasisZ, Cn2.CoordinateSystem.BasisZ) Then Return True
        ' When neither test passes the function ends without a Return, so Visual Basic yields the
        ' default False.
        If (Math.Abs(Cn1.CoordinateSystem.Origin.X - Cn2.CoordinateSystem.Origin.X) < _eps _
            And Math.Abs(Cn1.CoordinateSystem.Origin.Y - Cn2.CoordinateSystem.Origin.Y) < _eps) Then Return True
    End Function
    ''' <summary>
    ''' Obtenir la liste des Types de tuyaux utilisables par cette famille
    ''' </summary>
    ''' <param name="doc"></param>
    ''' <param name="NameOfFitting"></param>
    ''' <returns>List(Of PipeType)</returns>
    Private Function GetAvailablePipeType(doc As Document, NameOfFitting As String, AddinVersion As String) As List(Of PipeType)
        Dim retList As New List(Of PipeType)
        ' The builder supplies the pipe types to inspect; its constructor takes the document and
        ' the Revit version string.
        Dim RoutingBuilder As New RoutingPreferencePipeBuilder(doc, AddinVersion)
        'Get Acceptable Vezils to the Type of Selected Fitting
        If RoutingBuilder.PipeTypes.Count > 0 Then
            For Each pipeTypeItem As PipeType In RoutingBuilder.PipeTypes
                Dim RoutingPref As RoutingPreferenceManager = pipeTypeItem.RoutingPreferenceManager
                ' Walks every routing rule group of each pipe type; the Segments group is skipped
                ' below because its rules name pipe segments, not fitting families.
                For Each eValue As RoutingPreferenceRuleGroupType In System.Enum.GetValues(GetType(RoutingPreferenceRuleGroupType))
                    Dim numRules As Integer = RoutingPref.GetNumberOfRules(eValue)
                    If numRules > 0 Then
                        For indexRule As Integer = 0 To numRules - 1
                            Dim Rule As RoutingPreferenceRule = pipeTypeItem.RoutingPreferenceManager.GetRule(eValue, indexRule)
                            'Get the Familly Name of this Rule
                            If eValue <> RoutingPreferenceRuleGroupType.Segments Then
                                ' Family name of the part referenced by this rule, in the same
                                ' "family type" form as NameOfFitting.
                                Dim ncf As String = PreferencesUtils.GetFamilyNameById(doc, Rule.MEPPartId)
                                'if the Family Rule Name is equal to Our Familly
                                If ncf = NameOfFitting AndAlso Not retList.Contains(pipeTypeItem) Then
                                    retList.Add(pipeTypeItem)
                                End If
                            End If

                        Next
                    End If
                Next
            Next
        End If
        RoutingBuilder = Nothing
        Return retList

    End Function

    Private Function GetAllPipeTypes(doc As Document) As IEnumerable(Of PipeType)
        ' The class filter keeps only PipeType elements, so the Cast below cannot meet other
        ' classes.
        Dim filter As ElementFilter = New ElementClassFilter(GetType(PipeType))
        Dim collector As FilteredElementCollector = New FilteredElementCollector(doc)
        collector.WherePasses(filter)
        Return collector.ToElements.Cast(Of PipeType)
    End Function
End Class

''' <summary>
''' Obtenir et afficher les information du connector
''' </summary>
''' <remarks></remarks>
<Transaction(TransactionMode.Manual), Regeneration(RegenerationOption.Manual), Journaling(JournalingMode.UsingCommandData)>
Public Class CmdGetInfosConnector
    Implements IExternalCommand, IExternalCommandAvailability

    Public Function IsCommandAvailable(applicationData As UIApplication, selectedCategories As CategorySet) As Boolean Implements IExternalCommandAvailability.IsCommandAvailable
        Dim bReturn As Boolean

        If applicationData.ActiveUIDocument IsNot Nothing Then
            ' Same availability rule as CmdPlacePipe: enabled only for a project document.
            bReturn = Not applicationData.ActiveUIDocument.Document.IsFamilyDocument
        Else
            bReturn = False
        End If

        Return bReturn
    End Function

    Public Function Execute(ByVal commandData As ExternalCommandData, ByRef message As String, ByVal elements As ElementSet) As Result Implements IExternalCommand.Execute

        Dim uiApp As UIApplication = commandData.Application
        Dim uiDoc As UIDocument = uiApp.ActiveUIDocument
        Dim app As Autodesk.Revit.ApplicationServices.Application = uiApp.Application
        Dim doc As Document = uiDoc.Document
        Dim sel As Autodesk.Revit.UI.Selection.Selection = uiDoc.Selection

        Dim eElement As Element
        Dim fis As FamilyInstance = Nothing
        Dim eConnector As Connector = Nothing
        Dim description As String
        Dim selRef As Reference

        Dim activeView As View = uiDoc.ActiveView
        ' 3D views and plans pick whole elements, while sections and elevations pick a point on an element.
        ' Every other view type gets ObjectType.Nothing.
        Dim selectionType As ObjectType = GetViewType(activeView)


        Try
            ' Selection mode depends on the view; the filter restricts picks to elements that
            ' carry connectors, and Esc cancels.
            selRef = uiDoc.Selection.PickObject(selectionType, New ElementWithConnectorSelectionFilter, "Sélectionnez un raccord, un Tuyau ou une Gaine en cliquant près d'un connecteur...")
            If selRef IsNot Nothing Then
                Dim p As XYZ = selRef.GlobalPoint
                Dim PointText As String = UnitsExtensionMethods.PointToString(p, UnitDisplayType.Feet)
                description = "Pick Point : " & PointText
                eElement = doc.GetElement(selRef.ElementId)

                ' Select Case True runs the first branch whose type test passes; fis is set only
                ' when a family instance was picked.
                Select Case True
                    Case TypeOf eElement Is FamilyInstance
                        fis = DirectCast(eElement, FamilyInstance)
                        ' The nearest connector to the picked point p is chosen among the
                        ' element's connectors.
                        eConnector = GetNearConnector(GetFisConnectors(fis), p)
                    Case TypeOf eElement Is Pipe
                        eConnector = GetNearConnector(GetPipeConnectors(DirectCast(eElement, Pipe)), p)
                    Case TypeOf eElement Is Duct
                        eConnector = GetNearConnector(GetDuctConnectors(DirectCast(eElement, Duct)), p)
                End Select

            Else
                Return Result.Cancelled
            End If
        Catch ex As Autodesk.Revit.Exceptions.OperationCanceledException
            Return Result.Cancelled
        End Try


        ' eConnector is also Nothing when the element is none of the three handled kinds.
        If eConnector Is Nothing Then
            TaskDialog.Show("Gravity", "Aucun Connecteur sur cet élément")
        Else

            description &= vbCrLf & "Connecteur Point : " & UnitsExtensionMethods.PointToString(eConnector.Origin, UnitDisplayType.Feet)
            ' The text built so far is passed in by value; the sub appends its details and shows
            ' the combined report itself.
            GetFisAtConnector(doc, fis, eConnector, description)

        End If

        Return Result.Succeeded
    End Function
    ''' <summary>
    ''' Afficher les informations du connecteur
    ''' </summary>
    ''' <param name="Fis"></param>
    ''' <param name="eConnector"></param>
    Private Sub GetFisAtConnector(doc As Document, fis As FamilyInstance, eConnector As Connector, message As String)

        Dim connInfo As MEPConnectorInfo = Nothing
        Dim associeParam As String = String.Empty
        Dim Diameter As Double = 0.0
        ' Each branch appends the owner's name; every branch that reads a diameter doubles the
        ' connector radius and converts it, so a radius of 0.05 ft becomes 0.1 ft before
        ' conversion.
        message &= vbCrLf & "Le connecteur appartient à : "
        Select Case True
            Case TypeOf eConnector.Owner Is Pipe

                message &= eConnector.Owner.Name
                Diameter = FeetToMilimeter(eConnector.Radius * 2)

            Case TypeOf eConnector.Owner Is Duct

                message &= eConnector.Owner.Name
                Diameter = FeetToMilimeter(eConnector.Radius * 2)

            Case TypeOf eConnector.Owner Is FamilyInstance
                'Diamètre du connecteur
                Diameter = FeetToMilimeter(eConnector.Radius * 2)
                Dim FamilyName As String = fis.Symbol.FamilyName
                message &= FamilyName
                'Le Paramètre associé
                Dim associe As Autodesk.Revit.DB.Parameter = GetAssociatedParameter(doc, fis, eConnector)
                If associe IsNot Nothing Then
                    associeParam = associe.Definition.Name
                    message &= vbCrLf & "Le diamètre est associé au paramtètre : " & associeParam
                End If
            Case Else
                message &= eConnector.Owner.Name
        End Select


        message &= vbCrLf & "Id Element Connector : " & eConnector.Id.ToString()
        connInfo = eConnector.GetMEPConnectorInfo()
        message &= vbCrLf & "Le diamètre est  : " & Diameter.ToString & "mm"

        If fis IsNot Nothing Then
            ' Lists nested family instances of the picked instance, with their family, category
            ' and instance names.
            Dim subElemntsIds As ICollection(Of ElementId) = fis.GetSubComponentIds()
            If subElemntsIds.Count > 0 Then
                message &= vbCrLf + vbCrLf + "Les SubElements sont  : "
                For Each eid As ElementId In subElemntsIds
                    Dim subElement As Element = doc.GetElement(eid)
                    If TypeOf subElement Is FamilyInstance Then
                        Dim subFis As FamilyInstance = TryCast(subElement, FamilyInstance)
                        Dim fs As Family = subFis.Symbol.Family
                        message &= vbCrLf & vbCrLf + "Family Name : " & fs.Name
                        message &= vbCrLf & "FamilyCategory Name : " & fs.FamilyCategory.Name
                        message &= vbCrLf + "FamilyInstance Name : " & subFis.Name
                    End If
                Next
            End If
        End If

        ' AllRefs holds the connectors this one is joined to; only physical types End, Curve and
        ' MasterSurface are reported.
        If eConnector.IsConnected Then
            Dim iter1 As ConnectorSetIterator = eConnector.AllRefs.ForwardIterator
            While iter1.MoveNext()
                Dim connecteur As Connector = TryCast(iter1.Current, Connector)
                If connecteur IsNot Nothing Then
                    If connecteur.ConnectorType = ConnectorType.End OrElse
                       connecteur.ConnectorType = ConnectorType.Curve OrElse
                       connecteur.ConnectorType = ConnectorType.MasterSurface Then
                        'Car le connecteur peut-être non connecté à un FIS s'il est connecté au réseau de tuyau 
                        If TypeOf connecteur.Owner Is FamilyInstance Then
                            Dim fisName As String = DirectCast(connecteur.Owner, FamilyInstance).Symbol.FamilyName
                            message &= vbLf & "Le connecteur est connecté à: " & fisName
                        End If
                        message &= vbLf & "Le type de connexion est: " & connecteur.ConnectorType.ToString()
                    End If
                End If
            End While
        Else
            message &= vbLf & "Le connecteur est connecté à rien."
        End If
        If connInfo IsNot Nothing Then
            ' Reports whether this connector is the family's primary connector.
            message &= vbLf & "Le connecteur est le principal : " & connInfo.IsPrimary.ToString()
        End If

        TaskDialog.Show("Gravity", message)
    End Sub
    ''' <summary>
    ''' Obtenir le type de la vue , pour la sélection
    ''' </summary>
    ''' <param name="activeView"></param>
    ''' <returns></returns>
    Private Function GetViewType(activeView As View) As ObjectType
        ' Default for view types not listed below, used by the pick in Execute.
        Dim objType As ObjectType = ObjectType.[Nothing]
        Select Case activeView.ViewType
            ' Plan and 3D views pick whole elements; sections and elevations pick a point on an
            ' element.
            Case ViewType.ThreeD, ViewType.FloorPlan, ViewType.CeilingPlan
                objType = ObjectType.Element
            Case ViewType.Section, ViewType.Elevation
                objType = ObjectType.PointOnElement
        End Select
        Return objType
    End Function

    Private Function GetAssociatedParameter(doc As Document, Fis As FamilyInstance, eConnector As Connector) As Autodesk.Revit.DB.Parameter

        Dim mepc As MEPConnectorInfo = eConnector.GetMEPConnectorInfo

        ' DirectCast expects family connector info, as a family instance's connector provides;
        ' other connector info raises InvalidCastException.
        Dim mepfci As MEPFamilyConnectorInfo = DirectCast(eConnector.GetMEPConnectorInfo, MEPFamilyConnectorInfo)
        ' Looks first for a family parameter associated with the connector diameter, then falls
        ' back to the radius.
        Dim associeId As ElementId = mepfci.GetAssociateFamilyParameterId(New ElementId(BuiltInParameter.CONNECTOR_DIAMETER))

        If associeId = ElementId.InvalidElementId Then
            associeId = mepfci.GetAssociateFamilyParameterId(New ElementId(BuiltInParameter.CONNECTOR_RADIUS))
        End If
        ' TryCast yields Nothing for an invalid id or a non-parameter element, in which case no
        ' associated parameter is reported.
        Dim associeProps As ParameterElement = TryCast(doc.GetElement(associeId), ParameterElement)
        If associeProps Is Nothing Then Return Nothing
        ' The family-level definition is used to fetch the matching parameter on this instance.
        Dim associeParam As Autodesk.Revit.DB.Parameter = Fis.Parameter(associeProps.GetDefinition)
        Dim DefName As String = associeParam.Definition.Name
        Dim Diameter = FeetToMilimeter(associeParam.AsDouble)
        Return associeParam
    End Function

End Class
