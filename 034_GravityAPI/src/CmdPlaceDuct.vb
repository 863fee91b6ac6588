' Places a short duct stub on a connector of a picked fitting or fixture. Execute first resolves
' the connector, the instance's level and, when SelectNearConnector reports a duct, that duct's
' type. Failing that, it asks the user to pick a duct, and failing that it shows a WPF list of all
' duct types beside those whose routing preferences use the picked fitting's family. The chosen
' type feeds one transaction that creates a 50 mm duct from the connector. Option Compare Text
' makes every string = comparison in this file case-insensitive, which affects the name matches in
' the helper functions.
Option Compare Text

#Region "Imports"

Imports Autodesk.Revit.ApplicationServices
Imports Autodesk.Revit.Attributes
Imports Autodesk.Revit.DB
Imports Autodesk.Revit.DB.Architecture
Imports Autodesk.Revit.DB.Electrical
Imports Autodesk.Revit.DB.ExtensibleStorage
Imports Autodesk.Revit.DB.Mechanical
Imports Autodesk.Revit.DB.Plumbing
Imports Autodesk.Revit.UI
Imports Autodesk.Revit.UI.Selection
Imports Gravity.API.Common
Imports Gravity.API.ParameterExtention
Imports Gravity.API.RoutingPreference.Tools
Imports Gravity.WPF
Imports System.Windows.Interop
#End Region

''' <summary>
''' Manual transaction mode means Revit opens no transaction for the command, so Execute must start
''' its own before Duct.Create can modify the model.
''' </summary>
<Transaction(TransactionMode.Manual)>
<Regeneration(RegenerationOption.Manual)>
<Journaling(JournalingMode.UsingCommandData)>
Public Class CmdPlaceDuct
    Implements IExternalCommand
    Implements IExternalCommandAvailability

#Region " Fields "
    Private Const BipDiameter As BuiltInParameter = BuiltInParameter.RBS_CURVE_DIAMETER_PARAM
    ''' <summary>
    ''' Tolerance in Revit internal length units (feet), used by IsXYAligned to treat two connector
    ''' origins as sharing X and Y.
    ''' </summary>
    Private Const _eps As Double = 0.0001
#End Region

#Region "External Command Method"

    ''' <summary>
    '''  Execute  ExternalCommand 
    ''' </summary>
    ''' <param name="CommandData">  Revit Command Data </param>
    ''' <param name="Message">  Message à afficher </param>
    ''' <param name="Elements">  Elements définie préslectionné </param>
    ''' <returns> Revit Result </returns>
    Public Function Execute(ByVal CommandData As ExternalCommandData, ByRef Message As String, ByVal Elements As ElementSet) As Result Implements IExternalCommand.Execute
        ' Get ExternalCommand Data 
        Dim uiapp As UIApplication = CommandData.Application
        Dim uidoc As UIDocument = uiapp.ActiveUIDocument
        Dim app As Application = uiapp.Application
        Dim doc As Document = uidoc.Document
        ' Creation de la Gaine 
        Dim inst As FamilyInstance = Nothing
        Dim InstLevelId As ElementId = ElementId.InvalidElementId
        Dim cn As Connector = Nothing
        Dim duct As Duct = Nothing
        Dim ductType As DuctType = Nothing
        ' Tentative d'autodectéction de la Gaine
        ' en fonction des raccords premaceur 
        Dim selectnearconnector As New SelectNearConnector(uidoc)
        ' Pressing ESC during the pick raises OperationCanceledException, which ends the command
        ' as Cancelled before any model change.
        Try
            Dim pickedRef As Reference = uidoc.Selection.PickObject(ObjectType.Element, New FittingAndFixturesSelectionFilter(), My.Resources.PlaceOnConnector)
            If pickedRef IsNot Nothing Then
                With selectnearconnector
                    ' SelNearConnector resolves a connector from the picked reference and exposes
                    ' the related FamilyInstance and Duct; a Nothing connector cancels the
                    ' command.
                    cn = .SelNearConnector(pickedRef)
                    If cn IsNot Nothing Then
                        Dim elem As Element = .Element
                        inst = .FamilyInstance
                        InstLevelId = inst.LevelId
                        ' A value of -1 is the invalid id, so the level is recovered first from
                        ' the schedule level parameter and, for hosted instances without it, from
                        ' the reference level parameter; if neither applies, the invalid id is
                        ' what reaches Duct.Create.
                        If InstLevelId.Value = -1 Then
                            If inst.Parameter(BuiltInParameter.SCHEDULE_LEVEL_PARAM) IsNot Nothing Then
                                InstLevelId = inst.Parameter(BuiltInParameter.SCHEDULE_LEVEL_PARAM).AsElementId()
                            Else
                                If inst.Host IsNot Nothing Then
                                    InstLevelId = inst.Parameter(BuiltInParameter.INSTANCE_REFERENCE_LEVEL_PARAM).AsElementId()
                                End If
                            End If
                        End If
                        Dim dc As Double = .Diameter
                        duct = selectnearconnector.Duct
                        If duct IsNot Nothing Then ductType = duct.DuctType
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
        ' The duct type is resolved in three tiers: the type from the selection step, then the
        ' type of a duct the user picks, then the list dialog; each tier runs only while ductType
        ' is still Nothing.
        Try
            ' Verifie le tuyaux géométriquement a l'insertion et le type de Gaine au niveau du tuyaux 
            If ductType Is Nothing Then
                ' Pick up Duct 
                duct = PickDuct(uidoc)
                If duct IsNot Nothing Then
                    ductType = duct.DuctType
                    If duct.MEPSystem IsNot Nothing Then
                        Dim ductTypeId As ElementId = duct.MEPSystem.GetTypeId()
                        Dim ductId As ElementId = duct.MEPSystem.Id
                        GetSystemDuct(uidoc, ductId)
                        GetSystemDuct(uidoc, ductTypeId)
                        GetNamedSystemDuct(uidoc, duct.MEPSystem.Name)
                    End If
                End If
            End If
            If ductType Is Nothing Then
                ' Show List Duct Type All 
                Dim listductType As IEnumerable(Of DuctType) = GetAllDuctTypes(doc)
                Dim listItemsductType As New List(Of DuctIdTypeItem)
                ' The Count > 0 guards skip ListIdDuctsType for empty sequences, handing the
                ' dialog an empty list instead; the last argument is the label for the all-types
                ' list and the fitting key for the filtered one.
                If listductType.Count > 0 Then
                    listItemsductType = DuctPreferencesUtils.ListIdDuctsType(doc, listductType, "Tous raccords")
                End If
                ' Show List Raccords Gaine 
                Dim family = $"{inst.Symbol.Family.Name} {inst.Name}"
                Dim listFittingDuctTypes As IEnumerable(Of DuctType) = GetAvailableDuctType(doc, family, doc.Application.VersionNumber)
                Dim listItemsFittingDuctType As New List(Of DuctIdTypeItem)
                If listFittingDuctTypes.Count > 0 Then
                    listItemsFittingDuctType = DuctPreferencesUtils.ListIdDuctsType(doc, listFittingDuctTypes, family)
                End If
                Dim MainHandle As IntPtr = uiapp.MainWindowHandle
                Dim listDucts As New ListDucts()
                ' Setting the Revit main window as owner keeps the WPF dialog in front of Revit
                ' while ShowDialog blocks.
                Dim help As New WindowInteropHelper(listDucts)
                help.Owner = MainHandle
                With listDucts
                    .ListAllDucts = listItemsductType
                    .ListFittingDucts = listItemsFittingDuctType
                    ' ShowDialog returns a nullable Boolean and only True reads SelectedDuct, so
                    ' closing the dialog leaves ductType Nothing and the command ends as Succeeded
                    ' without creating a duct.
                    If .ShowDialog() Then
                        Dim item As DuctIdTypeItem = .SelectedDuct
                        ductType = TryCast(doc.GetElement(New ElementId(item.Id)), DuctType)
                    End If
                End With
            End If

            Dim pipingSystemType As PipingSystemType = New FilteredElementCollector(doc).OfClass(GetType(PipingSystemType)).OfType(Of PipingSystemType).FirstOrDefault(Function(st) st.SystemClassification = MEPSystemClassification.SupplyHydronic)

            If ductType IsNot Nothing Then
                ' Create the duct
                Dim trans As New Transaction(CommandData.Application.ActiveUIDocument.Document, "Place Tuyau")
                ' 50 mm becomes about 0.164 ft in internal units; the end point lies that far
                ' along the connector's BasisZ, its outward direction, so the stub extends away
                ' from the fitting.
                Dim l As Double = CsConvertUnitUtils.ConvertValueToInternalUnits(50, UnitDisplayType.Millimeters)
                Dim ductEnd As XYZ = cn.Origin + l * cn.CoordinateSystem.BasisZ
                trans.Start("Place Tuyau")
                ' The connector overload of Duct.Create starts the new duct at cn and joins it to
                ' that connector; the returned Duct is not kept.
                Try
                    ' Create duct
                    Duct.Create(doc, ductType.Id, InstLevelId, cn, ductEnd)
                Catch e As Exception
                    ' After RollBack the status is no longer Started, so the Finally block, which
                    ' still runs on this Return, does not commit.
                    trans.RollBack()
                    TaskDialog.Show(My.Resources.Com_MsgErrorTitle, e.Message)
                    Return Result.Failed
                Finally
                    ' On success the transaction is still Started here and is committed, which
                    ' makes the new duct permanent.
                    If trans.GetStatus() = TransactionStatus.Started Then trans.Commit()
                End Try

            End If

            Return Result.Succeeded
        Catch ex As Exception
            ' Any other failure in type resolution or the dialog is handed back to Revit through
            ' Message, with Result.Failed.
            Message = ex.Message
            Return Result.Failed
        End Try
    End Function

    ''' <summary>
    ''' Enables the command only when a project document is active; a family document or no open
    ''' document disables it.
    ''' </summary>
    Public Function IsCommandAvailable(ByVal applicationData As UIApplication, ByVal selectedCategories As CategorySet) As Boolean Implements IExternalCommandAvailability.IsCommandAvailable
        If applicationData.ActiveUIDocument IsNot Nothing Then
            Return Not applicationData.ActiveUIDocument.Document.IsFamilyDocument
        Else
            Return False
        End If
    End Function

#End Region
    ''' <summary>
    ''' Sélectionne une Gaine Dans un projet
    ''' </summary>
    ''' <param name="uidoc">uidoc : Document actif</param>
    ''' <returns> Retourne la Gaine Sélectionnée </returns>
    Private Function PickDuct(ByVal uidoc As UIDocument) As Duct
        Dim doc As Document = uidoc.Document
        Dim duct As Duct = Nothing
        Try
            Dim r As Reference
            ' ESC or any other failure of the pick is swallowed by the empty Catch and yields
            ' Nothing, which makes Execute fall through to the duct type list, as the prompt says.
            r = uidoc.Selection.PickObject(ObjectType.Element, New DuctSelectionFilter, "Sélectionnez une Gaine ou <ESC> pour une liste...")
            If r IsNot Nothing Then
                Dim pt = CsGeometrieUtils.PointToString(r.GlobalPoint, UnitDisplayType.Feet)
                Dim e As Element = doc.GetElement(r.ElementId)
                Dim cn As BuiltInCategory = CType(e.Category.Id.Value, BuiltInCategory)
                ' Only a straight duct (OST_DuctCurves) is returned; fittings, accessories and
                ' plumbing fixtures match a Case but leave duct Nothing.
                Select Case cn
                    Case BuiltInCategory.OST_DuctFitting
                    Case BuiltInCategory.OST_DuctCurves
                        duct = e
                    Case BuiltInCategory.OST_DuctAccessory
                    Case BuiltInCategory.OST_PlumbingFixtures
                End Select
            End If
        Catch ex As Exception
        End Try
        Return duct
    End Function
    ''' <summary>
    ''' Retoune le nom du System Gaine (Supply or Return Duct )
    ''' </summary>
    ''' <param name="uidoc"> uidoc : Document actif </param>
    ''' <param name="Id">Id du Système</param>
    ''' <returns>Nom de Système</returns>
    Private Function GetSystemDuct(ByVal uidoc As UIDocument, ByVal Id As ElementId) As String
        Dim sys As String = String.Empty
        Dim doc As Document = uidoc.Document
        ' Scans all mechanical system types but considers only supply and return air ones,
        ' returning the name of the first whose id equals Id; otherwise it returns an empty
        ' string.
        Dim Elements As IList(Of Element) = New FilteredElementCollector(doc).OfClass(GetType(MechanicalSystemType)).ToElements()
        For Each elm As Element In Elements
            Dim de As MechanicalSystemType = CType(elm, MechanicalSystemType)
            If de.SystemClassification = MEPSystemClassification.SupplyAir OrElse
               de.SystemClassification = MEPSystemClassification.ReturnAir Then
                If Id = de.Id Then Return de.Name
            End If
        Next
        Return sys
    End Function
    Private Function GetNamedSystemDuct(ByVal uidoc As UIDocument, ByVal SystemName As String) As ElementId
        Dim SysId As ElementId = ElementId.InvalidElementId
        Dim doc As Document = uidoc.Document
        ' Same scan as GetSystemDuct but matching by name; under Option Compare Text "supply air"
        ' matches "Supply Air", and InvalidElementId means no match.
        Dim Elements As IList(Of Element) = New FilteredElementCollector(doc).OfClass(GetType(MechanicalSystemType)).ToElements()
        For Each sys As Element In Elements
            Dim de As MechanicalSystemType = CType(sys, MechanicalSystemType)
            If de.SystemClassification = MEPSystemClassification.SupplyAir OrElse
               de.SystemClassification = MEPSystemClassification.ReturnAir Then
                If SystemName = sys.Name Then Return sys.Id
            End If
        Next
        Return SysId
    End Function

    Private Sub CopyParameters(ByVal Source As Duct, ByVal Target As Duct)
        ' Copies the diameter as a raw internal-unit Double, so no unit conversion happens; Set
        ' modifies Target, which needs an open transaction.
        Dim p1 As Double = Source.Parameter(BuiltInParameter.RBS_CURVE_DIAMETER_PARAM).AsDouble()
        Target.Parameter(BuiltInParameter.RBS_CURVE_DIAMETER_PARAM).Set(p1)
    End Sub
    Private Function IsXYAligned(ByVal Cn1 As Connector, ByVal Cn2 As Connector) As Boolean
        ' Connectors count as aligned when their Z axes are parallel or, failing that, when their
        ' origins share X and Y within _eps. For example, (1, 2, 0) and (1.00005, 2, 5) differ by
        ' 0.00005 in X, below 0.0001, so they are aligned whatever their heights.
        If CsGeometrieUtils.IsParallel(Cn1.CoordinateSystem.BasisZ, Cn2.CoordinateSystem.BasisZ) Then Return True
        If Math.Abs(Cn1.CoordinateSystem.Origin.X - Cn2.CoordinateSystem.Origin.X) < _eps _
        And Math.Abs(Cn1.CoordinateSystem.Origin.Y - Cn2.CoordinateSystem.Origin.Y) < _eps Then Return True
        Return False
    End Function
    ''' <summary>
    ''' Retourne une liste des types de conduite accessibles en fonction de la table de préférences.
    ''' </summary>
    ''' <param name="doc">Le document actif (doc).</param>
    ''' <param name="NameOfFitting"> Nom de location : "FamilyFolder FamilyName"
    ''' (ex. Pipe Fastplex-Garden Hose Bsp Tipe socket).</param>
    ''' <param name="AddinVersion">La version de l’AddIn.</param>
    ''' <returns></returns>
    Private Function GetAvailableDuctType(ByVal doc As Document,
                                           ByVal NameOfFitting As String,
                                           ByVal AddinVersion As String) As List(Of DuctType)

        Dim ductTypes As New List(Of DuctType)
        ' RoutingPreferenceDuctBuilder supplies the candidate duct types for this document and
        ' version string.
        Dim preferencesHelper = New RoutingPreferenceDuctBuilder(doc, AddinVersion)

        If preferencesHelper.DuctTypes.Count > 0 Then
            For Each eDuctType As DuctType In preferencesHelper.DuctTypes
                Dim rpm As RoutingPreferenceManager = eDuctType.RoutingPreferenceManager
                ' Every rule group type is visited, but Segments rules are skipped, so only groups
                ' whose rules name fitting parts are compared with NameOfFitting.
                Dim rpm2 As Array = [Enum].GetValues(GetType(RoutingPreferenceRuleGroupType))
                For Each rpm3 As RoutingPreferenceRuleGroupType In rpm2
                    Dim n As Integer = rpm.GetNumberOfRules(rpm3)

                    If n > 0 Then
                        For j As Integer = 0 To n - 1
                            Dim rule As RoutingPreferenceRule = eDuctType.RoutingPreferenceManager.GetRule(rpm3, j)
                            If rpm3 <> RoutingPreferenceRuleGroupType.Segments Then
                                Dim tpid = rule.MEPPartId
                                ' A type is added once however many of its rules match, in
                                ' first-match order; the name comparison ignores case under Option
                                ' Compare Text.
                                If PreferencesUtils.GetFamilyNameById(doc, tpid) = NameOfFitting _
                                    AndAlso Not ductTypes.Contains(eDuctType) Then ductTypes.Add(eDuctType)
                            End If
                        Next j
                    End If
                Next rpm3
            Next
        End If

        preferencesHelper = Nothing
        Return ductTypes
    End Function

    ''' <summary>
    ''' Return all duct types.
    ''' </summary>
    ''' <param name="document"></param>
    ''' <returns></returns>
    Private Function GetAllDuctTypes(document As Document) As IEnumerable(Of DuctType)
        ' Returns every DuctType in the document through a class filter; ToElements builds the
        ' list once, and Cast wraps it lazily for the caller's Count and iteration.
        Dim filter = New ElementClassFilter(GetType(DuctType))
        Dim collector = New FilteredElementCollector(document)

        collector.WherePasses(filter)

        Return collector.ToElements().Cast(Of DuctType)()
    End Function

End Class
