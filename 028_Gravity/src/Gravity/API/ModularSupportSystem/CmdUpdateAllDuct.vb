' Walks every duct in the active project and refreshes the clamps linked to it. For each duct that
' carries extended data, Execute opens a transaction and fills the stored length and end points
' when the stored length is 0. UpdateClampSystemType then visits the clamp ids kept in the duct's
' entity, refreshes each clamp's data and copies the duct system's type into the clamp. An
' exception rolls back only that duct and is counted, and the number of failures is shown at the
' end. Option Compare Text makes the parameter-name match case-insensitive.
Option Compare Text
Imports System.Collections.Generic
Imports System.Linq
Imports Autodesk.Revit.Attributes
Imports Autodesk.Revit.UI
Imports Autodesk.Revit.DB
Imports Gravity.API.Common
Imports Gravity.API.DataExtention
Imports Autodesk.Revit.DB.Mechanical
Imports Autodesk.Revit.DB.ExtensibleStorage


Namespace Gravity.API.ModularSupportSystem
<Transaction(TransactionMode.Manual)>
<Regeneration(RegenerationOption.Manual)>
<Journaling(JournalingMode.UsingCommandData)>
Public Class CmdUpdateAllDuct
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


        Dim ShemaGuid = New System.Guid("B9B82BF7-569E-4B6E-B436-0B54EA871BDB")
        ' Schema.Lookup returns Nothing when no schema with this GUID is loaded. The same GUID
        ' text is passed to CsDataDuctsUtils inside the loop.
        Dim DuctSchema As Schema = Schema.Lookup(ShemaGuid)


        'Recherche des gaines
        Dim eDuct As Duct = Nothing
        Dim FilColl As New FilteredElementCollector(Doc)
        Dim lstDucts As List(Of Element) = FilColl.OfClass(GetType(Duct)).ToList
        Dim dlg As New TaskDialog("Recherche des gaines")
        Dim CountDuct As Integer = lstDucts.Count
        ' With no ducts the command tells the user and stops as Cancelled; otherwise it shows the
        ' count and goes on.
        If CountDuct > 0 Then
            dlg.MainIcon = TaskDialogIcon.TaskDialogIconInformation
            With dlg
                .MainContent = CountDuct.ToString & " gaine(s) a été trouvé dans ce document..."
                .Show()
            End With
        Else
            dlg.MainIcon = TaskDialogIcon.TaskDialogIconInformation
            dlg.MainContent = "Aucune gaine a été trouvé dans ce documemt..."
            dlg.Show()
            Return Result.Cancelled
        End If

        Dim Counter As Integer = 0
        Dim ECData As CsDataDuctsUtils = Nothing
        Dim strMessage As String = "{0} de " & CountDuct.ToString & " ..."
        Dim hWnd As IntPtr = Uiapp.MainWindowHandle
        Using sdg = New ProgressDialog("Mise à jour des gaines...", strMessage, CountDuct, hWnd)


            For Each eDuct In lstDucts
                ECData = New CsDataDuctsUtils(Doc, RevitVersion, "2.0", "B9B82BF7-569E-4B6E-B436-0B54EA871BDB", eDuct)
                ' Ducts without stored data get no transaction and are not counted as failures,
                ' but they still advance the progress bar.
                If ECData.AsData Then
                    ECData.GetDatasExtention()

                    ' One transaction per duct, so a failure on one duct does not undo the ducts
                    ' already committed.
                    Using transaction As Transaction = New Transaction(commandData.Application.ActiveUIDocument.Document, "Update Duct...")
                        transaction.Start()
                        Try
                            'Set length
                            If ECData.DuctLength = 0 Then
                                Dim dblLength As Double = eDuct.Parameter(BuiltInParameter.CURVE_ELEM_LENGTH).AsDouble.FeetToCentimeter
                                SetDuctNewLengthAndPoints(DuctSchema, eDuct, dblLength)
                            End If
                            'Update type system
                            UpdateClampSystemType(Doc, DuctSchema, eDuct)
                            transaction.Commit()
                        Catch ex As Exception
                            ' Any exception in the block above is caught here, including one from
                            ' a failed cast or a duct with no system in UpdateClampSystemType. All
                            ' changes for this duct are undone and it is added to the failure
                            ' count.
                            transaction.RollBack()
                            Counter += 1
                        End Try
                    End Using
                End If
                sdg.Increment()
            Next
        End Using

        If Counter > 0 Then
            TaskDialog.Show("Mise à jour des gaines", Counter.ToString & " gaine(s) n'ont pas pu être mise(s) à jour...")
        End If

        ' Succeeded is returned even when some ducts failed; the failures are only reported in the
        ' dialog above.
        Return Result.Succeeded
    End Function

    Public Function IsCommandAvailable(applicationData As UIApplication, selectedCategories As CategorySet) As Boolean Implements IExternalCommandAvailability.IsCommandAvailable
        If applicationData.ActiveUIDocument Is Nothing Then
            Return False
        Else
            Return Not applicationData.ActiveUIDocument.Document.IsFamilyDocument
        End If
    End Function


    Private Sub SetDuctNewLengthAndPoints(DuctSchema As Schema, eDuct As Duct, NewLength As Double)

        ' For an element with no entity of this schema, GetEntity returns an entity whose Schema
        ' is Nothing, so the block below is skipped.
        Dim entity As Entity = eDuct.GetEntity(DuctSchema)

        If (DuctSchema IsNot Nothing) AndAlso (entity.Schema IsNot Nothing) Then

            Dim Line As Curve = eDuct.GetCurve

            'Update legnth field
            entity.Set(Of Double)(DuctSchema.GetField("Length"), NewLength, UnitTypeId.Centimeters)

            'Update legnth Start and End points 
            entity.Set(Of XYZ)(DuctSchema.GetField("StartPoint"), Line.GetEndPoint(0), UnitTypeId.Centimeters)
            ' Start and end come from curve endpoints 0 and 1, so they follow the duct's own
            ' direction.
            entity.Set(Of XYZ)(DuctSchema.GetField("EndPoint"), Line.GetEndPoint(1), UnitTypeId.Centimeters)


            ' Changes to the entity are kept on the duct only once SetEntity writes it back.
            eDuct.SetEntity(entity)
        End If
    End Sub

    'Set new system type
    Private Sub UpdateClampSystemType(doc As Document, DuctSchema As Schema, eDuct As Duct)

        Dim entity As Entity = eDuct.GetEntity(DuctSchema)

        If (DuctSchema IsNot Nothing) AndAlso (entity.Schema IsNot Nothing) Then

            'Update associated attachments
            Dim clamps As IList(Of ElementId) = entity.Get(Of IList(Of ElementId))(DuctSchema.GetField("ClampIds"))
            ' Invalid ids and ids that no longer resolve to an element are skipped instead of
            ' failing the duct.
            For Each ClampId As ElementId In clamps

                If ClampId = ElementId.InvalidElementId Then Continue For

                ' DirectCast throws if the id names an element that is not a FamilyInstance. That
                ' exception reaches Execute and rolls back the whole duct.
                Dim eClamp As FamilyInstance = DirectCast(doc.GetElement(ClampId), FamilyInstance)
                If eClamp Is Nothing Then Continue For

                Dim ClampSchema_Guid_V2 As String = "85779B6F-992E-4212-877A-E596EF5F3FD6"
                Dim ClampData_V2 As New CsDataClampsUtils(doc, doc.Application.VersionNumber, "2.0", ClampSchema_Guid_V2, eClamp)

                ' Stored clamp data is read only when present. UpdateReference then runs with this
                ' object, and UpdateDatasExtention writes the result back to the clamp.
                With ClampData_V2
                    If .AsData Then
                        .GetDatasExtention()
                    End If

                    CsUpdaterUtils.UpdateReference(doc, eClamp, ClampData_V2)

                    .UpdateDatasExtention()

                End With

                'Synchronise attribut de la famille avec l'attribut
                For Each eParameter As Parameter In eClamp.Parameters
                    ' Only the first parameter with this name is set. Its value is the display
                    ' text of the Type parameter on the duct's MEP system.
                    If eParameter.Definition.Name = "Type System Dependency" Then
                        eParameter.Set(eDuct.MEPSystem.LookupParameter("Type").AsValueString)
                        Exit For
                    End If
                Next


            Next
        End If
    End Sub


End Class
End Namespace
