' Revit external command that shows a picked pipe fitting's family size table next to the
' fitting's current diameters. It reads length parameters named d and d1 to d4 from the instance,
' converts them to millimetres, loads the table through CsLookupTableDim and opens the
' CFListLookupTable dialog with both values plus the Revit version number. Nothing in the document
' is changed, so no transaction is started; pressing Esc during the pick cancels.
Imports Autodesk.Revit.Attributes
Imports Autodesk.Revit.DB
Imports Autodesk.Revit.UI
Imports Autodesk.Revit.UI.Selection
Imports Gravity.API.Common
Imports Autodesk.Revit.DB.Mechanical
Imports Gravity.API.Parameter.Tools
<Transaction(TransactionMode.Manual), Regeneration(RegenerationOption.Manual), Journaling(JournalingMode.UsingCommandData)>
Public Class CmdListLookupTable
    Implements IExternalCommand

    Public Function Execute(commandData As ExternalCommandData,
                      ByRef message As String,
                      elements As ElementSet) As Result Implements IExternalCommand.Execute
        Dim uiApplication As UIApplication = commandData.Application
        Dim uidoc As UIDocument = uiApplication.ActiveUIDocument
        Dim app As Autodesk.Revit.ApplicationServices.Application = uiApplication.Application
        Dim doc As Document = uidoc.Document

        ' Pick an element   

        Dim eFamilyInstance As FamilyInstance = Nothing

        Dim e As Element

        Dim name As String = String.Empty

        Try
            Dim dtTableDimensions As DataTable

            ' Only OperationCanceledException from PickObject is caught; any other exception in
            ' this block leaves Execute.
            Dim r As Reference = uidoc.Selection.PickObject(ObjectType.Element, New FittingConnectedSelectionFilter, "Sélectionnez un raccord de canalisation...")

            If r IsNot Nothing Then
                e = doc.GetElement(r.ElementId)
                eFamilyInstance = DirectCast(e, FamilyInstance)

                Dim Family As Family = eFamilyInstance.Symbol.Family
                Dim MepModel As MEPModel = eFamilyInstance.MEPModel
                ''--
                Dim FittingPartType As Autodesk.Revit.DB.PartType
                If TypeOf MepModel Is Autodesk.Revit.DB.Mechanical.MechanicalFitting Then
                    Dim FittingInstance As Autodesk.Revit.DB.Mechanical.MechanicalFitting = MepModel
                    FittingPartType = FittingInstance.PartType

                End If
                ''--

                Dim ListParameterName As String() = System.Enum.GetNames(GetType(Autodesk.Revit.DB.BuiltInParameter))

                Dim elemParaUtils As New ElementParametersUtils(eFamilyInstance)
                Dim Cnx_Params As Gravity.API.Parameter.Tools.ElementParameters = elemParaUtils.ElementParameters

                Dim CollDiameter As New List(Of Double)

                Dim para As Autodesk.Revit.DB.Parameter = Nothing

                ' Parameters are found by name, so a fitting with d, d1 and d2 yields three values
                ' in that order; missing names and non-length parameters are skipped, and the list
                ' can end up empty.
                para = ParameterUtils.FindParaByName(eFamilyInstance.Parameters, "d")

                If para IsNot Nothing Then
                    If para.Definition.GetDataType = SpecTypeId.Length Then
                        CollDiameter.Add(para.AsDouble.FeetToMilimeter(2))
                    End If
                End If
                ' At most five diameters are gathered: d first, then d1 through d4; a parameter
                ' named d5 is never read.
                For i = 1 To 4
                    para = ParameterUtils.FindParaByName(eFamilyInstance.Parameters, "d" & i.ToString)
                    If para IsNot Nothing Then
                        If para.Definition.GetDataType = SpecTypeId.Length Then
                            CollDiameter.Add(para.AsDouble.FeetToMilimeter(2))
                        End If
                    End If

                Next

                Dim mItemCount As Integer = CollDiameter.Count

                Dim dtClass As New CsLookupTableDim(doc, e, True)

                If dtClass.TableDimExist Then
                    ' A table that exists but cannot be loaded cancels with no message, unlike the
                    ' missing-table case below.
                    If dtClass.FamilySizeTable Is Nothing Then
                        Return Result.Cancelled
                    End If
                    'Get rows Of dimensions With concatened values
                    dtTableDimensions = dtClass.SetToDataTableDim(dtClass.FamilySizeTable)
                Else
                    Autodesk.Revit.UI.TaskDialog.Show("LookupTableDim", "Aucune table des dimensions trouvée !.")
                    Return Result.Cancelled
                End If
                dtClass = Nothing
                ' The dialog receives the table rows and the diameter list; its result is ignored
                ' and the command returns Succeeded once it closes.
                Dim DlgListLookupTable As New CFListLookupTable With {.VersionNumber = app.VersionNumber, .DataSource = dtTableDimensions, .ListDiameters = CollDiameter}
                DlgListLookupTable.ShowDialog()
            Else
                Return Result.Cancelled
            End If

        Catch ex As Autodesk.Revit.Exceptions.OperationCanceledException

            Return Result.Cancelled
        End Try

        Return Result.Succeeded

    End Function

End Class
