' Goes through every pipe in the active project and refreshes the clamps attached to it. For each
' pipe holding extended data, Execute runs one transaction that fills the stored length and end
' points when the stored length is 0. UpdateClampSystemType then reads the clamp ids from the
' pipe's entity, refreshes each clamp's data and writes the pipe system's type into the clamp. A
' pipe that throws is rolled back on its own and counted, and the count is reported at the end.
' Option Compare Text makes the parameter-name comparison ignore case.
Option Compare Text
Imports System.Collections.Generic
Imports System.Linq
Imports Autodesk.Revit.Attributes
Imports Autodesk.Revit.UI
Imports Autodesk.Revit.DB
Imports Gravity.API.Common
Imports Gravity.API.DataExtention
Imports Autodesk.Revit.DB.Plumbing
Imports Autodesk.Revit.DB.ExtensibleStorage


Namespace Gravity.API.ModularSupportSystem
<Transaction(TransactionMode.Manual)>
<Regeneration(RegenerationOption.Manual)>
<Journaling(JournalingMode.UsingCommandData)>
Public Class CmdUpdateAllPipe
    Implements IExternalCommand
    Implements IExternalCommandAvailability


    Public Function Execute(ByVal commandData As ExternalCommandData,
                            ByRef message As String,
                            ByVal elements As ElementSet) As Result Implements IExternalCommand.Execute

        Dim SchemaGuid As String = String.Empty
        Dim DescriptionPath As String = String.Empty


        'Variables Revit Application
        Dim Uidoc As UIDocument = Nothing
        Dim Doc As Document = Nothing
        Dim Uiapp As UIApplication = commandData.Application
        Dim App As Autodesk.Revit.ApplicationServices.Application = Uiapp.Application
        Uidoc = Uiapp.ActiveUIDocument
        Doc = Uidoc.Document
        Dim RevitVersion As String = App.VersionNumber


        Dim ShemaGuid = New System.Guid("3768B191-8490-4ED0-BB6E-175DC6E4E68E")
        ' Lookup gives Nothing if no schema with this GUID is loaded. The same GUID string is
        ' handed to CsDataPipesUtils for every pipe below.
        Dim PipeSchema As Schema = Schema.Lookup(ShemaGuid)


        'Recherche de tuyaux
        Dim ePipe As Pipe = Nothing
        Dim FilColl As New FilteredElementCollector(Doc)
        Dim lstPipes As List(Of Element) = FilColl.OfClass(GetType(Pipe)).ToList
        Dim dlg As New TaskDialog("Recherche des tuyaux")
        Dim CountPipe As Integer = lstPipes.Count
        ' No pipes means a message and a Cancelled result; otherwise the count is shown and the
        ' update continues.
        If CountPipe > 0 Then
            dlg.MainIcon = TaskDialogIcon.TaskDialogIconInformation
            With dlg
                .MainContent = CountPipe.ToString & " tuyau(x) a été trouvé dans ce document..."
                .Show()
            End With
        Else
            dlg.MainIcon = TaskDialogIcon.TaskDialogIconInformation
            dlg.MainContent = "Aucun tuyau a été trouvé dans ce documemt..."
            dlg.Show()
            Return Result.Cancelled
        End If

        Dim Counter As Integer = 0
        Dim sCabData As CsDataPipesUtils = Nothing

        Dim strMessage As String = "{0} de " & CountPipe.ToString & " ..."
        Dim hWnd As IntPtr = Uiapp.MainWindowHandle
        Using sdg = New ProgressDialog("Mise à jour des canalisations...", strMessage, CountPipe, hWnd)


            For Each ePipe In lstPipes
                sCabData = New CsDataPipesUtils(Doc, RevitVersion, "2.0", "3768B191-8490-4ED0-BB6E-175DC6E4E68E", ePipe)
                ' Pipes with no stored data are passed over without a transaction or a failure
                ' count, yet the progress bar still moves on for them.
                If sCabData.AsData Then

                    sCabData.GetDatasExtention()

                    ' Each pipe has its own transaction, so pipes already committed stay updated
                    ' if a later one fails.
                    Using transaction As Transaction = New Transaction(commandData.Application.ActiveUIDocument.Document, "Update Pipe...")
                        transaction.Start()
                        Try
                            'Set length
                            If sCabData.PipeLength = 0 Then
                                Dim dblLength As Double = ePipe.Parameter(BuiltInParameter.CURVE_ELEM_LENGTH).AsDouble.FeetToCentimeter
                                SetPipeNewLengthAndPoints(PipeSchema, ePipe, dblLength)
                            End If
                            'Update type system
                            UpdateClampSystemType(Doc, PipeSchema, ePipe)
                            transaction.Commit()
                        Catch ex As Exception
                            ' Anything thrown above, such as a cast of a non-family-instance clamp
                            ' or a pipe with no MEP system, lands here. All of this pipe's changes
                            ' are undone and it is counted as failed.
                            transaction.RollBack()
                            Counter += 1
                        End Try
                    End Using
                End If
                sdg.Increment()
            Next
        End Using

        If Counter > 0 Then
            TaskDialog.Show("Mise à jour des canalisations", Counter.ToString & " tuyau(x) n'ont pas pu être mis à jour...")
        End If

        ' The result is Succeeded even with failures; those are only shown in the message above.
        Return Result.Succeeded
    End Function


    Public Function IsCommandAvailable(applicationData As UIApplication, selectedCategories As CategorySet) As Boolean Implements IExternalCommandAvailability.IsCommandAvailable
        If applicationData.ActiveUIDocument Is Nothing Then
            Return False
        Else
            Return Not applicationData.ActiveUIDocument.Document.IsFamilyDocument
        End If
    End Function

    Private Sub SetPipeNewLengthAndPoints(PipeSchema As Schema, ePipe As Pipe, NewLength As Double)

        ' A pipe with no entity of this schema yields one whose Schema is Nothing, so the update
        ' below does not run for it.
        Dim entity As Entity = ePipe.GetEntity(PipeSchema)

        If (PipeSchema IsNot Nothing) AndAlso (entity.Schema IsNot Nothing) Then

            Dim Line As Curve = ePipe.GetCurve

            'Update legnth field
            entity.Set(Of Double)(PipeSchema.GetField("Length"), NewLength, UnitTypeId.Centimeters)

            'Update legnth Start and End points 
            entity.Set(Of XYZ)(PipeSchema.GetField("StartPoint"), Line.GetEndPoint(0), UnitTypeId.Centimeters)
            ' Endpoint 0 becomes StartPoint and endpoint 1 becomes EndPoint, matching the pipe
            ' curve's direction.
            entity.Set(Of XYZ)(PipeSchema.GetField("EndPoint"), Line.GetEndPoint(1), UnitTypeId.Centimeters)


            ' The edited entity only takes effect on the pipe after SetEntity stores it again.
            ePipe.SetEntity(entity)
        End If
    End Sub

    'Set new system type
    Private Sub UpdateClampSystemType(doc As Document, PipeSchema As Schema, ePipe As Pipe)

        Dim entity As Entity = ePipe.GetEntity(PipeSchema)

        If (PipeSchema IsNot Nothing) AndAlso (entity.Schema IsNot Nothing) Then

            'Update associated attachments
            Dim clamps As IList(Of ElementId) = entity.Get(Of IList(Of ElementId))(PipeSchema.GetField("ClampIds"))
            ' Each stored clamp id is checked; invalid ids and ids whose element is gone are
            ' skipped.
            For Each ClampId As ElementId In clamps

                If ClampId = ElementId.InvalidElementId Then Continue For

                ' If the element is not a FamilyInstance, DirectCast throws, and Execute rolls
                ' back the whole pipe.
                Dim eClamp As FamilyInstance = DirectCast(doc.GetElement(ClampId), FamilyInstance)
                If eClamp Is Nothing Then Continue For

                Dim ClampSchema_Guid_V2 As String = "85779B6F-992E-4212-877A-E596EF5F3FD6"
                Dim ClampData_V2 As New CsDataClampsUtils(doc, doc.Application.VersionNumber, "2.0", ClampSchema_Guid_V2, eClamp)

                ' Existing clamp data is loaded only if the clamp has it. UpdateReference works
                ' from this object, and UpdateDatasExtention then saves it on the clamp.
                With ClampData_V2
                    If .AsData Then
                        .GetDatasExtention()
                    End If

                    CsUpdaterUtils.UpdateReference(doc, eClamp, ClampData_V2)

                    .UpdateDatasExtention()

                End With

                'Synchronise attribut de la famille avec l'attribut
                For Each eParameter As Parameter In eClamp.Parameters
                    ' Stops at the first parameter with this name. It receives the Type
                    ' parameter's display text from the pipe's MEP system.
                    If eParameter.Definition.Name = "Type System Dependency" Then
                        eParameter.Set(ePipe.MEPSystem.LookupParameter("Type").AsValueString)
                        Exit For
                    End If
                Next


            Next
        End If
    End Sub

End Class
End Namespace
