' Reads the cut data of one fitting at one of its connectors from the host element's instance
' parameters and keeps the results as properties, with each length passed through
' FeetToMilimeter(2). The constructor stores its inputs and runs SetValues once. SetValues first
' maps the connector Id to a parameter slot with GetXcIndex. Every other parameter name is built
' from that slot, so the slot decides which K, XC, XK and X values are read. SetValues also
' follows the connector to whatever it is joined to, which fills Con2, Element2 and
' Con1_IsConnected. Setting the writable properties only stores the value and triggers no
' recalculation.
Option Compare Text
Imports Autodesk.Revit.DB
Imports Gravity.API.Common

Public Class CsCutFitting
    Private m_doc As Document
    Private m_Fis1 As FamilyInstance
    Private m_Element1 As Element
    Private m_Element2 As Element
    Private m_Con2 As Connector
    Private m_Con1 As Connector
    ''' <summary>
    ''' False until SetValues finds a joined connector; nothing sets it back to False, and it stays
    ''' False when NearConnector is Nothing.
    ''' </summary>
    Private m_Con1_IsConnected As Boolean
    ''' <summary>
    ''' Connector Id, used as the key that GetXcIndex matches against the X{n}_IndexConnector
    ''' parameters.
    ''' </summary>
    Private m_ConId1 As Integer
    Private m_X1_CanbeCut As Integer
    Private m_X1_IndexConnector As Integer
    ''' <summary>
    ''' Parameter slot number n, used in names such as K{n}, XC{n} and X{n}_CanBeCut; GetXcIndex
    ''' explains how it falls back to the connector Id.
    ''' </summary>
    Private m_X1_IndexXc As Integer
    Private m_K1 As Double
    Private m_K1_max As Double
    Private m_K1_effective As Double
    Private m_XC1 As Double
    Private m_XCon1 As Double
    Private m_XK1 As Double
    Private m_MinInterAxis As Double
    Private m_MaxInterAxis As Double
    ''' <summary>
    ''' All values are computed here once and are not refreshed if the model changes later; Fis1
    ''' needs a point location whenever NearConnector is not Nothing.
    ''' </summary>
    Public Sub New(doc As Document, Element1 As Element, Fis1 As FamilyInstance, NearConnector As Connector)
        m_doc = doc
        m_Fis1 = Fis1
        m_Element1 = Element1
        m_Con1 = NearConnector
        SetValues()
    End Sub

    Public ReadOnly Property K1_max() As Double
        Get
            Return m_K1_max
        End Get
    End Property
    Public ReadOnly Property K1_effective() As Double
        Get
            Return m_K1_effective
        End Get
    End Property
    Public ReadOnly Property XC1() As Double
        Get
            Return m_XC1
        End Get
    End Property
    Public ReadOnly Property XCon1() As Double
        Get
            Return m_XCon1
        End Get
    End Property
    Public ReadOnly Property XK1() As Double
        Get
            Return m_XK1
        End Get
    End Property

    Public ReadOnly Property MinInterAxis() As Double
        Get
            Return m_MinInterAxis
        End Get
    End Property
    Public ReadOnly Property MaxInterAxis() As Double
        Get
            Return m_MaxInterAxis
        End Get
    End Property

    Public ReadOnly Property K1() As Double
        Get
            Return m_K1
        End Get
    End Property
    Public ReadOnly Property ConId1() As Integer
        Get
            Return m_ConId1
        End Get
    End Property

    ''' <summary>
    ''' Holds the integer read from X{n}_CanBeCut, or -1 when the element has no such parameter.
    ''' </summary>
    Public Property X1_CanbeCut() As Integer
        Get
            Return m_X1_CanbeCut
        End Get
        Set(ByVal value As Integer)
            m_X1_CanbeCut = value
        End Set
    End Property
    Public Property X1_IndexConnector() As Integer
        Get
            Return m_X1_IndexConnector
        End Get
        Set(ByVal value As Integer)
            m_X1_IndexConnector = value
        End Set
    End Property
    Public Property X1_IndexXc() As Integer
        Get
            Return m_X1_IndexXc
        End Get
        Set(ByVal value As Integer)
            m_X1_IndexXc = value
        End Set
    End Property
    Public Property Element2() As Element
        Get
            Return m_Element2
        End Get
        Set(ByVal value As Element)
            m_Element2 = value
        End Set
    End Property

    Public Property Con1_IsConnected() As Boolean
        Get
            Return m_Con1_IsConnected
        End Get
        Set(ByVal value As Boolean)
            m_Con1_IsConnected = value
        End Set
    End Property
    Public Property Con2() As Connector
        Get
            Return m_Con2
        End Get
        Set(ByVal value As Connector)
            m_Con2 = value
        End Set
    End Property
    Public Property Element1() As Element
        Get
            Return m_Element1
        End Get
        Set(ByVal value As Element)
            m_Element1 = value
        End Set
    End Property
    Private Sub SetValues()
        ' TryCast gives Nothing for a fitting without a point location, and the distance step
        ' below dereferences loc1, so a point-placed FamilyInstance is required.
        Dim loc1 As LocationPoint = TryCast(m_Fis1.Location, LocationPoint)
        ' Without a connector nothing is read, so the numeric and index fields stay at 0 and Con2
        ' stays Nothing.
        If m_Con1 IsNot Nothing Then
            m_ConId1 = m_Con1.Id
            ' The slot must be found first because each lookup below builds its parameter name
            ' from it.
            m_X1_IndexXc = GetXcIndex(Element1, m_ConId1)
            m_X1_CanbeCut = GetCanBeCut(Element1, m_X1_IndexXc, "CanBeCut")
            m_X1_IndexConnector = GetIndexConnector(Element1, m_X1_IndexXc, "IndexConnector")

            ' An empty suffix reads the bare K{n} parameter, and a missing parameter gives 0
            ' before conversion; for example, slot 2 reads K2, K2_max and K2_effective.
            m_K1 = GetKValue(Element1, m_X1_IndexXc, "").FeetToMilimeter(2)
            m_K1_max = GetKValue(Element1, m_X1_IndexXc, "max").FeetToMilimeter(2)
            m_K1_effective = GetKValue(Element1, m_X1_IndexXc, "effective").FeetToMilimeter(2)
            m_XC1 = GetXCValue(Element1, m_X1_IndexXc).FeetToMilimeter(2)
            ' Distance from the fitting's insertion point to the connector origin, converted the
            ' same way as the parameter values.
            m_XCon1 = loc1.Point.DistanceTo(m_Con1.Origin).FeetToMilimeter(2)
            m_XK1 = GetXKValue(Element1, m_X1_IndexXc).FeetToMilimeter(2)

            ' Con2 is the connector joined to Con1, if there is one; its Owner becomes Element2.
            m_Con2 = Common.CsConnectorUtils.GetIsConnectedAt(m_Con1)
            If m_Con2 IsNot Nothing Then
                m_Con1_IsConnected = True
                m_Element2 = m_Con2.Owner
            End If
        End If

    End Sub
    ''' <summary>
    ''' Returns -1 rather than 0 for a missing parameter, so an absent flag stays distinguishable
    ''' from a stored 0.
    ''' </summary>
    Private Function GetCanBeCut(ByVal e As Element, IndexXc As Integer, ParameterName As String) As Integer
        Dim XParameter As Autodesk.Revit.DB.Parameter = GetXParameter(e, IndexXc, ParameterName)
        If XParameter Is Nothing Then
            Return -1
        Else
            Return XParameter.AsInteger
        End If
    End Function
    ''' <summary>
    ''' Falls back to the slot number itself when X{n}_IndexConnector is missing.
    ''' </summary>
    Private Function GetIndexConnector(ByVal e As Element, IndexXc As Integer, ParameterName As String) As Integer
        Dim XParameter As Autodesk.Revit.DB.Parameter = GetXParameter(e, IndexXc, ParameterName)
        If XParameter Is Nothing Then
            Return IndexXc
        Else
            Return XParameter.AsInteger
        End If
    End Function
    ''' <summary>
    ''' Builds the name X{n}_{ParameterName}; for example, slot 3 with CanBeCut gives X3_CanBeCut,
    ''' and callers treat a Nothing result as a missing parameter.
    ''' </summary>
    Private Function GetXParameter(ByVal e As Element, IndexXc As Integer, ParameterName As String) As Autodesk.Revit.DB.Parameter
        Dim resultParameter As Autodesk.Revit.DB.Parameter = Nothing
        Dim parameters = e.Parameters
        Dim Prefix As String = String.Concat("X", IndexXc.ToString)
        Dim Parameter1 As String = Prefix + "_" + ParameterName
        resultParameter = Parameter.Tools.ParameterUtils.FindParaByName(parameters, Parameter1)
        Return resultParameter
    End Function
    Private Function GetKParameter(ByVal e As Element, IndexXc As Integer, ParameterName As String) As Autodesk.Revit.DB.Parameter
        Dim resultParameter As Autodesk.Revit.DB.Parameter = Nothing
        Dim parameters = e.Parameters
        Dim Prefix As String = String.Concat("K", IndexXc.ToString)
        Dim Parameter1 As String = Prefix + "_" + ParameterName
        resultParameter = Parameter.Tools.ParameterUtils.FindParaByName(parameters, Parameter1)
        Return resultParameter
    End Function
    ''' <summary>
    ''' With Option Compare Text the empty-suffix test is a text comparison. An empty suffix gives a
    ''' name without an underscore (K2), and any other suffix gives names like K2_max. AsDouble
    ''' returns Revit internal units, which is why callers convert the result.
    ''' </summary>
    Private Function GetKValue(ByVal e As Element, IndexXc As Integer, ParameterName As String) As Double
        Dim result As Double = 0
        Dim parameters = e.Parameters
        Dim Parameter1 As String = String.Empty
        If ParameterName = String.Empty Then
            Dim Prefix As String = String.Concat("K", IndexXc.ToString)
            Parameter1 = Prefix
        Else
            Dim Prefix As String = String.Concat("K", IndexXc.ToString)
            Parameter1 = Prefix + "_" + ParameterName
        End If
        Dim resultParameter As Autodesk.Revit.DB.Parameter = Parameter.Tools.ParameterUtils.FindParaByName(parameters, Parameter1)
        If resultParameter IsNot Nothing Then
            result = resultParameter.AsDouble
        End If

        Return result
    End Function
    ''' <summary>
    ''' Reads XC{n} with no suffix and returns 0 when it is absent; GetXKValue below does the same
    ''' for XK{n}.
    ''' </summary>
    Private Function GetXCValue(ByVal e As Element, IndexXc As Integer) As Double
        Dim result As Double = 0
        Dim parameters = e.Parameters
        Dim Prefix As String = String.Concat("XC", IndexXc.ToString)
        Dim Parameter1 As String = Prefix
        Dim resultParameter As Autodesk.Revit.DB.Parameter = Parameter.Tools.ParameterUtils.FindParaByName(parameters, Parameter1)
        If resultParameter IsNot Nothing Then
            result = resultParameter.AsDouble
        End If

        Return result
    End Function
    Private Function GetXKValue(ByVal e As Element, IndexXc As Integer) As Double
        Dim result As Double = 0
        Dim parameters = e.Parameters
        Dim Prefix As String = String.Concat("XK", IndexXc.ToString)
        Dim Parameter1 As String = Prefix
        Dim resultParameter As Autodesk.Revit.DB.Parameter = Parameter.Tools.ParameterUtils.FindParaByName(parameters, Parameter1)
        If resultParameter IsNot Nothing Then
            result = resultParameter.AsDouble
        End If

        Return result
    End Function
    ''' <summary>
    ''' Scans slots 1 to 5 for an X{n}_IndexConnector equal to the connector Id. Because the loop
    ''' never exits early, the last matching slot wins, and with no match the Id itself becomes the
    ''' slot. For example, Id 4 with X2_IndexConnector = 4 gives 2; Id 4 with no match gives 4, so
    ''' K4, XC4 and so on are read.
    ''' </summary>
    Private Function GetXcIndex(ByVal e As Element, IndexConnector As Integer) As Integer
        Dim result As Integer = IndexConnector
        For i = 1 To 5
            Dim XParameter As Autodesk.Revit.DB.Parameter = GetXParameter(e, i, "IndexConnector")
            If XParameter IsNot Nothing Then
                If XParameter.AsInteger = IndexConnector Then
                    result = i
                End If
            End If
        Next

        Return result
    End Function
End Class
