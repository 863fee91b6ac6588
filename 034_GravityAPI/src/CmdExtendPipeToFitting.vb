' Defines several Revit external commands; the main one stretches the open end of a picked pipe
' until it meets a connector on a picked fitting, then connects the two. Its Execute picks the
' pipe through PickPipe and the fitting through SelectNearConnector. It then checks for an open
' end, distinct elements, collinear axes and alignment, and only after that rewrites the pipe
' curve and calls ConnectTo inside one transaction. The other commands show a settings dialog,
' report on or create 3D views, erase one stored schema together with a named DataStorage element,
' and list pipe-fitting instance names. Option Compare Text makes every string "=" comparison in
' this file case-insensitive.
Option Compare Text

Imports Autodesk.Revit
Imports Autodesk.Revit.UI
Imports Autodesk.Revit.UI.Selection
Imports Autodesk.Revit.DB
Imports Autodesk.Revit.DB.ExtensibleStorage
Imports Autodesk.Revit.DB.Plumbing
Imports Autodesk.Revit.DB.Mechanical
Imports Autodesk.Revit.Exceptions
Imports Autodesk.Revit.Attributes

Imports Gravity.API.Common
Imports Gravity.API.DataExtention

Imports System

Imports Microsoft.Win32

''' <summary>
''' Manual transaction and regeneration modes mean Execute opens its own Transaction and must call
''' Regenerate itself before reading geometry that it has just changed.
''' </summary>
<TransactionAttribute(TransactionMode.Manual)>
<RegenerationAttribute(RegenerationOption.Manual)>
<JournalingAttribute(JournalingMode.UsingCommandData)>
Public Class CmdExtendPipeToFitting
    Implements Autodesk.Revit.UI.IExternalCommand
    Implements Autodesk.Revit.UI.IExternalCommandAvailability

    ''' <summary>
    ''' Tolerance in Revit internal length units (feet), used only by IsXYAligned.
    ''' </summary>
    Private Const _eps As Double = 0.0001
    ''' <summary>
    ''' Used by CopyParameters; Execute declares a local constant with the same value that shadows
    ''' this one inside its body.
    ''' </summary>
    Const _BipDiameter As BuiltInParameter = BuiltInParameter.RBS_PIPE_DIAMETER_PARAM

#Region "Execute"
    ''' <summary>
    ''' Returns Cancelled, usually with a message and an error dialog, at the first failed pick or
    ''' check; nothing is modified until every check has passed.
    ''' </summary>
    Public Function Execute(commandData As ExternalCommandData, _
                                 ByRef message As String, _
                                 elements As ElementSet) As Result _
                                 Implements IExternalCommand.Execute

        Dim uiapp As UIApplication = commandData.Application
        Dim uidoc As UIDocument = uiapp.ActiveUIDocument
        Dim app As Autodesk.Revit.ApplicationServices.Application = uiapp.Application
        Dim doc As Document = uidoc.Document
        Dim selectedElementId As ElementId = ElementId.InvalidElementId
        Dim CnFitting As Connector = Nothing
        Dim SelectedPipe As Pipe = Nothing

        Dim CnPipe As Connector = Nothing
        ' Stores the id of the pipe end being extended, so that the connector can be looked up
        ' again if the object becomes invalid after the curve changes.
        Dim IdConnectorToDisconnect As Integer
        Dim cmPipe As ConnectorManager = Nothing

        Dim pipefitting As FamilyInstance = Nothing

        Const _BipDiameter As BuiltInParameter = BuiltInParameter.RBS_PIPE_DIAMETER_PARAM

        ' After SelNearConnector, the same instance is read for the picked element, its
        ' FamilyInstance and a diameter, so it must be created before the fitting pick.
        Dim sel As New SelectNearConnector(uidoc)
        '--------------------------------------------------------------------------
        Dim SelectedFitting As Element = Nothing
        Dim CnrFitting As Connector = Nothing
        Dim UserSelectedElement As Element = Nothing

#Region "Preselect pipe"
        ' UserSelectedElement is set to Nothing just above, so the pipe is always picked
        ' interactively here.
        If UserSelectedElement Is Nothing Then
            ' PickPipe returns Nothing on cancel, error or a non-pipe pick, which leads to the
            ' Cancelled return below.
            SelectedPipe = PickPipe(uidoc)
            If SelectedPipe IsNot Nothing Then
                Dim PipeSystem As Autodesk.Revit.DB.Plumbing.PipeType = SelectedPipe.PipeType
                If (SelectedPipe.MEPSystem IsNot Nothing) Then
                    Dim systemType As ElementId = SelectedPipe.MEPSystem.GetTypeId()
                    Dim id As ElementId = SelectedPipe.MEPSystem.Id
                    ' Both lookups match only hydronic supply or return piping system types; for
                    ' any other system the strings come back empty and the name lookup gives
                    ' InvalidElementId.
                    Dim SystemNameByIdBisScheduleType As String = GetSystemPipe(uidoc, id)
                    Dim SystemNameByIdBisScheduleTypeBis As String = GetSystemPipe(uidoc, systemType)
                    Dim SystemNameByName As ElementId = GetNamedSystemPipe(uidoc, SelectedPipe.MEPSystem.Name)

                    Dim pipeCurve As Curve = SelectedPipe.GetCurve
                    Dim p1 As XYZ = pipeCurve.GetEndPoint(0)
                    Dim p2 As XYZ = pipeCurve.GetEndPoint(1)

                    cmPipe = SelectedPipe.ConnectorManager
                    Dim pipeLength As Double = pipeCurve.Length
                End If
            End If
        End If
#End Region

        If SelectedPipe Is Nothing Then
            Return Autodesk.Revit.UI.Result.Cancelled
        End If

        ' PickObject throws OperationCanceledException when the user presses Esc; that exception
        ' is turned into a Cancelled result.
        Try
            '  Sélectionnez le connecteur des raccords de canalisation
            Dim reffit As Reference = uidoc.Selection.PickObject(ObjectType.Element, _
                                               New FittingAndFixturesSelectionFilter(), _
                                               "Sélectionnez le raccord de canalisation en cliquant près d'un connecteur...")
            If reffit Is Nothing Then
                Return Autodesk.Revit.UI.Result.Cancelled
            End If

            Dim SN As SelectNearConnector = sel
            ' Returns the fitting connector near the clicked point, or Nothing, in which case the
            ' command stops.
            CnFitting = SN.SelNearConnector(reffit)

            If CnFitting Is Nothing Then
                Return Autodesk.Revit.UI.Result.Cancelled
            End If

            '  Sélectionnez l'element parent conteneant le connecteur
            SelectedFitting = SN.Element

            '  Renvoie l'instance de cet objet
            pipefitting = SN.FamilyInstance

            Dim PiperefDia As Double = SN.Diameter
        Catch ex As Autodesk.Revit.Exceptions.OperationCanceledException
            Return Autodesk.Revit.UI.Result.Cancelled
        End Try


        ' The pipe needs at least one unconnected end, because only an open end can be moved and
        ' then connected.
        If Not PlumbingUtils.HasOpenConnector(doc, SelectedPipe.Id) Then
            message = "Le Tuyau doit avoir au moins un connecteur ouvert !."
            TaskDialog.Show(My.Resources.Com_MsgErrorTitle, message)
            Return Result.Cancelled
        End If

        ' Rejects the case where the picked fitting instance and the pipe are the same element, by
        ' comparing their ids.
        If Not pipefitting Is Nothing AndAlso Equals(pipefitting.Id, SelectedPipe.Id) Then
            message = My.Resources.Cls_ElementMustDifferent
            TaskDialog.Show(My.Resources.Com_MsgErrorTitle, message)
            Return Result.Cancelled
        End If

        'Préférer la définition du pipe d'origine
        '--------------------------------------------
        Dim SelectedPipeType As Autodesk.Revit.DB.Plumbing.PipeType = SelectedPipe.PipeType
        If SelectedPipe.LevelId.Value = -1 Then
            SelectedPipe.Parameter(BuiltInParameter.RBS_START_LEVEL_PARAM).AsElementId()
        End If
        Dim DiaPipe As Double = SelectedPipe.Parameter(_BipDiameter).AsDouble
        Dim DiaPipeInRevitUnit As Double = CsConvertUnitUtils.ConvertValueToInternalUnits( _
            22, UnitDisplayType.Millimeters)

        ' The pipe end nearest the fitting connector is the end that will be moved, and it must be
        ' free.
        CnPipe = CsConnectorUtils.GetNearConnector(CsConnectorUtils.GetPipeConnectors(SelectedPipe), CnFitting.Origin)
        IdConnectorToDisconnect = CnPipe.Id

        If CnPipe.IsConnected Then
            message = "L'extrémité du tuyau sélectionné ne doit pas être connecté !."
            TaskDialog.Show(My.Resources.Com_MsgErrorTitle, message)
            Return Result.Cancelled
        End If

        Dim dist As Double = CnPipe.Origin.DistanceTo(CnFitting.Origin)
        ' pp ends up as the origin of a pipe connector that is not at CnPipe, which on a two-ended
        ' pipe is the far end that stays fixed; it stays XYZ.Zero if no connector differs.
        Dim pp As XYZ = XYZ.Zero
        cmPipe = SelectedPipe.ConnectorManager
        Dim csCnPipe As ConnectorSet = cmPipe.Connectors
        If csCnPipe.Size > 0 Then
            For Each Cn As Connector In csCnPipe
                If Not CsGeometrieUtils.IsEqual(Cn.Origin, CnPipe.Origin) Then pp = Cn.Origin
            Next
        End If

        ' Both connectors' Z axes must lie on one line, so that the pipe can meet the fitting
        ' without turning.
        If Not CsGeometrieUtils.IsCollinear(CnFitting.CoordinateSystem.BasisZ, _
                                            CnPipe.CoordinateSystem.BasisZ) Then
            message = "Les éléments doivent être collinéaires !."
            TaskDialog.Show(My.Resources.Com_MsgErrorTitle, message)
            Return Result.Cancelled
        End If

        '  Les points doivent aligner
        Dim tolerance As Double = 0.001
        Dim Angle As Double

        ' AngleTo gives the angle in radians between the pipe end's axis and the direction toward
        ' the fitting connector. Example: a fitting 1 ft ahead and 0.01 ft to the side gives about
        ' 0.01 rad, which is above 0.001 and so rejected; a fitting behind the pipe end gives
        ' about pi and is rejected too, so the pipe can only be lengthened.
        Angle = CnPipe.CoordinateSystem.BasisZ.AngleTo(CnFitting.Origin - CnPipe.Origin)

        If Not CsGeometrieUtils.IsZero(Angle, tolerance) Then
            message = "Les éléments doivent être alignés !."
            TaskDialog.Show(My.Resources.Com_MsgErrorTitle, message)
            Return Result.Cancelled
        End If

        ' Every model change below happens in this one transaction and is rolled back together on
        ' any exception.
        Dim trans As Transaction = New Transaction(commandData.Application.ActiveUIDocument.Document)

        Try
            trans.Start("ExtendPipeToFitting")

            '  Diamétre Permet de résoudre Rayon du connecteur 
            If CnFitting.Radius <> CnPipe.Radius Then
                CnFitting.Radius = CnPipe.Radius
            End If

            UnitsExtensionMethods.PointToString(CnFitting.CoordinateSystem.Origin, UnitDisplayType.Meters)
            UnitsExtensionMethods.PointToString(CnPipe.CoordinateSystem.Origin, UnitDisplayType.Meters)
            UnitsExtensionMethods.PointToString(pp, UnitDisplayType.Meters)

            ' Modification de l'extrémité du tuyau
            Dim p0 As XYZ = TryCast(SelectedPipe.Location, LocationCurve).Curve.GetEndPoint(0)
            Dim ln As Line
            ' Keeps the pipe's original direction by checking whether CnPipe is the curve start.
            ' Example: a curve from (0,0,0) to (10,0,0) with CnPipe at (0,0,0) and the fitting at
            ' (-2,0,0) becomes a line from (-2,0,0) to (10,0,0).
            If CnPipe.Origin.DistanceTo(p0) < pp.DistanceTo(p0) Then
                ln = Line.CreateBound(CnFitting.Origin, pp)
            Else
                ln = Line.CreateBound(pp, CnFitting.Origin)
            End If
            TryCast(SelectedPipe.Location, LocationCurve).Curve = ln
            ' With manual regeneration, the connectors do not reflect the new curve until
            ' Regenerate runs; ConnectTo needs their updated positions.
            doc.Regenerate()

            '  Si la connecteur  ID a disparaître Il faut le réinstitué 
            ' Retrouvez Connecteur par Id !.
            ' Récupère le Connecteur De l'ID stocké.
            If CnPipe Is Nothing OrElse Not CnPipe.IsValidObject Then
                CnPipe = GetConnectorFromId(IdConnectorToDisconnect, cmPipe)
            End If
            '  Valide l'existance du Connecteur transmis à la suite de l'opération
            If Not CnPipe.IsValidObject Then
                trans.RollBack()
                Return Result.Cancelled
            End If

            UnitsExtensionMethods.PointToString(CnFitting.CoordinateSystem.Origin, UnitDisplayType.Meters)
            UnitsExtensionMethods.PointToString(CnPipe.CoordinateSystem.Origin, UnitDisplayType.Meters)

            ' Joins the moved pipe end to the fitting connector; a failure throws and is handled
            ' by the rollback below.
            CnPipe.ConnectTo(CnFitting)


            trans.Commit()
        Catch ex As Exception
            trans.RollBack()
            message = message & ex.ToString()
            Return Result.Failed Or Result.Cancelled
        End Try

        Return Result.Succeeded
    End Function

#End Region

    ''' <summary>
    ''' The command is enabled only when a document is open and it is a project, not a family
    ''' document.
    ''' </summary>
    Public Function IsCommandAvailable(applicationData As UIApplication, _
                selectedCategories As CategorySet) As Boolean _
                Implements Autodesk.Revit.UI.IExternalCommandAvailability.IsCommandAvailable

        Dim result As Boolean
        If applicationData.ActiveUIDocument IsNot Nothing Then
            result = Not applicationData.ActiveUIDocument.Document.IsFamilyDocument
        Else
            result = False
        End If

        Return result
    End Function

    ' Preselectionné un Pipe de Famille .
    Private Function PickPipe(uidoc As UIDocument) As Pipe
        ' Only a Pipe is ever returned; fittings, accessories and fixtures fall through the Select
        ' Case and give Nothing, as does any exception, including a cancelled pick.
        Dim SelectedPipe As Pipe = Nothing

        Dim doc As Document = uidoc.Document
        Try
            'Selection des canalisations
            Dim refpip As Reference = uidoc.Selection.PickObject(ObjectType.Element, _
                                               New PipeSelectionFilter, _
                                               "Sélectionnez un Tuyau...")
            If refpip Is Nothing Then
                Return Nothing
            End If

            Dim SelectedPointRaccord As XYZ = refpip.GlobalPoint
            CsGeometrieUtils.PointToString(SelectedPointRaccord, UnitDisplayType.Millimeters)
            Dim SelectedElement As Element = doc.GetElement(refpip.ElementId)

            ' Teste l'element sélectionnée pour continuer
            Dim idc = CType(SelectedElement.Category.Id.Value, BuiltInCategory)
            Select Case idc

                Case BuiltInCategory.OST_PipeCurves
                    SelectedPipe = CType(SelectedElement, Pipe)

                Case BuiltInCategory.OST_PipeFitting

                Case BuiltInCategory.OST_PipeAccessory

                Case BuiltInCategory.OST_PlumbingFixtures
            End Select

        Catch ex As Exception
            Return Nothing
        End Try

        Return SelectedPipe
    End Function

    ''' <summary>
    ''' Scans every PipingSystemType in the document and returns the name of the first hydronic
    ''' supply or return type whose id equals Id, or an empty string if none does.
    ''' </summary>
    Private Function GetSystemPipe(uidoc As UIDocument, Id As ElementId) As String
        Dim SystemName As String = String.Empty
        Dim doc As Document = uidoc.Document
        Dim systemTypes As IList(Of Element) = New FilteredElementCollector(doc).OfClass(GetType(PipingSystemType)).ToElements()

        For Each pst As PipingSystemType In systemTypes
            If pst.SystemClassification = MEPSystemClassification.SupplyHydronic OrElse _
               pst.SystemClassification = MEPSystemClassification.ReturnHydronic Then
                If Id = pst.Id Then
                    SystemName = pst.Name
                    Exit For
                End If
            End If
        Next

        Return SystemName
    End Function

    ''' <summary>
    ''' Reverse of GetSystemPipe: it matches by name, case-insensitively under Option Compare Text
    ''' (so "hydronic supply" matches "Hydronic Supply"), and gives InvalidElementId when nothing
    ''' matches.
    ''' </summary>
    Private Function GetNamedSystemPipe(uidoc As UIDocument, SystemName As String) As ElementId
        Dim SystemId As ElementId = ElementId.InvalidElementId
        Dim doc As Document = uidoc.Document
        Dim systemTypes As IList(Of Element) = New FilteredElementCollector(doc).OfClass(GetType(PipingSystemType)).ToElements()

        For Each pst As PipingSystemType In systemTypes
            If pst.SystemClassification = MEPSystemClassification.SupplyHydronic OrElse _
               pst.SystemClassification = MEPSystemClassification.ReturnHydronic Then
                If SystemName = pst.Name Then
                    SystemId = pst.Id
                    Exit For
                End If
            End If
        Next

        Return SystemId
    End Function

    ''' <summary>
    ''' Copies only the diameter; Set needs an open transaction on the target's document.
    ''' </summary>
    Private Sub CopyParameters(Source As Pipe, Target As Pipe)
        Dim diameter As Double = Source.Parameter(_BipDiameter).AsDouble()
        Target.Parameter(_BipDiameter).Set(diameter)
    End Sub

    ''' <summary>
    ''' The two tests are independent, so the result is True if the axes are parallel or if the X/Y
    ''' coordinate test passes; otherwise it stays False.
    ''' </summary>
    Private Function IsXYAligned(Cn1 As Connector, Cn2 As Connector) As Boolean
        Dim aligned As Boolean
        If CsGeometrieUtils.IsParallel(Cn1.CoordinateSystem.BasisZ, Cn2.CoordinateSystem.BasisZ) Then
            aligned = True
        End If

        If Math.Abs(Cn1.CoordinateSystem.Origin.X) - Math.Abs(Cn2.CoordinateSystem.Origin.X) < _eps And _
           Math.Abs(Cn1.CoordinateSystem.Origin.Y) - Math.Abs(Cn2.CoordinateSystem.Origin.Y) < _eps Then
            aligned = True
        End If

        Return aligned
    End Function

    ''' <summary>
    ''' Returns the origin of the connector whose Id matches, XYZ.Zero when there is none, and the
    ''' last match if several share the Id.
    ''' </summary>
    Private Function GetConnectorPosition(Id As Integer, cm As ConnectorManager) As XYZ
        Dim position As XYZ = XYZ.Zero
        Dim cs As ConnectorSet = cm.Connectors
        If cs.Size > 0 Then
            For Each Cn As Connector In cs
                If Cn.Id = Id Then
                    position = Cn.Origin
                End If
            Next
        End If

        Return position
    End Function

    ''' <summary>
    ''' Same lookup as GetConnectorPosition but returns the Connector itself, or Nothing when the Id
    ''' is absent.
    ''' </summary>
    Private Function GetConnectorFromId(Id As Integer, cm As ConnectorManager) As Connector
        Dim found As Connector = Nothing
        Dim cs As ConnectorSet = cm.Connectors
        If cs.Size > 0 Then
            For Each Cn As Connector In cs
                If Cn.Id = Id Then
                    found = Cn
                End If
            Next
        End If

        Return found
    End Function

End Class
#Region "CmdSettings"
''' <summary>
''' Shows the settings form as a modal dialog owned by Revit's main window and copies the
''' preview-image flag to the application class only when the user confirms with OK; it always
''' returns Succeeded.
''' </summary>
<Autodesk.Revit.Attributes.Transaction(Autodesk.Revit.Attributes.TransactionMode.Manual)> _
<Autodesk.Revit.Attributes.Regeneration(Autodesk.Revit.Attributes.RegenerationOption.Manual)> _
<Autodesk.Revit.Attributes.Journaling(Autodesk.Revit.Attributes.JournalingMode.[UsingCommandData])> _
Public Class CmdSettings
    Implements IExternalCommand
    Implements IExternalCommandAvailability

    Public Function Execute(ByVal commandData As ExternalCommandData, ByRef message As String, ByVal elements As ElementSet) As Result _
        Implements IExternalCommand.Execute
        Dim uiapp As UIApplication = commandData.Application
        Dim app As Autodesk.Revit.ApplicationServices.Application = uiapp.Application
        Dim doc As Document = uiapp.ActiveUIDocument.Document
        Dim handle As IntPtr = uiapp.MainWindowHandle


        Dim cfs As New CFSettings
        ' The form receives the running Revit version number before it is shown.
        cfs.AddinVersion = app.VersionNumber
        cfs.ShowDialog(New Gravity.WIN.Common.WindowHandle(handle))

        If cfs.DialogResult = System.Windows.Forms.DialogResult.OK Then
            GravityApplication.ShowPreviewImage = cfs.ShowPreviewImage
        End If
        ' The form is disposed only after its result and the flag have been read.
        cfs.Dispose()
        cfs = Nothing

        Return Autodesk.Revit.UI.Result.Succeeded
    End Function

    Public Function IsCommandAvailable(applicationData As UIApplication, _
                                        selectedCategories As CategorySet) _
                                        As Boolean Implements Autodesk.Revit.UI.IExternalCommandAvailability.IsCommandAvailable

        Dim result As Boolean
        If applicationData.ActiveUIDocument IsNot Nothing Then
            result = Not applicationData.ActiveUIDocument.Document.IsFamilyDocument
        Else
            result = False
        End If

        Return result
    End Function

End Class
#End Region

#Region "Test View 3d"
''' <summary>
''' Reuses a single TaskDialog, changing its text between Show calls, to report the 3D view count,
''' whether any 3D view exists and whether a non-template one exists. It can then offer to create an
''' isometric view.
''' </summary>
<TransactionAttribute(TransactionMode.Manual)>
Public Class CmdTestView
    Implements Autodesk.Revit.UI.IExternalCommand
    Implements Autodesk.Revit.UI.IExternalCommandAvailability

    Public Function Execute(CommandData As ExternalCommandData, _
                            ByRef Message As String, _
                            Elements As ElementSet) As Result _
                            Implements IExternalCommand.Execute
        Dim uiapp As UIApplication = CommandData.Application
        Dim uidoc As UIDocument = uiapp.ActiveUIDocument
        Dim app As Autodesk.Revit.ApplicationServices.Application = uiapp.Application
        Dim doc As Document = uidoc.Document

        Dim dialog As TaskDialog = New TaskDialog("Test View3D")
        Try

            Dim Views As List(Of View3D) = New List(Of View3D)

            ' The empty list created above is replaced by the list the helper returns.
            Views = CsViewUtils.List3dViews(doc)

            If (Views.Count > 0) Then
                dialog.MainInstruction = $"Nombre de Vue 3D : {Views.Count}"
            Else
                dialog.MainInstruction = "Aucune vue 3D dans ce document !."
            End If

            dialog.Show()

            If (CsViewUtils.View3DExist(doc)) Then
                dialog.MainInstruction = "Une vue 3D existe dans ce document !."
            Else
                dialog.MainInstruction = "Aucune vue 3D existe dans ce document !."
            End If
            dialog.Show()

            Dim View3DFound As Boolean = False
            Dim CreateView3D As Boolean = False

            ' When no non-template 3D view exists, this branch only prepares Yes/No buttons; the
            ' question is shown by the Show call further down.
            If (CsViewUtils.View3DNoTemplateExist(doc)) Then
                dialog.Title = "Testez une vue 3D qui n'est pas un modèle de vue existe"
                dialog.MainInstruction = "Une vue 3D existe dans ce document !."
                View3DFound = True
                dialog.Show()
            Else
                dialog.Title = "Testez une vue 3D qui n'est pas un modèle de vue existe"
                dialog.MainInstruction = "Aucune vue 3D existe dans ce document !."
                dialog.MainContent = "Aucune vue 3D existe dans ce document !." + ControlChars.CrLf + ControlChars.CrLf + "Voulez-vous en créer une ?."
                dialog.CommonButtons = TaskDialogCommonButtons.Yes Or TaskDialogCommonButtons.No

            End If

            If View3DFound = False Then
                ' Reached only when no non-template 3D view was found; only a Yes answer leads to
                ' a view being created.
                Dim TestCreate As TaskDialogResult = dialog.Show()
                If TestCreate = TaskDialogResult.Yes Then CreateView3D = True
            End If

            If CreateView3D Then
                ' Using disposes the transaction; if an exception skips Commit, disposing the
                ' started transaction rolls it back.
                Using tx As Transaction = New Transaction(doc, "Create 3dView")
                    tx.Start()
                    ' Uses the first 3D view family type; First throws when there is none, and the
                    ' Catch then returns a failure.
                    Dim viewFamilyTypeId As ElementId = CsViewUtils.FindViewTypes(doc, ViewType.ThreeD).First.Id
                    Dim view As View3D = View3D.CreateIsometric(doc, viewFamilyTypeId)
                    tx.Commit()
                End Using

            End If
        Catch ex As Exception
            Return Result.Failed Or Result.Cancelled
        End Try

        Return Result.Succeeded
    End Function

    ''' <summary>
    ''' Unlike the other commands here, this one is also enabled in family documents.
    ''' </summary>
    Public Function IsCommandAvailable(applicationData As UIApplication, selectedCategories As CategorySet) As Boolean Implements IExternalCommandAvailability.IsCommandAvailable
        Return applicationData.ActiveUIDocument IsNot Nothing
    End Function
End Class
#End Region

#Region "Supprimer DataStorage"
''' <summary>
''' Removes the add-in's stored data: entities of one specific schema and one named DataStorage
''' element. It does not implement IExternalCommandAvailability.
''' </summary>
<TransactionAttribute(TransactionMode.Manual)>
<RegenerationAttribute(RegenerationOption.Manual)>
<JournalingAttribute(JournalingMode.UsingCommandData)>
Public Class CmdEraseAllHoldSchema
    Implements Autodesk.Revit.UI.IExternalCommand

    Public Function Execute(CommandData As ExternalCommandData, _
                            ByRef Message As String, _
                            Elements As ElementSet) As Result _
                            Implements IExternalCommand.Execute

        Dim doc As Document = CommandData.Application.ActiveUIDocument.Document
        ' Nothing to erase when no storage exists, so it returns success without opening a
        ' transaction.
        If Not StorageUtility.DoesAnyStorageExist(doc) Then
            Return Result.Succeeded
        End If

        Using trans As New Transaction(doc, "Supprime tous les DataStorage")
            Try
                trans.Start()
                ' ListSchemas returns every schema loaded in the session; only the one with both
                ' this vendor id and this exact GUID is erased, with all its entities in this
                ' document.
                Dim schemas As IList(Of Schema) = Schema.ListSchemas()
                For Each oSchema As Schema In schemas
                    If oSchema.VendorId = "RGY_" And oSchema.GUID.Equals(New Guid("{9841AAC4-1A72-410C-A547-3400D905379C}")) Then
                        doc.EraseSchemaAndAllEntities(oSchema)
                    End If
                Next

                ' After the schema is erased, the first DataStorage element with the settings name
                ' (compared case-insensitively) is deleted; any further elements with the same
                ' name are left in place.
                Dim collector = New FilteredElementCollector(doc)
                collector.OfClass(GetType(DataStorage))

                Dim idsDs As ElementId = ElementId.InvalidElementId
                If collector IsNot Nothing Then
                    For Each elem In collector
                        Dim ds As DataStorage = CType(elem, DataStorage)
                        If ds.Name = "Gravity Settings DataStorage" Then
                            idsDs = ds.Id
                            Exit For
                        End If
                    Next
                End If

                If idsDs <> ElementId.InvalidElementId Then
                    doc.Delete(idsDs)
                End If

                trans.Commit()
            Catch ex As Exception
                trans.RollBack()
                TaskDialog.Show(My.Resources.Com_MsgErrorTitle, ex.Message)
                Return Result.Failed
            End Try
        End Using
        Return Result.Succeeded
    End Function
End Class
#End Region

#Region "Element Filters Test"
<Autodesk.Revit.Attributes.Transaction(Autodesk.Revit.Attributes.TransactionMode.Manual)>
<Autodesk.Revit.Attributes.Regeneration(Autodesk.Revit.Attributes.RegenerationOption.Manual)>
<Autodesk.Revit.Attributes.Journaling(Autodesk.Revit.Attributes.JournalingMode.UsingCommandData)>
Partial Public Class CmdTestElementFilter
    Implements IExternalCommand
    Implements IExternalCommandAvailability

    ''' <summary>
    ''' Collects only instances (WhereElementIsNotElementType) in the Pipe Fittings category and
    ''' shows their names in one dialog, one per line; with no fittings, only the heading line is
    ''' shown.
    ''' </summary>
    Private Sub GetListPipeFittingFamily(ByVal document As Document)
        '  A category filter will match all elements of given bic
        Dim filter As ElementFilter = New ElementCategoryFilter(BuiltInCategory.OST_PipeFitting)

        Dim elements As IList(Of Element) = New FilteredElementCollector(document).WherePasses(filter).WhereElementIsNotElementType().ToElements()

        '
        '     * All families whose category is Pipe Fittings, 
        '     * that are poart of instances in the current documents are collected in
        '     * " elements " and displayed
        '

        Dim elemNames As String = "The PipeFitting in the current document are:" + ControlChars.Lf
        For Each elem As Element In elements
            elemNames += elem.Name + ControlChars.Lf
        Next
        TaskDialog.Show("Revit", elemNames)

    End Sub
End Class
#End Region
