' Implements a Revit external command that measures the angle between two MEP connectors the user
' picks one after the other. Each pick resolves to a family instance, pipe or duct, and the pick
' point then chooses one connector from that element's connectors. Both picks must give a
' connector and must not be the same connector. The BasisZ directions of the two connectors are
' compared, and the angle is shown in degrees and radians. A separate availability check enables
' the command only when a project document, not a family document, is active.
Imports Autodesk.Revit.DB
Imports Autodesk.Revit.DB.Mechanical
Imports Autodesk.Revit.DB.Plumbing
Imports Autodesk.Revit.UI
Imports Autodesk.Revit.UI.Selection
Imports Gravity.API.Common

''' <summary>
''' Manual transaction mode leaves transactions to the command. This command only reads the model,
''' so it never starts one.
''' </summary>
<Autodesk.Revit.Attributes.Transaction(Autodesk.Revit.Attributes.TransactionMode.[Manual])>
<Autodesk.Revit.Attributes.Regeneration(Autodesk.Revit.Attributes.RegenerationOption.[Manual])>
<Autodesk.Revit.Attributes.Journaling(Autodesk.Revit.Attributes.JournalingMode.UsingCommandData)>
Public Class CmdGetAngleConnectors

    Implements IExternalCommand
    Implements IExternalCommandAvailability

    ''' <summary>
    ''' Returns Cancelled when a pick is aborted, when a pick gives no connector, or when both picks
    ''' give the same connector. Only a finished measurement returns Succeeded, and message then
    ''' carries the angle text back to Revit.
    ''' </summary>
    Public Function Execute(commandData As ExternalCommandData, ByRef message As String, elements As ElementSet) As Result Implements IExternalCommand.Execute

        ' Variables 
        Dim uiapp As UIApplication = commandData.Application
        Dim uidoc As UIDocument = uiapp.ActiveUIDocument
        Dim Adoc As Autodesk.Revit.ApplicationServices.Application = uiapp.Application
        Dim doc As Document = uidoc.Document
        Dim uiSelection As Autodesk.Revit.UI.Selection.Selection = uidoc.Selection
        Dim eRevit As Element
        Dim conFirst As Connector = Nothing
        Dim conSecond As Connector = Nothing
        Dim vMsg As String
        Dim vView As View = uidoc.ActiveView
        ' 3D and plan views pick whole elements; elevations and sections pick points on elements. Other
        ' view types fall through to ObjectType.Nothing.
        Dim ePick As ObjectType = GetViewType(vView)

        ' Select 1ère connector
        Try
            ' Escape during PickObject raises OperationCanceledException, which the Catch below
            ' turns into Cancelled. The filter object decides which elements the cursor can pick.
            Dim ObjRef As Reference = uidoc.Selection.PickObject(ePick, New ElementWithConnectorSelectionFilter(), "Sélectionnez un raccord, un Tuyau ou une Gaine en cliquant près d'un connecteur...")
            If ObjRef IsNot Nothing Then
                ' GlobalPoint is the clicked location in model coordinates. It is passed to
                ' GetNearConnector, so where the user clicks decides which end of the element is
                ' used.
                Dim pickPt As XYZ = ObjRef.GlobalPoint
                Dim vstrPickPoint = pickPt.PointToString(UnitDisplayType.DisplayMillimeters)
                vMsg = "Pick Point : " & vstrPickPoint
                eRevit = doc.GetElement(ObjRef.ElementId)
                ' Select Case True runs the first branch whose TypeOf test holds. An element of
                ' any other type leaves conFirst as Nothing, and the check after the Try reports
                ' it.
                Select Case True
                    Case TypeOf eRevit Is FamilyInstance : conFirst = CsConnectorUtils.GetNearConnector(CsConnectorUtils.GetFisConnectors(CType(eRevit, FamilyInstance)), pickPt)
                    Case TypeOf eRevit Is Pipe : conFirst = CsConnectorUtils.GetNearConnector(CsConnectorUtils.GetPipeConnectors(CType(eRevit, Pipe)), pickPt)
                    Case TypeOf eRevit Is Duct : conFirst = CsConnectorUtils.GetNearConnector(CsConnectorUtils.GetDuctConnectors(CType(eRevit, Duct)), pickPt)
                End Select

            Else
                Return Result.Cancelled
            End If
        Catch ex As Autodesk.Revit.Exceptions.OperationCanceledException
            Return Result.Cancelled
        End Try


        ' Stopping here with a dialog keeps conFirst.Origin and the angle calculation from running
        ' on Nothing.
        If conFirst Is Nothing Then
            TaskDialog.Show("Gravity", "Aucun Connecteur sur cet élément")
            Return Result.Cancelled
        Else
            ' The origin is only display text in millimetres. The angle below uses the connector
            ' directions alone.
            vMsg += vbCrLf & "Connecteur Point : " & conFirst.Origin.PointToString(UnitDisplayType.DisplayMillimeters)
        End If


        ' Select 2ème connector
        Try
            ' The second pick uses the same filter and pick mode as the first. Picking the same
            ' element again is allowed, and only the same connector is rejected below.
            Dim ObjRef As Reference = uidoc.Selection.PickObject(ePick, New ElementWithConnectorSelectionFilter(), "Sélectionnez un raccord, un Tuyau ou une Gaine en cliquant près d'un connecteur...")
            If ObjRef IsNot Nothing Then
                Dim pickPt As XYZ = ObjRef.GlobalPoint
                Dim vstrPickPoint = pickPt.PointToString(UnitDisplayType.DisplayMillimeters)
                vMsg = "Pick Point : " & vstrPickPoint
                eRevit = doc.GetElement(ObjRef.ElementId)
                Select Case True
                    Case TypeOf eRevit Is FamilyInstance : conSecond = CsConnectorUtils.GetNearConnector(CsConnectorUtils.GetFisConnectors(CType(eRevit, FamilyInstance)), pickPt)
                    Case TypeOf eRevit Is Pipe : conSecond = CsConnectorUtils.GetNearConnector(CsConnectorUtils.GetPipeConnectors(CType(eRevit, Pipe)), pickPt)
                    Case TypeOf eRevit Is Duct : conSecond = CsConnectorUtils.GetNearConnector(CsConnectorUtils.GetDuctConnectors(CType(eRevit, Duct)), pickPt)
                End Select
            Else
                Return Result.Cancelled
            End If
        Catch ex As Autodesk.Revit.Exceptions.OperationCanceledException
            Return Result.Cancelled
        End Try


        If conSecond Is Nothing Then
            TaskDialog.Show("Gravity", "Aucun Connecteur sur cet élément")
            Return Result.Cancelled
        Else
            vMsg += vbCrLf & "Connecteur Point : " & conSecond.Origin.PointToString(UnitDisplayType.DisplayMillimeters)
        End If

        ' Check After if same connector
        If conFirst IsNot Nothing And conSecond IsNot Nothing Then
            ' When both picks resolve to the same connector, the command stops with a localized
            ' error message before any angle is computed.
            If conFirst.Equals(conSecond) Then
                message = My.Resources.Cls_ElementMustDifferent
                TaskDialog.Show(My.Resources.Com_MsgErrorTitle, message)
                Return Result.Cancelled
            End If
        End If

        ' Angle
        Dim Agr As Double = conFirst.CoordinateSystem.BasisZ.AngleTo(conSecond.CoordinateSystem.BasisZ)
        ' AngleTo between the BasisZ vectors is unsigned, in the range 0 to π, so the direction of
        ' the turn is lost. For example, perpendicular connectors report 1.5708 rad, or 90°,
        ' either way round.
        message = "l'angle en degrée est de : " & Agr.ToDegrees(4).ToString & "°" & vbCrLf &
                  "l'angle en radian est de : " & Agr.ToString
        ' The dialog shows the same text that is handed back through message.
        TaskDialog.Show("Infos Angle", message)
        Return Result.Succeeded
    End Function

    ''' <summary>
    ''' Called once per run, so both picks use the same pick mode. The Nothing default covers every
    ''' view type not named in either Case.
    ''' </summary>
    Private Function GetViewType(view As View) As ObjectType
        Dim vType = ObjectType.[Nothing]
        Select Case view.ViewType
            Case ViewType.ThreeD, ViewType.FloorPlan, ViewType.CeilingPlan : vType = ObjectType.Element
            Case ViewType.Elevation, ViewType.Section : vType = ObjectType.PointOnElement
        End Select
        Return vType
    End Function

    ''' <summary>
    ''' Revit calls this to grey out or enable the command. Checking ActiveUIDocument first avoids
    ''' reading Document when no document is open.
    ''' </summary>
    Public Function IsCommandAvailable(applicationData As UIApplication, selectedCategories As CategorySet) As Boolean Implements IExternalCommandAvailability.IsCommandAvailable
        If applicationData.ActiveUIDocument IsNot Nothing Then
            Return Not applicationData.ActiveUIDocument.Document.IsFamilyDocument
        Else
            Return False
        End If
    End Function
End Class
