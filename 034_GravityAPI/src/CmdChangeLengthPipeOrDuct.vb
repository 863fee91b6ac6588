Imports Autodesk.Revit.Attributes
Imports Autodesk.Revit.DB
Imports Autodesk.Revit.UI
Imports Autodesk.Revit.UI.Selection
Imports Gravity.API.Common

''' <summary>
''' The pipe and duct menus' "change length" button: the selected (or picked) pipe or duct gets
''' the length entered in ChangeLengthPipeOrDuct (millimetres); its start stays in place and its
''' end moves along the axis. With IncludeOwner, the element connected at that end moves with it.
''' </summary>
<Transaction(TransactionMode.Manual), Regeneration(RegenerationOption.Manual), Journaling(JournalingMode.NoCommandData)>
Public Class CmdChangeLengthPipeOrDuct
    Implements IExternalCommand
    Implements IExternalCommandAvailability

    Public Function Execute(CommandData As ExternalCommandData, ByRef Message As String, Elements As ElementSet) As Result Implements IExternalCommand.Execute
        Dim UiDoc As UIDocument = CommandData.Application.ActiveUIDocument
        Dim Doc As Document = UiDoc.Document
        Dim Curve As MEPCurve = Nothing

        ' A pre-selection is used only when exactly one element is selected and it is an MEPCurve;
        ' otherwise the user is asked to pick.
        Dim Ids = UiDoc.Selection.GetElementIds()
        If Ids.Count = 1 Then Curve = TryCast(Doc.GetElement(Ids.First()), MEPCurve)
        If Curve Is Nothing Then
            Try
                ' Pressing Esc makes PickObject throw OperationCanceledException, which becomes
                ' Cancelled.
                Dim Ref As Reference = UiDoc.Selection.PickObject(ObjectType.Element, New PipeOrDuctSelectionFilter(), My.Resources.Cls_SelectThePipe)
                Curve = TryCast(Doc.GetElement(Ref.ElementId), MEPCurve)
            Catch ex As Autodesk.Revit.Exceptions.OperationCanceledException
                Return Result.Cancelled
            End Try
        End If
        ' Also covers a picked element that is not an MEPCurve.
        If Curve Is Nothing Then Return Result.Cancelled

        ' Only a straight location line is handled; an arc or other curve cancels without a
        ' message.
        Dim Line As Line = TryCast(CType(Curve.Location, LocationCurve).Curve, Line)
        If Line Is Nothing Then Return Result.Cancelled

        Dim Dlg As New Gravity.WPF.ChangeLengthPipeOrDuct()
        Dim Help As New System.Windows.Interop.WindowInteropHelper(Dlg)
        ' The owner handle keeps the dialog above Revit's main window.
        Help.Owner = CommandData.Application.MainWindowHandle
        ' Shown in mm rounded to one decimal; 3.2808 ft is 999.99 mm and displays as 1000.0.
        Dlg.ObjProperties.HoldLength = Math.Round(CsConvertUnitUtils.ConvertValueFromInternalUnits(Line.Length, UnitDisplayType.Millimeters), 1)
        ' The new length starts equal to the current one, so confirming without editing leaves the
        ' length unchanged.
        Dlg.ObjProperties.NewLength = Dlg.ObjProperties.HoldLength
        If Not Dlg.ShowDialog().GetValueOrDefault Then Return Result.Cancelled

        ' The typed mm value goes back to internal units; ChangeLength checks that it is positive.
        Return ChangeLength(Curve, CsConvertUnitUtils.ConvertValueToInternalUnits(Dlg.ObjProperties.NewLength, UnitDisplayType.Millimeters), Dlg.ObjProperties.IncludeOwner, Message)
    End Function

    ''' <summary>
    ''' Sets the curve's length (internal units, greater than 0) keeping its start point.
    ''' </summary>
    Public Shared Function ChangeLength(Curve As MEPCurve, NewLength As Double, IncludeOwner As Boolean, ByRef Message As String) As Result
        ' Zero and negative lengths are refused before any transaction opens.
        If NewLength <= 0 Then
            Message = "La longueur doit être positive !."
            Return Result.Failed
        End If
        Dim Loc As LocationCurve = CType(Curve.Location, LocationCurve)
        Dim Line As Line = CType(Loc.Curve, Line)
        Dim Start As XYZ = Line.GetEndPoint(0)
        Dim OldEnd As XYZ = Line.GetEndPoint(1)
        ' Direction is the unit vector from end 0 to end 1, so the new end stays on the axis;
        ' start (0,0,0), direction (1,0,0) and length 2 give (2,0,0).
        Dim NewEnd As XYZ = Start + Line.Direction * NewLength

        ' The element joined at the end that moves, found before the curve changes.
        Dim Owner As Element = Nothing
        If IncludeOwner Then
            ' The connector nearest the old end is taken as the one at the moving end.
            Dim EndConnector = CsConnectorUtils.GetNearConnector(CsConnectorUtils.GetConnectors(Curve).ToList(), OldEnd)
            If EndConnector IsNot Nothing AndAlso EndConnector.IsConnected Then
                ' The curve itself and logical connectors are skipped; if several physical refs
                ' qualify, the last one is kept.
                For Each c As Connector In EndConnector.AllRefs
                    If c.Owner IsNot Nothing AndAlso c.Owner.Id <> Curve.Id AndAlso c.ConnectorType <> ConnectorType.Logical Then Owner = c.Owner
                Next
            End If
        End If

        Using t As New Transaction(Curve.Document, "Change Length")
            t.Start()
            Loc.Curve = Autodesk.Revit.DB.Line.CreateBound(Start, NewEnd)
            ' The owner moves by the end's displacement, so shortening by 0.5 ft along X moves it
            ' by (-0.5,0,0) and it stays at the new end.
            If Owner IsNot Nothing Then ElementTransformUtils.MoveElement(Curve.Document, Owner.Id, NewEnd - OldEnd)
            t.Commit()
        End Using
        Return Result.Succeeded
    End Function

    Public Function IsCommandAvailable(ApplicationData As UIApplication, SelectedCategories As CategorySet) As Boolean Implements IExternalCommandAvailability.IsCommandAvailable
        ' Unavailable without an open document and in the family editor.
        Return ApplicationData.ActiveUIDocument IsNot Nothing AndAlso Not ApplicationData.ActiveUIDocument.Document.IsFamilyDocument
    End Function

End Class
