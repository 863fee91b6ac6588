' Finds, reports on and links the MEP connectors of Revit pipes, ducts and family instances.
' GetConnectorManager maps a Pipe, Duct or MEP family instance to its ConnectorManager, and the
' element-based nearest-connector searches build on it. A user pick flows through SelNearConnector
' into ConnectTo. ConnectTo uses GetIsConnectedAt to choose between disconnecting a coincident
' pair and connecting to the closest connector of a second element. Most queries walk a
' connector's AllRefs and count only End, Curve and Physical connectors. Connect, ConnectTo,
' ChangeFittingSize and CreateDuctBetweenConnectors change the model, so callers need an open
' Revit transaction.
Option Compare Text

Imports System.Text
Imports Autodesk.Revit.DB
Imports Autodesk.Revit.DB.Electrical
Imports Autodesk.Revit.DB.Mechanical
Imports Autodesk.Revit.DB.Plumbing
Imports Autodesk.Revit.UI

Public Class CsConnectorUtils
    ''' <summary>
    ''' Built-in parameter id formed from a raw integer. SelNearConnector and IsConnectedToPipe read
    ''' it from pipes through Element.Parameter(BuiltInParameter).
    ''' </summary>
    Private Const BipDiameter As BuiltInParameter = CType(-1140225, BuiltInParameter)

    ''' <summary>
    ''' Resolves a user pick to the connector of the picked element that lies closest to the picked
    ''' point. Only pipes and, as family instances, sprinklers, pipe accessories, pipe fittings and
    ''' plumbing fixtures are searched. A Nothing reference or any other category returns Nothing. A
    ''' cancelled operation is caught and also yields Nothing, while other exceptions reach the
    ''' caller. ConnectTo relies on this Nothing result to stop without making changes.
    ''' </summary>
    Public Shared Function SelNearConnector(Picked As Reference, uidoc As UIDocument) As Connector
        Dim res As Connector = Nothing
        Dim doc As Document = uidoc.Document

        Try
            If Not Picked Is Nothing Then
                ' GlobalPoint is the point in model coordinates where the pick hit the element; it
                ' is the reference point for the distance search.
                Dim pSel As XYZ = Picked.GlobalPoint
                Dim eId As ElementId = ElementId.InvalidElementId
                Dim e As Element = doc.GetElement(Picked.ElementId)

                ' Category ids are compared numerically with BuiltInCategory values. An element
                ' whose category matches no Case leaves res at Nothing.
                Select Case e.Category.Id.Value
                    Case BuiltInCategory.OST_Sprinklers, BuiltInCategory.OST_PipeAccessory, BuiltInCategory.OST_PipeFitting, BuiltInCategory.OST_PlumbingFixtures
                        ' IsConnectedToPipe and GetFisConnectors both dereference the instance's
                        ' MEPModel, so these categories must come in as MEP family instances.
                        Dim fis As FamilyInstance = CType(e, FamilyInstance)
                        Dim bConnectedAtBothEnds As Boolean = IsConnectedToPipe(fis)
                        ' Example: a fitting with connectors 0.2 ft and 1.5 ft from the pick point
                        ' yields the connector 0.2 ft away.
                        res = CsConnectorUtils.GetNearConnector(CsConnectorUtils.GetFisConnectors(fis), pSel)
                        Dim d = res.Radius()
                    Case BuiltInCategory.OST_PipeCurves
                        Dim pipeElement As Pipe = CType(e, Pipe)
                        ' Pipe connectors come from the pipe's own ConnectorManager, so clicking
                        ' near one end of a pipe selects that end's connector.
                        res = CsConnectorUtils.GetNearConnector(CsConnectorUtils.GetPipeConnectors(pipeElement), pSel)
                        Dim Diameter As Double = pipeElement.Parameter(CsConnectorUtils.BipDiameter).AsDouble()
                End Select
            Else
                res = Nothing
            End If
        Catch ex As Autodesk.Revit.Exceptions.OperationCanceledException
            res = Nothing
        End Try

        Return res
    End Function

    ''' <summary>
    ''' Linear scan for the connector whose Origin is nearest Point. The first connector seeds the
    ''' running minimum, and later ones replace it only when strictly closer, so ties keep the
    ''' earlier list entry. Example: distances 3.0, 1.2 and 1.2 return the second connector. An
    ''' empty list returns Nothing, and the direction-aware GetConnectorClosestTo relies on that
    ''' when no connector faces the right way.
    ''' </summary>
    Public Shared Function GetNearConnector(Connectors As List(Of Connector), Point As XYZ) As Connector
        Dim res As Connector = Nothing
        ' Assigning Nothing to a Double gives 0. The first iteration overwrites it before any
        ' comparison, so this start value never takes part in one.
        Dim dist As Double = Nothing

        If Connectors.Count > 0 Then
            For i As Integer = 0 To Connectors.Count - 1
                Dim c As Connector = Connectors(i)
                Dim d As Double = Point.DistanceTo(c.Origin)
                If i = 0 Then
                    dist = d
                    res = c
                Else
                    If d < dist Then
                        dist = d
                        res = c
                    End If
                End If
            Next
        End If

        Return res
    End Function

    ''' <summary>
    ''' Set-based nearest search used by the element overload and by Connect. Starting dmin at
    ''' Double.MaxValue lets the first connector with a finite distance win without a special case.
    ''' The strict comparison keeps the earlier connector, in the set's enumeration order, when
    ''' distances tie. An empty set returns Nothing.
    ''' </summary>
    Private Shared Function GetConnectorClosestTo(ConnSet As ConnectorSet, p As XYZ) As Connector
        Dim resC As Connector = Nothing
        Dim dmin As Double = Double.MaxValue

        For Each c As Connector In ConnSet
            Dim d As Double = c.Origin.DistanceTo(p)
            If d < dmin Then
                resC = c
                dmin = d
            End If
        Next
        Return resC
    End Function

    ''' <summary>
    ''' Direction-aware nearest search. It gathers the connectors whose BasisZ
    ''' CsGeometrieUtils.IsCollinear accepts against the negated v. A sole match is returned
    ''' directly; otherwise GetNearConnector picks the one nearest p among them.
    ''' </summary>
    Private Shared Function GetConnectorClosestTo(ConnSet As ConnectorSet, p As XYZ, v As XYZ) As Connector
        Dim res As Connector = Nothing
        Dim listeDesConnecteursAssociesaV As List(Of Connector) = New List(Of Connector)

        For Each m As Connector In ConnSet
            If CsGeometrieUtils.IsCollinear(m.CoordinateSystem.BasisZ, v.Negate) Then
                listeDesConnecteursAssociesaV.Add(m)
            End If
        Next

        If listeDesConnecteursAssociesaV.Count = 1 Then
            res = listeDesConnecteursAssociesaV.Item(0)
        Else 'Si il y a 2 connecteurs ou +(3 cas ou 4 Connecteurs)
            ' Also reached with zero matches, where GetNearConnector returns Nothing; with two or
            ' more, distance to p decides.
            res = GetNearConnector(listeDesConnecteursAssociesaV, p)
        End If

        Return res
    End Function

    'Recup Le Connecteur du Elem qui est le plus proche de "p"
    Private Shared Function GetConnectorClosestTo(eConnector As Connector, p As XYZ) As Connector
        ' With a single candidate, the test against Double.MaxValue accepts eConnector for any
        ' finite distance, so the result is the passed connector itself.
        Dim res As Connector = Nothing
        Dim dmin As Double = Double.MaxValue

        Dim d As Double = eConnector.Origin.DistanceTo(p)

        If d < dmin Then
            res = eConnector
            dmin = d
        End If

        Return res
    End Function

    ''' <summary>
    ''' Returns Nothing when GetConnectorManager finds no manager for e, that is for elements other
    ''' than pipes, ducts and family instances that have an MEPModel.
    ''' </summary>
    Public Shared Function GetConnectorClosestTo(e As Element, p As XYZ) As Connector
        Dim cm As ConnectorManager = GetConnectorManager(e)
        Dim res As Connector
        If cm IsNot Nothing Then
            res = GetConnectorClosestTo(cm.Connectors, p)
        Else
            res = Nothing
        End If

        Return res
    End Function

    ''' <summary>
    ''' Same dispatch as the overload above, but delegates to the direction-filtered set search, so
    ''' among connectors near p the one facing against v is chosen.
    ''' </summary>
    Public Shared Function GetConnectorClosestTo(e As Element, p As XYZ, v As XYZ) As Connector
        Dim cm As ConnectorManager = GetConnectorManager(e)
        Dim res As Connector

        If cm IsNot Nothing Then
            res = GetConnectorClosestTo(cm.Connectors, p, v)
        Else
            res = Nothing
        End If

        Return res
    End Function

    ''' <summary>
    ''' Reports whether the connected neighbours of a family instance are pipes. The flag starts
    ''' True, so an instance with no connected connectors returns True. It turns False once a
    ''' foreign End, Curve or Physical connector belongs to a non-Pipe owner. Exit While leaves only
    ''' the inner loop, but nothing resets the flag, so one non-pipe neighbour decides the result.
    ''' Example: a fitting between a pipe and a valve returns False.
    ''' </summary>
    Public Shared Function IsConnectedToPipe(fis As FamilyInstance) As Boolean
        Dim fisConnectedToPipe As Boolean = True
        Dim ConnecCoupling As Connector
        Dim Conn As Connector
        Dim Iter As ConnectorSetIterator

        ' Requires the instance to have an MEPModel with a ConnectorManager, because the chain is
        ' dereferenced without checks.
        Dim Iter1 As ConnectorSetIterator = fis.MEPModel.ConnectorManager.Connectors.ForwardIterator()
        While Iter1.MoveNext
            ConnecCoupling = TryCast(Iter1.Current, Connector)

            ' Unconnected connectors are skipped, so open ends do not affect the answer.
            If ConnecCoupling.IsConnected Then
                Iter = ConnecCoupling.AllRefs.ForwardIterator()

                While Iter.MoveNext
                    Conn = TryCast(Iter.Current, Connector)

                    If Conn IsNot Nothing Then
                        ' References owned by the instance itself are ignored. Under Option
                        ' Compare Text this UniqueId comparison is case-insensitive.
                        If Conn.Owner.UniqueId <> ConnecCoupling.Owner.UniqueId Then
                            ' Only these three connector types count as neighbours; references of
                            ' any other type are passed over.
                            If Conn.ConnectorType = ConnectorType.End OrElse
                             Conn.ConnectorType = ConnectorType.Curve OrElse
                             Conn.ConnectorType = ConnectorType.Physical Then
                                Dim DiametrePipeAttaché As Parameter
                                Dim attachedPipe As Pipe
                                If TypeOf Conn.Owner Is Pipe Then
                                    attachedPipe = TryCast(Conn.Owner, Pipe)
                                    DiametrePipeAttaché = attachedPipe.Parameter(CsConnectorUtils.BipDiameter)
                                Else
                                    fisConnectedToPipe = False
                                    Exit While
                                End If
                            End If
                        End If
                    End If
                End While
            End If
        End While

        Return fisConnectedToPipe
    End Function

    ''' <summary>
    ''' Connector-level variant. The flag starts False (the Boolean default), so an unconnected
    ''' connector returns False, unlike the instance overload. Each pipe neighbour sets True, and
    ''' the first non-pipe neighbour sets False and ends the scan. A connector whose only foreign
    ''' references are of other types also returns False.
    ''' </summary>
    Public Shared Function IsConnectedToPipe(eConnector As Connector) As Boolean
        Dim fisConnectedToPipe As Boolean
        Dim Conn As Connector
        Dim Iter As ConnectorSetIterator

        ' AllRefs is read before the IsConnected test, but it is iterated only when the connector
        ' is connected.
        Dim Acons As ConnectorSet = eConnector.AllRefs

        If eConnector.IsConnected Then
            Iter = Acons.ForwardIterator()

            While Iter.MoveNext
                Conn = TryCast(Iter.Current, Connector)

                If Conn IsNot Nothing Then
                    If Conn.Owner.UniqueId <> eConnector.Owner.UniqueId Then
                        If Conn.ConnectorType = ConnectorType.End OrElse
                         Conn.ConnectorType = ConnectorType.Curve OrElse
                         Conn.ConnectorType = ConnectorType.Physical Then
                            Dim DiametrePipeAttaché As Parameter
                            Dim attachedPipe As Pipe
                            If TypeOf Conn.Owner Is Pipe Then
                                attachedPipe = TryCast(Conn.Owner, Pipe)
                                DiametrePipeAttaché = attachedPipe.Parameter(CsConnectorUtils.BipDiameter)
                                fisConnectedToPipe = True
                            Else
                                fisConnectedToPipe = False
                                Exit While
                            End If
                        End If
                    End If
                End If
            End While
        End If

        Return fisConnectedToPipe
    End Function

    ''' <summary>
    ''' Duct counterpart of IsConnectedToPipe(FamilyInstance). It returns True when there is no
    ''' connected neighbour or all foreign End, Curve and Physical neighbours are ducts. It returns
    ''' False once a neighbour owned by anything else is met.
    ''' </summary>
    Public Shared Function IsConnectedToDuct(fis As FamilyInstance) As Boolean
        Dim fisConnectedToPipe As Boolean = True
        Dim ConnecCoupling As Connector
        Dim Conn As Connector
        Dim Iter As ConnectorSetIterator

        ' Same precondition as the pipe version: the instance needs an MEPModel with a
        ' ConnectorManager.
        Dim Iter1 As ConnectorSetIterator = fis.MEPModel.ConnectorManager.Connectors.ForwardIterator()
        While Iter1.MoveNext
            ConnecCoupling = TryCast(Iter1.Current, Connector)

            If ConnecCoupling.IsConnected Then
                Iter = ConnecCoupling.AllRefs.ForwardIterator()

                While Iter.MoveNext
                    Conn = TryCast(Iter.Current, Connector)

                    If Conn IsNot Nothing Then
                        If Conn.Owner.UniqueId <> ConnecCoupling.Owner.UniqueId Then
                            If Conn.ConnectorType = ConnectorType.End OrElse
                         Conn.ConnectorType = ConnectorType.Curve OrElse
                         Conn.ConnectorType = ConnectorType.Physical Then
                                Dim DiametrePipeAttaché As Parameter
                                Dim attachedDuct As Duct
                                If TypeOf Conn.Owner Is Duct Then
                                    attachedDuct = TryCast(Conn.Owner, Duct)
                                    DiametrePipeAttaché = attachedDuct.Parameter(CType(-1114103, BuiltInParameter))
                                Else
                                    fisConnectedToPipe = False
                                    Exit While
                                End If
                            End If
                        End If
                    End If
                End While
            End If
        End While

        Return fisConnectedToPipe
    End Function

    ''' <summary>
    ''' Duct counterpart of IsConnectedToPipe(Connector). It keeps the same False default for
    ''' unconnected connectors and the same stop at the first non-duct neighbour.
    ''' </summary>
    Public Shared Function IsConnectedToDuct(eConnector As Connector) As Boolean
        Dim fisConnectedToPipe As Boolean
        Dim Conn As Connector
        Dim Iter As ConnectorSetIterator

        Dim Acons As ConnectorSet = eConnector.AllRefs

        If eConnector.IsConnected Then
            Iter = Acons.ForwardIterator()

            While Iter.MoveNext
                Conn = TryCast(Iter.Current, Connector)

                If Conn IsNot Nothing Then
                    If Conn.Owner.UniqueId <> eConnector.Owner.UniqueId Then
                        If Conn.ConnectorType = ConnectorType.End OrElse
                         Conn.ConnectorType = ConnectorType.Curve OrElse
                         Conn.ConnectorType = ConnectorType.Physical Then
                            Dim DiametrePipeAttaché As Parameter
                            Dim attachedDuct As Duct
                            If TypeOf Conn.Owner Is Duct Then
                                attachedDuct = TryCast(Conn.Owner, Duct)
                                DiametrePipeAttaché = attachedDuct.Parameter(CType(-1114103, BuiltInParameter))
                                fisConnectedToPipe = True
                            Else
                                fisConnectedToPipe = False
                                Exit While
                            End If
                        End If
                    End If
                End If
            End While
        End If

        Return fisConnectedToPipe
    End Function

    ''' <summary>
    ''' Tells whether the connector's foreign neighbours are family instances, and passes one back
    ''' through Fis. Fis receives each FamilyInstance owner as the scan meets it, so it ends as the
    ''' last one seen. If a later neighbour is not a FamilyInstance, the function returns False even
    ''' though Fis may already be set. On an unconnected connector, Fis keeps the value the caller
    ''' passed in.
    ''' </summary>
    Public Shared Function IsConnectedToFitting(eConnector As Connector, ByRef Fis As FamilyInstance) As Boolean
        Dim fisConnectedToPipe As Boolean
        Dim Conn As Connector
        Dim Iter As ConnectorSetIterator

        Dim Acons As ConnectorSet = eConnector.AllRefs

        If eConnector.IsConnected Then
            Iter = Acons.ForwardIterator()

            While Iter.MoveNext
                Conn = TryCast(Iter.Current, Connector)

                If Conn IsNot Nothing Then
                    If Conn.Owner.UniqueId <> eConnector.Owner.UniqueId Then
                        If Conn.ConnectorType = ConnectorType.End OrElse
                         Conn.ConnectorType = ConnectorType.Curve OrElse
                         Conn.ConnectorType = ConnectorType.Physical Then
                            If TypeOf Conn.Owner Is FamilyInstance Then
                                Fis = TryCast(Conn.Owner, FamilyInstance)
                                fisConnectedToPipe = True
                            Else
                                fisConnectedToPipe = False
                                Exit While
                            End If
                        End If
                    End If
                End If
            End While
        End If

        Return fisConnectedToPipe
    End Function

    ''' <summary>
    ''' Returns the owner of the last End, Curve or Physical reference that is a FamilyInstance, or
    ''' Nothing. No owner comparison is made here. Each item from AllRefs is used as a Connector
    ''' directly, so the set is expected to hold only Connector objects.
    ''' </summary>
    Public Shared Function IsConnectedToFamilyInstance(eConnector As Connector) As FamilyInstance
        Dim res As FamilyInstance = Nothing
        Dim Conn As Connector
        Dim Iter As ConnectorSetIterator

        If eConnector.IsConnected Then
            Dim Acons As ConnectorSet = eConnector.AllRefs
            Iter = Acons.ForwardIterator()

            While Iter.MoveNext
                Conn = TryCast(Iter.Current, Connector)
                Dim minfo = Conn.GetMEPConnectorInfo()

                If Conn.ConnectorType = ConnectorType.End OrElse
                Conn.ConnectorType = ConnectorType.Curve OrElse
                Conn.ConnectorType = ConnectorType.Physical Then
                    If TypeOf Conn.Owner Is FamilyInstance Then
                        res = TryCast(Conn.Owner, FamilyInstance)
                    End If
                End If

            End While
        End If
        Return res
    End Function

    ''' <summary>
    ''' Finds the neighbouring element across a connector, together with the neighbour's connector.
    ''' Owners are compared by ElementId rather than UniqueId. Among several qualifying references,
    ''' the last one supplies both the return value and OutConnector. When nothing qualifies, the
    ''' function returns Nothing and OutConnector keeps its incoming value.
    ''' </summary>
    Public Shared Function IsConnectedToElement(eConnector As Connector, ByRef OutConnector As Connector) As Element
        Dim res As Element = Nothing
        Dim Conn As Connector
        Dim Iter As ConnectorSetIterator

        If eConnector.IsConnected Then
            Dim Acons As ConnectorSet = eConnector.AllRefs
            Iter = Acons.ForwardIterator()

            While Iter.MoveNext
                Conn = TryCast(Iter.Current, Connector)

                If Conn.ConnectorType = ConnectorType.End OrElse
                Conn.ConnectorType = ConnectorType.Curve OrElse
                Conn.ConnectorType = ConnectorType.Physical Then
                    If Conn.Owner IsNot Nothing Then
                        If Not Conn.Owner.Id.Equals(eConnector.Owner.Id) Then
                            OutConnector = Conn
                            res = Conn.Owner
                        End If
                    End If
                End If

            End While
        End If
        Return res
    End Function

    ''' <summary>
    ''' Returns the owner of the last End, Curve or Physical reference, or Nothing for an
    ''' unconnected connector. No owner filtering is done here; IsConnectedToElement is the variant
    ''' that excludes the connector's own element.
    ''' </summary>
    Public Shared Function GetElementAtConnector(eConnector As Connector) As Element
        Dim res As Element = Nothing
        Dim Conn As Connector
        Dim Iter As ConnectorSetIterator

        If eConnector.IsConnected Then
            Dim Acons As ConnectorSet = eConnector.AllRefs
            Iter = Acons.ForwardIterator()

            While Iter.MoveNext
                Conn = TryCast(Iter.Current, Connector)

                If Conn.ConnectorType = ConnectorType.End OrElse
                Conn.ConnectorType = ConnectorType.Curve OrElse
                Conn.ConnectorType = ConnectorType.Physical Then
                    res = Conn.Owner
                End If

            End While
        End If
        Return res
    End Function

    ''' <summary>
    ''' Shows a TaskDialog, with French text, that names the connector's owner and, for each End,
    ''' Curve or Physical reference, the neighbour's name and connector type. A connector that
    ''' belongs to no MEPSystem produces no dialog at all, even when it is physically connected.
    ''' </summary>
    Public Shared Sub GetInfosElementAtConnector(eConnector As Connector)
        If eConnector.MEPSystem IsNot Nothing Then
            Dim message As String
            message = "Le connecteur appartient à : " & eConnector.Owner.Name
            Dim Conn As Connector
            Dim Iter As ConnectorSetIterator

            If eConnector.IsConnected Then
                Dim Acons As ConnectorSet = eConnector.AllRefs
                Iter = Acons.ForwardIterator()

                While Iter.MoveNext
                    Conn = TryCast(Iter.Current, Connector)
                    If Conn IsNot Nothing Then
                        If Conn.ConnectorType = ConnectorType.End OrElse
                           Conn.ConnectorType = ConnectorType.Curve OrElse
                           Conn.ConnectorType = ConnectorType.Physical Then
                            message = message & vbCrLf & "Le connecteur est connecté à: " & Conn.Owner.Name
                            message = message & vbCrLf & "Le connecteur est de type :: " & Conn.ConnectorType.ToString()
                        End If
                    End If
                End While
            Else
                ' Reached only for connectors that have a system but no connection.
                message = message & vbCrLf & "Le connecteur n'est connecté à rien."
            End If

            TaskDialog.Show("Revit", message)
        End If
    End Sub

    ''' <summary>
    ''' Reports a connector's neighbours in a TaskDialog, with diameter, angle and origin for each.
    ''' With an MEPSystem, the header names the owner's family, which requires the owner to be a
    ''' FamilyInstance. Without one, the header is left out but the same details are still listed
    ''' from AllRefs. A Nothing connector, or a scan that adds no text, leaves message empty and
    ''' shows nothing. RetrieveConnectors calls this once per connector of an instance.
    ''' </summary>
    Public Shared Sub GetElementAtConnector(Instance As FamilyInstance, eConnector As Connector)
        Dim message = String.Empty

        If eConnector IsNot Nothing Then
            If eConnector.MEPSystem IsNot Nothing Then
                Dim fI As FamilyInstance = CType(eConnector.Owner, FamilyInstance)
                message = "Connecteur est associé à : " & fI.Symbol.FamilyName
                Dim Conn As Connector
                Dim Iter As ConnectorSetIterator

                If eConnector.IsConnected Then
                    message = message & vbCrLf & "Est connecté : " & eConnector.IsConnected.ToString
                    Dim Acons As ConnectorSet = eConnector.AllRefs
                    Iter = Acons.ForwardIterator()

                    While Iter.MoveNext
                        Conn = TryCast(Iter.Current, Connector)

                        If Conn IsNot Nothing Then
                            If Conn.ConnectorType = ConnectorType.End OrElse
                                Conn.ConnectorType = ConnectorType.Curve OrElse
                                Conn.ConnectorType = ConnectorType.Physical Then
                                message = message & vbCrLf & "Connecteur est connecté à : " & Conn.Owner.Name
                                message = message & vbCrLf & "Type de Connection est : " & Conn.ConnectorType.ToString()
                                ' Connector.Radius is in internal feet, so it is doubled before
                                ' CsConvertUnitUtils converts it to millimetres. Example: a radius
                                ' of 0.164 ft becomes 0.328 ft, about 100 mm.
                                message = message & vbCrLf & "Diamètre : " & CsConvertUnitUtils.ConvertValueFromInternalUnits((Conn.Radius * 2), UnitDisplayType.Millimeters).ToString & "mm"
                                ' Connector.Angle is in radians and is converted to degrees for
                                ' display.
                                message = message & vbCrLf & "Angle : " & CsConvertUnitUtils.ConvertRadianToDegrees(Conn.Angle).ToString & "°"
                                ' TryCast yields Nothing for instances located by a curve, and
                                ' lp.Point then throws, so Instance must be point-based.
                                Dim lp As LocationPoint = TryCast(Instance.Location, LocationPoint)
                                ' ConvertOriginToString receives both the instance's location
                                ' point and the connector origin, with millimetres as the display
                                ' unit.
                                message = message & vbCrLf & "Origine : " & CsConvertUnitUtils.ConvertOriginToString(lp.Point, Conn.Origin, UnitDisplayType.Millimeters)
                            End If
                        End If
                    End While
                Else
                    message = message + vbLf & "Connecteur n'est pas connecté à un autre..."
                End If
            Else
                ' Branch for connectors with no system: the same per-reference details are
                ' gathered, but without a header or a connected-state line.
                Dim Conn As Connector
                Dim Iter As ConnectorSetIterator

                Dim Acons As ConnectorSet = eConnector.AllRefs
                Iter = Acons.ForwardIterator()

                While Iter.MoveNext
                    Conn = TryCast(Iter.Current, Connector)

                    If Conn IsNot Nothing Then
                        If Conn.ConnectorType = ConnectorType.End OrElse
                            Conn.ConnectorType = ConnectorType.Curve OrElse
                            Conn.ConnectorType = ConnectorType.Physical Then
                            message = message & vbCrLf & "Connecteur est connecté à : " & Conn.Owner.Name
                            message = message & vbCrLf & "Type de Connection est : " & Conn.ConnectorType.ToString()
                            message = message & vbCrLf & "Diamètre : " & CsConvertUnitUtils.ConvertValueFromInternalUnits((Conn.Radius * 2), UnitDisplayType.Millimeters).ToString & "mm"
                            message = message & vbCrLf & "Angle : " & CsConvertUnitUtils.ConvertRadianToDegrees(Conn.Angle).ToString & "°"
                            Dim lp As LocationPoint = TryCast(Instance.Location, LocationPoint)
                            message = message & vbCrLf & "Origine : " & CsConvertUnitUtils.ConvertOriginToString(lp.Point, Conn.Origin, UnitDisplayType.Millimeters)
                        End If
                    End If
                End While

            End If
        End If

        ' An empty message means nothing was found to report, so no dialog is opened.
        If message <> "" Then
            TaskDialog.Show("Gravity connecteur", message)
        End If

    End Sub

    ''' <summary>
    ''' Returns the connected connector that sits where eConnector sits. Among End, Curve and
    ''' Physical references, it takes the last one whose origin is within 0.001 internal units
    ''' (feet, about 0.3 mm) of eConnector's origin. ConnectTo treats a non-Nothing result as
    ''' evidence that the picked connector is already joined. Items are used as Connector without a
    ''' Nothing check.
    ''' </summary>
    Public Shared Function GetIsConnectedAt(eConnector As Connector) As Connector
        Dim res As Connector = Nothing
        Dim Conn As Connector
        Dim Iter As ConnectorSetIterator

        Dim mepSys As MEPSystem = eConnector.MEPSystem
        If eConnector.IsConnected Then
            Dim Acons As ConnectorSet = eConnector.AllRefs
            Iter = Acons.ForwardIterator()

            While Iter.MoveNext
                Conn = TryCast(Iter.Current, Connector)

                If Conn.ConnectorType = ConnectorType.End OrElse
                Conn.ConnectorType = ConnectorType.Curve OrElse
                Conn.ConnectorType = ConnectorType.Physical Then
                    If Conn.Origin.IsAlmostEqualTo(eConnector.Origin, 0.001) Then
                        res = Conn
                    End If
                End If
            End While
        End If

        Return res
    End Function

    ''' <summary>
    ''' Returns the sole reference of a connected connector. When AllRefs holds zero entries, or two
    ''' or more, the result is Nothing.
    ''' </summary>
    Public Shared Function GetConnectedAt(eConnector As Connector) As Connector
        Dim res As Connector = Nothing
        Dim Acons As ConnectorSet
        Dim Iter As ConnectorSetIterator

        If eConnector.IsConnected Then
            Acons = eConnector.AllRefs
            If Acons.Size = 1 Then
                Iter = Acons.ForwardIterator()

                ' The loop body runs once, reading the only element of the one-item ConnectorSet.
                While Iter.MoveNext
                    res = TryCast(Iter.Current, Connector)
                End While
            End If
        End If

        Return res
    End Function

    ''' <summary>
    ''' Finds the connector of e at targetLocation and, for elements with exactly two connectors
    ''' such as couplings, also reports the other end. In the two-connector case the loop continues
    ''' after a match, so the non-matching connector lands in otherConnector. Otherwise it stops at
    ''' the first match and otherConnector stays Nothing. Example: a coupling with end A at the
    ''' target and end B elsewhere returns A, with B in otherConnector. cm is used unchecked, so e
    ''' must have a connector manager.
    ''' </summary>
    Private Shared Function GetConnectorAt(e As Element, targetLocation As XYZ, ByRef otherConnector As Connector) As Connector
        otherConnector = Nothing
        Dim theConnector As Connector = Nothing

        Dim cm As ConnectorManager = CsConnectorUtils.GetConnectorManager(e)
        Dim CouplingHasTwoConnectors As Boolean = (2 = cm.Connectors.Size)

        For Each c As Connector In cm.Connectors
            ' IsAlmostEqualTo without a tolerance argument uses Revit's default tolerance.
            If c.Origin.IsAlmostEqualTo(targetLocation) Then
                theConnector = c
                If CouplingHasTwoConnectors Then
                    Continue For
                Else
                    Exit For
                End If
            Else
                If CouplingHasTwoConnectors Then
                    otherConnector = c
                End If
            End If
        Next

        Return theConnector
    End Function

    ''' <summary>
    ''' Returns the pipe connector whose origin CsGeometrieUtils.IsEqual matches the given point, or
    ''' Nothing. When several match, the last one wins. The typical input is one of the pipe curve's
    ''' end points.
    ''' </summary>
    Public Shared Function GetPipeConnector(ePipe As Pipe, StartOrEndPoint As XYZ) As Connector
        Dim resC As Connector = Nothing
        Dim cset As ConnectorSet = ePipe.ConnectorManager.Connectors

        If cset.Size > 0 Then
            For Each c As Connector In cset
                If CsGeometrieUtils.IsEqual(c.Origin, StartOrEndPoint) Then
                    resC = c
                End If
            Next
        End If

        Return resC
    End Function

    ''' <summary>
    ''' Duct counterpart of GetPipeConnector, with the same last-match rule.
    ''' </summary>
    Public Shared Function GetDuctConnector(eDuct As Duct, StartOrEndPoint As XYZ) As Connector
        Dim resC As Connector = Nothing
        Dim cset As ConnectorSet = eDuct.ConnectorManager.Connectors

        If cset.Size > 0 Then
            For Each c As Connector In cset
                If CsGeometrieUtils.IsEqual(c.Origin, StartOrEndPoint) Then
                    resC = c
                End If
            Next
        End If

        Return resC
    End Function

    ''' <summary>
    ''' Get connector of the child instance connected to given connector C.
    ''' </summary>
    Public Shared Function GetChildConnector(Connector As Connector) As Connector
        ' Yields Nothing unless the connector belongs to an MEPSystem and is connected. Otherwise
        ' it returns the last End, Curve or Physical reference whose origin IsAlmostEqualTo the
        ' connector's own, using the default tolerance. GetListOfPipeConnectors and
        ' GetListOfDuctConnectors use it to find what is attached at each curve end.
        Dim res As Connector = Nothing

        If Connector.MEPSystem IsNot Nothing Then
            If Connector.IsConnected() Then
                Dim Conn As Connector
                Dim Iter As ConnectorSetIterator

                ' Iterate over the set of allr references and
                'try to find our connector there:

                Iter = Connector.AllRefs.ForwardIterator()
                While Iter.MoveNext()
                    Conn = TryCast(Iter.Current, Connector)
                    If Conn IsNot Nothing Then
                        If Conn.ConnectorType = ConnectorType.End OrElse
                           Conn.ConnectorType = ConnectorType.Curve OrElse
                           Conn.ConnectorType = ConnectorType.Physical Then
                            ' Matching by origin picks the reference that meets this connector at
                            ' the same point, rather than other entries listed in AllRefs.
                            If Connector.Origin.IsAlmostEqualTo(Conn.Origin) Then
                                res = Conn
                            End If
                        End If
                    End If
                End While
            End If
        End If

        Return res
    End Function

    ''' <summary>
    ''' Copies an instance's connectors into a List so GetNearConnector can index them.
    ''' Instance.MEPModel must be set. A missing manager or an empty set gives an empty list, never
    ''' Nothing.
    ''' </summary>
    Public Shared Function GetFisConnectors(Instance As FamilyInstance) As List(Of Connector)
        Dim connectors As List(Of Connector) = New List(Of Connector)
        Dim cm As ConnectorManager

        cm = Instance.MEPModel.ConnectorManager

        If cm IsNot Nothing Then


            Dim cset As ConnectorSet = cm.Connectors

            If cset.Size > 0 Then
                For Each c As Connector In cset
                    connectors.Add(c)
                Next
            End If
        End If

        Return connectors
    End Function

    ''' <summary>
    ''' Returns a connector of Instance, other than eConnector, whose BasisZ
    ''' CsGeometrieUtils.IsPerpendicular accepts against eConnector's BasisZ. With several such
    ''' connectors the last in the set wins; with none the result is Nothing. Example: on a tee
    ''' whose run lies along X, passing a run connector returns the branch connector pointing along
    ''' Y.
    ''' </summary>
    Public Shared Function GetPerpendicularConnector(Instance As FamilyInstance, eConnector As Connector) As Connector
        Dim resC As Connector = Nothing
        Dim resV As XYZ = XYZ.Zero
        Dim cm As ConnectorManager
        cm = Instance.MEPModel.ConnectorManager

        If cm IsNot Nothing Then


            Dim cset As ConnectorSet = cm.Connectors

            If cset.Size > 0 Then
                For Each c As Connector In cset
                    ' Equals excludes the reference connector, so it is not tested against itself.
                    If Not c.Equals(eConnector) Then
                        If CsGeometrieUtils.IsPerpendicular(c.CoordinateSystem.BasisZ, eConnector.CoordinateSystem.BasisZ) Then
                            resC = c
                            If CsGeometrieUtils.IsEqual(c.CoordinateSystem.BasisZ, Instance.GetTransform.BasisX) Then
                                resV = Instance.GetTransform.BasisX
                            End If
                            If CsGeometrieUtils.IsEqual(c.CoordinateSystem.BasisZ, Instance.GetTransform.BasisY) Then
                                resV = Instance.GetTransform.BasisY
                            End If
                            If CsGeometrieUtils.IsEqual(c.CoordinateSystem.BasisZ, Instance.GetTransform.BasisZ) Then
                                resV = Instance.GetTransform.BasisZ
                            End If
                        End If
                    End If
                Next
            End If
        End If

        Return resC
    End Function

    ''' <summary>
    ''' Maps a connector's BasisZ onto the instance transform axis that
    ''' CsGeometrieUtils.IsSameDirection accepts. The checks run X, then Y, then Z, and later
    ''' matches overwrite earlier ones. XYZ.Zero comes back when none matches, which callers can
    ''' test with IsZeroLength. Example: a connector facing along the instance's BasisY returns
    ''' BasisY.
    ''' </summary>
    Public Shared Function GetConnectorBasisZ_SameDirectionTo(Instance As FamilyInstance, eConnector As Connector) As XYZ
        Dim resV As XYZ = XYZ.Zero
        If CsGeometrieUtils.IsSameDirection(eConnector.CoordinateSystem.BasisZ, Instance.GetTransform.BasisX) Then
            resV = Instance.GetTransform.BasisX
        End If
        If CsGeometrieUtils.IsSameDirection(eConnector.CoordinateSystem.BasisZ, Instance.GetTransform.BasisY) Then
            resV = Instance.GetTransform.BasisY
        End If
        If CsGeometrieUtils.IsSameDirection(eConnector.CoordinateSystem.BasisZ, Instance.GetTransform.BasisZ) Then
            resV = Instance.GetTransform.BasisZ
        End If
        Return resV
    End Function

    ''' <summary>
    ''' Same axis mapping as GetConnectorBasisZ_SameDirectionTo, but with
    ''' CsGeometrieUtils.IsParallel as the test. The returned vector is the transform axis itself,
    ''' not the connector direction, so its sign follows the instance axis.
    ''' </summary>
    Public Shared Function GetConnectorBasisZ_ParallelTo(Instance As FamilyInstance, eConnector As Connector) As XYZ
        Dim resV As XYZ = XYZ.Zero
        If CsGeometrieUtils.IsParallel(eConnector.CoordinateSystem.BasisZ, Instance.GetTransform.BasisX) Then
            resV = Instance.GetTransform.BasisX
        End If
        If CsGeometrieUtils.IsParallel(eConnector.CoordinateSystem.BasisZ, Instance.GetTransform.BasisY) Then
            resV = Instance.GetTransform.BasisY
        End If
        If CsGeometrieUtils.IsParallel(eConnector.CoordinateSystem.BasisZ, Instance.GetTransform.BasisZ) Then
            resV = Instance.GetTransform.BasisZ
        End If
        Return resV
    End Function

    ''' <summary>
    ''' Copies a pipe's connectors into a List for index-based use by GetNearConnector; an empty set
    ''' gives an empty list.
    ''' </summary>
    Public Shared Function GetPipeConnectors(ePipe As Pipe) As List(Of Connector)
        Dim connectors As List(Of Connector) = New List(Of Connector)

        Dim cset As ConnectorSet = ePipe.ConnectorManager.Connectors

        If cset.Size > 0 Then
            For Each c As Connector In cset
                connectors.Add(c)
            Next
        End If

        Return connectors
    End Function

    ''' <summary>
    ''' Duct counterpart of GetPipeConnectors.
    ''' </summary>
    Public Shared Function GetDuctConnectors(eDuct As Duct) As List(Of Connector)
        Dim connectors As List(Of Connector) = New List(Of Connector)

        Dim cset As ConnectorSet = eDuct.ConnectorManager.Connectors

        If cset.Size > 0 Then
            For Each c As Connector In cset
                connectors.Add(c)
            Next
        End If

        Return connectors
    End Function

    ''' <summary>
    ''' Returns a two-slot list: slot 0 holds the connector attached at the pipe's start and slot 1
    ''' the one at its end. Each is found by GetChildConnector from the pipe connector at that curve
    ''' end point. InversePipe swaps start and end, so with True, slot 0 describes curve end point
    ''' 1. A slot stays Nothing when no pipe connector sits at that point or nothing is attached
    ''' there.
    ''' </summary>
    Public Shared Function GetListOfPipeConnectors(ePipe As Pipe, InversePipe As Boolean) As List(Of Connector)
        Dim curveLocation As Curve = ePipe.GetCurve
        Dim StartPoint As XYZ
        Dim EndPoint As XYZ
        If InversePipe = True Then
            StartPoint = curveLocation.GetEndPoint(1)
            EndPoint = curveLocation.GetEndPoint(0)
        Else
            StartPoint = curveLocation.GetEndPoint(0)
            EndPoint = curveLocation.GetEndPoint(1)
        End If
        ' Pre-filling two Nothing entries makes Item(0) and Item(1) assignable in any order and
        ' fixes the list length at two.
        Dim listOfConnector As List(Of Connector) = New List(Of Connector) From {Nothing, Nothing}
        Dim Iter As ConnectorSetIterator
        Iter = ePipe.ConnectorManager.Connectors.ForwardIterator()

        While Iter.MoveNext
            Dim Conn As Connector = TryCast(Iter.Current, Connector)
            Dim minfo = Conn.GetMEPConnectorInfo()
            ' CsGeometrieUtils.IsEqual decides the match, so its tolerance governs which connector
            ' counts as the start or the end.
            If CsGeometrieUtils.IsEqual(StartPoint, Conn.Origin) Then
                listOfConnector.Item(0) = GetChildConnector(Conn)

            End If
            If CsGeometrieUtils.IsEqual(EndPoint, Conn.Origin) Then
                listOfConnector.Item(1) = GetChildConnector(Conn)

            End If
        End While

        Return listOfConnector
    End Function

    ''' <summary>
    ''' Duct counterpart of GetListOfPipeConnectors, with the same slot order and the same
    ''' InverseDuct swap.
    ''' </summary>
    Public Shared Function GetListOfDuctConnectors(eDuct As Duct, InverseDuct As Boolean) As List(Of Connector)
        Dim curveLocation As Curve = eDuct.GetCurve
        Dim StartPoint As XYZ
        Dim EndPoint As XYZ
        If InverseDuct = True Then
            StartPoint = curveLocation.GetEndPoint(1)
            EndPoint = curveLocation.GetEndPoint(0)
        Else
            StartPoint = curveLocation.GetEndPoint(0)
            EndPoint = curveLocation.GetEndPoint(1)
        End If
        Dim listOfConnector As List(Of Connector) = New List(Of Connector) From {Nothing, Nothing}
        Dim Iter As ConnectorSetIterator
        Iter = eDuct.ConnectorManager.Connectors.ForwardIterator()

        While Iter.MoveNext
            Dim Conn As Connector = TryCast(Iter.Current, Connector)
            Dim minfo = Conn.GetMEPConnectorInfo()
            If CsGeometrieUtils.IsEqual(StartPoint, Conn.Origin) Then
                listOfConnector.Item(0) = GetChildConnector(Conn)

            End If
            If CsGeometrieUtils.IsEqual(EndPoint, Conn.Origin) Then
                listOfConnector.Item(1) = GetChildConnector(Conn)

            End If
        End While
        Return listOfConnector
    End Function

    ''' <summary>
    ''' Opens the GetElementAtConnector report once per connector of an instance, so a
    ''' three-connector fitting can produce up to three dialogs. Connectors are fetched by Lookup
    ''' with ids 1 to Size, which relies on the family's connector ids running consecutively from 1.
    ''' </summary>
    Public Shared Sub RetrieveConnectors(Instance As FamilyInstance)
        Dim cm As ConnectorManager
        cm = Instance.MEPModel.ConnectorManager

        Dim cset As ConnectorSet = cm.Connectors
        Dim nc As Integer = cset.Size

        If nc > 0 Then
            For n As Integer = 1 To nc
                GetElementAtConnector(Instance, cm.Lookup(n))
            Next
        End If
    End Sub

    ''' <summary>
    ''' Filters an element's connectors. When used is Nothing it returns all of them, True returns
    ''' only connected ones, and False returns the manager's UnusedConnectors. Elements without a
    ''' manager give an empty sequence rather than Nothing. The Where result is evaluated lazily, so
    ''' IsConnected is read only when the caller enumerates.
    ''' </summary>
    Public Shared Function GetConnectors(el As Element, Optional used As Boolean? = Nothing) As IEnumerable(Of Connector)
        Dim cm As ConnectorManager = GetConnectorManager(el)
        If cm Is Nothing Then Return Enumerable.Empty(Of Connector)

        If used.HasValue Then
            If used.GetValueOrDefault Then
                Return cm.Connectors.Cast(Of Connector).Where(Function(c) c.IsConnected)
            Else
                Return cm.UnusedConnectors.Cast(Of Connector)
            End If
        Else
            Return cm.Connectors.Cast(Of Connector)
        End If
    End Function

    ''' <summary>
    ''' Central dispatch from element to ConnectorManager. Pipes and ducts expose the manager
    ''' directly, and family instances expose it through MEPModel. MEPModel is Nothing for non-MEP
    ''' families, and the null-conditional then returns Nothing. Any other element type, including
    ''' cable trays, conduits and wires, also returns Nothing.
    ''' </summary>
    Private Shared Function GetConnectorManager(el As Element) As ConnectorManager
        Dim resC As ConnectorManager = Nothing
        If TypeOf el Is Pipe Then
            resC = TryCast(el, Pipe).ConnectorManager
            Return resC
        End If
        If TypeOf el Is Duct Then
            resC = TryCast(el, Duct).ConnectorManager
            Return resC
        End If
        If TypeOf el Is FamilyInstance Then
            Dim instance As FamilyInstance = TryCast(el, FamilyInstance)
            Return instance.MEPModel?.ConnectorManager
        End If

        Return resC
    End Function

    ''' <summary>
    ''' Joins a and b at point p by connecting, on each element, the connector nearest p. If either
    ''' element has no connector manager, ArgumentException is raised before anything changes. Must
    ''' run inside a transaction, because ConnectTo modifies the model.
    ''' </summary>
    Public Shared Sub Connect(p As XYZ, a As Element, b As Element)
        Dim cm1 As ConnectorManager = GetConnectorManager(a)
        If cm1 Is Nothing Then Throw New ArgumentException("Element a has no connectors.")
        Dim c1 As Connector = GetConnectorClosestTo(cm1.Connectors, p)

        Dim cm2 As ConnectorManager = GetConnectorManager(b)
        If cm2 Is Nothing Then Throw New ArgumentException("Element b has no connectors.")
        Dim c2 As Connector = GetConnectorClosestTo(cm2.Connectors, p)

        c1.ConnectTo(c2)
    End Sub

    ''' <summary>
    ''' Connects or disconnects the connector nearest the first pick. If that connector already has
    ''' a reference at the same origin, Connect = False disconnects the pair and Connect = True only
    ''' reports that they are already joined. Otherwise, the second element's connector closest to
    ''' the first connector's origin is connected, provided Connect is True and the origins match.
    ''' With Connect = False and no existing joint, nothing happens. Changes require an open
    ''' transaction.
    ''' </summary>
    Public Shared Sub ConnectTo(PickedFrom As Reference, PickedTo As Reference, uidoc As UIDocument, Connect As Boolean)
        Dim doc As Document = uidoc.Document
        Dim e1 As Element = doc.GetElement(PickedFrom.ElementId)
        Dim e2 As Element = doc.GetElement(PickedTo.ElementId)

        ' CSelectedFrom is Nothing unless PickedFrom lies on one of the categories
        ' SelNearConnector handles. In that case the sub returns without any change.
        Dim CSelectedFrom As Connector = CsConnectorUtils.SelNearConnector(PickedFrom, uidoc)
        If CSelectedFrom Is Nothing Then Return
        ' A non-Nothing result means something is already joined at the picked connector's
        ' location, which selects the disconnect branch.
        Dim OutConnector As Connector = CsConnectorUtils.GetIsConnectedAt(CSelectedFrom)

        If OutConnector IsNot Nothing Then
            '------------------------------------------------------------------
            '---------- 2 Connecteurs sont déjà Connectés au meme Point -------
            '------------------------------------------------------------------
            If Connect = False Then
                '------------------------------------------------------------------
                '------------------ Déconnecte le Connecteur ----------------------
                '------------------------------------------------------------------
                If CsGeometrieUtils.IsEqual(CSelectedFrom.Origin, OutConnector.Origin) Then
                    ' Removes the existing joint between the two coincident connectors.
                    CSelectedFrom.DisconnectFrom(OutConnector)
                Else
                    Dim taskDialogDéconnection As New TaskDialog("Déconnecte 2 éléments")

                    taskDialogDéconnection.MainIcon = TaskDialogIcon.TaskDialogIconWarning
                    taskDialogDéconnection.MainInstruction = "les 2 éléments ne peuvent pas être déconnectés"
                    taskDialogDéconnection.Show()
                End If
            Else
                ' With Connect = True and an existing joint, nothing is changed; only an
                ' information dialog is shown.
                Dim taskDialogAlreadyConnected As New TaskDialog("Déconnecte 2 éléments")


                taskDialogAlreadyConnected.MainIcon = TaskDialogIcon.TaskDialogIconInformation
                taskDialogAlreadyConnected.MainInstruction = "Les 2 éléments sont déjà connectés !."
                taskDialogAlreadyConnected.Show()
            End If
        Else
            '------------------------------------------------------------------
            '---- Aucun Connecteur n'est Connecté au même Point à l'Origine ---
            '------------------------------------------------------------------
            'Récupère le Connecteur le plus proche à CSelectL
            Select Case e2.Category.Id.Value
                Case BuiltInCategory.OST_PipeAccessory, BuiltInCategory.OST_PipeFitting, BuiltInCategory.OST_PlumbingFixtures
                    Dim fis As FamilyInstance = CType(e2, FamilyInstance)
                    Dim cset As ConnectorSet = CsConnectorUtils.GetConnectorManager(e2).Connectors
                Case BuiltInCategory.OST_PipeCurves
                    Dim pipeElement As Pipe = CType(e2, Pipe)
                    Dim cset As ConnectorSet = pipeElement.ConnectorManager.Connectors
            End Select

            ' Nearest connector of the second element to the first connector's origin. It is
            ' Nothing when e2 is not a Pipe, Duct or MEP family instance, which ends the sub
            ' without a message.
            OutConnector = CsConnectorUtils.GetConnectorClosestTo(e2, CSelectedFrom.Origin)

            If OutConnector IsNot Nothing Then
                '------------------------------------------------------------------
                '--------------------Connect les 2 Connecteurs ?-------------------
                '------------------------------------------------------------------
                If Connect = True Then
                    ' Only coincident origins are connected. Elements with a gap between their
                    ' connectors get a warning, and nothing is moved to close the gap.
                    If CsGeometrieUtils.IsEqual(CSelectedFrom.Origin, OutConnector.Origin) Then
                        CSelectedFrom.ConnectTo(OutConnector)
                    Else
                        Dim CTaskConnectDisconnect2Elem As New TaskDialog("Connecte 2 éléments")

                        CTaskConnectDisconnect2Elem.MainIcon = TaskDialogIcon.TaskDialogIconWarning
                        CTaskConnectDisconnect2Elem.MainInstruction = "les 2 éléments ne peuvent pas être connectés"
                        CTaskConnectDisconnect2Elem.Show()
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' True when CsGeometrieUtils.IsEqual treats the two connector origins as the same point, the
    ''' test ConnectTo applies before joining.
    ''' </summary>
    Public Shared Function IsSameOrigin(CnFrom As Connector, Cnto As Connector) As Boolean
        Return CsGeometrieUtils.IsEqual(CnFrom.Origin, Cnto.Origin)
    End Function

    ''' <summary>
    ''' Creates a duct from the supply-air outlet of selected mechanical equipment to a connector of
    ''' another selected family instance. The first pass finds the equipment connector and its
    ''' level. The second pass runs afterwards, so selection order does not matter, and picks a
    ''' target whose origin Y matches within 0.001 ft. A duct is created only when both connectors
    ''' and a valid level were found; otherwise Nothing is returned. Needs an open transaction.
    ''' </summary>
    Public Shared Function CreateDuctBetweenConnectors(uiDocument As UIDocument) As Duct
        Dim selectIds As ICollection(Of ElementId) = uiDocument.Selection.GetElementIds
        Dim doc As Document = uiDocument.Document
        Dim levelId As ElementId = ElementId.InvalidElementId
        Dim connectorEq As Connector = Nothing
        Dim targetConnector As Connector = Nothing
        Dim connectors As ConnectorSetIterator = Nothing

        For Each selectedId As ElementId In selectIds
            Dim selectedElement As Element = doc.GetElement(selectedId)

            If TypeOf selectedElement Is FamilyInstance Then
                Dim Fis As FamilyInstance = TryCast(selectedElement, FamilyInstance)

                ' The category is matched by id, so the test does not depend on the display language.
                ' The second pass uses the same test with <> to exclude equipment.
                If Fis.Symbol.Family.FamilyCategory.Id.Value = CLng(BuiltInCategory.OST_MechanicalEquipment) Then
                    connectors = Fis.MEPModel.ConnectorManager.Connectors.ForwardIterator
                    While connectors.MoveNext
                        Dim conx As Connector = TryCast(connectors.Current, Connector)
                        ' Only an HVAC connector with outward flow and the supply-air system type
                        ' qualifies. Exit While stops at the first one per equipment, but the
                        ' outer loop continues, so with several equipment selected the last
                        ' qualifying one supplies connectorEq and levelId.
                        If conx.Domain = Domain.DomainHvac AndAlso conx.Direction = FlowDirectionType.Out AndAlso conx.DuctSystemType = DuctSystemType.SupplyAir Then
                            levelId = selectedElement.LevelId
                            connectorEq = conx
                            Exit While
                        End If
                    End While
                End If
            End If
        Next

        For Each selectedId As ElementId In selectIds
            Dim selectedElement As Element = doc.GetElement(selectedId)

            If TypeOf selectedElement Is FamilyInstance Then
                Dim Fis As FamilyInstance = TryCast(selectedElement, FamilyInstance)

                If Fis.Symbol.Family.FamilyCategory.Id.Value <> CLng(BuiltInCategory.OST_MechanicalEquipment) AndAlso Fis.MEPModel?.ConnectorManager IsNot Nothing Then
                    connectors = Fis.MEPModel.ConnectorManager.Connectors.ForwardIterator
                    While connectors.MoveNext
                        ' The Nothing check on targetConnector keeps the first match across all
                        ' instances. Without connectorEq there is no Y to compare against, so no
                        ' target is chosen.
                        If targetConnector Is Nothing AndAlso connectorEq IsNot Nothing Then
                            Dim conx As Connector = TryCast(connectors.Current, Connector)
                            ' Example: an equipment connector at Y = 12.0000 ft matches a
                            ' connector at Y = 12.0004 ft but not one at 12.0020 ft. X and Z are
                            ' not compared.
                            If Math.Abs(conx.Origin.Y - connectorEq.Origin.Y) < 0.001 Then
                                targetConnector = conx
                                Exit While
                            End If
                        End If
                    End While
                End If
            End If
        Next

        Dim res As Duct = Nothing

        If connectorEq IsNot Nothing AndAlso targetConnector IsNot Nothing AndAlso levelId <> ElementId.InvalidElementId Then
            Dim ductTypes As New FilteredElementCollector(uiDocument.Document)
            ductTypes.OfClass(GetType(DuctType))

            Dim miteredDuctTypes = From element In ductTypes Where element.Name.Contains("Mitered Elbows") Select element
            ' First() needs at least one DuctType in the document; the duct uses whichever type
            ' the collector yields first.
            Dim firstDuctTypes As DuctType = ductTypes.Cast(Of DuctType).First()

            If Not firstDuctTypes Is Nothing Then
                ' Duct.Create with two connectors places the duct between their origins and
                ' connects its ends to them.
                res = Duct.Create(doc, firstDuctTypes.Id, levelId, connectorEq, targetConnector)
            End If
        End If

        Return res
    End Function

    ''' <summary>
    ''' Sets the radius of every connector on a fitting from a diameter given in millimetres.
    ''' Example: Diameter 100 gives 50 mm, which CsConvertUnitUtils converts to about 0.164 ft
    ''' before it is assigned to each connector. Requires an MEPModel and an open transaction.
    ''' </summary>
    Public Shared Sub ChangeFittingSize(fi As FamilyInstance, Diameter As Double)
        Dim connectors As ConnectorSetIterator = fi.MEPModel.ConnectorManager.Connectors.ForwardIterator
        While connectors.MoveNext
            Dim conx As Connector = TryCast(connectors.Current, Connector)
            Dim radius As Double = CsConvertUnitUtils.ConvertValueToInternalUnits(Diameter / 2, UnitDisplayType.Millimeters)
            conx.Radius = radius
        End While
    End Sub

    ''' <summary>
    ''' Lists how the parameters of ConnectorElement map to family parameters, shows the list in a
    ''' TaskDialog, and returns the same text. For each parameter of the element, it scans every
    ''' family parameter of Doc.FamilyManager and that parameter's associated parameters. It writes
    ''' a line when the ids match and the associated parameter belongs to this element. Doc must be
    ''' a family document so that FamilyManager is available. Example line: 'Radius(123)' &lt;-&gt;
    ''' 'R'.
    ''' </summary>
    Public Shared Function GetAssociatedConnectorParameter(Doc As Document, ConnectorElement As Element) As String
        Dim sb As New StringBuilder
        Dim lp = ConnectorElement.GetOrderedParameters
        For Each p As Parameter In lp
            Dim pn = p.Definition.Name
            Dim GroupTyp = p.Definition.GetGroupTypeId
            If pn = "d2" Then
                Dim isBuitInParameter = p.Id = ConnectorElement.Id
            End If
        Next
        For Each f As Parameter In ConnectorElement.GetOrderedParameters
            For Each o As FamilyParameter In Doc.FamilyManager.Parameters
                For Each p As Parameter In o.AssociatedParameters
                    ' Built-in parameter ids repeat across elements, so the owner check keeps
                    ' associations of other elements out of the list.
                    If f.Id = p.Id Then
                        If p.Element.Id = ConnectorElement.Id Then
                            sb.AppendLine("'" & p.Definition.Name & "(" & p.Id.Value.ToString & ")' <-> '" & o.Definition.Name & "'")
                        End If
                    End If
                Next
            Next
        Next

        Dim td As New TaskDialog("Parameter associations")
        td.MainContent = sb.ToString
        ' TitleAutoPrefix = False stops Revit from prefixing the dialog title with the add-in
        ' name.
        td.TitleAutoPrefix = False
        td.Show()

        Return sb.ToString
    End Function

    ''' <summary>
    ''' Returns the parameter of Fis that the family associates with one of two built-in connector
    ''' parameters. The connector info is cast to MEPFamilyConnectorInfo, and the first built-in id
    ''' is tried. If no family parameter is associated with it, the second id is tried. The
    ''' resulting ParameterElement's definition then selects the parameter on Fis. One of the two
    ''' ids must be associated and resolvable in doc, because the lookups are not checked for
    ''' Nothing.
    ''' </summary>
    Public Shared Function GetAssociatedParameter(doc As Document, Fis As FamilyInstance, eConnector As Connector) As Parameter
        eConnector.GetMEPConnectorInfo()
        Dim minfo As MEPFamilyConnectorInfo = CType(eConnector.GetMEPConnectorInfo(), MEPFamilyConnectorInfo)
        Dim ParaidDiameter = minfo.GetAssociateFamilyParameterId(New ElementId(CType(-1133415, BuiltInParameter)))

        ' InvalidElementId signals that the first id has no association, which triggers the
        ' fallback to the second id.
        If ParaidDiameter = ElementId.InvalidElementId Then
            ParaidDiameter = minfo.GetAssociateFamilyParameterId(New ElementId(CType(-1133401, BuiltInParameter)))
        End If

        ' doc must contain the ParameterElement with this id, because GetElement resolves it
        ' there.
        Dim ParameterDiameter = CType(doc.GetElement(ParaidDiameter), ParameterElement)
        Dim test As Parameter = Fis.Parameter(ParameterDiameter.GetDefinition)

        Return test
    End Function

    ''' <summary>
    ''' Runs the same lookup as GetAssociatedParameter and returns only the definition name of the
    ''' associated parameter on Fis; the same preconditions apply.
    ''' </summary>
    Public Shared Function GetAssociatedParameterName(doc As Document, Fis As FamilyInstance, eConnector As Connector) As String
        eConnector.GetMEPConnectorInfo()
        Dim minfo As MEPFamilyConnectorInfo = CType(eConnector.GetMEPConnectorInfo(), MEPFamilyConnectorInfo)
        Dim ParaidDiameter = minfo.GetAssociateFamilyParameterId(New ElementId(CType(-1133415, BuiltInParameter)))

        If ParaidDiameter = ElementId.InvalidElementId Then
            ParaidDiameter = minfo.GetAssociateFamilyParameterId(New ElementId(CType(-1133401, BuiltInParameter)))
        End If

        Dim ParameterDiameter = CType(doc.GetElement(ParaidDiameter), ParameterElement)
        Dim test As Parameter = Fis.Parameter(ParameterDiameter.GetDefinition)
        Dim testName As String = test.Definition.Name
        Dim testvalue = UnitsExtensionMethods.FeetToMilimeter(test.AsDouble())

        Return Fis.Parameter(ParameterDiameter.GetDefinition).Definition.Name
    End Function

    ''' <summary>
    ''' Collects every element that can hold MEP connectors: pipes, ducts, cable trays and conduits
    ''' (and wires when IncludeWires is True), plus the family instances of the MEP categories below.
    ''' </summary>
    Public Shared Function GetConnectorElements(Doc As Document, IncludeWires As Boolean) As FilteredElementCollector
        Dim Categories() As BuiltInCategory = {
            BuiltInCategory.OST_CableTray, BuiltInCategory.OST_CableTrayFitting, BuiltInCategory.OST_Conduit,
            BuiltInCategory.OST_ConduitFitting, BuiltInCategory.OST_DuctCurves, BuiltInCategory.OST_DuctFitting,
            BuiltInCategory.OST_DuctTerminal, BuiltInCategory.OST_ElectricalEquipment, BuiltInCategory.OST_ElectricalFixtures,
            BuiltInCategory.OST_LightingDevices, BuiltInCategory.OST_LightingFixtures, BuiltInCategory.OST_MechanicalEquipment,
            BuiltInCategory.OST_PipeCurves, BuiltInCategory.OST_PipeFitting, BuiltInCategory.OST_PlumbingFixtures,
            BuiltInCategory.OST_SpecialityEquipment, BuiltInCategory.OST_Sprinklers, BuiltInCategory.OST_Wire}
        ' Each category becomes its own ElementCategoryFilter. Their OR is ANDed with the
        ' FamilyInstance class filter, so this branch admits only family instances of these
        ' categories; listing OST_Wire here does not bring in Wire elements.
        Dim CategoryFilters As IList(Of ElementFilter) = Categories.Select(Function(c) CType(New ElementCategoryFilter(c), ElementFilter)).ToList()
        Dim FamilyInstanceFilter As New LogicalAndFilter(New LogicalOrFilter(CategoryFilters), New ElementClassFilter(GetType(FamilyInstance)))

        Dim ClassFilters As New List(Of ElementFilter) From {
            New ElementClassFilter(GetType(CableTray)), New ElementClassFilter(GetType(Conduit)),
            New ElementClassFilter(GetType(Duct)), New ElementClassFilter(GetType(Pipe))}
        ' Wire elements enter only through this class filter, so IncludeWires alone decides
        ' whether they appear.
        If IncludeWires Then ClassFilters.Add(New ElementClassFilter(GetType(Wire)))
        ClassFilters.Add(FamilyInstanceFilter)

        ' The outer OR admits any element that passes one of the class filters or the
        ' family-instance filter. The collector is returned unevaluated, so callers can add
        ' further filters before iterating.
        Return New FilteredElementCollector(Doc).WherePasses(New LogicalOrFilter(ClassFilters))
    End Function
End Class
