' Finds pairs of family instances joined connector to connector and identifies the union
' subcomponent of each instance at the joining connector. Pairs are kept only if their union type
' parameters pass a check. The single-id GetFittingInFitting fills one ItemFittingInFitting per
' element. The list overloads gather such items, drop those without union indexes or already
' listed in either direction, then read X<index>_TypeUnion on both sides. GetIndexUnion finds the
' union subcomponent by position and reads its XC_UNION value, and the GetParameter helpers look a
' name up on the type first, then on the element.
Imports Autodesk.Revit.ApplicationServices
Imports Autodesk.Revit.DB
Imports Autodesk.Revit.UI
Imports Gravity.API.Common
Imports Gravity.API.Parameter.Tools

Public Class CsFittingInFittingUtils
    ''' <summary>
    ''' Walks every connector of the instance, and each one attached to another family instance
    ''' overwrites the item, so the last connected connector wins. With no family instance at Id or
    ''' no connected connector, the item keeps its constructor defaults: invalid ids and -1 indexes.
    ''' </summary>
    Public Shared Function GetFittingInFitting(ByVal Doc As Document, ByVal Id As ElementId) As ItemFittingInFitting
        Dim Item As New ItemFittingInFitting
        Dim Fis As FamilyInstance = TryCast(Doc.GetElement(Id), FamilyInstance)
        If Not Fis Is Nothing Then
            Dim FisConLst As List(Of Connector) = CsConnectorUtils.GetFisConnectors(Fis)
            For Each Conn As Connector In FisConLst
                Dim FisConnected As FamilyInstance = CsConnectorUtils.IsConnectedToFamilyInstance(Conn)
                If Not FisConnected Is Nothing Then
                    Dim ConnAt As Connector = CsConnectorUtils.GetConnectedAt(Conn)
                    Item.ElementIdIn = Fis.Id : Item.ConnectorIn = Conn : Item.IndexIn = GetIndexUnion(Doc, Fis, Conn)
                    Item.ElementIdOut = FisConnected.Id : Item.ConnectorOut = ConnAt : Item.IndexOut = GetIndexUnion(Doc, FisConnected, ConnAt)
                End If
            Next
        End If
        Return Item
    End Function
    ''' <summary>
    ''' Unlike GetFittingInFitting_, this overload considers only one pair per id, the one returned
    ''' by the single-id overload.
    ''' </summary>
    Public Shared Function GetFittingInFitting(ByVal Doc As Document, ByVal ElementsIds As ICollection(Of ElementId)) As List(Of ItemFittingInFitting)
        Dim ListItemFittingInFitting As New List(Of ItemFittingInFitting)
        For Each Id As ElementId In ElementsIds
            Dim Item As ItemFittingInFitting = GetFittingInFitting(Doc, Id)
            ' -1 on either side means no union subcomponent with an XC_UNION value sits at that
            ' connector. This also covers items left at their defaults.
            If (Item.IndexIn = -1 Or Item.IndexOut = -1) Then
                Continue For
            End If
            Dim Fis_In As FamilyInstance = TryCast(Doc.GetElement(Item.ElementIdIn), FamilyInstance)
            Dim Fis_Out As FamilyInstance = TryCast(Doc.GetElement(Item.ElementIdOut), FamilyInstance)
            ' Skips a pair already present in either direction, so a pair found from both of its
            ' ids is kept only once.
            If Not ExistItem(ListItemFittingInFitting, Item, Fis_In, Item.ConnectorIn, Fis_Out, Item.ConnectorOut) Then
                Dim ExistParameter As Boolean = False
                Dim ExistParameter_2 As Boolean = False
                Dim eType_In As ElementType = TryCast(Doc.GetElement(Fis_In.GetTypeId), ElementType)
                ' The parameter name is built from the union index, so IndexIn 2 gives
                ' X2_TypeUnion. The value is -1 when the parameter is absent.
                Dim ConnectedTo_In As Integer = GetParameterInteger(Fis_In, eType_In, "X" & Item.IndexIn.ToString & "_TypeUnion", ExistParameter) 'Recupere le type de connexion de l'élément d'Id idx
                Dim eType_Out As ElementType = TryCast(Doc.GetElement(Fis_Out.GetTypeId), ElementType)
                Dim ConnectedTo_Out As Integer = GetParameterInteger(Fis_Out, eType_Out, "X" & Item.IndexOut.ToString & "_TypeUnion", ExistParameter_2) 'Recupere le type de connexion de l'élément d'Id idx
                ' Both parameters must exist, otherwise the pair is dropped.
                If ExistParameter = True And ExistParameter_2 = True Then
                    ' Keeps the pair unless the in side is 0 while the out side is not. For
                    ' example, in=1 and out=3 is kept, in=0 and out=0 is kept, and in=0 and out=3
                    ' is dropped.
                    If (ConnectedTo_In <> 0 Or ConnectedTo_Out = 0) Then
                        ListItemFittingInFitting.Add(Item)
                    End If
                End If
            End If 'fin_verif_ExistItem
        Next
        Return ListItemFittingInFitting
    End Function
    ''' <summary>
    ''' Applies the same filtering as the list overload above. Here, though, every connected
    ''' connector of each instance yields its own candidate pair rather than only the last one.
    ''' </summary>
    Public Shared Function GetFittingInFitting_(ByVal Doc As Document, ByVal ElementsIds As ICollection(Of ElementId)) As List(Of ItemFittingInFitting)
        Dim ListItemFittingInFitting As New List(Of ItemFittingInFitting)
        Dim Fis As FamilyInstance
        Dim Item As ItemFittingInFitting
        For Each Id As ElementId In ElementsIds
            Fis = TryCast(Doc.GetElement(Id), FamilyInstance)
            If Not Fis Is Nothing Then
                Dim FisConLst As List(Of Connector) = CsConnectorUtils.GetFisConnectors(Fis)
                For Each Conn As Connector In FisConLst
                    Dim FisConnected As FamilyInstance = CsConnectorUtils.IsConnectedToFamilyInstance(Conn)
                    If Not FisConnected Is Nothing Then
                        Item = New ItemFittingInFitting
                        Dim ConnAt As Connector = CsConnectorUtils.GetConnectedAt(Conn)
                        Item.ElementIdIn = Fis.Id : Item.ConnectorIn = Conn : Item.IndexIn = GetIndexUnion(Doc, Fis, Conn)
                        Item.ElementIdOut = FisConnected.Id : Item.ConnectorOut = ConnAt : Item.IndexOut = GetIndexUnion(Doc, FisConnected, ConnAt)
                        ' Each candidate is checked against the list before its parameters are
                        ' read, so duplicates cost no parameter lookups.
                        If (Item.IndexIn = -1 Or Item.IndexOut = -1) OrElse ExistItem(ListItemFittingInFitting, Item, Fis, Conn, FisConnected, ConnAt) Then
                            Continue For
                        End If
                        Dim ExistParameter As Boolean = False
                        Dim ExistParameter_2 As Boolean = False
                        Dim eType As ElementType = TryCast(Doc.GetElement(Fis.GetTypeId), ElementType)
                        Dim ConnectedTo_In As Integer = GetParameterInteger(Fis, eType, "X" & Item.IndexIn.ToString & "_TypeUnion", ExistParameter) 'Recupere le type de connexion de l'élément d'Id idx
                        Dim eTypeOut As ElementType = TryCast(Doc.GetElement(FisConnected.GetTypeId), ElementType)
                        Dim ConnectedTo_Out As Integer = GetParameterInteger(FisConnected, eTypeOut, "X" & Item.IndexOut.ToString & "_TypeUnion", ExistParameter_2) 'Recupere le type de connexion de l'élément d'Id idx
                        If ExistParameter = True And ExistParameter_2 = True Then
                            If (ConnectedTo_In <> 0 Or ConnectedTo_Out = 0) Then
                                ListItemFittingInFitting.Add(Item)
                            End If
                        End If
                    End If
                Next
            End If
        Next
        Return ListItemFittingInFitting
    End Function
    ''' <summary>
    ''' Tests the two ids independently. It returns True when some item has the in id and some item,
    ''' possibly a different one, has the out id, or the same with the ids swapped. Item,
    ''' ConnectorIn and ConnectorOut are not consulted.
    ''' </summary>
    Private Shared Function ExistItem(ByVal eCollection As List(Of ItemFittingInFitting), ByVal Item As ItemFittingInFitting, _
                                      ByVal Fis_In As FamilyInstance, ByVal ConnectorIn As Connector, ByVal Fis_Out As FamilyInstance, ByVal ConnectorOut As Connector) As Boolean
        Dim Exist As Boolean = False
        If eCollection.Exists(Function(x) x.ElementIdIn = Fis_In.Id) _
            And eCollection.Exists(Function(x) x.ElementIdOut = Fis_Out.Id) Then
            Exist = True
        ElseIf eCollection.Exists(Function(x) x.ElementIdIn = Fis_Out.Id) _
            And eCollection.Exists(Function(x) x.ElementIdOut = Fis_In.Id) Then
            Exist = True
        End If
        Return Exist
    End Function
    ''' <summary>
    ''' Tries the type via LookupParameter first, then the element's own parameters through
    ''' ParameterUtils.FindParaByName. AsValue is only ever set to True, so callers must reset it,
    ''' and the result stays empty when neither lookup finds the name. eType must not be Nothing,
    ''' since it is dereferenced first.
    ''' </summary>
    Private Shared Function GetParameterString(ByVal SelectedElement As Element, ByVal eType As ElementType, _
                                               ByVal ParameterName As String, ByRef AsValue As Boolean) As String
        Dim Result As String = String.Empty
        Dim ParaInstance As Autodesk.Revit.DB.Parameter = eType.LookupParameter(ParameterName)
        Dim ParaType As Autodesk.Revit.DB.Parameter = Nothing
        If Not ParaInstance Is Nothing Then
            AsValue = True : Result = ParaInstance.AsString
        Else
            ParaType = ParameterUtils.FindParaByName(SelectedElement.Parameters, ParameterName)
            If Not ParaType Is Nothing Then
                AsValue = True : Result = ParaType.AsString
            End If
        End If
        Return Result
    End Function
    ''' <summary>
    ''' Uses the same lookup order as GetParameterString. It returns -1 when neither the type nor
    ''' the element has the name, and callers can tell that apart from a stored -1 only through
    ''' AsValue.
    ''' </summary>
    Private Shared Function GetParameterInteger(ByVal SelectedElement As Element, ByVal eType As ElementType, _
                                                ByVal ParameterName As String, ByRef AsValue As Boolean) As Integer
        Dim Result As Integer = -1
        Dim ParaInstance As Autodesk.Revit.DB.Parameter = eType.LookupParameter(ParameterName)
        Dim ParaType As Autodesk.Revit.DB.Parameter = Nothing
        If Not ParaInstance Is Nothing Then
            AsValue = True : Result = ParaInstance.AsInteger
        Else
            ParaType = ParameterUtils.FindParaByName(SelectedElement.Parameters, ParameterName)
            If Not ParaType Is Nothing Then
                AsValue = True : Result = ParaType.AsInteger
            End If
        End If
        Return Result
    End Function
    ''' <summary>
    ''' Uses the same lookup order, returning 0 when neither the type nor the element has the name.
    ''' </summary>
    Private Shared Function GetParameterDouble(ByVal SelectedElement As Element, ByVal eType As ElementType, _
                                               ByVal ParameterName As String, ByRef AsValue As Boolean) As Double
        Dim Result As Double = 0
        Dim ParaInstance As Autodesk.Revit.DB.Parameter = eType.LookupParameter(ParameterName)
        Dim ParaType As Autodesk.Revit.DB.Parameter = Nothing
        If Not ParaInstance Is Nothing Then
            AsValue = True : Result = ParaInstance.AsDouble
        Else
            ParaType = ParameterUtils.FindParaByName(SelectedElement.Parameters, ParameterName)
            If Not ParaType Is Nothing Then
                AsValue = True : Result = ParaType.AsDouble
            End If
        End If
        Return Result
    End Function
    ''' <summary>
    ''' Scans the instance's subcomponents for one whose location point lies within 0.01 internal
    ''' units of the connector origin, and returns that subcomponent's XC_UNION integer. Each
    ''' subcomponent is expected to be a family instance with a point location. If several match,
    ''' the last one with the parameter wins. With no match, no subcomponents or a Nothing
    ''' connector, the result is -1.
    ''' </summary>
    Public Shared Function GetIndexUnion(ByVal Doc As Document, ByVal Fis As FamilyInstance, ByVal Con As Connector) As Integer
        Dim Result As Integer = -1
        Dim ExistParameter As Boolean

        If Not Con Is Nothing Then
            Dim SubcompIds As ICollection(Of ElementId) = Fis.GetSubComponentIds

            For Each Idx As ElementId In SubcompIds
                Dim Element As Element = Doc.GetElement(Idx)
                Dim LocationToPoint As LocationPoint = TryCast(TryCast(Element, FamilyInstance).Location, LocationPoint)
                Dim eType As ElementType = TryCast(Doc.GetElement(Element.GetTypeId), ElementType)
                Dim indexUnion As Integer = -1
                If LocationToPoint.Point.IsAlmostEqualTo(Con.Origin, 0.01) Then
                    ' ExistParameter is reset before each read because GetParameterInteger only
                    ' ever sets it to True.
                    ExistParameter = False : indexUnion = GetParameterInteger(Element, eType, "XC_UNION", ExistParameter)
                    If ExistParameter = True Then
                        Result = indexUnion
                    End If
                End If
            Next
        End If
        Return Result
    End Function
End Class
Public Class ItemFittingInFitting
    Inherits Object

    Private m_ElementIdIn As ElementId
    Private m_ConnectorIn As Connector
    Private m_IndexIn As Integer
    Private m_ElementIdOut As ElementId
    Private m_ConnectorOut As Connector
    Private m_IndexOut As Integer

    ''' <summary>
    ''' InvalidElementId and -1 mark an item for which no connected pair or union was found. The
    ''' list overloads rely on the -1 indexes to skip such items.
    ''' </summary>
    Public Sub New()
        m_ElementIdIn = ElementId.InvalidElementId
        m_ConnectorIn = Nothing
        m_IndexIn = -1
        m_ElementIdOut = ElementId.InvalidElementId
        m_ConnectorOut = Nothing
        m_IndexOut = -1
    End Sub
    Public Property ElementIdIn As ElementId
        Get
            Return Me.m_ElementIdIn
        End Get
        Set(ByVal value As ElementId)
            Me.m_ElementIdIn = value
        End Set
    End Property
    Public Property ConnectorIn As Connector
        Get
            Return Me.m_ConnectorIn
        End Get
        Set(ByVal value As Connector)
            Me.m_ConnectorIn = value
        End Set
    End Property
    Public Property IndexIn As Integer
        Get
            Return Me.m_IndexIn
        End Get
        Set(ByVal value As Integer)
            Me.m_IndexIn = value
        End Set
    End Property
    Public Property ElementIdOut As ElementId
        Get
            Return Me.m_ElementIdOut
        End Get
        Set(ByVal value As ElementId)
            Me.m_ElementIdOut = value
        End Set
    End Property
    Public Property ConnectorOut As Connector
        Get
            Return Me.m_ConnectorOut
        End Get
        Set(ByVal value As Connector)
            Me.m_ConnectorOut = value
        End Set
    End Property
    Public Property IndexOut As Integer
        Get
            Return Me.m_IndexOut
        End Get
        Set(ByVal value As Integer)
            Me.m_IndexOut = value
        End Set
    End Property

End Class
