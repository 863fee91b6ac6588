' Keeps clamp family instances attached to ducts in step with the ducts when Revit reports duct
' changes. Execute is the single entry point. It looks up the duct and clamp schemas and strips
' duct storage from added ducts. After deletions it removes clamps whose stored PipeId is invalid.
' For each modified duct it first calls InitDataProperties, which compares the stored length, end
' points and clamp ids with the current curve and keeps the results in shared fields. The branch
' chosen by the triggering change then moves or rotates clamps, pushes diameter or system type
' onto them, and writes the new length and end points back to the duct's entity, so
' InitDataProperties must run before any update method for the same duct.
Option Compare Text
#Region "Imports / Refrences"
Imports Autodesk.Revit.DB
Imports Autodesk.Revit.DB.Mechanical
#End Region
Imports Autodesk.Revit.DB.ExtensibleStorage
Imports Gravity.API.Common
Imports Gravity.API.DataExtention
Imports Gravity.API.ModularSupportSystem

Public Class CsDuctUpdater
    Implements IUpdater

#Region "Private propertie"
    '   private properties
    Private Shared m_appId As AddInId
    Private Shared m_updaterId As UpdaterId
    ''' <summary>
    ''' Resolved afresh in each Execute, and Nothing when no schema with that GUID is loaded, in
    ''' which case most steps below do nothing.
    ''' </summary>
    Private m_DuctSchema As Schema
    ''' <summary>
    ''' The duct's entity in the duct schema, loaded by InitDataProperties or AddedDuct and read by
    ''' the later helpers without reloading.
    ''' </summary>
    Private m_DuctEntity As Entity
    Private m_ClampSchema As Schema
    ''' <summary>
    ''' Length read from the entity in centimeters; m_DuctNewLength holds the current curve length
    ''' converted to centimeters, so the two can be compared.
    ''' </summary>
    Private m_DuctOldLength As Double
    Private m_DuctNewLength As Double
    Private m_DuctLengthChange As Boolean
    ''' <summary>
    ''' Both point lists are indexed 0 for the start point and 1 for the end point of the duct
    ''' curve.
    ''' </summary>
    Private m_DuctOldPoints As List(Of XYZ) = New List(Of XYZ)
    Private m_DuctNewPoints As List(Of XYZ) = New List(Of XYZ)
    Private m_DuctPointsChange As Boolean
    Private m_StartPointChange As Boolean
    ''' <summary>
    ''' Distance between the stored and current start point, as returned by DistanceTo.
    ''' </summary>
    Private m_StartPointDisplacement As Double
    Private m_EndPointChange As Boolean
    Private m_EndPointDisplacement As Double
    ''' <summary>
    ''' Stored clamp ids with invalid ids removed; m_ClampOnDuct holds the clamps found
    ''' geometrically on the duct instead.
    ''' </summary>
    Private m_ClampIds As IList(Of ElementId)
    Private m_ClampOnDuct As IList(Of FamilyInstance)
    ''' <summary>
    ''' True only while the current duct carries an entity of the duct schema, and Execute skips the
    ''' duct otherwise.
    ''' </summary>
    Private m_AsDatas As Boolean
    Private m_Doc As Document

#End Region
    Sub New(ByVal id As AddInId)
        m_appId = id
        ' Revit identifies the updater by this add-in id and GUID pair, so the GUID must stay
        ' fixed for registered triggers to keep matching.
        m_updaterId = New UpdaterId(m_appId, New Guid("35466DA1-B7FD-4244-A421-F54D81012009"))
    End Sub
    ''' <summary>
    ''' Update duct end compartment
    ''' </summary>
    ''' <param name="data"></param>
    Public Sub Execute(data As UpdaterData) Implements IUpdater.Execute
        m_Doc = data.GetDocument()
        m_DuctSchema = Schema.Lookup(New Guid("B9B82BF7-569E-4B6E-B436-0B54EA871BDB"))
        m_ClampSchema = Schema.Lookup(New Guid("85779B6F-992E-4212-877A-E596EF5F3FD6"))

        ' The implicit conversion to Duct assumes the updater's triggers deliver only duct
        ' elements.
        For Each id As ElementId In data.GetAddedElementIds()
            Dim eDuct As Duct = m_Doc.GetElement(id)
            AddedDuct(eDuct)
        Next

        ' DeleteDuct does not use the deleted id to filter, so it rescans every clamp once for
        ' each deleted element.
        For Each id As ElementId In data.GetDeletedElementIds()
            DeleteDuct(id)
        Next

        For Each id As ElementId In data.GetModifiedElementIds()

            Dim eDuct As Duct = m_Doc.GetElement(id)
            ' Resets all per-duct fields and recomputes the change flags before any branch below
            ' reads them.
            InitDataProperties(eDuct)
            If Not m_AsDatas Then Continue For
            ' Only the first matching change type is handled for a duct in one call, so the order
            ' matters: a diameter change that also alters geometry runs only the diameter and
            ' system type updates.
            If data.IsChangeTriggered(id, Element.GetChangeTypeParameter(New ElementId(BuiltInParameter.RBS_DUCT_SYSTEM_TYPE_PARAM))) Then

                UpdateClampSystemType(eDuct)

            ElseIf data.IsChangeTriggered(id, Element.GetChangeTypeParameter(New ElementId(BuiltInParameter.RBS_PIPING_SYSTEM_TYPE_PARAM))) Then

                UpdateClampSystemType(eDuct)

            ElseIf data.IsChangeTriggered(id, Element.GetChangeTypeParameter(New ElementId(BuiltInParameter.RBS_CTC_PACKAGING_MARK))) Then
                Dim pMark As Autodesk.Revit.DB.Parameter = eDuct.Parameter(BuiltInParameter.RBS_CTC_PACKAGING_MARK)
                UpDateDuct(eDuct)

            ElseIf data.IsChangeTriggered(id, Element.GetChangeTypeParameter(New ElementId(BuiltInParameter.RBS_DUCT_UPPER_END_CURVE_TYPE_PARAM))) Then
                Dim pUCP As Autodesk.Revit.DB.Parameter = eDuct.Parameter(BuiltInParameter.RBS_DUCT_UPPER_END_CURVE_TYPE_PARAM)
                UpDateDuct(eDuct)

            ElseIf data.IsChangeTriggered(id, Element.GetChangeTypeParameter(New ElementId(BuiltInParameter.RBS_DUCT_LOWER_END_CURVE_TYPE_PARAM))) Then

            ElseIf data.IsChangeTriggered(id, Element.GetChangeTypeParameter(New ElementId(BuiltInParameter.RBS_CURVE_DIAMETER_PARAM))) Then

                ' The diameter is copied first, then the system type is refreshed on the stored
                ' clamps.
                UpdateDuctDiameter(eDuct)
                UpdateClampSystemType(eDuct)

            ElseIf data.IsChangeTriggered(id, Element.GetChangeTypeParameter(New ElementId(BuiltInParameter.CURVE_ELEM_LENGTH))) Then

                ' UpDateDuct acts on the length and point flags computed by InitDataProperties,
                ' not on the parameter itself.
                UpDateDuct(eDuct)

            ElseIf data.IsChangeTriggered(id, Element.GetChangeTypeGeometry()) Then
                ' A geometry change with equal stored and current length is a move or rotation:
                ' clamps are realigned along the curve, and the stored data is refreshed with the
                ' already converted length.
                If m_DuctLengthChange Then
                    UpDateDuct(eDuct)
                Else
                    UpdateChange(eDuct)
                    SetDuctNewLengthAndPoints(eDuct, m_DuctNewLength)
                End If
            End If
        Next
    End Sub

#Region "Updater when a single point move"


    ''' <summary>
    ''' Fills the shared change state for one duct. When the schema or the entity is missing, the
    ''' lists stay empty and m_AsDatas stays False.
    ''' </summary>
    Private Function InitDataProperties(eDuct As Duct) As Boolean
        m_AsDatas = False
        m_DuctOldLength = 0
        m_DuctNewLength = 0
        m_DuctOldPoints.Clear
        m_DuctNewPoints.Clear
        m_ClampIds = New List(Of ElementId)

        If Not (m_DuctSchema Is Nothing) Then
            ' GetEntity returns an entity whose Schema is Nothing when the element has no data for
            ' that schema, which the next line tests.
            m_DuctEntity = eDuct.GetEntity(m_DuctSchema)
            m_AsDatas = (Not (m_DuctEntity.Schema Is Nothing))
            If m_AsDatas Then


                m_DuctOldLength = m_DuctEntity.Get(Of Double)(m_DuctSchema.GetField("Length"), UnitTypeId.Centimeters)
                m_DuctNewLength = eDuct.Parameter(BuiltInParameter.CURVE_ELEM_LENGTH).AsDouble.FeetToCentimeter

                m_DuctOldPoints.Add(m_DuctEntity.Get(Of XYZ)(m_DuctSchema.GetField("StartPoint"), UnitTypeId.Centimeters))
                m_DuctOldPoints.Add(m_DuctEntity.Get(Of XYZ)(m_DuctSchema.GetField("EndPoint"), UnitTypeId.Centimeters))
                m_DuctNewPoints = GetDuctPoints(eDuct)

                ' A zero stored length falls back to the distance between the stored start and end
                ' points, converted to centimeters.
                If m_DuctOldLength = 0 Then m_DuctOldLength = m_DuctOldPoints(0).DistanceTo(m_DuctOldPoints(1)).FeetToCentimeter
                m_StartPointChange = Not CsGeometrieUtils.IsEqual(m_DuctNewPoints(0), m_DuctOldPoints(0))
                m_EndPointChange = Not CsGeometrieUtils.IsEqual(m_DuctNewPoints(1), m_DuctOldPoints(1))
                m_DuctLengthChange = Not CsGeometrieUtils.IsEqual(m_DuctOldLength, m_DuctNewLength)
                ' For example, if only the end point moved, m_EndPointChange is True and
                ' m_StartPointChange is False, and m_DuctPointsChange becomes True.
                m_DuctPointsChange = (m_StartPointChange Or m_EndPointChange)
                m_StartPointDisplacement = m_DuctOldPoints(0).DistanceTo(m_DuctNewPoints(0))
                m_StartPointDisplacement.FeetToCentimeter(4)
                m_EndPointDisplacement = m_DuctOldPoints(1).DistanceTo(m_DuctNewPoints(1))
                m_EndPointDisplacement.FeetToCentimeter(4)
                m_ClampIds = PurgeClampsIds(m_DuctEntity.Get(Of IList(Of ElementId))(m_DuctSchema.GetField("ClampIds")))
                'Si le changement de longueur est detecté tout les collier ont une distance à mettre à jour
                m_ClampOnDuct = CsPlaceClampUtils.FindClampOnDuct(m_Doc, eDuct, CsViewUtils.Get3dView(m_Doc))
            End If
        End If

        ' Execute ignores this return value and reads m_AsDatas directly.
        Return m_AsDatas
    End Function

    ''' <summary>
    ''' Returns a two-element list of start and end points in the same index order as the stored
    ''' points.
    ''' </summary>
    Private Function GetDuctPoints(eDuct As Duct) As List(Of XYZ)
        Dim result As List(Of XYZ) = New List(Of XYZ)({XYZ.Zero, XYZ.Zero})
        Dim eCurve As Curve = eDuct.GetCurve
        result(0) = eCurve.GetEndPoint(0)
        result(1) = eCurve.GetEndPoint(1)
        Return result
    End Function

    ''' <summary>
    ''' Depends on m_DuctEntity having been loaded earlier; returns an empty list when the schema or
    ''' entity is absent.
    ''' </summary>
    Private Function GetDuctOldPoints(eDuct As Duct) As List(Of XYZ)
        Dim result As List(Of XYZ) = New List(Of XYZ)

        If Not (m_DuctSchema Is Nothing) Then
            If Not (m_DuctEntity.Schema Is Nothing) Then

                result.Add(m_DuctEntity.Get(Of XYZ)(m_DuctSchema.GetField("StartPoint"), UnitTypeId.Centimeters))
                result.Add(m_DuctEntity.Get(Of XYZ)(m_DuctSchema.GetField("EndPoint"), UnitTypeId.Centimeters))
            End If
        End If
        Return result
    End Function

    ''' <summary>
    ''' Returns the centerline length in Revit internal units, without conversion.
    ''' </summary>
    Private Function GetDuctLength(eDuct As Duct) As Double
        Dim eCourbe As Curve = DuctUtils.GetDuctCenterline(eDuct)
        Return eCourbe.Length
    End Function

    ''' <summary>
    ''' Returns 0 when the schema or the stored entity is missing.
    ''' </summary>
    Private Function GetDuctOldLength(eDuct As Duct) As Double
        Dim result As Double
        If Not (m_DuctSchema Is Nothing) Then
            If Not (m_DuctEntity.Schema Is Nothing) Then

                result = m_DuctEntity.Get(Of Double)(m_DuctSchema.GetField("Length"), UnitTypeId.Centimeters)
            End If
        End If
        Return result
    End Function

    ''' <summary>
    ''' Keeps the order and any duplicates. For example, ids A, invalid, B give A, B.
    ''' </summary>
    Private Function PurgeClampsIds(ClampsIds As IList(Of ElementId)) As IList(Of ElementId)
        Dim result As New List(Of ElementId)
        For Each id As ElementId In ClampsIds
            If Not (id = ElementId.InvalidElementId) Then result.Add(id)
        Next
        Return result
    End Function

    ''' <summary>
    ''' Both steps can run in one call: a length change first re-records clamp distances, then a
    ''' point change moves the clamps, and the entity is rewritten after each step.
    ''' </summary>
    Private Sub UpDateDuct(eDuct As Duct)
        If m_DuctLengthChange Then
            UpdateDuctLength(eDuct)
            SetDuctNewLengthAndPoints(eDuct, m_DuctNewLength)
        End If
        If m_DuctPointsChange Then
            UpdateChange(eDuct)
            SetDuctNewLengthAndPoints(eDuct, m_DuctNewLength)
        End If
    End Sub

    ''' <summary>
    ''' Places each stored clamp at start + LenghtOfStartElement along the unit direction from start
    ''' to end, so it keeps its distance from the start point. For example, with start (0,0,0), end
    ''' (10,0,0) and a stored distance of 4, the target is (4,0,0), and a clamp at (3,1,0) is moved
    ''' by (1,-1,0).
    ''' </summary>
    Private Sub UpdateChange(eDuct As Duct)
        Dim curve = eDuct.GetCurve
        Dim pt = curve.GetEndPoint(0)
        Dim p0 = curve.GetEndPoint(1)
        Dim Pt2 As XYZ
        Dim pr As XYZ
        Dim eLocationCurve As Location = eDuct.Location
        Try
            ' Works on a fresh copy of the stored ids without invalid entries, independent of
            ' m_ClampIds.
            Dim ClampIds As IList(Of ElementId) = New List(Of ElementId)
            If Not m_DuctSchema Is Nothing Then
                If Not m_DuctEntity.Schema Is Nothing Then
                    Dim storedClampIds As List(Of ElementId) = m_DuctEntity.Get(Of IList(Of ElementId))(m_DuctSchema.GetField("ClampIds")).ToList
                    For Each lid As ElementId In storedClampIds
                        If Not lid = ElementId.InvalidElementId Then ClampIds.Add(lid)
                    Next
                End If
            End If

            If ClampIds.Count > 0 Then
                For Each FamInstid As ElementId In ClampIds
                    If FamInstid = ElementId.InvalidElementId Then Continue For
                    Dim Collier As FamilyInstance = m_Doc.GetElement(FamInstid)
                    ' Wraps the clamp's extensible data in the clamp schema; AsData is False when
                    ' the clamp carries none, and such clamps are skipped.
                    Dim ClampDatas As New CsDataClampsUtils(m_Doc, m_Doc.Application.VersionNumber, "2.0", "85779B6F-992E-4212-877A-E596EF5F3FD6", Collier)
                    With ClampDatas
                        If Not (.AsData) Then Continue For
                        .GetDatasExtention
                        Dim str As String = .LenghtOfStartElement.FeetToCentimeter.ToString
                        ' Bit test on the options: when DoNotMove is set, the jump to ExtendedData
                        ' skips the translation, but the clamp is still rotated and its data
                        ' saved.
                        If (.ClampUpdaterOptions And Gravity.API.DataExtention.ClampUpdaterOptions.DoNotMove) = Gravity.API.DataExtention.ClampUpdaterOptions.DoNotMove Then GoTo ExtendedData
                        Dim StartPt As XYZ = TryCast(Collier.Location, LocationPoint).Point

                        Dim sPUpdate As String = StartPt.XyzToString(UnitDisplayType.Feet)
                        Dim bMStart As Boolean = m_StartPointChange
                        Dim bMend As Boolean = m_EndPointChange

                        Pt2 = (pt + (.LenghtOfStartElement * (p0 - pt).Normalize))
                        Dim sPtToMove As String = Pt2.XyzToString(UnitDisplayType.Feet)
                        Collier.Location.Move(Pt2 - StartPt)

                        Pt2 = TryCast(Collier.Location, LocationPoint).Point
                        ' The stored distance is measured again from the clamp's actual location
                        ' after the move, rather than reusing the requested value.
                        .LenghtOfStartElement = pt.DistanceTo(TryCast(Collier.Location, LocationPoint).Point)

' Measures the angle from the duct direction to the clamp's X axis on the plane whose normal is
' the negated Z axis; a non-zero angle turns the clamp about its own vertical axis through its
' origin.
ExtendedData:           Dim t As Transform = Collier.GetTransform(), angle As Double = (p0 - pt).AngleOnPlaneTo(t.BasisX, t.BasisZ.Negate())
                        If angle <> 0 Then
                            Dim axis As Line = Line.CreateBound(t.Origin, t.Origin + t.BasisZ.Normalize())
                            Collier.Location.Rotate(axis, angle)
                        End If

                        ' References are refreshed before the clamp data is written back with
                        ' UpdateDatasExtention.
                        CsUpdaterUtils.UpdateReference(m_Doc, Collier, ClampDatas)

                        .UpdateDatasExtention()
                    End With
                Next
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Diameter goes to the stored clamps and also to clamps found on the duct. Both passes skip
    ''' read-only parameters.
    ''' </summary>
    Private Sub UpdateDuctDiameter(eDuct As Duct)
        Try
            If Not m_DuctSchema Is Nothing Then
                If Not m_DuctEntity.Schema Is Nothing Then
                    For Each clampId As ElementId In m_DuctEntity.Get(Of IList(Of ElementId))(m_DuctSchema.GetField("ClampIds"))
                        If Not clampId = ElementId.InvalidElementId Then
                            Dim FInst As FamilyInstance = m_Doc.GetElement(clampId)
                            ' The duct diameter is written in internal units to each stored clamp
                            ' that has a writable "d" parameter; missing clamps and clamps without
                            ' that parameter are passed over.
                            If Not FInst Is Nothing AndAlso Not FInst.LookupParameter("d") Is Nothing AndAlso Not FInst.LookupParameter("d").IsReadOnly Then FInst.LookupParameter("d").Set(eDuct.Diameter)
                        End If
                    Next
                End If
            End If

            ' The second pass reaches clamps found on the duct that may not be in the stored list,
            ' so a clamp present in both is set twice with the same value.
            Dim collierlist As List(Of FamilyInstance) = CsPlaceClampUtils.FindClampOnDuct(m_Doc, eDuct, CsViewUtils.Get3dView(m_Doc))
            Dim nb As Integer = collierlist.Count
            Dim Largeur As Double = eDuct.Diameter
            If nb > 0 Then
                For Each Cf As FamilyInstance In collierlist
                    If Not Cf.LookupParameter("d") Is Nothing Then
                        Dim parD As Autodesk.Revit.DB.Parameter = Cf.LookupParameter("d")
                        If Not (parD.IsReadOnly) Then parD.Set(Largeur)
                    End If
                Next
            End If
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Sets "Type System Dependency" on each stored clamp from the MEP system's "Type" value
    ''' string.
    ''' </summary>
    Private Sub UpdateClampSystemType_Test(eDuct As Duct)
        If Not m_DuctSchema Is Nothing Then
            If Not m_DuctEntity.Schema Is Nothing Then
                Dim ClampIds As IList(Of ElementId) = m_DuctEntity.Get(Of IList(Of ElementId))(m_DuctSchema.GetField("ClampIds"))
                For Each clampId As ElementId In ClampIds
                    If Not clampId = ElementId.InvalidElementId Then
                        Dim FInst As FamilyInstance = m_Doc.GetElement(clampId)
                        Dim systemTypeDuct As String = String.Empty
                        systemTypeDuct = GetBuiltInParameters(eDuct, BuiltInParameter.RBS_DUCT_SYSTEM_TYPE_PARAM)
                        systemTypeDuct = eDuct.MEPSystem.LookupParameter("Type").AsValueString
                        For Each par As Autodesk.Revit.DB.Parameter In eDuct.Parameters
                            If par.Definition.Name = "Type de système" Then Exit For
                        Next
                        For Each par As Autodesk.Revit.DB.Parameter In FInst.Parameters
                            If par.Definition.Name = "Type System Dependency" Then
                                par.Set(systemTypeDuct)
                                Exit For
                            End If
                        Next
                        ' Sets the same parameter once more from the duct's system type parameter
                        ' as a string, so that value is the one left on the clamp.
                        FInst.LookupParameter("Type System Dependency")?.Set(eDuct.Parameter(BuiltInParameter.RBS_DUCT_SYSTEM_TYPE_PARAM).AsString)
                    End If
                Next
            End If
        End If
    End Sub

    ''' <summary>
    ''' For each stored clamp that still exists, writes the duct system's "Type" value string into
    ''' the first parameter named "Type System Dependency". Ducts without an MEP system leave the
    ''' parameter unchanged.
    ''' </summary>
    Private Sub UpdateClampSystemType(eDuct As Duct)
        If Not m_DuctSchema Is Nothing Then
            If Not m_DuctEntity.Schema Is Nothing Then
                Dim ClampIds As IList(Of ElementId) = m_DuctEntity.Get(Of IList(Of ElementId))(m_DuctSchema.GetField("ClampIds"))
                For Each clampId As ElementId In ClampIds
                    If Not clampId = ElementId.InvalidElementId Then
                        Dim FInst As FamilyInstance = m_Doc.GetElement(clampId)
                        If FInst Is Nothing Then Continue For
                        For Each par As Autodesk.Revit.DB.Parameter In FInst.Parameters
                            ' Option Compare Text makes this name comparison case-insensitive.
                            If par.Definition.Name = "Type System Dependency" Then
                                If eDuct.MEPSystem IsNot Nothing Then par.Set(eDuct.MEPSystem.LookupParameter("Type").AsValueString)
                                Exit For
                            End If
                        Next
                    End If
                Next
            End If
        End If
    End Sub
    ''' <summary>
    ''' Reads the parameter from the duct's type element rather than the instance. Returns an empty
    ''' string for non-duct elements or an absent parameter, and AsString gives Nothing for
    ''' non-string parameters.
    ''' </summary>
    Private Function GetBuiltInParameters(e As Element, Bip As BuiltInParameter) As String
        Dim Result As String = String.Empty
        If TypeOf e Is Duct Then
            Dim typeId = e.GetTypeId()
            If typeId IsNot Nothing Then
                Dim Pa As Autodesk.Revit.DB.Parameter = e.Document.GetElement(typeId).Parameter(Bip)

                If Pa IsNot Nothing Then
                    Dim temp As String = Pa.AsValueString
                    Result = Pa.AsString
                End If
            End If

        End If

        Return Result
    End Function


    ''' <summary>
    ''' Only whether the signed start-point displacement is zero matters. The clamps found on the
    ''' duct are not moved; their current position and distance from the start point are recorded
    ''' again. For example, old 200 cm, new 180 cm and a start move of 20 cm give -20, so the
    ''' distances are re-recorded. If only the end moved, the displacement is 0 and nothing is
    ''' recorded.
    ''' </summary>
    Private Sub UpdateDuctLength(eDuct As Duct)
        If CsGeometrieUtils.IsEqual(m_DuctNewPoints(0), m_DuctOldPoints(0)) Then
        End If
        If CsGeometrieUtils.IsEqual(m_DuctNewPoints(1), m_DuctOldPoints(1)) Then
        End If

        ' Magnitude of the start-point move, rounded to 9 decimals before conversion to
        ' centimeters; the sign is set below from whether the duct grew or shrank.
        Dim DisplacmentDuct As Double = Math.Round((m_DuctOldPoints(0) - m_DuctNewPoints(0)).GetLength, 9).FeetToCentimeter
        If CsGeometrieUtils.IsEqual(m_DuctOldLength, m_DuctNewLength) Then
            DisplacmentDuct = 0
        ElseIf m_DuctOldLength < m_DuctNewLength Then
            DisplacmentDuct *= 1
        ElseIf m_DuctOldLength > m_DuctNewLength Then
            DisplacmentDuct *= -1
        End If
        If Not DisplacmentDuct = 0 Then
            ' Uses the clamps found geometrically in InitDataProperties, not the stored clamp ids.
            If m_ClampOnDuct.Count > 0 Then
                For Each ClampOnDuct As FamilyInstance In m_ClampOnDuct
                    Dim ClampLocationPoint As LocationPoint = TryCast(ClampOnDuct.Location, LocationPoint)
                    Dim curve As Curve = eDuct.GetCurve
                    Dim pt As XYZ = curve.GetEndPoint(0)
                    Dim ClampDistanceToPointOne As Double = pt.DistanceTo(ClampLocationPoint.Point)
                    Dim ClampDatas As New CsDataClampsUtils(m_Doc, m_Doc.Application.VersionNumber, "2.0", "85779B6F-992E-4212-877A-E596EF5F3FD6", ClampOnDuct)
                    With ClampDatas
                        If Not (.AsData) Then Continue For
                        .GetDatasExtention
                        .PositionOfElement = ClampLocationPoint.Point
                        .LenghtOfStartElement = ClampDistanceToPointOne
                        .UpdateDatasExtention()
                    End With
                Next
            End If
        End If
    End Sub

    ''' <summary>
    ''' NewLength is expected in centimeters; the end points come from the current curve. SetEntity
    ''' saves the values on the duct, and the next InitDataProperties compares against them.
    ''' </summary>
    Private Sub SetDuctNewLengthAndPoints(eDuct As Duct, NewLength As Double)
        If Not m_DuctSchema Is Nothing Then
            If Not m_DuctEntity.Schema Is Nothing Then
                Dim curve = eDuct.GetCurve
                m_DuctEntity.Set(Of Double)(m_DuctSchema.GetField("Length"), NewLength, UnitTypeId.Centimeters)
                m_DuctEntity.Set(Of XYZ)(m_DuctSchema.GetField("StartPoint"), curve.GetEndPoint(0), UnitTypeId.Centimeters)
                m_DuctEntity.Set(Of XYZ)(m_DuctSchema.GetField("EndPoint"), curve.GetEndPoint(1), UnitTypeId.Centimeters)
                eDuct.SetEntity(m_DuctEntity)
            End If
        End If
    End Sub

#End Region

    ' other interface functions
    Public Function GetAdditionalInformation() As String Implements IUpdater.GetAdditionalInformation
        ' Returns a fixed description string for Revit's updater information.
        Return "Change le type de collier"
    End Function

    Public Function GetChangePriority() As ChangePriority Implements IUpdater.GetChangePriority
        ' Revit uses this priority to order this updater relative to other updaters.
        Return ChangePriority.FreeStandingComponents
    End Function

    Public Function GetUpdaterId() As UpdaterId Implements IUpdater.GetUpdaterId
        Return m_updaterId
    End Function

    Public Function GetUpdaterName() As String Implements IUpdater.GetUpdaterName
        Return "Duct Type Updater"
    End Function

    ''' <summary>
    ''' Always returns False.
    ''' </summary>
    Private Function PassesFilter(e As Duct) As Boolean
        '   Logic to return true if this duct needs processing   
        Return False
    End Function

    ''' <summary>
    ''' Repeats the InitDataProperties test against the already loaded m_DuctEntity, and returns
    ''' False when the schema is missing or an exception occurs.
    ''' </summary>
    Private Function AsDatas(ByVal eDuct As Duct) As Boolean
        Dim Result As Boolean
        Try

            If Not (m_DuctSchema Is Nothing) Then
                Result = (Not (m_DuctEntity.Schema Is Nothing))
            End If
        Catch ex As Exception
        End Try
        Return Result
    End Function


    ''' <summary>
    ''' An added duct leaves this call without a duct-schema entity, so its later modifications are
    ''' skipped by the m_AsDatas check until storage is written again.
    ''' </summary>
    Private Sub AddedDuct(eDuct As Duct)
        Try
            If Not (m_DuctSchema Is Nothing) Then
                m_DuctEntity = eDuct.GetEntity(m_DuctSchema)
                If Not (m_DuctEntity.Schema Is Nothing) Then

                    'On créé pas le modulingId tout de Suite Il faut attendre la validation dans le fabricationPart
                    eDuct.DeleteEntity(m_DuctSchema)
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Deletes every clamp whose stored "PipeId" is invalid, whichever duct was removed. Errors are
    ''' swallowed clamp by clamp, so, for example, an element that is not a FamilyInstance is just
    ''' skipped.
    ''' </summary>
    Private Sub DeleteDuct(DeletedElemId As ElementId)

        If Not (m_ClampSchema Is Nothing) Then
            Dim ClampList As List(Of ElementId) = GetElementsWithStorage(m_Doc, m_ClampSchema)
            For Each idClamp As ElementId In ClampList
                Try
                    Dim Clampentity As Entity = CType(m_Doc.GetElement(idClamp), FamilyInstance).GetEntity(m_ClampSchema)
                    If Not (Clampentity.Schema Is Nothing) Then
                        If Clampentity.Get(Of ElementId)(m_ClampSchema.GetField("PipeId")) = ElementId.InvalidElementId Then
                            m_Doc.Delete(idClamp)
                        End If
                    End If
                Catch ex As Exception
                End Try
            Next

        End If
    End Sub

    ''' <summary>
    ''' The ExtensibleStorageFilter keeps elements of any class that hold an entity of the given
    ''' schema GUID.
    ''' </summary>
    Private Function GetElementsWithStorage(doc As Document, schema As Schema) As List(Of ElementId)
        '   use collector and extensible storage filter to find all elements of any class that use schema
        Dim listIds = New List(Of ElementId)
        Dim filteredElementCollector As New FilteredElementCollector(doc)
        filteredElementCollector.WherePasses(New ExtensibleStorageFilter(schema.GUID))
        listIds.AddRange(filteredElementCollector.ToElementIds())
        Return listIds
    End Function

End Class
