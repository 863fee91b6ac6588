Imports Autodesk.Revit.DB
Imports Autodesk.Revit.UI

Namespace Common

    ''' <summary>
    ''' The connector of a picked element nearest the pick point, for fittings, fixtures,
    ''' accessories, pipes and ducts alike. After SelNearConnector, Element, FamilyInstance
    ''' (Nothing for a pipe or duct), Pipe, Duct and Diameter (2 x radius of a round connector, else 0)
    ''' describe the pick.
    ''' </summary>
    Public Class SelectNearConnector
        Private ReadOnly m_UiDoc As UIDocument

        Public Sub New(ByVal uidoc As UIDocument)
            m_UiDoc = uidoc
        End Sub

        Public ReadOnly Property Element As Element
        Public ReadOnly Property FamilyInstance As FamilyInstance
        Public ReadOnly Property Connector As Connector

        ''' <summary>The picked pipe, or the pipe joined at the chosen connector of a picked fitting; else Nothing.</summary>
        Public ReadOnly Property Pipe As Autodesk.Revit.DB.Plumbing.Pipe
            Get
                Return TryCast(OnConnector(), Autodesk.Revit.DB.Plumbing.Pipe)
            End Get
        End Property

        ''' <summary>The picked duct, or the duct joined at the chosen connector of a picked fitting; else Nothing.</summary>
        Public ReadOnly Property Duct As Autodesk.Revit.DB.Mechanical.Duct
            Get
                Return TryCast(OnConnector(), Autodesk.Revit.DB.Mechanical.Duct)
            End Get
        End Property

        ''' <summary>A picked pipe or duct itself; for a family instance, the element joined at the chosen connector.</summary>
        Private Function OnConnector() As Element
            If _FamilyInstance Is Nothing OrElse _Connector Is Nothing Then Return _Element
            Return CsConnectorUtils.IsConnectedToElement(_Connector, Nothing)
        End Function
        Public ReadOnly Property Diameter As Double

        ''' <summary>
        ''' Nothing when nothing was picked or the element has no connector.
        ''' </summary>
        Public Function SelNearConnector(ByVal Picked As Reference) As Connector
            _Element = Nothing
            _FamilyInstance = Nothing
            _Connector = Nothing
            _Diameter = 0
            If Picked Is Nothing Then Return Nothing

            _Element = m_UiDoc.Document.GetElement(Picked.ElementId)
            _FamilyInstance = TryCast(_Element, FamilyInstance)

            Dim Connectors As List(Of Connector)
            If _FamilyInstance IsNot Nothing Then
                If _FamilyInstance.MEPModel Is Nothing Then Return Nothing
                Connectors = CsConnectorUtils.GetFisConnectors(_FamilyInstance)
            Else
                Connectors = CsConnectorUtils.GetConnectors(_Element).ToList()
            End If
            If Connectors.Count = 0 Then Return Nothing

            Dim Point As XYZ = Picked.GlobalPoint
            If Point Is Nothing Then
                Dim lp As LocationPoint = TryCast(_Element.Location, LocationPoint)
                Point = If(lp IsNot Nothing, lp.Point, Connectors(0).Origin)
            End If

            _Connector = CsConnectorUtils.GetNearConnector(Connectors, Point)
            If _Connector.Shape = ConnectorProfileType.Round Then _Diameter = 2 * _Connector.Radius
            Return _Connector
        End Function

    End Class

End Namespace
