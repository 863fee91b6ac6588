Imports Autodesk.Revit.DB

Namespace Common

    ''' <summary>
    ''' One connector of a fitting as the branch commands read it: its index (Connector.Id),
    ''' whether it is the primary connector, whether it is connected, and the name of the family
    ''' parameter its diameter (or radius) is bound to (empty when none).
    ''' </summary>
    Public Class CsConnectorFitting

        Public Sub New(ByVal doc As Document, ByVal e As Element, ByVal fis As FamilyInstance, ByVal con As Connector)
            Document = doc
            Element = e
            FamilyInstance = fis
            Connector = con
            ConnectorId = con.Id
            IsConnected = con.IsConnected
            AssociatedParameterName = String.Empty

            Dim Info As MEPFamilyConnectorInfo = TryCast(con.GetMEPConnectorInfo(), MEPFamilyConnectorInfo)
            If Info Is Nothing Then Return
            IsPrimary = Info.IsPrimary
            For Each bip As BuiltInParameter In {BuiltInParameter.CONNECTOR_DIAMETER, BuiltInParameter.CONNECTOR_RADIUS}
                Dim ParamId As ElementId = Info.GetAssociateFamilyParameterId(New ElementId(bip))
                If ParamId Is Nothing OrElse ParamId = ElementId.InvalidElementId Then Continue For
                For Each p As Autodesk.Revit.DB.Parameter In fis.Parameters
                    If p.Id = ParamId Then
                        AssociatedParameterName = p.Definition.Name
                        Return
                    End If
                Next
            Next
        End Sub

        Public ReadOnly Property Document As Document
        Public ReadOnly Property Element As Element
        Public ReadOnly Property FamilyInstance As FamilyInstance
        Public ReadOnly Property Connector As Connector
        Public ReadOnly Property ConnectorId As Integer
        Public ReadOnly Property IsPrimary As Boolean
        Public ReadOnly Property IsConnected As Boolean
        Public ReadOnly Property AssociatedParameterName As String

    End Class

End Namespace
