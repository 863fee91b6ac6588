' Shows branch data for the connector nearest to a point the user picks on a fitting, pipe or
' fixture. The data is read from the element's own parameters. After the pick, the element, its
' FamilyInstance and that connector build a CsConnectorFitting, and its ConnectorId becomes the
' branch index in parameter names such as K1_max or XC1. GetKValue, GetXCValue and GetXKValue read
' those parameters as doubles, while XC effective is measured directly from the instance location
' to the connector origin. Every length goes through FeetToMilimeter before it appears in one
' TaskDialog.
Imports System.Text
Imports Autodesk.Revit.Attributes
Imports Autodesk.Revit.UI
Imports Autodesk.Revit.ApplicationServices
Imports Autodesk.Revit.DB
Imports Autodesk.Revit.DB.Mechanical
Imports Autodesk.Revit.UI.Selection


Imports Gravity.API.Common


<TransactionAttribute(TransactionMode.Manual)> _
<RegenerationAttribute(RegenerationOption.Manual)> _
<JournalingAttribute(JournalingMode.NoCommandData)> _
Public Class CmdGetInfosFittingBranch : Implements IExternalCommand : Implements IExternalCommandAvailability


    Public Function Execute(ByVal CommandData As Autodesk.Revit.UI.ExternalCommandData, _
                             ByRef Message As String, _
                             ByVal Elements As Autodesk.Revit.DB.ElementSet) As Autodesk.Revit.UI.Result _
    Implements Autodesk.Revit.UI.IExternalCommand.Execute

        Dim uiapp As UIApplication = CommandData.Application
        Dim uidoc As UIDocument = uiapp.ActiveUIDocument
        Dim app As Application = uiapp.Application
        Dim doc As Document = uidoc.Document

        Dim ModelDivision As CsConnectorFitting = Nothing
        Dim Familly As FamilyInstance = Nothing
        Dim Connector As Connector = Nothing
        Dim Element As Element
        ' PartType keeps its default enum value unless the instance's MEPModel is a
        ' MechanicalFitting, and the report prints whichever value it holds.
        Dim PartType As PartType
        Dim Location_SelectedPoint As LocationPoint = Nothing
        Dim Reference As Reference
        Dim PickObjectMessage As String = String.Empty
        Dim activeView As View = uidoc.ActiveView
        ' The pick mode follows the view type. Plan and 3D views, ceiling plans included, pick the
        ' whole element, while elevations and sections pick a point on its face. Any other view
        ' type leaves ObjectType.Nothing and an empty prompt.
        Dim pickType As ObjectType = GetViewType(activeView, PickObjectMessage)

        Try

            Try
                ' When the user presses Esc, PickObject throws OperationCanceledException, and the
                ' inner Catch below returns Cancelled. The outer Catch only sees other errors.
                Reference = uidoc.Selection.PickObject(pickType, New FittingAndPipeAndFixturesSelectionFilter(), PickObjectMessage)

                If Not IsNothing(Reference) Then

                    Dim FloorPoint As Autodesk.Revit.DB.XYZ = Reference.GlobalPoint
                    Dim SPoint As String = FloorPoint.PointToString(UnitDisplayType.FractionalFeet)
                    Element = doc.GetElement(Reference.ElementId)

                    ' The cast needs a FamilyInstance. Any other element type throws here and ends
                    ' in Result.Failed through the outer Catch.
                    Familly = CType(Element, FamilyInstance)

                    Dim PartOfMEPModel = Familly.MEPModel
                    If TypeOf PartOfMEPModel Is MechanicalFitting Then PartType = CType(PartOfMEPModel, MechanicalFitting).PartType

                    '' On récupère le connecteur le plus proche du Point de clique sélectionné.
                    Connector = CsConnectorUtils.GetNearConnector(CsConnectorUtils.GetFisConnectors(Familly), FloorPoint)

                    ' An element with no connector gives no branch index, so the command shows the
                    ' error and stops before any parameter is read.
                    If IsNothing(Connector) Then
                        Message = "Cet élément ne contient pas de connecteur !."
                        TaskDialog.Show(My.Resources.Com_MsgErrorTitle, Message)
                        Return Result.Cancelled
                    End If

                    Dim LevelId As ElementId = CsLevelUtility.GetLevelId(Familly)
                    ' TryCast returns Nothing instead of throwing when the instance's location is
                    ' not a LocationPoint.
                    Location_SelectedPoint = TryCast(Familly.Location, LocationPoint)

                Else
                    Return Result.Cancelled
                End If

            Catch ex As Autodesk.Revit.Exceptions.OperationCanceledException
                Return Result.Cancelled
            End Try


            ' Each value starts at 0 and stays 0 when its parameter is missing, so a 0 in the
            ' report can mean a real zero or an absent parameter.
            Dim K_Max As Double = 0
            Dim K_eff As Double = 0
            Dim XC As Double = 0
            Dim XC_eff As Double = 0
            Dim XK As Double = 0

            If Not IsNothing(Connector) Then
                ModelDivision = New CsConnectorFitting(doc, Element, Familly, Connector)
                ' ConnectorId gives the branch index. With index 2, these two reads look up K2_max
                ' and K2_effective.
                K_Max = GetKValue(Element, ModelDivision.ConnectorId, "max")
                K_eff = GetKValue(Element, ModelDivision.ConnectorId, "effective")
                XC = GetXCValue(Element, ModelDivision.ConnectorId)
                ' This is a straight-line distance in Revit internal feet. For example, a location
                ' at (0,0,0) and a connector origin at (0.3,0.4,0) give 0.5.
                XC_eff = Location_SelectedPoint.Point.DistanceTo(Connector.Origin)
                XK = GetXKValue(Element, ModelDivision.ConnectorId)
            End If

            ' AsDouble and DistanceTo return Revit internal units, so each numeric line is passed
            ' through FeetToMilimeter before display.
            Dim Message_ As New StringBuilder()
            With Message_
                .AppendLine("Branche Infos :")
                .AppendLine()
                .AppendLine("PartType : " & PartType.ToString())
                .AppendLine("Index Branche Selected : " & ModelDivision.ConnectorId.ToString())
                .AppendLine("IsPrimary: " & ModelDivision.IsPrimary.ToString())
                .AppendLine("Paramètre associé : " & ModelDivision.AssociatedParameterName)
                .AppendLine("IsConnected : " & ModelDivision.IsConnected.ToString())
                .AppendLine("K_max : " & K_Max.FeetToMilimeter.ToString)
                .AppendLine("K_effective : " & K_eff.FeetToMilimeter.ToString)
                .AppendLine("XC : " & XC.FeetToMilimeter.ToString)
                .AppendLine("XC effective: " & XC_eff.FeetToMilimeter.ToString)
                .AppendLine("XK : " & XK.FeetToMilimeter.ToString)
            End With
            TaskDialog.Show("Gravity", Message_.ToString())
            Return Result.Succeeded

        Catch ex As Exception
            Message = ex.ToString()
            Return Result.Failed
        End Try
    End Function

    ''' <summary>
    ''' Returns False with no active document, and otherwise True only when the document is not a
    ''' family document.
    ''' </summary>
    Public Function IsCommandAvailable(ByVal applicationData As UIApplication, _
                                           ByVal selectedCategories As CategorySet) As Boolean _
   Implements IExternalCommandAvailability.IsCommandAvailable

        If Not IsNothing(applicationData.ActiveUIDocument) Then
            IsCommandAvailable = (Not applicationData.ActiveUIDocument.Document.IsFamilyDocument())
        Else
            Return False
        End If

    End Function


    Private Function GetViewType(ByVal currentView As View, ByRef PickObjectMessage As String) As ObjectType
        Dim selectionType As ObjectType = ObjectType.[Nothing]
        Select Case currentView.ViewType
            Case ViewType.FloorPlan, ViewType.CeilingPlan, ViewType.ThreeD
                selectionType = ObjectType.Element
                PickObjectMessage = "Sélectionnez l'élément cible (Raccord, Tuyau ou Element sanitaire) en cliquant près d'un connecteur..."
            Case ViewType.Elevation, ViewType.Section
                selectionType = ObjectType.PointOnElement
                PickObjectMessage = "Sélectionnez sur l'élément cible (Raccord, Tuyau ou Element sanitaire) un point près d'un connecteur..."
        End Select

        GetViewType = selectionType

    End Function

    ''' <summary>
    ''' Builds the name X&lt;index&gt;_&lt;name&gt;, for example X3_max for index 3, and returns
    ''' whatever FindParaByName finds under that name.
    ''' </summary>
    Private Function GetXParameter(ByVal e As Element, ByVal IndexBranch As Integer, ByVal ParameterName As String) As Autodesk.Revit.DB.Parameter
        Dim ElementParams As ParameterSet = e.Parameters
        Dim XParamName As String = "X" & IndexBranch.ToString() & "_" & ParameterName

        GetXParameter = Parameter.Tools.ParameterUtils.FindParaByName(ElementParams, XParamName)

    End Function

    ''' <summary>
    ''' Works like GetXParameter but with a K prefix. For example, index 1 with "effective" gives
    ''' K1_effective.
    ''' </summary>
    Private Function GetKParameter(ByVal e As Element, ByVal IndexBranch As Integer, ByVal ParameterName As String) As Autodesk.Revit.DB.Parameter

        Dim ElementParams As ParameterSet = e.Parameters
        Dim KParamName As String = "K" & IndexBranch.ToString() & "_" & ParameterName

        GetKParameter = Parameter.Tools.ParameterUtils.FindParaByName(ElementParams, KParamName)

    End Function

    ''' <summary>
    ''' Reads K&lt;index&gt;_&lt;name&gt; as a double and returns 0 when FindParaByName gives
    ''' Nothing. The value stays in internal units, not display units.
    ''' </summary>
    Private Function GetKValue(ByVal e As Element, ByVal IndexBranch As Integer, ByVal ParameterName As String) As Double
        Dim Val_K As Double = 0
        Dim ElementParams As ParameterSet = e.Parameters
        Dim KParamName As String = "K" & IndexBranch.ToString() & "_" & ParameterName
        Dim Para_K As Autodesk.Revit.DB.Parameter = Parameter.Tools.ParameterUtils.FindParaByName(ElementParams, KParamName)

        If Not IsNothing(Para_K) Then
            Val_K = Para_K.AsDouble()
        End If

        GetKValue = Val_K
    End Function

    ''' <summary>
    ''' The name has no suffix here, for example XC2 for index 2. A missing parameter gives 0.
    ''' </summary>
    Private Function GetXCValue(ByVal e As Element, ByVal IndexBranch As Integer) As Double
        Dim Val_XC As Double = 0
        Dim ElementParams As ParameterSet = e.Parameters
        Dim XCParamName As String = "XC" & IndexBranch.ToString()
        Dim Para_C As Autodesk.Revit.DB.Parameter = Parameter.Tools.ParameterUtils.FindParaByName(ElementParams, XCParamName)

        If Not IsNothing(Para_C) Then
            Val_XC = Para_C.AsDouble()
        End If

        GetXCValue = Val_XC
    End Function

    ''' <summary>
    ''' Builds names like XK0 for index 0 and reads them in the same way, with 0 for a missing
    ''' parameter.
    ''' </summary>
    Private Function GetXKValue(ByVal e As Element, ByVal IndexBranch As Integer) As Double
        Dim Val_XK As Double = 0
        Dim ElementParams As ParameterSet = e.Parameters
        Dim XKParamName As String = "XK" & IndexBranch.ToString()
        Dim Para_XK As Autodesk.Revit.DB.Parameter = Parameter.Tools.ParameterUtils.FindParaByName(ElementParams, XKParamName)


        If Not IsNothing(Para_XK) Then
            Val_XK = Para_XK.AsDouble()
        End If

        GetXKValue = Val_XK
    End Function
End Class
