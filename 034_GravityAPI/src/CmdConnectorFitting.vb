' Lets the user pick a fitting, pipe or plumbing fixture near one of its connectors, then passes
' the picked element, its FamilyInstance and the nearest connector to a new CsConnectorFitting.
' GetViewType runs first and uses the active view to decide whether PickObject takes a whole
' element or a point on a face, and sets the prompt. The click point decides which connector is
' chosen, so the user must click close to the wanted connector. A cancelled pick or an element
' without connectors returns Result.Cancelled, and any other exception returns Result.Failed with
' its text in Message.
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
Public Class CmdConnectorFitting : Implements IExternalCommand : Implements IExternalCommandAvailability

    Public Function Execute(ByVal CommandData As Autodesk.Revit.UI.ExternalCommandData, _
                               ByRef Message As String, _
                               ByVal Elements As Autodesk.Revit.DB.ElementSet) As Autodesk.Revit.UI.Result _
      Implements Autodesk.Revit.UI.IExternalCommand.Execute

        Dim uiapp As UIApplication = CommandData.Application
        Dim uidoc As UIDocument = uiapp.ActiveUIDocument
        Dim app As Application = uiapp.Application
        Dim doc As Document = uidoc.Document

        Dim FittingModel As CsConnectorFitting
        Dim Familly As FamilyInstance = Nothing
        Dim Connector As Connector = Nothing
        Dim Element As Element
        Dim PickObjectMessage As String = String.Empty
        Dim activeView As View = uidoc.ActiveView
        Dim pickType As ObjectType = GetViewType(activeView, PickObjectMessage)

        Try
            Dim Reference As Reference

            Try
                ' PickObject throws OperationCanceledException when the user presses Esc. This
                ' inner Catch returns Cancelled for it, so the outer Catch only handles other
                ' errors as Failed.
                Reference = uidoc.Selection.PickObject(pickType, New FittingAndPipeAndFixturesSelectionFilter(), PickObjectMessage)

                If Not IsNothing(Reference) Then

                    Dim FloorPoint As Autodesk.Revit.DB.XYZ = Reference.GlobalPoint
                    Dim SPoint As String = FloorPoint.PointToString(UnitDisplayType.FractionalFeet)
                    Element = doc.GetElement(Reference.ElementId)
                    Dim PartType As PartType

                    ' CType requires the picked element to be a FamilyInstance. Any other element
                    ' type throws InvalidCastException, which the outer Catch turns into
                    ' Result.Failed.
                    Familly = CType(Element, FamilyInstance)

                    Dim PartOfMEPModel = Familly.MEPModel
                    If TypeOf PartOfMEPModel Is MechanicalFitting Then PartType = CType(PartOfMEPModel, MechanicalFitting).PartType

                    '' On récupère le connecteur le plus proche du Point de clique sélectionné.
                    Connector = CsConnectorUtils.GetNearConnector(CsConnectorUtils.GetFisConnectors(Familly), FloorPoint)

                    ' Without a connector there is nothing to pass on, so the user gets the error
                    ' dialog and the command stops as Cancelled.
                    If IsNothing(Connector) Then
                        Message = "Cet élément ne contient pas de connecteur !."
                        TaskDialog.Show(My.Resources.Com_MsgErrorTitle, Message)
                        Return Result.Cancelled
                    End If

                    Dim LevelId As ElementId = CsLevelUtility.GetLevelId(Familly)

                Else
                    Return Result.Cancelled
                End If


            Catch ex As Autodesk.Revit.Exceptions.OperationCanceledException
                Return Result.Cancelled
            End Try


            ' Connector is set on every path that reaches this line. The command's whole effect is
            ' whatever the CsConnectorFitting constructor does, because FittingModel is not read
            ' afterwards.
            If Not IsNothing(Connector) Then FittingModel = New CsConnectorFitting(doc, Element, Familly, Connector)

            Return Result.Succeeded

        Catch ex As Exception
            Message = ex.ToString()
            Return Result.Failed
        End Try
    End Function


    ''' <summary>
    ''' Enables the command only when a document is open and that document is a project, not a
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

    ''' <summary>
    ''' Plans, ceiling plans and 3D views pick whole elements, while elevations and sections pick a
    ''' point on a face. Any other view type returns ObjectType.Nothing and leaves the prompt empty.
    ''' </summary>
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

End Class
