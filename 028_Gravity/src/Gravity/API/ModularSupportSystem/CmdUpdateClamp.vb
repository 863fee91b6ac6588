' Runs a Revit command that realigns the support clamps recorded on a pipe or circular duct the
' user picks. Execute gets the selection, then calls InitPipeDataProperties or
' InitDuctDataProperties, which load the element's stored entity and related fields. It then calls
' UpdateChangeOnPipe or UpdateChangeOnDuct, which read that entity, so the init call must come
' first. For each listed clamp that has its own stored data, the update moves it to its stored
' distance from the element's start point, rotates it about its Z axis, refreshes its references
' and data, and copies the system type onto it. All of this runs in one transaction that rolls
' back on any exception. Option Compare Text makes string comparisons case-insensitive, including
' the parameter-name match in the Set...SystemParameters methods.
Option Compare Text

Imports Autodesk.Revit.ApplicationServices
Imports Autodesk.Revit.Attributes
Imports Autodesk.Revit.DB
Imports Autodesk.Revit.DB.ExtensibleStorage
Imports Autodesk.Revit.DB.Plumbing
Imports Autodesk.Revit.UI
Imports Autodesk.Revit.UI.Selection
Imports Gravity.API.DataStorageSettings
Imports Gravity.API.DataExtention
Imports Gravity.API.Common
Imports Gravity.Win.Common
Imports Autodesk.Revit.DB.Structure

Namespace Gravity.API.ModularSupportSystem

    ''' <summary>
    ''' Manual transaction mode means Revit opens no transaction for this command, so Execute opens
    ''' its own before changing any clamp.
    ''' </summary>
    <Autodesk.Revit.Attributes.Transaction(Autodesk.Revit.Attributes.TransactionMode.Manual)>
    <Autodesk.Revit.Attributes.Regeneration(Autodesk.Revit.Attributes.RegenerationOption.Manual)>
    <Autodesk.Revit.Attributes.Journaling(Autodesk.Revit.Attributes.JournalingMode.UsingCommandData)>
    Public Class CmdUpdateClamp : Implements IExternalCommand
        Implements IExternalCommandAvailability

        ''' <summary>
        ''' Filled by the init methods with the element's stored clamp ids, after invalid ids are
        ''' removed.
        ''' </summary>
        Private m_ClampIds As Global.System.Collections.Generic.IList(Of Global.Autodesk.Revit.DB.ElementId)
        ''' <summary>
        ''' Clamps found on the pipe in a 3D view by InitPipeDataProperties.
        ''' </summary>
        Private m_ClampOnPipe As Global.System.Collections.Generic.IList(Of Global.Autodesk.Revit.DB.FamilyInstance)
        Private m_ClampOnDuct As Global.System.Collections.Generic.IList(Of Global.Autodesk.Revit.DB.FamilyInstance)
        ''' <summary>
        ''' Looked up in Execute; Nothing when that schema is not loaded in the session.
        ''' </summary>
        Private m_ClampSchema As Global.Autodesk.Revit.DB.ExtensibleStorage.Schema
        ''' <summary>
        ''' True when the selected element carries an entity of its schema; reset to False at the
        ''' start of each init call.
        ''' </summary>
        Private m_AsDatas As Boolean
        Private m_Doc As Document

        'Datas properties relative to Pipe
        Private m_PipeSchema As Schema
        ''' <summary>
        ''' The pipe's stored entity, set by InitPipeDataProperties and then read by
        ''' UpdateChangeOnPipe.
        ''' </summary>
        Private m_PipeEntity As Entity
        ''' <summary>
        ''' Length stored in the entity, read in centimeters; compared with m_PipeNewLength, the
        ''' current curve length also in centimeters.
        ''' </summary>
        Private m_PipeHoldLength As Double
        Private m_PipeNewLength As Double
        Private m_PipeLengthChange As Boolean
        ''' <summary>
        ''' Stored start and end points, read in centimeters. InitPipeDataProperties can replace
        ''' this list with the m_PipeNewPoints list, so both fields may then refer to one list.
        ''' </summary>
        Private m_PipeHoldPoints As List(Of XYZ) = New List(Of XYZ)
        Private m_PipeNewPoints As List(Of XYZ) = New List(Of XYZ)
        Private m_PipePointsChange As Boolean

        'Datas properties relative to Duct
        Private m_DuctSchema As Schema
        ''' <summary>
        ''' The duct's stored entity, set by InitDuctDataProperties and then read by
        ''' UpdateChangeOnDuct.
        ''' </summary>
        Private m_DuctEntity As Entity
        ''' <summary>
        ''' Stored and current duct lengths, both in centimeters, with the same handling as the pipe
        ''' fields.
        ''' </summary>
        Private m_DuctHoldLength As Double
        Private m_DuctNewLength As Double
        Private m_DuctLengthChange As Boolean
        Private m_DuctHoldPoints As List(Of XYZ) = New List(Of XYZ)
        Private m_DuctNewPoints As List(Of XYZ) = New List(Of XYZ)
        Private m_DuctPointsChange As Boolean

        ''' <summary>
        ''' Asks for a pipe or duct, then updates its clamps inside one transaction. Returns
        ''' Cancelled if the user backs out, Failed after a rollback and error dialog, and Succeeded
        ''' otherwise.
        ''' </summary>
        Public Function Execute(commandData As ExternalCommandData,
                                ByRef message As String,
                                elements As ElementSet) _
                As Result _
            Implements Autodesk.Revit.UI.IExternalCommand.Execute

            Dim prjNumber, prjName As String
            prjNumber = String.Empty
            prjName = String.Empty

            Dim uiapp As UIApplication
            uiapp = commandData.Application

            Dim uidoc As UIDocument
            uidoc = uiapp.ActiveUIDocument

            Dim [sApp] As Application
            [sApp] = uiapp.Application

            m_Doc = uidoc.Document

            'Get schema datas for Clamp
            m_PipeSchema = Schema.Lookup(New Guid("3768B191-8490-4ED0-BB6E-175DC6E4E68E"))
            ' Schema.Lookup returns Nothing for a schema not present in the session; the init and
            ' update methods then skip all clamp work.
            m_DuctSchema = Schema.Lookup(New Guid("B9B82BF7-569E-4B6E-B436-0B54EA871BDB"))
            m_ClampSchema = Schema.Lookup(New Guid("85779B6F-992E-4212-877A-E596EF5F3FD6"))

            Dim version As String
            version = [sApp].VersionNumber

            'Boucle de sélection d'un tuyau
            Dim userSelect As New CsSelectionPipeOrDuctUtils(uidoc, "Sélectionnez un Tuyau ou une Gaine circulaire...")

            ' Blocks until the user picks a pipe or duct or cancels; cancellation is checked right
            ' after.
            userSelect.SelectPipeOrDuct()

            Dim ePipe As Pipe = userSelect.PipeElement

            If userSelect.IsCanceled Then
                Return Autodesk.Revit.UI.Result.Cancelled
            End If

            ' One transaction covers every clamp change, so a failure on any clamp undoes the
            ' earlier clamps too.
            Using Tr As New Transaction(commandData.Application.ActiveUIDocument.Document, "Update Clamps on Pipe Or Duct...")
                Tr.Start()
                Try
                    Dim eElement As Element = userSelect.PipeOrDuctElement
                    ' Select Case True runs the first branch whose TypeOf test matches. Any other
                    ' element type changes nothing, and the empty transaction is still committed.
                    Select Case True
                        Case TypeOf eElement Is Pipe
                            ' The init call must come before the update, because it sets
                            ' m_PipeEntity, which the update reads.
                            InitPipeDataProperties(userSelect.PipeElement)
                            UpdateChangeOnPipe(userSelect.PipeElement)

                        Case TypeOf eElement Is Mechanical.Duct
                            InitDuctDataProperties(userSelect.DuctElement)
                            UpdateChangeOnDuct(userSelect.DuctElement)
                    End Select

                    Tr.Commit()
                Catch ex As Exception
                    ' Rollback undoes every move, rotation and data write made before the
                    ' exception.
                    Tr.RollBack()
                    Call TaskDialog.Show(My.Resources.Com_MsgErrorTitle, ex.Message)
                    Return Autodesk.Revit.UI.Result.Failed
                End Try
            End Using

            Return Autodesk.Revit.UI.Result.Succeeded
        End Function

        ''' <summary>
        ''' Enables the command only when a document is active and is a project, not a family;
        ''' returns False when no document is open.
        ''' </summary>
        Public Function IsCommandAvailable(applicationData As UIApplication, selectedCategories As CategorySet) As Boolean Implements IExternalCommandAvailability.IsCommandAvailable
            If applicationData.ActiveUIDocument IsNot Nothing Then
                Return Not applicationData.ActiveUIDocument.Document.IsFamilyDocument
            End If

            Return False
        End Function

        ''' <summary>
        ''' Realigns each pipe clamp that has its own stored data, using the current pipe curve.
        ''' Clamps without stored data are left unchanged.
        ''' </summary>
        Private Sub UpdateChangeOnPipe(ePipe As Pipe)
            Dim eCurve As Curve
            Dim startPipe As XYZ
            Dim endPipe As XYZ

            eCurve = ePipe.GetCurve()

            startPipe = eCurve.GetEndPoint(0)
            endPipe = eCurve.GetEndPoint(1)

            Dim tLoc = ePipe.Location

            ' Exceptions raised in this block end the clamp loop and are passed on, so Execute
            ' rolls back the changes made to clamps handled before the error.
            Try
                Dim ClampIds = New List(Of ElementId)
                ' The short-circuit test skips the read when the schema is missing. A pipe with no
                ' stored entity gives an entity with no schema, which leaves the id list empty and
                ' changes no clamp.
                If m_PipeSchema IsNot Nothing AndAlso m_PipeEntity.Schema IsNot Nothing Then
                    Dim clampIdsField = m_PipeSchema.GetField("ClampIds")
                    Dim storedClampIds As List(Of ElementId) = m_PipeEntity.Get(Of IList(Of ElementId))(clampIdsField).ToList()
                    For Each eId As ElementId In storedClampIds
                        If Not eId = ElementId.InvalidElementId Then
                            ClampIds.Add(eId)
                        End If
                    Next
                End If
                ' The invalid-id filtering above matches PurgeClampsIds, so the InvalidElementId
                ' test inside this loop never fails.
                If ClampIds.Count > 0 Then
                    For Each eId As ElementId In ClampIds
                        If Not eId = ElementId.InvalidElementId Then
                            Dim eClamp = CType(m_Doc.GetElement(eId), FamilyInstance)

                            ' Binds the clamp's own stored data, using the same schema GUID that
                            ' Execute looks up for m_ClampSchema.
                            Dim clampDatas As New CsDataClampsUtils(m_Doc, m_Doc.Application.VersionNumber, "2.0", "85779B6F-992E-4212-877A-E596EF5F3FD6", eClamp)
                            With clampDatas
                                ' Only clamps whose own data is found are processed;
                                ' GetDatasExtention loads that data before LenghtOfStartElement
                                ' and ClampUpdaterOptions are read.
                                If .AsData() Then
                                    .GetDatasExtention()
                                    Dim lenght As Double = .LenghtOfStartElement.FeetToCentimeter()
                                    Dim lenghtString As String = lenght.ToString()

                                    ' Flag test: if ClampUpdaterOptions includes DoNotMove, the
                                    ' And result equals DoNotMove and the move is skipped, but the
                                    ' rotation and data update still run.
                                    If (.ClampUpdaterOptions And Gravity.API.DataExtention.ClampUpdaterOptions.DoNotMove) <> Gravity.API.DataExtention.ClampUpdaterOptions.DoNotMove Then
                                        Dim clampLoc As XYZ = TryCast(eClamp.Location, LocationPoint).Point
                                        Dim clampLocation As String = clampLoc.XyzToString(UnitDisplayType.V1000mm)
                                        ' Distance along the unit axis, in internal feet. For
                                        ' example, start (0,0,0), end (10,0,0) and a stored
                                        ' distance of 2.5 give (2.5,0,0). TryCast to LocationPoint
                                        ' requires the clamp to be point-based.
                                        Dim relocation As XYZ = startPipe + (.LenghtOfStartElement * (endPipe - startPipe).Normalize)
                                        Dim X As String = relocation.XyzToString(UnitDisplayType.V1000mm)
                                        ' Move takes a translation, so the target minus the
                                        ' current point carries the clamp to the target.
                                        eClamp.Location.Move(relocation - clampLoc)
                                        relocation = TryCast(eClamp.Location, LocationPoint).Point
                                    End If
                                    'Recovery Transform
                                    Dim tInst As Transform = eClamp.GetTransform()

                                    '*** Get rotation angle between pipe and clamp
                                    Dim startReferencePosition = tInst.BasisX
                                    ' The transform is read after the move, so the rotation line
                                    ' below passes through the clamp's new origin.
                                    Dim endReferencePosition = tInst.BasisZ.Negate()
                                    ' Gives the angle between the pipe direction and the clamp's X
                                    ' axis, both projected onto the plane normal to the clamp's Z
                                    ' axis (normal taken as -BasisZ). The result is a value from 0
                                    ' up to 2π.
                                    Dim angleRotate As Double = (endPipe - startPipe).AngleOnPlaneTo(startReferencePosition, endReferencePosition)
                                    ' Rotation is skipped only when the angle is exactly zero.
                                    If Not angleRotate = 0 Then
                                        Dim ligneA = Line.CreateBound(tInst.Origin, tInst.Origin + tInst.BasisZ.Normalize)
                                        ' Rotates the clamp about a line through its origin along
                                        ' its Z axis.
                                        eClamp.Location.Rotate(ligneA, angleRotate)
                                    End If
                                    ' References are refreshed before the clamp data is written
                                    ' back, and the system type is set last.
                                    CsUpdaterUtils.UpdateReference(m_Doc, eClamp, clampDatas)
                                    clampDatas.UpdateDatasExtention()

                                    'Set System Type Clamps datas update
                                    SetPipeSystemParameters(eClamp, ePipe)
                                End If
                            End With
                        End If
                    Next
                End If

            Catch ex As Exception
                ' Rethrows the original exception so that Execute rolls back and reports it.
                Throw
            End Try

        End Sub

        ''' <summary>
        ''' Resets the per-selection state, then reads the pipe's stored entity if the schema
        ''' exists. It compares the stored length and start point with the current ones, collects
        ''' the stored clamp ids and finds clamps on the pipe. Returns whether stored data was
        ''' found.
        ''' </summary>
        Private Function InitPipeDataProperties(ePipe As Pipe) As Boolean
            m_AsDatas = False
            m_PipeHoldLength = 0
            m_PipeNewLength = 0
            m_PipeHoldPoints.Clear
            m_PipeNewPoints.Clear
            m_ClampIds = New List(Of ElementId)

            If m_PipeSchema IsNot Nothing Then
                m_PipeEntity = ePipe.GetEntity(m_PipeSchema)
                m_AsDatas = m_PipeEntity.Schema IsNot Nothing
                If m_AsDatas Then
                    ' The stored length is read in centimeters, so it is comparable with the
                    ' current length, which is converted from feet to centimeters.
                    m_PipeHoldLength = m_PipeEntity.Get(Of Double)(m_PipeSchema.GetField("Length"), UnitTypeId.Centimeters)
                    m_PipeNewLength = ePipe.get_Parameter(BuiltInParameter.CURVE_ELEM_LENGTH).AsDouble.FeetToCentimeter
                    m_PipeHoldPoints.Add(m_PipeEntity.Get(Of XYZ)(m_PipeSchema.GetField("StartPoint"), UnitTypeId.Centimeters))
                    m_PipeHoldPoints.Add(m_PipeEntity.Get(Of XYZ)(m_PipeSchema.GetField("EndPoint"), UnitTypeId.Centimeters))
                    ' The current points come from GetPipePoints as the curve's endpoints in
                    ' internal units.
                    m_PipeNewPoints = GetPipePoints(ePipe)

                    ' A stored length of zero is treated as no saved state: current values stand
                    ' in as the stored ones, so both change flags come out False.
                    If m_PipeHoldLength = 0 Then
                        m_PipeHoldLength = m_PipeNewLength
                        m_PipeHoldPoints = m_PipeNewPoints
                    End If

                    m_PipeLengthChange = Not CsGeometrieUtils.IsEqual(m_PipeHoldLength, m_PipeNewLength)
                    ' Only the start points are compared; a move of the end point alone does not
                    ' set this flag.
                    m_PipePointsChange = Not CsGeometrieUtils.IsEqual(m_PipeNewPoints(0), m_PipeHoldPoints(0))
                    m_ClampIds = PurgeClampsIds(m_PipeEntity.Get(Of Global.System.Collections.Generic.IList(Of Global.Autodesk.Revit.DB.ElementId))(m_PipeSchema.GetField("ClampIds")))

                    ' Searches for clamps on the pipe in a 3D view given by CsViewUtils.Get3dView.
                    m_ClampOnPipe = CsPlaceClampUtils.FindClampOnPipe(m_Doc, ePipe, CsViewUtils.Get3dView(m_Doc))

                End If
            End If
            Return m_AsDatas
        End Function

        Private Function GetPipePoints(ePipe As Pipe) As List(Of XYZ)
            ' Starts with two placeholder entries so that the index assignments below work;
            ' setting an index in an empty list would throw.
            Dim aPipePts = New List(Of XYZ)(New XYZ() {XYZ.Zero, XYZ.Zero})

            Dim aCurve As Curve = ePipe.GetCurve()
            aPipePts(0) = aCurve.GetEndPoint(0)
            aPipePts(1) = aCurve.GetEndPoint(1)
            Return aPipePts
        End Function

        ''' <summary>
        ''' Sets the first clamp parameter named "Type System Dependency", matched without regard to
        ''' case, to the display value of the "Type" parameter of the pipe's system. A clamp without
        ''' that parameter is left unchanged.
        ''' </summary>
        Private Sub SetPipeSystemParameters(eClamp As FamilyInstance, ePipe As Pipe)
            Dim sBuff As String

            For Each p In eClamp.Parameters
                Dim prm As Parameter = CType(p, Parameter)
                If prm.Definition.Name = "Type System Dependency" Then
                    'Get system type for pipe
                    sBuff = ePipe.MEPSystem.LookupParameter("Type").AsValueString
                    prm.Set(sBuff)
                    Exit For
                End If
            Next

        End Sub

        ''' <summary>
        ''' Realigns duct clamps in the same way as UpdateChangeOnPipe, using the duct curve and the
        ''' duct entity set by InitDuctDataProperties.
        ''' </summary>
        Private Sub UpdateChangeOnDuct(eDuct As Mechanical.Duct)
            Dim eCurve As Curve
            Dim startDuct As XYZ
            Dim endDuct As XYZ

            eCurve = eDuct.GetCurve()

            startDuct = eCurve.GetEndPoint(0)
            endDuct = eCurve.GetEndPoint(1)

            Dim tLoc = eDuct.Location

            Try
                Dim ClampIds = New List(Of ElementId)
                ' With no duct schema, or no entity on the duct, the id list stays empty and no
                ' clamp is touched.
                If m_DuctSchema IsNot Nothing AndAlso m_DuctEntity.Schema IsNot Nothing Then
                    Dim clampIdsField = m_DuctSchema.GetField("ClampIds")
                    Dim storedClampIds As List(Of ElementId) = m_DuctEntity.Get(Of IList(Of ElementId))(clampIdsField).ToList()
                    For Each eId As ElementId In storedClampIds
                        If Not eId = ElementId.InvalidElementId Then
                            ClampIds.Add(eId)
                        End If
                    Next
                End If
                If ClampIds.Count > 0 Then
                    For Each eId As ElementId In ClampIds
                        If Not eId = ElementId.InvalidElementId Then
                            Dim eClamp = CType(m_Doc.GetElement(eId), FamilyInstance)

                            Dim clampDatas As New CsDataClampsUtils(m_Doc, m_Doc.Application.VersionNumber, "2.0", "85779B6F-992E-4212-877A-E596EF5F3FD6", eClamp)
                            With clampDatas
                                If .AsData() Then
                                    .GetDatasExtention()
                                    Dim lenght As Double = .LenghtOfStartElement.FeetToCentimeter()
                                    Dim lenghtString As String = lenght.ToString()

                                    ' A set DoNotMove flag skips only the move; the rotation below
                                    ' still aligns the clamp with the duct axis.
                                    If (.ClampUpdaterOptions And Gravity.API.DataExtention.ClampUpdaterOptions.DoNotMove) <> Gravity.API.DataExtention.ClampUpdaterOptions.DoNotMove Then
                                        Dim clampLoc As XYZ = TryCast(eClamp.Location, LocationPoint).Point
                                        Dim clampLocation As String = clampLoc.XyzToString(UnitDisplayType.V1000mm)
                                        Dim relocation As XYZ = startDuct + (.LenghtOfStartElement * (endDuct - startDuct).Normalize)
                                        Dim X As String = relocation.XyzToString(UnitDisplayType.V1000mm)
                                        eClamp.Location.Move(relocation - clampLoc)
                                        relocation = TryCast(eClamp.Location, LocationPoint).Point
                                    End If

                                    'Recovery Transform
                                    Dim tInst As Transform = eClamp.GetTransform()

                                    '*** Get rotation angle between ducts and clamp
                                    Dim startReferencePosition = tInst.BasisX
                                    Dim endReferencePosition = tInst.BasisZ.Negate()
                                    ' Same angle as in the pipe version, measured from the duct
                                    ' direction to the clamp's X axis in the plane normal to its Z
                                    ' axis.
                                    Dim angleRotate As Double = (endDuct - startDuct).AngleOnPlaneTo(startReferencePosition, endReferencePosition)
                                    If Not angleRotate = 0 Then
                                        Dim ligneA = Line.CreateBound(tInst.Origin, tInst.Origin + tInst.BasisZ.Normalize)
                                        eClamp.Location.Rotate(ligneA, angleRotate)
                                    End If
                                    CsUpdaterUtils.UpdateReference(m_Doc, eClamp, clampDatas)
                                    clampDatas.UpdateDatasExtention()

                                    'Set System Type Clamps datas update
                                    SetDuctSystemParameters(eClamp, eDuct)
                                End If
                            End With
                        End If
                    Next
                End If

            Catch ex As Exception
                ' Rethrows so that Execute rolls back every clamp changed so far.
                Throw
            End Try

        End Sub

        ''' <summary>
        ''' Mirrors InitPipeDataProperties for a duct: it resets state, reads the stored length,
        ''' points and clamp ids, sets the change flags and finds clamps on the duct.
        ''' </summary>
        Private Function InitDuctDataProperties(eDuct As Mechanical.Duct) As Boolean
            m_AsDatas = False
            m_DuctHoldLength = 0
            m_DuctNewLength = 0
            m_DuctHoldPoints.Clear
            m_DuctNewPoints.Clear
            m_ClampIds = New List(Of ElementId)

            If m_DuctSchema IsNot Nothing Then
                m_DuctEntity = eDuct.GetEntity(m_DuctSchema)
                m_AsDatas = m_DuctEntity.Schema IsNot Nothing
                If m_AsDatas Then
                    m_DuctHoldLength = m_DuctEntity.Get(Of Double)(m_DuctSchema.GetField("Length"), UnitTypeId.Centimeters)
                    m_DuctNewLength = eDuct.get_Parameter(BuiltInParameter.CURVE_ELEM_LENGTH).AsDouble.FeetToCentimeter
                    m_DuctHoldPoints.Add(m_DuctEntity.Get(Of XYZ)(m_DuctSchema.GetField("StartPoint"), UnitTypeId.Centimeters))
                    m_DuctHoldPoints.Add(m_DuctEntity.Get(Of XYZ)(m_DuctSchema.GetField("EndPoint"), UnitTypeId.Centimeters))
                    m_DuctNewPoints = GetDuctPoints(eDuct)

                    ' A zero stored length counts as no saved state, so the current duct values
                    ' become the stored ones and both lists then refer to the same object.
                    If m_DuctHoldLength = 0 Then
                        m_DuctHoldLength = m_DuctNewLength
                        m_DuctHoldPoints = m_DuctNewPoints
                    End If

                    m_DuctLengthChange = Not CsGeometrieUtils.IsEqual(m_DuctHoldLength, m_DuctNewLength)
                    m_DuctPointsChange = Not CsGeometrieUtils.IsEqual(m_DuctNewPoints(0), m_DuctHoldPoints(0))
                    m_ClampIds = PurgeClampsIds(m_DuctEntity.Get(Of Global.System.Collections.Generic.IList(Of Global.Autodesk.Revit.DB.ElementId))(m_DuctSchema.GetField("ClampIds")))

                    m_ClampOnDuct = CsPlaceClampUtils.FindClampOnDuct(m_Doc, eDuct, CsViewUtils.Get3dView(m_Doc))

                End If
            End If
            Return m_AsDatas
        End Function

        ''' <summary>
        ''' Returns a two-item list holding the duct curve's start and end points in internal units.
        ''' </summary>
        Private Function GetDuctPoints(eDuct As Mechanical.Duct) As List(Of XYZ)
            Dim aDuctPts = New List(Of XYZ)(New XYZ() {XYZ.Zero, XYZ.Zero})

            Dim aCurve As Curve = eDuct.GetCurve()
            aDuctPts(0) = aCurve.GetEndPoint(0)
            aDuctPts(1) = aCurve.GetEndPoint(1)
            Return aDuctPts
        End Function

        ''' <summary>
        ''' Unlike the pipe version, it reads the system type before the loop, so the duct's system
        ''' is looked up for every clamp, even one without the "Type System Dependency" parameter.
        ''' </summary>
        Private Sub SetDuctSystemParameters(eClamp As FamilyInstance, eDuct As Mechanical.Duct)
            Dim sBuff As String

            'Get system type for duct
            sBuff = eDuct.MEPSystem.LookupParameter("Type").AsValueString
            For Each p In eClamp.Parameters
                Dim prm As Parameter = CType(p, Parameter)
                If prm.Definition.Name = "Type System Dependency" Then
                    prm.Set(sBuff)
                    Exit For
                End If
            Next

        End Sub

        ''' <summary>
        ''' Returns a new list with InvalidElementId entries removed, keeping order and duplicates.
        ''' An empty input gives an empty list.
        ''' </summary>
        Private Function PurgeClampsIds(ClampsIds As Global.System.Collections.Generic.IList(Of Global.Autodesk.Revit.DB.ElementId)) As Global.System.Collections.Generic.IList(Of Global.Autodesk.Revit.DB.ElementId)
            Dim aBuffer = New List(Of Global.Autodesk.Revit.DB.ElementId)()
            For Each eId In ClampsIds
                If Not eId = Global.Autodesk.Revit.DB.ElementId.InvalidElementId Then
                    aBuffer.Add(eId)
                End If
            Next
            Return aBuffer
        End Function

    End Class
End Namespace
