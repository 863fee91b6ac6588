' Revit external command that erases the clamp data stored on chosen family instances. It uses the
' current selection, or asks the user to pick elements through ClampSelectionFilter when nothing
' is selected. It then checks that the extensible-storage schema with the fixed GUID is loaded.
' Inside a single transaction each selected FamilyInstance is wrapped in a CsDataClampsUtils,
' which reads the data with GetDatasExtention and erases it only when AsData reports data present.
' Any exception rolls the whole transaction back, so either all erasures are kept or none.
#Region "Namespaces"
Imports System

Imports Autodesk.Revit
Imports Autodesk.Revit.ApplicationServices
Imports Autodesk.Revit.DB
Imports Autodesk.Revit.UI
Imports Autodesk.Revit.UI.Selection
Imports Autodesk.Revit.Attributes
Imports Autodesk.Revit.DB.ExtensibleStorage

Imports Gravity.API.Common
Imports Gravity.API.DataExtention

Imports System.Collections.Generic
#End Region

Namespace Gravity.API.ModularSupportSystem
''' <summary>
''' Manual transaction mode lets Execute open its own Transaction, and IsCommandAvailable decides
''' where Revit enables the command.
''' </summary>
<Transaction(TransactionMode.Manual), Regeneration(RegenerationOption.Manual), Journaling(JournalingMode.NoCommandData)> _
Public Class CmdEraseDatasClamp
    Implements IExternalCommand, IExternalCommandAvailability

#Region "Execute"

    Public Function Execute(ByVal commandData As ExternalCommandData, ByRef message As String, ByVal elements As ElementSet) As Result Implements IExternalCommand.Execute

        Dim sBuilder As String = String.Empty : Dim Versionname As String = String.Empty

        Dim uiapp As UIApplication = commandData.Application : Dim uidoc As UIDocument = uiapp.ActiveUIDocument
        Dim app As Autodesk.Revit.ApplicationServices.Application = uiapp.Application : Dim doc As Document = uidoc.Document
        Dim AddinVersion As String = app.VersionNumber

        Dim dataSchema As Schema = Nothing : Dim eClamp As FamilyInstance = Nothing

#Region "Sélection des colliers"
        '---Sélection des colliers...
        Dim cltSelectedIds As ICollection(Of ElementId) = New List(Of ElementId)
        Dim sel As Autodesk.Revit.UI.Selection.Selection = uidoc.Selection
        ' Preselected elements are used as they are, without passing through the clamp filter; the
        ' user is prompted only when the selection is empty.
        cltSelectedIds = uidoc.Selection.GetElementIds()
        If (cltSelectedIds.Count = 0) Then
            ' PickObjects throws when the user presses Escape; the Catch turns that, and any other
            ' pick failure, into Cancelled.
            Try
                Dim pickedRefs As IList(Of Reference) = _
                    uidoc.Selection.PickObjects(ObjectType.Element, New ClampSelectionFilter, _
                    "Sélectionnez un collier ou plusieurs colliers. ESC pour annuler.")

                If (Not pickedRefs Is Nothing) Then
                    For Each rf As Reference In pickedRefs
                        cltSelectedIds.Add(rf.ElementId)
                    Next rf
                Else
                    Return Result.Cancelled
                End If

            Catch ex As Exception
                'on Cancel
                Return Result.Cancelled
            End Try
        End If

#End Region

#Region "Clean des colliers"
        '---Look for Schema Exist...
        Dim lstSchema As IList(Of Schema) = Schema.ListSchemas()
        Dim schemaGuid As New Guid("85779B6F-992E-4212-877A-E596EF5F3FD6")

        ' Lookup returns Nothing when the GUID is not among the loaded schemas, and the command
        ' then ends as Failed with the message that Revit shows to the user.
        If lstSchema.Count <> 0 Then
            '---This document contains the schema...
            dataSchema = Schema.Lookup(schemaGuid)
        End If
        If dataSchema Is Nothing Then
            sBuilder = "Schéma non trouvé dans ce document..." : message = "Efface les datas de colliers..." & vbCrLf & sBuilder : Return Result.Failed
        Else
            '---Execute the Transaction...
            Using t As Transaction = New Transaction(commandData.Application.ActiveUIDocument.Document, "Efface les datas de colliers")
                t.Start()

                Try
                    If (cltSelectedIds.Count > 0) Then
                        For Each elId As ElementId In cltSelectedIds
                            Dim e As Element = doc.GetElement(elId)

                            ' Elements that are not family instances are skipped without a
                            ' message.
                            If TypeOf e Is FamilyInstance Then
                                eClamp = TryCast(e, FamilyInstance)

                                ' The same version string and GUID are passed in
                                ' CmdFindClamps.GetInfosClamps, so both commands work on the same
                                ' stored data.
                                Dim Clean As CsDataClampsUtils = _
                                    New CsDataClampsUtils(doc, AddinVersion, "2.0", "85779B6F-992E-4212-877A-E596EF5F3FD6", eClamp)

                                Clean.GetDatasExtention() '---Traitement Données StableRepresentation.
                                If Clean.AsData Then
                                    Clean.EraseDatas()
                                End If
                                Clean = Nothing

                            End If
                        Next elId
                    End If

                    ' Commit is reached only when every element was processed without an
                    ' exception; an error on any clamp also rolls back the erasures already done
                    ' for earlier ones.
                    t.Commit()
                Catch ex As Exception
                    t.RollBack()
                    TaskDialog.Show(My.Resources.Com_MsgErrorTitle, ex.Message)
                    Return Result.Failed
                End Try
            End Using
            Return Result.Succeeded

        End If
#End Region

    End Function

    ''' <summary>
    ''' The command is available only when an open document is a project; family documents and the
    ''' no-document case return False.
    ''' </summary>
    Public Function IsCommandAvailable(ByVal applicationData As UIApplication, ByVal selectedCategories As CategorySet) As Boolean Implements IExternalCommandAvailability.IsCommandAvailable
        If Not applicationData.ActiveUIDocument Is Nothing Then
            Return Not applicationData.ActiveUIDocument.Document.IsFamilyDocument
        Else
            Return False
        End If
    End Function

#End Region

End Class
End Namespace
