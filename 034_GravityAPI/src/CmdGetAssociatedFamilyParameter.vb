' Lists, for every connector element in the active family document, which of its parameters are
' driven by a family parameter. Execute collects all ConnectorElement instances and walks each
' one's ordered parameters. For each parameter it scans every family parameter's associated
' parameters for one with the same id owned by that same connector. It gathers each match as a
' text line and shows them together in one task dialog. All the work sits inside one manual
' transaction that is committed after the dialog closes, or rolled back when anything throws.
Imports System.Collections.Generic
Imports System.Linq
Imports System.Text

Imports Autodesk.Revit.Attributes
Imports Autodesk.Revit.UI
Imports Autodesk.Revit.DB

Imports Gravity.API.Common

''' <summary>
''' Manual transaction mode means Revit opens no transaction for this command, so Execute must start
''' and end its own.
''' </summary>
<Autodesk.Revit.Attributes.Transaction(TransactionMode.Manual),
     Autodesk.Revit.Attributes.Regeneration(RegenerationOption.Manual),
     Autodesk.Revit.Attributes.Journaling(JournalingMode.UsingCommandData)>
Public Class CmdGetAssociatedFamilyParameter
    Implements IExternalCommand

    Public Function Execute(commandData As ExternalCommandData, ByRef message As String, elements As ElementSet) As Result Implements IExternalCommand.Execute

        Dim uiapp As UIApplication = commandData.Application
        Dim uidoc As UIDocument = uiapp.ActiveUIDocument
        Dim app As Autodesk.Revit.ApplicationServices.Application = uiapp.Application
        Dim doc As Document = uidoc.Document

        Dim collectParameterMappings As New System.Text.StringBuilder

        ' The transaction is opened on the same active document that doc refers to.
        Dim t As New Transaction(commandData.Application.ActiveUIDocument.Document, "GetAssociatedFamilyParameter")

        Try
            t.Start()

            'We get the ConnectorElements from the Family Document using the helper "CsConnectorUtils" 
            Dim ConnectorElementList As List(Of Element) = CsConnectorUtils.GetConnectorElements(doc, False).ToList()

            ' FamilyManager holds the family's parameters, which are what the connector parameters
            ' are matched against below.
            Dim FamMan As FamilyManager = doc.FamilyManager

            ' Passes a filter to get the element
            ' Attention cette version ne traite pas les objets imbriqués !
            Dim filterCE As ElementClassFilter = New ElementClassFilter(GetType(ConnectorElement))
            ' Every ConnectorElement in the document is collected, whatever host geometry it
            ' belongs to.
            Dim coll As IList(Of Element) = New FilteredElementCollector(doc).WherePasses(filterCE).ToElements

            ' iterate through elements by using For Each loop and list parameter set

            For Each ce As ConnectorElement In coll

                ' GetOrderedParameters gives the parameters in the order the properties palette
                ' shows them, so the output lines follow that order.
                Dim parameterSet As IList(Of Autodesk.Revit.DB.Parameter) = ce.GetOrderedParameters()
                For Each p As Autodesk.Revit.DB.Parameter In parameterSet
                    FamMan.GetAssociatedFamilyParameter(p)

                    ' For each connector parameter p, every family parameter and each parameter
                    ' associated with it is scanned, so the cost grows with connectors times
                    ' parameters times family parameters times their associations.
                    For Each item As FamilyParameter In doc.FamilyManager.Parameters
                        Dim itemParameterName = item.Definition.Name  'name of the family type parameter like "Height" 
                        For Each linkedParameter As Autodesk.Revit.DB.Parameter In item.AssociatedParameters

                            ' The owner check is needed because built-in parameters share one id
                            ' across elements. Without it, two connectors that both have a
                            ' diameter driven by "D" would each report the other's association as
                            ' well.
                            If p.Id = linkedParameter.Id And linkedParameter.Element.Id = ce.Id Then
                                ' Each line reads connector parameter name, then family parameter
                                ' name, e.g. "Diameter <-> D". A connector parameter linked to
                                ' nothing adds no line.
                                collectParameterMappings.AppendLine(linkedParameter.Definition.Name & " <-> " & item.Definition.Name)

                            End If

                        Next

                    Next

                Next

            Next

            ' With no associations found, the dialog opens with empty content. TitleAutoPrefix
            ' False keeps the title free of the add-in name prefix.
            Dim taskD As New TaskDialog("Parameter associations") With {
                .MainContent = collectParameterMappings.ToString(),
                .TitleAutoPrefix = False
                }
            taskD.Show()

            t.Commit()
        Catch e As Exception
            ' Rolling back before reporting leaves the document unchanged, and the error title
            ' comes from the project resources.
            t.RollBack()
            TaskDialog.Show(My.Resources.Resources.Com_MsgErrorTitle, e.Message)
            Return Result.Failed
        End Try

        Return Result.Succeeded

    End Function

End Class
