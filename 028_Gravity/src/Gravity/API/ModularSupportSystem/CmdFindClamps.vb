' Revit command that finds the clamp family instances lying along a pipe chosen by the user. It
' then shows, clamp by clamp, the data stored on each one next to its measured position. Execute
' makes sure a non-template 3D view exists and asks for the pipe. GetClampOnPipe then casts a ray
' from the pipe's start point along its axis and keeps the clamps it hits on that line. Each clamp
' in turn is selected and passed to GetInfosClamps, which reads its stored data and builds a
' report. ShowInfosClamps then asks whether to continue and whether to overwrite the stored
' distance and position. Option Compare Text makes string comparisons in this file
' case-insensitive.
Option Compare Text
#Region "Namespaces"
Imports System

Imports Autodesk.Revit
Imports Autodesk.Revit.ApplicationServices
Imports Autodesk.Revit.DB
Imports Autodesk.Revit.DB.Plumbing
Imports Autodesk.Revit.UI
Imports Autodesk.Revit.UI.Selection
Imports Autodesk.Revit.Attributes
Imports Autodesk.Revit.DB.ExtensibleStorage

Imports Gravity.API.Common
Imports Gravity.API.DataExtention

Imports System.Collections.Generic
Imports System.Linq
Imports System.Text
#End Region

Namespace Gravity.API.ModularSupportSystem
<Transaction(TransactionMode.Manual), Regeneration(RegenerationOption.Manual), Journaling(JournalingMode.NoCommandData)> _
Public Class CmdFindClamps
    Implements IExternalCommand, IExternalCommandAvailability

#Region "Execute"

    Public Function Execute(ByVal commandData As ExternalCommandData, ByRef message As String, ByVal elements As ElementSet) As Result Implements IExternalCommand.Execute

        Dim sBuilder As String = String.Empty : Dim Versionname As String = String.Empty

        Dim uiapp As UIApplication = commandData.Application : Dim uidoc As UIDocument = uiapp.ActiveUIDocument
        Dim app As Autodesk.Revit.ApplicationServices.Application = uiapp.Application : Dim doc As Document = uidoc.Document
        Dim AddinVersion As String = app.VersionNumber

        Dim vue As View3D : Dim ePipe As Pipe = Nothing


#Region "Vue 3D"
        '---DocTitle/uidoc.WindowTitle...
        If CsViewUtils.View3DNoTemplateExist(doc) = False Then
            Try
                Using Trans As Transaction = New Transaction(doc, "Création d'une vue 3D")
                    Trans.Start()
                    vue = CsViewUtils.CreateView3D(doc)
                    Trans.Commit()
                End Using
            Catch ex As Exception
                message = ex.Message
                Return Result.Failed ' on ne continue pas la procédure
            End Try
        Else
            Dim collector As New FilteredElementCollector(doc)
            ' The first non-template View3D the collector returns becomes the view used for ray
            ' casting.
            vue = collector.OfClass(GetType(View3D)).Cast(Of View3D)().First(Function(v3 As View3D) Not v3.IsTemplate)
        End If
#End Region

#Region "Sélection du Tuyau"

        '--- sélection du tuyau
        Dim mySelectPipe As New CsSelectionPipeUtils(uidoc, My.Resources.Cls_SelectThePipe)

        ' IsCanceled is checked before ePipe is used; on cancel the command returns Cancelled.
        ePipe = mySelectPipe.SelectPipe
        If mySelectPipe.IsCanceled Then Return Result.Cancelled
        '--- on sait maintenant que l'utilisateur a sélectionné un Tuyau...
        Dim pipeCurve As Autodesk.Revit.DB.Curve = ePipe.GetCurve()

        Dim p1 As XYZ = pipeCurve.GetEndPoint(0) ' This is the top point of Pipe
        Dim p2 As XYZ = pipeCurve.GetEndPoint(1)

        '---Midpoint Location !
        Dim pipeLocation As LocationCurve = TryCast(ePipe.Location, LocationCurve)
        ' The pipe's location as a bound Line supplies the ray origin and direction for the clamp
        ' search.
        Dim Boundline As Line = TryCast(pipeLocation.Curve, Line)

#End Region

#Region "Trouver les CLAMP(S)"

        '---Des colliers existent !
        Dim clampOnPipe As List(Of FamilyInstance) = GetClampOnPipe(doc, Boundline, ePipe, vue)
        ' The count only chooses the dialog text; with zero clamps the loop below simply has
        ' nothing to iterate.
        Dim i As Integer = clampOnPipe.Count '---on compte les Colliers ...

        Dim ShowElems As Boolean = False
        Dim td As New TaskDialog("Recherche de colliers")
        If i > 0 Then

            td.MainIcon = TaskDialogIcon.TaskDialogIconInformation
            If i = 1 Then
                td.MainContent = String.Format("{0} collier a été trouvé sur ce tuyau...", i)
            Else
                td.MainContent = String.Format("{0} colliers ont été trouvés sur ce tuyau...", i)
            End If
            td.MainContent += vbCrLf & "Place les éléments au centre de l'écran en déplaçant la vue, et sélectionne."
            ' Answering Yes makes ShowElements bring each clamp into view before its report
            ' appears.
            td.CommonButtons = TaskDialogCommonButtons.Yes Or TaskDialogCommonButtons.No
            td.DefaultButton = TaskDialogResult.Yes
            If td.Show() = TaskDialogResult.Yes Then
                ShowElems = True
            End If

        Else
            td.MainIcon = TaskDialogIcon.TaskDialogIconInformation
            td.MainContent = "Aucun collier a été trouvé sur ce tuyau..."
            td.Show()
        End If
#End Region

#Region "Infos Colliers..."

        ' One transaction covers all clamps, so any changes GetInfosClamps makes are committed
        ' once at the end, or discarded as a whole if any clamp fails.
        Using t As Transaction = New Transaction(commandData.Application.ActiveUIDocument.Document, "Update Clamps on Pipe...")

            t.Start()
            Try

                For Each eClamp As FamilyInstance In clampOnPipe

                    Dim Intersection As Boolean = False
                    If ShowElems Then
                        uidoc.ShowElements(eClamp)
                    End If
                    Dim listeSelection As List(Of ElementId) = New List(Of ElementId) From {eClamp.Id}
                    ' The clamp is made the current selection so the user can see which one the
                    ' following report describes.
                    uidoc.Selection.SetElementIds(listeSelection)

                    ' Intersection comes back ByRef as StopInfos and is True when the user chose
                    ' to stop; the loop then ends while keeping the changes already made for
                    ' earlier clamps.
                    If GetInfosClamps(doc, AddinVersion, sBuilder, ePipe, eClamp, Intersection) = Result.Failed Then
                        t.RollBack()
                        message = sBuilder
                        Return Result.Failed
                    End If

                    If Intersection Then Exit For

                Next

                t.Commit()
            Catch ex As Exception
                t.RollBack()
                TaskDialog.Show(My.Resources.Com_MsgErrorTitle, ex.Message)
                Return Result.Failed
            End Try
        End Using

        Return Result.Succeeded

#End Region

    End Function

    Public Function IsCommandAvailable(ByVal applicationData As UIApplication, ByVal selectedCategories As CategorySet) As Boolean Implements IExternalCommandAvailability.IsCommandAvailable
        If Not applicationData.ActiveUIDocument Is Nothing Then
            Return Not applicationData.ActiveUIDocument.Document.IsFamilyDocument
        Else
            Return False
        End If
    End Function

#End Region

#Region "Methods"

    ''' <summary>
    ''' Does the same ray cast as GetClampOnPipe but targets faces. Each face hit whose global point
    ''' lies within 1e-9 feet of the pipe line is kept once, as judged by
    ''' CsIntersectionUtils.InArray. The list is then sorted with
    ''' CsIntersectionUtils.CompareReferencesWithContext. A hit 0.01 ft off the axis, for example,
    ''' is dropped.
    ''' </summary>
    Private Function Conflicts(ByVal doc As Document, ByVal boundLine As Line, View3D As View3D) As List(Of ReferenceWithContext)
        Dim hits As List(Of ReferenceWithContext) = New List(Of ReferenceWithContext)
        Dim p1 As XYZ = boundLine.GetEndPoint(0)
        Dim p2 As XYZ = boundLine.GetEndPoint(1)
        Dim v As XYZ = (p2 - p1).Normalize

        Dim refIntr As ReferenceIntersector = New ReferenceIntersector(View3D)
        refIntr.TargetType = FindReferenceTarget.Face
        Dim lstConflicts As IList(Of ReferenceWithContext) = refIntr.Find(p1, v)

        For Each rwc As ReferenceWithContext In lstConflicts
            Dim r As Reference = rwc.GetReference
            Dim name As String = doc.GetElement(r).Name
            '---Distance de la référence...
            If boundLine.Distance(r.GlobalPoint) < 0.000000001 Then
                If (CsIntersectionUtils.InArray(hits, rwc) = False) Then
                    hits.Add(rwc)
                End If
            End If

        Next

        hits.Sort(New Comparison(Of ReferenceWithContext)(AddressOf CsIntersectionUtils.CompareReferencesWithContext))
        Return hits
    End Function

    ''' <summary>
    ''' Casts an element-target ray from the pipe start along its axis and drops the pipe itself.
    ''' Hits are kept in the order Find returns them, once per element, and then filtered by
    ''' IsClamp.
    ''' </summary>
    Private Function GetClampOnPipe(ByVal doc As Document, ByVal boundLine As Line, ByVal ePipe As Pipe, View3D As View3D) As List(Of FamilyInstance)
        Dim hits As List(Of Element) = New List(Of Element)
        Dim p1 As XYZ = boundLine.GetEndPoint(0)
        Dim p2 As XYZ = boundLine.GetEndPoint(1)
        Dim v As XYZ = (p2 - p1).Normalize

        Dim refIntr As ReferenceIntersector = New ReferenceIntersector(View3D)
        refIntr.TargetType = FindReferenceTarget.Element
        Dim conflicts As IList(Of ReferenceWithContext) = refIntr.Find(p1, v)

        For Each rwc As ReferenceWithContext In conflicts
            Dim r As Reference = rwc.GetReference
            Dim LinkedElem As Element = doc.GetElement(r)
            ' The pipe is excluded by Id so it can never be reported as a clamp.
            If Not LinkedElem.Id = ePipe.Id Then
                '---Distance de la référence...
                If boundLine.Distance(r.GlobalPoint) < 0.000000001 AndAlso Not hits.Any(Function(e As Element) e.Id = LinkedElem.Id) Then
                    hits.Add(LinkedElem)
                End If
            End If
        Next

        ' IsClamp with the text CLAMP decides which elements are clamps. Cast(Of FamilyInstance)
        ' expects every accepted element to be a FamilyInstance and throws InvalidCastException
        ' otherwise.
        Return hits.Where(Function(e As Element) IsClamp(e, "CLAMP")).Cast(Of FamilyInstance)().ToList()
    End Function

    ''' <summary>
    ''' Builds the report for one clamp and, on request, rewrites its stored data. It measures the
    ''' clamp's LocationPoint against the pipe's start point and loads the stored values through
    ''' CsDataClampsUtils with the same version and GUID as CmdEraseDatasClamp. It returns Failed,
    ''' with message set, only when the schema is missing and an error was flagged. StopInfos is set
    ''' from the user's choice in ShowInfosClamps.
    ''' </summary>
    Private Function GetInfosClamps(ByVal doc As Document, ByVal AddinVersion As String, ByRef message As String, ByVal ePipe As Pipe, ByVal eClamp As FamilyInstance, ByRef StopInfos As Boolean) As Result

        Dim pipeCurve As Autodesk.Revit.DB.Curve : pipeCurve = ePipe.GetCurve()
        Dim p1 As XYZ : Dim p2 As XYZ : p1 = pipeCurve.GetEndPoint(0) : p2 = pipeCurve.GetEndPoint(1)

        '---Location
        Dim clampLocation As LocationPoint : Dim PInstance As XYZ : Dim TransformInst As Transform

        ' The clamp must be point-based; a clamp with a curve location leaves clampLocation as
        ' Nothing.
        clampLocation = TryCast(eClamp.Location, LocationPoint)

        PInstance = clampLocation.Point() : Dim StrPointInst As String = PInstance.XyzToString(UnitDisplayType.Centimeter)

        TransformInst = eClamp.GetTransform()

        ' AngleOnPlaneTo gives an angle in radians, from 0 up to 2π, between the pipe direction
        ' and the clamp's local Z axis, measured in the plane whose normal is the negated local Y.
        ' A clamp whose Z axis points from pipe start to end gives 0; one facing the opposite way
        ' gives π, shown as 180°.
        Dim AngleToPlane As Double = (p2 - p1).AngleOnPlaneTo(TransformInst.BasisZ, TransformInst.BasisY.Negate)

        Dim DataExtention As CsDataClampsUtils = Nothing

        DataExtention = New CsDataClampsUtils(doc, AddinVersion, "2.0", "85779B6F-992E-4212-877A-E596EF5F3FD6", eClamp)
        With DataExtention
            If Not .SchemaExist AndAlso .AsError Then
                message = DataExtention.ErrorMessage : Return Result.Failed
            End If
        End With

        DataExtention.GetDatasExtention() '---Traitement Données StableRepresentation.

#Region "StableRepresentation..."
        ' Parsing the stored reference is only a check: the parsed result is not used, and a null
        ' or failed parse is reported in a dialog without stopping the report.
        Try
            Dim cReference As Reference = Reference.ParseFromStableRepresentation(doc, DataExtention.StableRepresentation)
            If cReference Is Nothing Then
                TaskDialog.Show("ParseReference", "Reference is Null.")
            End If
        Catch ex As Autodesk.Revit.Exceptions.ArgumentNullException
            TaskDialog.Show("ParseReference", "Erreur ParseFromStableRepresentation : ArgumentNullException " & vbCrLf & ex.Message)
        Catch ex As Autodesk.Revit.Exceptions.ArgumentException
            TaskDialog.Show("ParseReference", "Erreur ParseFromStableRepresentation : ArgumentException " & vbCrLf & ex.Message)
        Catch ex As System.Exception
            TaskDialog.Show("ParseReference", "Erreur ParseFromStableRepresentation : System.Exception " & vbCrLf & ex.Message)
        End Try
#End Region

#Region "Infos Clamps..."
        ' The stored distance and position are printed above the values measured now from the
        ' clamp, so the user can compare them before deciding to update.
        Dim sBuilder As New StringBuilder
        With sBuilder
            .AppendLine("DataExtentions Infos :")
            .AppendLine("Distance depuis StartPoint : " & DataExtention.LenghtOfStartElement.FeetToCentimeter.ToString & "cm")
            .AppendLine("PositionOfPipe : " & DataExtention.PositionOfElement.XyzToString(UnitDisplayType.Centimeter) & "( Unité en cm)")
            .AppendLine("PositionOfFace : " & DataExtention.PositionOfFace.XyzToString(UnitDisplayType.Centimeter) & "( Unité en cm)")
            .AppendLine("StableRepresentation : " & DataExtention.StableRepresentation)
            .AppendLine("")
            .AppendLine("Colliers Infos :")
            ' The clamp's d parameter, held in feet internally, is shown in millimetres.
            .AppendLine("Diamètre : " & eClamp.LookupParameter("d").AsDouble.FeetToMilimeter(2).ToString & "mm")
            .AppendLine("AngleToPlane (doit être 0°): " & AngleToPlane.ToDegrees(8).ToString & "°")
            .AppendLine("Distance depuis StartPoint : " & p1.DistanceTo(clampLocation.Point).FeetToCentimeter.ToString & "cm")
            .AppendLine("PositionOfPipe : " & clampLocation.Point.XyzToString(UnitDisplayType.Centimeter) & "cm")
            Dim UpdateDatas As Boolean = False
            ' UpdateDatas is True only when the verification box was ticked. The current distance
            ' from the pipe start and the clamp point then replace the stored values, and
            ' UpdateDatasExtention runs inside the caller's transaction.
            StopInfos = ShowInfosClamps(sBuilder, UpdateDatas) : If UpdateDatas Then
                DataExtention.LenghtOfStartElement = p1.DistanceTo(clampLocation.Point)
                DataExtention.PositionOfElement = clampLocation.Point
                DataExtention.UpdateDatasExtention()
            End If
        End With

        Return Result.Succeeded
#End Region

    End Function

    ''' <summary>
    ''' Shows the report and returns True only when the second command link, the stop link, is
    ''' chosen. With AllowCancellation False the dialog closes only through one of the two links.
    ''' UpdateDatas is only ever set to True, never reset, so the caller passes False in.
    ''' </summary>
    Public Function ShowInfosClamps(ByVal sBuilder As StringBuilder, ByRef UpdateDatas As Boolean) As Boolean

        Dim td As New TaskDialog("Informations des colliers")
        td.Id = "{2749f665-184e-4767-a30e-25747702189a}"

        ' Set icon...
        td.MainIcon = TaskDialogIcon.TaskDialogIconInformation
        ' Set text...
        td.TitleAutoPrefix = False
        td.AllowCancellation = False
        td.MainInstruction = sBuilder.ToString
        td.MainContent = "MainContent"
        td.FooterText = "Choisissez l'action à exécuter..."
        td.ExpandedContent = "ExpandedContent : "

        td.VerificationText = "Appliquer pour tout..."

        td.AddCommandLink(TaskDialogCommandLinkId.CommandLink1, "Informations du collier Suivant")
        td.AddCommandLink(TaskDialogCommandLinkId.CommandLink2, "Stopper les informations")
        td.DefaultButton = TaskDialogResult.CommandLink1

        Dim tdResult As TaskDialogResult = td.Show

        If Not td.VerificationText Is Nothing Then
            If td.VerificationText <> String.Empty Then
                If td.WasVerificationChecked Then
                    UpdateDatas = True
                End If
            End If
        End If

        Return tdResult = TaskDialogResult.CommandLink2

    End Function

#End Region

End Class
End Namespace
