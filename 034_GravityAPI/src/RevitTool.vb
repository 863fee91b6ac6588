' Shared helpers for the resizing and alignment commands: filtering picked elements by type,
' changing pipe, duct and fitting sizes, and inspecting a fitting's connectors and geometry. Some
' size setters write parameter text, which Revit parses in display units. Others write connector
' dimensions in internal feet. isChange relies on GetFittingSolid to find a face of the fitting
' that is perpendicular to its connector face.
Option Compare Text

Imports Autodesk.Revit.DB
Imports Autodesk.Revit.DB.Plumbing
Imports Autodesk.Revit.DB.Electrical
Imports Autodesk.Revit.DB.Architecture
Imports Autodesk.Revit.UI
Imports Autodesk.Revit.UI.Selection

Imports Autodesk.Revit.DB.Mechanical

Imports Gravity.API.Common


Public Class RevitTool
    ''' <summary>
    ''' Returns True unless a connector of the fitting is joined, through an End, Curve or Physical
    ''' connector on another element, to something that is not a pipe. For each pipe neighbour it
    ''' shows that pipe's diameter in a dialog. A fitting with no connections returns True.
    ''' </summary>
    Shared Function IsConnectToPipe(ByVal fi As FamilyInstance) As Boolean
        Dim result As Boolean = True
        ' Get Connectors
        ' Loop through all of its connectors 
        Dim itor As ConnectorSetIterator = fi.MEPModel.ConnectorManager.Connectors.ForwardIterator()
        While itor.MoveNext()
            Dim conn As Connector = TryCast(itor.Current, Connector)
            ' If is Connected
            If conn.IsConnected Then
                Dim itor2 As ConnectorSetIterator = conn.AllRefs.ForwardIterator()
                While itor2.MoveNext()
                    Dim connRef As Connector = TryCast(itor2.Current, Connector)
                    ' Do not do anything for the same instance
                    If connRef IsNot Nothing AndAlso connRef.Owner.UniqueId = conn.Owner.UniqueId Then
                        Continue While
                    End If
                    ' Check connector type 
                    If connRef IsNot Nothing AndAlso (connRef.ConnectorType = ConnectorType.End OrElse connRef.ConnectorType = ConnectorType.Curve OrElse connRef.ConnectorType = ConnectorType.Physical) Then
                        If TypeOf connRef.Owner Is Pipe Then
                            Dim C_iparamPipe As Autodesk.Revit.DB.Parameter = (TryCast(connRef.Owner, Pipe)).Parameter(BuiltInParameter.RBS_PIPE_DIAMETER_PARAM)

                            TaskDialog.Show("Diamètre : ", C_iparamPipe.AsValueString)
                        Else
                            result = False
                            ' Exit While leaves only the inner loop. The outer loop goes on, but
                            ' result stays False because nothing sets it back to True.
                            Exit While
                        End If
                    End If
                End While
            End If
        End While
        Return result
    End Function

    ''' <summary>
    ''' Both values are strings parsed in the document's display units, so "800" means 800 mm only
    ''' in a project that shows millimetres.
    ''' </summary>
    Shared Sub ChangeDuctSize(ByVal duct As Duct, ByVal sWidth As String, ByVal sHeight As String)
        Dim width_param As Autodesk.Revit.DB.Parameter = duct.Parameter(BuiltInParameter.RBS_CURVE_WIDTH_PARAM)
        Dim height_param As Autodesk.Revit.DB.Parameter = duct.Parameter(BuiltInParameter.RBS_CURVE_HEIGHT_PARAM)
        width_param.SetValueString(sWidth)
        height_param.SetValueString(sHeight)
    End Sub

    Shared Sub ChangePipeSize(ByVal Pipe As Pipe, ByVal Diameter As String)
        Dim IParm As Autodesk.Revit.DB.Parameter = Pipe.Parameter(BuiltInParameter.RBS_PIPE_DIAMETER_PARAM)
        IParm.SetValueString(Diameter)
    End Sub

    ''' <summary>
    ''' Width and height come in millimetres and are divided by 304.8, the number of millimetres in
    ''' a foot, because connector sizes are in internal feet: 800 mm becomes 2.625 ft and 400 mm
    ''' becomes 1.312 ft. Every connector of the fitting gets the same size.
    ''' </summary>
    Shared Sub ChangeFittingSize(ByVal fi As FamilyInstance, ByVal dWidth As Double, ByVal dHeight As Double)
        Dim itor As ConnectorSetIterator = fi.MEPModel.ConnectorManager.Connectors.ForwardIterator()
        While itor.MoveNext()
            Dim conn As Connector = TryCast(itor.Current, Connector)
            conn.Width = dWidth / 304.8
            conn.Height = dHeight / 304.8
        End While
    End Sub

    ''' <summary>
    ''' Each connector gets a radius of half the given diameter, converted from metric to internal
    ''' units; a diameter of 35 gives 17.5 before conversion.
    ''' </summary>
    Shared Sub ChangeFittingSize(ByVal fi As FamilyInstance, ByVal Diameter As Double)
        Dim itor As ConnectorSetIterator = fi.MEPModel.ConnectorManager.Connectors.ForwardIterator()
        While itor.MoveNext()
            Dim conn As Connector = TryCast(itor.Current, Connector)
            Dim dRadius As Double = CsConvertUnitUtils.ConvertValueToInternalUnits(Diameter / 2, UnitDisplayType.Metric)
            conn.Radius = dRadius
        End While
    End Sub

    ''' <summary>
    ''' Returns False only when a perpendicular face is found and its normal points straight up or
    ''' down, within 0.001 radians. A missing face counts as True.
    ''' </summary>
    Shared Function isChange(ByVal fi As FamilyInstance) As Boolean
        Dim result As Boolean = True
        Dim fittingFace As PlanarFace = GetFittingSolid(fi)
        If fittingFace Is Nothing Then Return result
        Dim normal As XYZ = fittingFace.FaceNormal
        If normal.AngleTo(New XYZ(0, 0, 1)) < 0.001 OrElse normal.AngleTo(New XYZ(0, 0, -1)) < 0.001 Then
            result = False
        End If
        Return result
    End Function

    ''' <summary>
    ''' Reads the connector size, picks a solid from the instance geometry and finds the face whose
    ''' area equals width times height. It then returns a planar face perpendicular to that face, or
    ''' Nothing when any step finds no match.
    ''' </summary>
    Shared Function GetFittingSolid(ByVal fi As FamilyInstance) As PlanarFace
        ' Obtenir la face pour le raccord
        Dim largeur As Double = 0, hauteur As Double = 0
        Dim ConnectorArea As Double

        Dim itor As ConnectorSetIterator = fi.MEPModel.ConnectorManager.Connectors.ForwardIterator()
        ' Width and height are overwritten on each pass, so the last connector iterated supplies
        ' the size used for the area.
        While itor.MoveNext()
            Dim conn As Connector = TryCast(itor.Current, Connector)
            largeur = conn.Width

            hauteur = conn.Height

        End While

        Dim planarFace As PlanarFace = Nothing
        Dim fittingSolid As Solid = Nothing ' Obtenir la géométrie Solid (Volume) pour la famille
        Dim geomOptions As New Options()
        geomOptions.ComputeReferences = True
        geomOptions.DetailLevel = ViewDetailLevel.Medium
        Dim geoElement As GeometryElement = fi.Geometry(geomOptions)
        ' Only solids inside GeometryInstance objects are examined; a solid placed directly in the
        ' element geometry is ignored.
        For Each obj As GeometryObject In geoElement
            Dim geomInstance As GeometryInstance = TryCast(obj, GeometryInstance)
            If Nothing IsNot geomInstance Then
                Dim instGeom As GeometryElement = geomInstance.GetInstanceGeometry()
                For Each geomObj As GeometryObject In instGeom
                    Dim solid As Solid = TryCast(geomObj, Solid)
                    If solid IsNot Nothing AndAlso solid.Faces.Size > 0 Then

                        Dim flag As Boolean = True
                        For Each f As Face In solid.Faces
                            Dim face As PlanarFace = TryCast(f, PlanarFace)
                            If face IsNot Nothing Then
                                ' A solid is rejected if any of its planar faces is smaller than
                                ' 0.02 square feet. When several solids pass, the last one is
                                ' kept.
                                If face.Area < 0.02 Then
                                    flag = False
                                End If
                            End If
                        Next

                        If flag Then
                            fittingSolid = solid
                        End If
                    End If
                Next
            End If
        Next

        ' Obtient la face ayant la même surface que la face de connexion
        ConnectorArea = largeur * hauteur
        Dim ConnectorFace As PlanarFace = Nothing
        If fittingSolid Is Nothing Then Return Nothing
        For Each face As Face In fittingSolid.Faces
            ' Areas are compared with a tolerance of 0.001. For an 800 by 400 mm connector the
            ' target is about 2.625 × 1.312 ≈ 3.44 square feet.
            If Math.Abs(face.Area - ConnectorArea) < 0.001 Then
                ConnectorFace = TryCast(face, PlanarFace)
                Exit For
            End If
        Next
        If ConnectorFace Is Nothing Then Return Nothing

        ' Obtient une face perpendiculaire à la face de connexion

        For Each f As Face In fittingSolid.Faces
            Dim face As PlanarFace = TryCast(f, PlanarFace)
            'Si surface de face <> surface de connexion ET la face est perpendiculaire
            If face IsNot Nothing AndAlso Not Math.Abs(f.Area - ConnectorArea) < 0.001 AndAlso Math.Abs(face.FaceNormal.AngleTo(ConnectorFace.FaceNormal) - Math.PI / 2) < 0.001 Then
                planarFace = face
            End If
        Next

        'Renvoyer la face perpendiculaire
        Return planarFace
    End Function

    Public Shared Function GetDuctsFromElements(ByVal listElement As IList(Of Element)) As List(Of Duct)
        ' declare a List of Duct to store Duct Element
        Dim listDuct As New List(Of Duct)
        ' For each Element in listElement, check whether it is a Duct
        ' Add Duct Elements into listDuct
        For Each e As Element In listElement
            ' Keeps the input order and drops every element that is not a duct; an empty list
            ' gives an empty result. The pipe and family instance filters below work the same way.
            If TypeOf e Is Duct Then
                ' downcast Element to Duct
                Dim r As Duct = TryCast(e, Duct)
                listDuct.Add(r)
            End If
        Next
        Return listDuct
    End Function

    Public Shared Function GetPipesFromElements(ByVal listElement As IList(Of Element)) As List(Of Pipe)
        ' declare a List of Pipe to store Pipe Element
        Dim listPipe As New List(Of Pipe)
        ' For each Element in listElement, check whether it is a Pipe
        ' Add Pipe Elements into listPipe
        For Each e As Element In listElement
            If TypeOf e Is Pipe Then
                ' downcast Element to Pipe
                Dim r As Pipe = TryCast(e, Pipe)
                listPipe.Add(r)
            End If
        Next
        Return listPipe
    End Function

    Public Shared Function GetFittingsFromElements(ByVal listElement As IList(Of Element)) As List(Of FamilyInstance)
        ' declare a List of FamilyInstance to store FamilyInstance Element
        Dim listFitting As New List(Of FamilyInstance)
        ' For each Element in listElement, check whether it is a FamilyInstance
        ' Add FamilyInstance Elements into the list
        For Each e As Element In listElement
            ' Any family instance passes, so pipe accessories and equipment end up in this list
            ' along with fittings.
            If TypeOf e Is FamilyInstance Then
                ' downcast Element to FamilyInstance
                Dim r As FamilyInstance = TryCast(e, FamilyInstance)
                listFitting.Add(r)
            End If
        Next
        Return listFitting
    End Function
End Class
