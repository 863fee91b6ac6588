' Keeps clamp family instances in step with the pipes they sit on, as a Revit dynamic-model
' updater. For each modified pipe, Execute calls InitDataProperties, which loads the pipe's
' extensible-storage entity (stored length, end points and clamp ids) into the shared fields and
' compares it with the current curve. The triggered change type then picks a handler that moves
' and rotates clamps, refreshes their stored distances, or copies diameter and system type onto
' them. SetPipeNewLengthAndPoints writes the current geometry back so the next change compares
' against it. All fields are per-call state, so InitDataProperties must run before any helper that
' reads m_PipeEntity or the change flags; Option Compare Text makes every string comparison here
' case-insensitive.
Option Compare Text

#Region "Imports"

Imports System.Collections.Generic
Imports System.Reflection
Imports System.Runtime.InteropServices
Imports System.Windows.Interop
Imports Autodesk.Revit
Imports Autodesk.Revit.UI
Imports Autodesk.Revit.DB
Imports Gravity.API.Common
Imports Gravity.API.ModularSupportSystem
Imports Gravity.API.DataExtention
Imports Autodesk.Revit.DB.ExtensibleStorage
Imports Autodesk.Revit.DB.Plumbing
Imports Color = System.Drawing.Color

#End Region

''' <summary>
''' Updater qui permet de modifier le type de collier en modifiant le type de système des conduites sur lesquelles les
''' colliers sont posés
''' </summary>
Public Class CsPipeUpdater
    Implements IUpdater

    ''' <summary>
    ''' Constructeur
    ''' </summary>
    ''' <param name="id">id du process</param>
    ''' <remarks></remarks>
    Public Sub New(ByVal id As AddInId)
        ' m_appId and m_updaterId are Shared, so every new instance overwrites the values seen by
        ' all instances; the GUID is a literal, so the updater id is the same on every run.
        m_appId = id
        m_updaterId = New UpdaterId(m_appId, New Guid("06789373-3F7F-4452-A5B9-CBF0AFCD0BEE"))
    End Sub

    ''' <summary>
    ''' Méthode principale de l'updater
    ''' </summary>
    ''' <param name="data"> les données du changement d'</param>
    ''' <remarks></remarks>
    Public Sub Execute(ByVal data As UpdaterData) Implements IUpdater.Execute
        ' The document is kept in a field so the private helpers can reach it without a parameter;
        ' it is cleared again at the end of Execute.
        m_Doc = data.GetDocument()

        ' Schema.Lookup returns Nothing when the schema is not loaded, and every helper that uses
        ' m_PipeSchema or m_ClampSchema checks for that before reading fields.
        m_PipeSchema = Schema.Lookup(New Guid("3768B191-8490-4ED0-BB6E-175DC6E4E68E"))
        m_ClampSchema = Schema.Lookup(New Guid("85779B6F-992E-4212-877A-E596EF5F3FD6"))


        '' Effacement li
        For Each id As ElementId In data.GetAddedElementIds()
            ' AddedPipe strips any pipe-schema entity from a newly added pipe, so it has no stored
            ' data and the modified-element branch skips it until data is written to it.
            Dim ePipe As Pipe = TryCast(m_Doc.GetElement(id), Pipe)
            AddedPipe(ePipe)
        Next
        ' A deleted element can no longer be fetched from the document, so DeletePipe works from
        ' the clamps' own stored data.
        For Each id As ElementId In data.GetDeletedElementIds()
            DeletePipe(id)
        Next

        ' mise à jour ici
        For Each id As ElementId In data.GetModifiedElementIds()
            Dim ePipe As Pipe = TryCast(m_Doc.GetElement(id), Pipe)
            ' InitDataProperties resets and reloads every shared field for this pipe and sets
            ' m_AsDatas, which the next line tests.
            InitDataProperties(ePipe)

            If m_AsDatas = True Then
                ' Select Case True runs only the first case whose condition holds, so the order of
                ' the cases sets precedence when one edit triggers several parameters.
                Select Case True
                    ' A change of system classification or of the element type both end in copying
                    ' the system type name onto the stored clamps.
                    Case data.IsChangeTriggered(id, Element.GetChangeTypeParameter(New ElementId(BuiltInParameter.RBS_SYSTEM_CLASSIFICATION_PARAM)))
                        UpdateClampSystemType(ePipe)
                    Case data.IsChangeTriggered(id, Element.GetChangeTypeParameter(New ElementId(BuiltInParameter.ELEM_TYPE_PARAM)))
                        UpdateClampSystemType(ePipe)
                    Case data.IsChangeTriggered(id, Element.GetChangeTypeParameter(New ElementId(BuiltInParameter.RBS_OFFSET_PARAM)))
                        ' Offset and slope edits go through UpDatePipe, which acts only on the
                        ' length and end-point flags computed by InitDataProperties.
                        Dim offsetParam As Autodesk.Revit.DB.Parameter = ePipe.Parameter(BuiltInParameter.RBS_OFFSET_PARAM)
                        UpDatePipe(ePipe)
                    Case data.IsChangeTriggered(id, Element.GetChangeTypeParameter(New ElementId(BuiltInParameter.RBS_PIPE_SLOPE)))
                        Dim slopeParam As Autodesk.Revit.DB.Parameter = ePipe.Parameter(BuiltInParameter.RBS_PIPE_SLOPE)
                        UpDatePipe(ePipe)
                    ' Calculated size and outer diameter changes match here and leave the Select
                    ' with no action; because this case comes first, an edit that also triggers
                    ' the nominal diameter is absorbed here.
                    Case data.IsChangeTriggered(id, Element.GetChangeTypeParameter(New ElementId(BuiltInParameter.RBS_CALCULATED_SIZE))),
                         data.IsChangeTriggered(id, Element.GetChangeTypeParameter(New ElementId(BuiltInParameter.RBS_PIPE_OUTER_DIAMETER)))

                    ' The new diameter is pushed to the clamps first, then the system type is
                    ' copied.
                    Case data.IsChangeTriggered(id, Element.GetChangeTypeParameter(New ElementId(BuiltInParameter.RBS_PIPE_DIAMETER_PARAM)))
                        UpdatePipeDiameter(ePipe)
                        UpdateClampSystemType(ePipe)
                    Case data.IsChangeTriggered(id, Element.GetChangeTypeParameter(New ElementId(BuiltInParameter.CURVE_ELEM_LENGTH)))
                        UpDatePipe(ePipe)
                    ' For a pure geometry change, a length change goes through UpDatePipe;
                    ' otherwise the pipe kept its length, so clamps are repositioned along it and
                    ' the stored length and points are rewritten.
                    Case data.IsChangeTriggered(id, Element.GetChangeTypeGeometry())
                        If m_PipeLengthChange Then
                            UpDatePipe(ePipe)
                        Else
                            UpdateChange(ePipe)
                            SetPipeNewLengthAndPoints(ePipe, m_PipeNewLength)
                        End If
                End Select
            End If

        Next

        ' Clearing the field keeps no document reference past the end of the call.
        m_Doc = Nothing
    End Sub


    ''' <summary>
    ''' Resets all per-pipe state before reading, so a pipe with no schema or entity leaves zero
    ''' lengths, empty point lists, an empty m_ClampIds and m_AsDatas False.
    ''' </summary>
    Private Function InitDataProperties(ByVal ePipe As Pipe) As Boolean
        m_AsDatas = False
        m_PipeOldLength = 0
        m_PipeNewLength = 0
        m_PipeOldPoints.Clear()
        m_PipeNewPoints.Clear()


        m_ClampIds = New List(Of ElementId)


        If m_PipeSchema Is Nothing = False Then
            m_PipeEntity = ePipe.GetEntity(m_PipeSchema)
            ' GetEntity returns an entity whose Schema is Nothing when the pipe holds no entity of
            ' this schema; that is the test for stored data used throughout.
            m_AsDatas = Not m_PipeEntity.Schema Is Nothing

            If m_AsDatas Then

                ' The stored length is read in centimeters, and the current CURVE_ELEM_LENGTH is
                ' passed through FeetToCentimeter so both lengths are compared in the same unit.
                m_PipeOldLength = m_PipeEntity.Get(Of Double)(m_PipeSchema.GetField("Length"), UnitTypeId.Centimeters)
                m_PipeNewLength = ePipe.Parameter(BuiltInParameter.CURVE_ELEM_LENGTH).AsDouble.FeetToCentimeter

                m_PipeOldPoints.Add(m_PipeEntity.Get(Of XYZ)(m_PipeSchema.GetField("StartPoint"), UnitTypeId.Centimeters))
                m_PipeOldPoints.Add(m_PipeEntity.Get(Of XYZ)(m_PipeSchema.GetField("EndPoint"), UnitTypeId.Centimeters))

                '1) START : YES, END : YES
                m_PipeNewPoints = GetPipePoints(ePipe)

                '-S'il y a un changement de point sans changemetn de longueur
                If m_PipeOldLength = 0 Then m_PipeOldLength = m_PipeOldPoints.Item(0).DistanceTo(m_PipeOldPoints.Item(1)).FeetToCentimeter

                ' Index 0 is the start point and index 1 the end point in both lists;
                ' CsGeometrieUtils.IsEqual is used for the comparisons instead of =.
                m_StartPointChange = Not CsGeometrieUtils.IsEqual(m_PipeNewPoints(0), m_PipeOldPoints(0))
                m_EndPointChange = Not CsGeometrieUtils.IsEqual(m_PipeNewPoints(1), m_PipeOldPoints(1))
                ' m_PipeLengthChange and m_PipePointsChange are the two flags UpDatePipe and the
                ' geometry branch of Execute choose on.
                m_PipeLengthChange = Not CsGeometrieUtils.IsEqual(m_PipeOldLength, m_PipeNewLength)
                m_PipePointsChange = m_StartPointChange Or m_EndPointChange

                '-Calcul du déplacemetn de point s'il y a eu déplacement
                m_StartPointDisplacement = m_PipeOldPoints(0).DistanceTo(m_PipeNewPoints(0))
                m_StartPointDisplacement.FeetToCentimeter(4)
                m_EndPointDisplacement = m_PipeOldPoints(1).DistanceTo(m_PipeNewPoints(1))
                m_EndPointDisplacement.FeetToCentimeter(4)

                '-Collecter des ids des colliers associés 
                m_ClampIds = PurgeClampsIds(m_PipeEntity.Get(Of IList(Of ElementId))(m_PipeSchema.GetField("ClampIds")))
                ' m_ClampOnPipe comes from a geometric search in a 3D view and is separate from
                ' the stored ids in m_ClampIds; UpdatePipeLength works on the search result, while
                ' the other handlers read the stored ids.
                m_ClampOnPipe = CsPlaceClampUtils.FindClampOnPipe(m_Doc, ePipe, CsViewUtils.Get3dView(m_Doc))
            End If
        End If

        Return m_AsDatas
    End Function

    ''' <summary>
    ''' The list is pre-sized to two items and filled with the curve's start and end points,
    ''' matching the StartPoint/EndPoint order of the stored data.
    ''' </summary>
    Private Function GetPipePoints(ePipe As Pipe) As List(Of XYZ)
        Dim lPoints = New List(Of XYZ)({XYZ.Zero, XYZ.Zero})
        Dim curve As Curve = ePipe.GetCurve()
        lPoints.Item(0) = curve.GetEndPoint(0)
        lPoints.Item(1) = curve.GetEndPoint(1)
        Return lPoints
    End Function

    ''' <summary>
    ''' Reads the stored end points from the cached m_PipeEntity and returns an empty list when the
    ''' schema or entity is absent.
    ''' </summary>
    Private Function GetPipeOldPoints(ePipe As Pipe) As List(Of XYZ)
        Dim lPoints = New List(Of XYZ)

        If m_PipeSchema Is Nothing = False Then
            If Not m_PipeEntity.Schema Is Nothing Then

                lPoints.Add(m_PipeEntity.Get(Of XYZ)(m_PipeSchema.GetField("StartPoint"), UnitTypeId.Centimeters))
                lPoints.Add(m_PipeEntity.Get(Of XYZ)(m_PipeSchema.GetField("EndPoint"), UnitTypeId.Centimeters))

            End If
        End If

        Return lPoints
    End Function

    ''' <summary>
    ''' The centerline length from PipeUtils is returned without unit conversion.
    ''' </summary>
    Private Function GetPipeLength(ePipe As Pipe) As Double
        ' Récupération de la longueur de la conduite
        Return PipeUtils.GetPipeCenterline(ePipe).Length
    End Function

    ''' <summary>
    ''' Returns 0 when the schema or entity is absent, since length keeps its default value.
    ''' </summary>
    Private Function GetPipeOldLength(ePipe As Pipe) As Double
        Dim length As Double
        If m_PipeSchema Is Nothing = False Then
            If Not m_PipeEntity.Schema Is Nothing Then

                length = m_PipeEntity.Get(Of Double)(m_PipeSchema.GetField("Length"), Autodesk.Revit.DB.UnitTypeId.Centimeters)

            End If
        End If
        Return length
    End Function

    ''' <summary>
    ''' Builds a new list without InvalidElementId entries; the input list is not changed.
    ''' </summary>
    Private Function PurgeClampsIds(ClampsIds As IList(Of ElementId)) As IList(Of ElementId)
        Dim oList As New List(Of ElementId)


        For Each eltId In ClampsIds
            If eltId <> ElementId.InvalidElementId Then
                oList.Add(eltId)
            End If
        Next

        Return oList
    End Function

    ''' <summary>
    ''' Mise à jour de la conduite 
    ''' </summary>
    ''' <param name="ePipe">conduite à mettre à jour</param>
    ''' <remarks></remarks>
    Private Sub UpDatePipe(ePipe As Pipe)
        ' The length step runs before the point step and both may run, each rewriting the stored
        ' length and points with the same current values.
        If m_PipeLengthChange Then
            UpdatePipeLength(ePipe)
            SetPipeNewLengthAndPoints(ePipe, m_PipeNewLength)

        End If

        If m_PipePointsChange Then
            UpdateChange(ePipe)
            SetPipeNewLengthAndPoints(ePipe, m_PipeNewLength)
        End If
    End Sub
    ''' <summary>
    '''  Mise à jour des parties prenanates et mise à jour des datas
    ''' </summary>
    ''' <param name="ePipe"></param>
    Private Sub UpdateChange(ePipe As Pipe)
        ' Every stored clamp with data is placed at its stored distance along the new pipe axis,
        ' turned to the pipe direction, and its stored reference and data are refreshed.
        Try

            Dim curve As Curve = ePipe.GetCurve

            Dim startPoint = curve.GetEndPoint(0)
            Dim endPoint = curve.GetEndPoint(1)

            Dim lineDirection = ePipe.Location
            Dim lclampIds As New List(Of ElementId)

            If m_PipeSchema Is Nothing = False Then
                If m_PipeEntity.Schema Is Nothing = False Then
                    Dim ClampIds As List(Of ElementId) = m_PipeEntity.Get(Of IList(Of ElementId))(m_PipeSchema.GetField("ClampIds")).ToList

                    For Each eltId As ElementId In ClampIds
                        If eltId <> ElementId.InvalidElementId Then
                            lclampIds.Add(eltId)
                        End If
                    Next
                End If
            End If


            If lclampIds.Count > 0 Then
                For Each eltId In lclampIds
                    If eltId <> ElementId.InvalidElementId Then
                        Dim fi = TryCast(m_Doc.GetElement(eltId), FamilyInstance)
                        ' CsDataClampsUtils wraps the clamp's storage under the clamp schema;
                        ' AsData tells whether the clamp holds that data, and clamps without it
                        ' are left alone.
                        Dim cstorage As New CsDataClampsUtils(m_Doc, m_Doc.Application.VersionNumber, "2.0", "85779B6F-992E-4212-877A-E596EF5F3FD6", fi)

                        With cstorage
                            If .AsData Then
                                Dim datas = .GetDatasExtention
                                Dim lenght As String = .LenghtOfStartElement.FeetToCentimeter.ToString


                                ' 1)Déplacement de la conduite ne dépendant d'une longueur, on déplace le collier
                                If (.ClampUpdaterOptions And Gravity.API.DataExtention.ClampUpdaterOptions.TranslateToEdit) <> Gravity.API.DataExtention.ClampUpdaterOptions.TranslateToEdit Then
                                    ' This block runs only when the TranslateToEdit flag is not
                                    ' set in ClampUpdaterOptions.
                                    Dim oldpoint As XYZ = (TryCast(fi.Location, LocationPoint)).Point
                                    Dim pt = oldpoint.XyzToString
                                    Dim sp = m_StartPointChange.ToString
                                    Dim ep = m_EndPointChange.ToString

                                    ' Example: start (0,0,0), end (10,0,0), LenghtOfStartElement 4
                                    ' gives lpoint (4,0,0); a clamp at (3,0,0) then moves by
                                    ' (1,0,0).
                                    Dim lpoint As XYZ = startPoint + .LenghtOfStartElement * (endPoint - startPoint).Normalize
                                    pt = lpoint.XyzToString

                                    ' Points are compared by their XyzToString text, so two points
                                    ' that format identically count as equal and no move is made.
                                    If lpoint.XyzToString <> oldpoint.XyzToString Then
                                        fi.Location.Move(lpoint - oldpoint)
                                        ' The location is read again after the move, and the
                                        ' distance from the pipe start is stored from that actual
                                        ' position.
                                        oldpoint = (TryCast(fi.Location, LocationPoint)).Point

                                        ' Modification de la longueur de référence
                                        .LenghtOfStartElement = startPoint.DistanceTo((TryCast(fi.Location, LocationPoint)).Point)

                                    End If
                                End If

                                ' 2) Déplacement dans le même sens et rotation   
                                'angle de la ref au conduite, la profondeur à la position de la ref
                                'Préparation du vecteur origine de la ref

                                Dim transform = fi.GetTransform
                                ' AngleOnPlaneTo gives the angle from the pipe direction to the
                                ' clamp's X axis measured about -BasisZ; rotating by it about the
                                ' clamp's vertical brings X onto the pipe direction. Example: pipe
                                ' along +Y and clamp X along +X give a quarter turn, which maps X
                                ' onto Y.
                                Dim angle = (endPoint - startPoint).AngleOnPlaneTo(transform.BasisX, transform.BasisZ.Negate)

                                If angle <> 0.0 Then
                                    Dim vertical = Line.CreateBound(transform.Origin, transform.Origin + transform.BasisZ.Normalize)
                                    fi.Location.Rotate(vertical, angle)
                                End If


                                ' fin de l'updater 

                                m_Doc.SetElementOn()

                                ' The reference update and the storage write run, in this order,
                                ' between the document's SetElementOn and SetElementOff calls.
                                CsUpdaterUtils.UpdateReference(m_Doc, fi, cstorage)
                                cstorage.UpdateDatasExtention()

                                m_Doc.SetElementOff()


                            End If
                        End With

                    End If
                Next

            End If

        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Mise à jour du diamètre des colliers quand le diamètre de la conduite change
    ''' </summary>
    ''' <param name="ePipe">conduite ayant changé de diamètre</param>
    ''' <remarks></remarks>
    Private Sub UpdatePipeDiameter(ePipe As Pipe)
        ' Sets the clamp parameter "d" to the pipe diameter in two passes, stored clamp ids then a
        ' geometric search; a clamp found by both passes gets the same value twice, and a missing
        ' or read-only "d" is skipped.
        Try

            If Not m_PipeSchema Is Nothing Then
                If Not m_PipeEntity.Schema Is Nothing Then
                    Dim clampIds As IList(Of ElementId) = m_PipeEntity.Get(Of IList(Of ElementId))(m_PipeSchema.GetField("ClampIds"))
                    For Each id As ElementId In clampIds
                        If id <> ElementId.InvalidElementId Then
                            Dim fi As FamilyInstance = m_Doc.GetElement(id)
                            If Not fi Is Nothing AndAlso Not fi.LookupParameter("d") Is Nothing AndAlso Not fi.LookupParameter("d").IsReadOnly Then
                                fi.LookupParameter("d").Set(ePipe.Diameter)
                            End If
                        End If
                    Next
                End If
            End If

            Dim clampsOnPipe = CsPlaceClampUtils.FindClampOnPipe(m_Doc, ePipe, CsViewUtils.Get3dView(m_Doc))

            Dim count As Integer = clampsOnPipe.Count
            Dim diameter As Double = ePipe.Diameter

            If count > 0 Then
                For Each Collier As FamilyInstance In clampsOnPipe
                    If Not Collier.LookupParameter("d") Is Nothing Then
                        Dim param As Autodesk.Revit.DB.Parameter = Collier.LookupParameter("d")
                        If Not param.IsReadOnly Then
                            param.Set(diameter)
                        End If
                    End If
                Next
            End If

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Writes the pipe's system classification text into the clamp's "Type System Dependency"
    ''' parameter, once by a name scan and once through LookupParameter.
    ''' </summary>
    Private Sub UpdateClampSystemType_Test(ePipe As Pipe)
        Dim clampsOnPipe = CsPlaceClampUtils.FindClampOnPipe(m_Doc, ePipe, CsViewUtils.Get3dView(m_Doc))

        If m_PipeSchema Is Nothing = False Then
            If Not m_PipeEntity.Schema Is Nothing Then
                Dim clampIds As IList(Of ElementId) = m_PipeEntity.Get(Of IList(Of ElementId))(m_PipeSchema.GetField("ClampIds"))
                For Each id As ElementId In clampIds
                    If id <> ElementId.InvalidElementId Then

                        Dim Cps As FamilyInstance = m_Doc.GetElement(id)
                        Dim SystemType As String = GetBuiltInParameters(ePipe, BuiltInParameter.RBS_SYSTEM_CLASSIFICATION_PARAM)
                        Dim value As String = ePipe.MEPSystem.LookupParameter("Type").AsValueString
                        For Each pp As Autodesk.Revit.DB.Parameter In ePipe.Parameters
                            If pp.Definition.Name = "Type de système" Then Exit For
                        Next

                        For Each p As Autodesk.Revit.DB.Parameter In Cps.Parameters
                            If p.Definition.Name = "Type System Dependency" Then
                                p.Set(SystemType)
                                Exit For
                            End If
                        Next
                        ' The ?. operator skips the Set when the clamp has no parameter with that
                        ' name.
                        Cps.LookupParameter("Type System Dependency")?.Set(ePipe.Parameter(BuiltInParameter.RBS_SYSTEM_CLASSIFICATION_PARAM).AsString)

                    End If

                Next
            End If
        End If
    End Sub

    ''' <summary>
    ''' Copies the value string of the MEP system's "Type" parameter into the first clamp parameter
    ''' named "Type System Dependency"; missing clamps and pipes with no MEP system leave the clamp
    ''' unchanged.
    ''' </summary>
    Private Sub UpdateClampSystemType(ePipe As Pipe)

        If m_PipeSchema Is Nothing = False Then
            If m_PipeEntity.Schema Is Nothing = False Then
                Dim clampIds As IList(Of ElementId) = m_PipeEntity.Get(Of IList(Of ElementId))(m_PipeSchema.GetField("ClampIds"))
                For Each id As ElementId In clampIds
                    If id <> ElementId.InvalidElementId Then
                        Dim Cps As FamilyInstance = m_Doc.GetElement(id)
                        If Cps Is Nothing Then Continue For
                        For Each p As Autodesk.Revit.DB.Parameter In Cps.Parameters
                            If p.Definition.Name = "Type System Dependency" Then
                                If ePipe.MEPSystem IsNot Nothing Then p.Set(ePipe.MEPSystem.LookupParameter("Type").AsValueString)
                                Exit For
                            End If
                        Next

                    End If
                Next
            End If
        End If
    End Sub

    ''' <summary>
    ''' Reads the parameter from the element's type, not the instance; returns an empty string for
    ''' non-pipe elements or when the type has no such parameter, and AsString gives Nothing for
    ''' non-text parameters.
    ''' </summary>
    Private Function GetBuiltInParameters(e As Element, Bip As BuiltInParameter) As String
        Dim oresult As String = String.Empty
        If TypeOf e Is Pipe Then
            Dim type As ElementId = e.GetTypeId

            If type IsNot Nothing Then
                Dim valueParam As Autodesk.Revit.DB.Parameter = e.Document.GetElement(type).Parameter(Bip)

                If valueParam IsNot Nothing Then
                    valueParam.AsValueString()
                    oresult = valueParam.AsString()
                    Return oresult
                End If
            End If
        End If
        Return oresult
    End Function

    ''' <summary>
    ''' Déplacement des colliers avec la conduite
    ''' </summary>
    ''' <param name="ePipe">conduite rallongée ou raccourcie</param>
    ''' <remarks></remarks>
    Private Sub UpdatePipeLength(ePipe As Pipe)

        Dim StartPointMove = CsGeometrieUtils.IsEqual(m_PipeNewPoints(0), m_PipeOldPoints(0))
        Dim EndPointMove = CsGeometrieUtils.IsEqual(m_PipeNewPoints(1), m_PipeOldPoints(1))

        ' DeltaLength is the start point's shift, rounded to 9 decimals and converted, and the
        ' Select gives it a sign: 0 when lengths match, positive when the pipe grew, negative when
        ' it shrank; below, only zero or non-zero matters, so an unmoved start point leaves every
        ' clamp untouched.
        Dim DeltaLength = Math.Round((m_PipeOldPoints(0) - m_PipeNewPoints(0)).GetLength(), 9).FeetToCentimeter

        Select Case True
            Case CsGeometrieUtils.IsEqual(m_PipeOldLength, m_PipeNewLength)
                DeltaLength = 0.0
            Case m_PipeOldLength < m_PipeNewLength
                DeltaLength *= 1

            Case m_PipeOldLength > m_PipeNewLength
                DeltaLength *= -1
        End Select

        ' Clamps are not moved here; only their stored position and distance from the current pipe
        ' start are rewritten, so that later moves use the new distances.
        If DeltaLength <> 0.0 AndAlso m_ClampOnPipe.Count > 0 Then
            For Each item In m_ClampOnPipe
                Dim loc As LocationPoint = TryCast(item.Location, LocationPoint)
                Dim newloc As XYZ = loc.Point
                Dim NewlenghtOfStartElement As Double = ePipe.GetCurve.GetEndPoint(0).DistanceTo(loc.Point)
                'Mise à jour du stockage sur la ref 
                Dim cstorage As New CsDataClampsUtils(m_Doc, m_Doc.Application.VersionNumber, "2.0", "85779B6F-992E-4212-877A-E596EF5F3FD6", item)
                With cstorage
                    If .AsData Then

                        Dim datas As Boolean = .GetDatasExtention

                        .PositionOfElement = newloc
                        .LenghtOfStartElement = NewlenghtOfStartElement
                        .UpdateDatasExtention()
                    End If
                End With
            Next
        End If

    End Sub
    ''' <summary>
    ''' Mise à jour des données stockées sur la conduite
    ''' </summary>
    ''' <param name="ePipe"></param>
    ''' <param name="NewLength"></param>
    Private Sub SetPipeNewLengthAndPoints(ePipe As Pipe, NewLength As Double)
        ' NewLength is expected in centimeters, as m_PipeNewLength is; the end points come from
        ' the current curve, and SetEntity is what makes the next change compare against these
        ' values.
        If (m_PipeSchema Is Nothing = False) Then
            Debug.Print("Modification de la longueur enregistrée")

            If ((m_PipeEntity.Schema Is Nothing) = False) Then
                Dim curve As Curve = ePipe.GetCurve
                m_PipeEntity.Set(Of Double)(m_PipeSchema.GetField("Length"), NewLength, UnitTypeId.Centimeters)
                m_PipeEntity.Set(Of XYZ)(m_PipeSchema.GetField("StartPoint"), curve.GetEndPoint(0), UnitTypeId.Centimeters)
                m_PipeEntity.Set(Of XYZ)(m_PipeSchema.GetField("EndPoint"), curve.GetEndPoint(1), UnitTypeId.Centimeters)

                ePipe.SetEntity(m_PipeEntity)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Informations additionnelles sur l'updater
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetAdditionalInformation() As String Implements IUpdater.GetAdditionalInformation
        Return "Change le type de collier"
    End Function
    ''' <summary>
    ''' Priorité dans l'ordre d'execution
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetChangePriority() As ChangePriority Implements IUpdater.GetChangePriority
        ' This priority places the updater in Revit's group for MEP accessories, fittings,
        ' segments and wires.
        Return ChangePriority.MEPAccessoriesFittingsSegmentsWires
    End Function


    ''' <summary>
    ''' Identifiant unique de l'updater
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetUpdaterId() As UpdaterId Implements IUpdater.GetUpdaterId
        Return m_updaterId
    End Function

    ''' <summary>
    ''' Nom de l'updater
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetUpdaterName() As String Implements IUpdater.GetUpdaterName
        Return "Pipe Type Updater"
    End Function

    ''' <summary>
    ''' Filtre de sélection des élements sur lesuels l'updater peut agir 
    ''' </summary>
    ''' <param name="e">Conduite à traiter</param>
    ''' <returns> Retourne true si la conduite est traitée </returns>
    ''' <remarks></remarks>
    Private Function PassesFilter(ByVal e As Pipe) As Boolean
        Return False
    End Function

    ''' <summary>
    ''' Determine si la conduite contient des données stockées
    ''' </summary>
    ''' <param name="ePipe"></param>
    ''' <returns></returns>
    Private Function AsDatas(ePipe As Pipe) As Boolean
        ' Answers from the cached m_PipeEntity, so the result reflects the last pipe loaded by
        ' InitDataProperties or AddedPipe, not the argument.
        Dim hasDatas As Boolean
        Try
            If Not m_PipeSchema Is Nothing Then
                hasDatas = Not m_PipeEntity.Schema Is Nothing
            End If
        Catch ex As Exception

        End Try
        Return hasDatas
    End Function

    ''' <summary>
    ''' Overwrites m_PipeEntity, then deletes the pipe-schema entity if present; any exception is
    ''' caught and the pipe is left as it is.
    ''' </summary>
    Private Sub AddedPipe(ByVal ePipe As Pipe)
        Try
            If m_PipeSchema Is Nothing = False Then
                m_PipeEntity = ePipe.GetEntity(m_PipeSchema)
                If (Not m_PipeEntity.Schema Is Nothing) Then
                    ePipe.DeleteEntity(m_PipeSchema)
                End If
            End If
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    '''  Suppression des colliers rattachés à la conduite si la conduite est supprimées
    ''' </summary>
    ''' <param name="DeletedElemId"></param>
    Private Sub DeletePipe(DeletedElemId As ElementId)

        ' Scans every element holding clamp-schema data and deletes those whose stored PipeId is
        ' InvalidElementId; the decision rests on that field alone, and each element has its own
        ' Try so one failure does not stop the scan.
        If m_ClampSchema Is Nothing = False Then
            Dim eltIds As List(Of ElementId) = GetElementsWithStorage(m_Doc, m_ClampSchema)
            For Each eId As ElementId In eltIds
                Try
                    Dim inst As Entity = CType(m_Doc.GetElement(eId), FamilyInstance).GetEntity(m_ClampSchema)

                    If (inst.Schema Is Nothing = False) AndAlso (inst.Get(Of ElementId)(m_ClampSchema.GetField("PipeId")) = ElementId.InvalidElementId) Then
                        m_Doc.Delete(eId)
                    End If


                Catch ex As Exception

                End Try
            Next
        End If
    End Sub
    ''' <summary>
    ''' Retourne les ids des éléments dans le document ayant un stockage étendu 
    ''' </summary>
    ''' <param name="doc"></param>
    ''' <param name="schema"></param>
    ''' <returns></returns>
    Private Function GetElementsWithStorage(doc As Document, schema As Schema) As List(Of ElementId)
        ' ExtensibleStorageFilter keeps only elements that hold an entity of the given schema
        ' GUID.
        Dim listIds As New List(Of ElementId)
        Dim collector = New FilteredElementCollector(doc)
        collector.WherePasses(New ExtensibleStorageFilter(schema.GUID))
        listIds.AddRange(collector.ToElementIds())
        Return listIds
    End Function
    ' DataPipe
    ''' <summary>
    ''' Schema des données de la conduites
    ''' </summary>
    Private m_PipeSchema As Schema

    ''' <summary>
    ''' Entité de la conduite
    ''' </summary>
    Private m_PipeEntity As Entity

    ''' <summary>
    ''' Looked up again in each Execute and read only by DeletePipe.
    ''' </summary>
    Private m_ClampSchema As Schema

#Region "Vars"

    ''' <summary>
    ''' Shared across instances and set in the constructor; GetUpdaterId returns m_updaterId.
    ''' </summary>
    Private Shared m_appId As AddInId
    Private Shared m_updaterId As UpdaterId

    ''' <summary>
    ''' Both lengths are in centimeters; the old one comes from storage, the new one from the pipe's
    ''' length parameter.
    ''' </summary>
    Private m_PipeOldLength As Double
    Private m_PipeNewLength As Double
    Private m_PipeLengthChange As Boolean
    ''' <summary>
    ''' Index 0 holds the start point and index 1 the end point once InitDataProperties has loaded a
    ''' pipe with data.
    ''' </summary>
    Private m_PipeOldPoints As List(Of XYZ) = New List(Of XYZ)
    Private m_PipeNewPoints As List(Of XYZ) = New List(Of XYZ)
    Private m_PipePointsChange As Boolean
    Private m_StartPointChange As Boolean
    Private m_StartPointDisplacement As Double
    Private m_EndPointChange As Boolean
    Private m_EndPointDisplacement As Double
    Private m_ClampIds As IList(Of ElementId)
    ''' <summary>
    ''' Filled by the geometric search in InitDataProperties and read by UpdatePipeLength.
    ''' </summary>
    Private m_ClampOnPipe As IList(Of FamilyInstance)

    ''' <summary>
    ''' Set by InitDataProperties; Execute processes a modified pipe only when it is True.
    ''' </summary>
    Private m_AsDatas As Boolean
    Private m_Doc As Document

#End Region '-----------------------------------------------------------------------------------------------------------------------------

End Class '-----------------------------------------------------------------------------------------------------------------------------
