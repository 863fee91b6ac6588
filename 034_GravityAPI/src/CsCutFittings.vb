' Works out how far two fittings can be cut back so that the axis-to-axis distance between them
' can change, using cut parameters stored on each fitting's element. SetValues runs once from the
' constructor. It measures the current distance between the two insertion points and picks, on
' each fitting, the connector nearest the other fitting. It then reads that side's slot-based
' parameters the same way CsCutFitting does and derives the largest and smallest reachable
' distances. CalculCut then takes a requested distance and splits the needed shortening between
' the two sides into NewK1 and NewK2, each capped at its side's maximum.
Option Compare Text
Imports Autodesk.Revit.DB
Imports Gravity.API.Common

Public Class CsCutFittings
    Private m_doc As Document
    Private m_Fis1 As FamilyInstance
    Private m_Element1 As Element
    Private m_Fis2 As FamilyInstance
    Private m_Element2 As Element
    Private m_Con1 As Connector
    Private m_ConId1 As Integer
    Private m_X1_CanbeCut As Integer
    Private m_X1_IndexConnector As Integer
    Private m_X1_IndexXc As Integer
    Private m_K1 As Double
    ''' <summary>
    ''' Cut length chosen for side 1 by CalculCut; it stays 0 until CalculCut assigns it, and
    ''' m_NewK2 works the same way for side 2.
    ''' </summary>
    Private m_NewK1 As Double
    Private m_K1_max As Double
    Private m_K1_effective As Double
    Private m_XC1 As Double
    Private m_XCon1 As Double
    Private m_XK1 As Double
    Private m_Con2 As Connector
    Private m_ConId2 As Integer
    Private m_X2_CanbeCut As Integer
    Private m_X2_IndexConnector As Integer
    Private m_X2_IndexXc As Integer
    Private m_K2 As Double
    Private m_NewK2 As Double
    Private m_K2_max As Double
    Private m_K2_effective As Double
    Private m_XC2 As Double
    Private m_XCon2 As Double
    Private m_XK2 As Double

    ''' <summary>
    ''' Current distance between the two insertion points, as returned by GetDistanceFittings.
    ''' </summary>
    Private m_InterAxis As Double
    Private m_MinInterAxis As Double
    Private m_MaxInterAxis As Double
    ''' <summary>
    ''' Element1 and Element2 are the elements whose parameters are read for Fis1 and Fis2, and both
    ''' fittings need point locations.
    ''' </summary>
    Public Sub New(doc As Document, Element1 As Element, Fis1 As FamilyInstance, Element2 As Element, Fis2 As FamilyInstance)
        m_doc = doc
        m_Fis1 = Fis1
        m_Element1 = Element1
        m_Fis2 = Fis2
        m_Element2 = Element2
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
    Public ReadOnly Property K2_max() As Double
        Get
            Return m_K2_max
        End Get
    End Property
    Public ReadOnly Property K2_effective() As Double
        Get
            Return m_K2_effective
        End Get
    End Property
    Public ReadOnly Property XC2() As Double
        Get
            Return m_XC2
        End Get
    End Property
    Public ReadOnly Property XCon2() As Double
        Get
            Return m_XCon2
        End Get
    End Property
    Public ReadOnly Property XK2() As Double
        Get
            Return m_XK2
        End Get
    End Property
    Public ReadOnly Property InterAxis() As Double
        Get
            Return m_InterAxis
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
    Public ReadOnly Property NewK1() As Double
        Get
            Return m_NewK1
        End Get
    End Property

    Public ReadOnly Property K2() As Double
        Get
            Return m_K2
        End Get
    End Property
    Public ReadOnly Property NewK2() As Double
        Get
            Return m_NewK2
        End Get
    End Property
    Public ReadOnly Property ConId1() As Integer
        Get
            Return m_ConId1
        End Get
    End Property
    Public ReadOnly Property ConId2() As Integer
        Get
            Return m_ConId2
        End Get
    End Property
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
    Public Property X2_CanbeCut() As Integer
        Get
            Return m_X2_CanbeCut
        End Get
        Set(ByVal value As Integer)
            m_X2_CanbeCut = value
        End Set
    End Property
    Public Property X2_IndexConnector() As Integer
        Get
            Return m_X2_IndexConnector
        End Get
        Set(ByVal value As Integer)
            m_X2_IndexConnector = value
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
    Public Property X2_IndexXc() As Integer
        Get
            Return m_X2_IndexXc
        End Get
        Set(ByVal value As Integer)
            m_X2_IndexXc = value
        End Set
    End Property
    Private Sub SetValues()
        m_InterAxis = GetDistanceFittings(m_Fis1, m_Fis2)

        ' Both fittings must have point locations, because loc1 and loc2 are dereferenced in the
        ' nearest-connector calls right below.
        Dim loc1 As LocationPoint = TryCast(m_Fis1.Location, LocationPoint)
        Dim loc2 As LocationPoint = TryCast(m_Fis2.Location, LocationPoint)
        ' Each side uses its connector closest to the other fitting's insertion point, which is
        ' the end that faces the other fitting.
        m_Con1 = Common.CsConnectorUtils.GetNearConnector(Common.CsConnectorUtils.GetFisConnectors(m_Fis1), loc2.Point)
        m_Con2 = Common.CsConnectorUtils.GetNearConnector(Common.CsConnectorUtils.GetFisConnectors(m_Fis2), loc1.Point)

        ' A side with no connector keeps all its values at 0, so it adds nothing to the range
        ' computed at the end.
        If m_Con1 IsNot Nothing Then
            m_ConId1 = m_Con1.Id
            ' The slot lookup comes first because every parameter name read below is built from
            ' it.
            m_X1_IndexXc = GetXcIndex(m_Element1, m_ConId1)
            m_X1_CanbeCut = GetCanBeCut(m_Element1, m_X1_IndexXc, "CanBeCut")
            m_X1_IndexConnector = GetIndexConnector(m_Element1, m_X1_IndexXc, "IndexConnector")

            ' For example, slot 1 reads K1, K1_max and K1_effective, and any missing one counts as
            ' 0.
            m_K1 = GetKValue(m_Element1, m_X1_IndexXc, "").FeetToMilimeter(2)
            m_K1_max = GetKValue(m_Element1, m_X1_IndexXc, "max").FeetToMilimeter(2)
            m_K1_effective = GetKValue(m_Element1, m_X1_IndexXc, "effective").FeetToMilimeter(2)
            m_XC1 = GetXCValue(m_Element1, m_X1_IndexXc).FeetToMilimeter(2)
            ' Distance from fitting 1's insertion point to its chosen connector.
            m_XCon1 = loc1.Point.DistanceTo(m_Con1.Origin).FeetToMilimeter(2)
            m_XK1 = GetXKValue(m_Element1, m_X1_IndexXc).FeetToMilimeter(2)

        End If
        If m_Con2 IsNot Nothing Then
            m_ConId2 = m_Con2.Id
            m_X2_IndexXc = GetXcIndex(m_Element2, m_ConId2)
            m_X2_CanbeCut = GetCanBeCut(m_Element2, m_X2_IndexXc, "CanBeCut")
            m_X2_IndexConnector = GetIndexConnector(m_Element2, m_X2_IndexXc, "IndexConnector")

            m_K2 = GetKValue(m_Element2, m_X2_IndexXc, "").FeetToMilimeter(2)
            m_K2_max = GetKValue(m_Element2, m_X2_IndexXc, "max").FeetToMilimeter(2)
            m_K2_effective = GetKValue(m_Element2, m_X2_IndexXc, "effective").FeetToMilimeter(2)
            m_XC2 = GetXCValue(m_Element2, m_X2_IndexXc).FeetToMilimeter(2)
            m_XCon2 = loc2.Point.DistanceTo(m_Con2.Origin).FeetToMilimeter(2)
            m_XK2 = GetXKValue(m_Element2, m_X2_IndexXc).FeetToMilimeter(2)

        End If
        ' Worked example: XC1 = 50, K1_effective = 20, XC2 = 40 and K2_effective = 10 give
        ' MaxInterAxis = 120; with K1_max = 15 and K2_max = 25, MinInterAxis = 120 - 15 - 25 = 80.
        m_MaxInterAxis = m_XC1 + m_K1_effective + m_XC2 + m_K2_effective
        ' Depends on MaxInterAxis being assigned first, on the line above.
        m_MinInterAxis = m_MaxInterAxis - m_K1_max - m_K2_max
    End Sub

    ''' <summary>
    ''' Returns -1 when X{n}_CanBeCut is missing, keeping that case distinct from a stored 0.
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
    ''' Falls back to the slot number when X{n}_IndexConnector is missing.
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
    ''' The name is X{n}_{ParameterName}; for example, slot 2 with CanBeCut gives X2_CanBeCut.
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
    ''' An empty suffix reads K{n}, and any other suffix reads K{n}_suffix, with the string test
    ''' following Option Compare Text. A missing parameter gives 0, and AsDouble is in Revit
    ''' internal units, which the caller converts.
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
    ''' XC{n} here and XK{n} below are read without a suffix and default to 0.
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
    ''' Returns the last slot from 1 to 5 whose X{n}_IndexConnector equals the connector Id, or the
    ''' Id itself when none matches; that result then becomes the slot used in every other name.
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
    ''' <summary>
    ''' Straight-line distance between the two insertion points, passed through FeetToUnit with
    ''' UnitDisplayType.Millimeter and 2; both locations must be LocationPoint.
    ''' </summary>
    Private Function GetDistanceFittings(Fis1 As FamilyInstance, Fis2 As FamilyInstance) As Double
        Dim result As Double = 0
        Dim Loc1 As LocationPoint = TryCast(Fis1.Location, LocationPoint)
        Dim xyz1 As String = Loc1.Point.XyzToString(UnitDisplayType.Centimeter)
        Dim Loc2 As LocationPoint = TryCast(Fis2.Location, LocationPoint)
        Dim xyz2 As String = Loc2.Point.XyzToString(UnitDisplayType.Centimeter)
        result = Loc1.Point.DistanceTo(Loc2.Point).FeetToUnit(UnitDisplayType.Millimeter, 2)
        Return result
    End Function

    Public Sub CalculCut(HoldValue As Double, NewValue As Double)
        Dim X1 As Double = m_MaxInterAxis
        Dim X2 As Double = m_MinInterAxis


        ' K is how much must be removed from the longest configuration, and it grows as NewValue
        ' shrinks.
        Dim K As Double = m_MaxInterAxis - NewValue
        Dim restK As Double = 0
        Dim Increase As Double = NewValue
        ' These are exact Double comparisons, so each shortcut applies only when NewValue equals
        ' the stored value exactly: at MaxInterAxis nothing is cut, and at MinInterAxis both sides
        ' take their full maximum.
        If Increase = m_MaxInterAxis Then
            m_NewK1 = 0
            m_NewK2 = 0
            Return
        ElseIf Increase = m_MinInterAxis Then
            m_NewK1 = m_K1_max
            m_NewK2 = m_K2_max
            Return
        ElseIf Increase = m_InterAxis Then
            Return
        Else
            ' Both values are cleared so that results from an earlier call cannot leak into this
            ' split.
            m_NewK1 = 0
            m_NewK2 = 0
            ' The side with the smaller maximum is filled first, and on a tie side 1 goes first.
            If m_K1_max <= m_K2_max Then
                ' Example with K1_max = 15, K2_max = 25 and MaxInterAxis = 120: NewValue 100 gives
                ' K = 20, so NewK1 = 15 and the remaining 5 goes to NewK2.
                If m_K1_max <= K Then
                    m_NewK1 = m_K1_max
                    restK = K - m_K1_max
                    ' restK is 0 when K equals the smaller maximum exactly, and NewK2 then
                    ' stays at 0.
                    If restK > 0 Then
                        ' Any remainder beyond the other side's maximum is dropped; for example,
                        ' NewValue 70 gives K = 50, NewK1 = 15 and NewK2 = 25, a total of only 40.
                        If restK > m_K2_max Then
                            m_NewK2 = m_K2_max
                        Else
                            m_NewK2 = restK
                        End If
                    End If
                Else
                    ' When K is below the smaller maximum, all of K goes to the larger-maximum
                    ' side; for example, NewValue 110 gives K = 10, NewK2 = 10 and NewK1 = 0. With
                    ' non-negative maximums, a NewValue above MaxInterAxis makes K negative and
                    ' also ends here.
                    m_NewK2 = K

                End If
            Else
                ' Mirror of the branch above, with side 2 filled first because K2_max is the
                ' smaller maximum.
                If m_K2_max <= K Then
                    m_NewK2 = m_K2_max
                    restK = K - m_K2_max
                    If restK > 0 Then
                        If restK > m_K1_max Then
                            m_NewK1 = m_K1_max
                        Else
                            m_NewK1 = restK
                        End If
                    End If
                Else
                    ' Same rule mirrored: when K is below K2_max, all of K goes to side 1.
                    m_NewK1 = K
                End If
            End If
        End If

    End Sub
End Class
