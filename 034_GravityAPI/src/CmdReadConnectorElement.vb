' External Revit command that has the user pick a pipe fitting side, passes the pick reference to
' Common.CsConnectorUtils.SelNearConnector, and takes the Owner of what GetIsConnectedAt returns
' for that connector. It then starts and commits a Transaction named "Disconnecte 2 éléments".
' Pressing Escape during the pick returns Cancelled. An exception inside the transaction is rolled
' back and shown in a task dialog, and the command returns Failed.
#Region "imports"
Imports Autodesk.Revit.Attributes
Imports Autodesk.Revit.Exceptions
Imports Autodesk.Revit.UI.Selection
Imports PREVIEW = Autodesk.Revit.DB.Element
Imports DB = Autodesk.Revit.DB
Imports UI = Autodesk.Revit.UI
#End Region
''' <summary>
''' With TransactionMode.Manual, Execute must open its own Transaction on the document, and the
''' journaling mode keeps command data out of Revit journals.
''' </summary>
<Transaction(TransactionMode.Manual)>
<Regeneration(RegenerationOption.Manual)>
<Journaling(JournalingMode.NoCommandData)>
Public Class CmdReadConnectorElement
    Implements Autodesk.Revit.UI.IExternalCommand, Autodesk.Revit.UI.IExternalCommandAvailability

    Public Function Execute(commandData As Autodesk.Revit.UI.ExternalCommandData, ByRef message As String, elements As DB.ElementSet) As Autodesk.Revit.UI.Result Implements Autodesk.Revit.UI.IExternalCommand.Execute

        Dim uiapp As Autodesk.Revit.UI.UIApplication = commandData.Application
        Dim uiDoc As Autodesk.Revit.UI.UIDocument = uiapp.ActiveUIDocument
        Dim Application As Autodesk.Revit.ApplicationServices.Application = uiapp.Application
        Dim Document As DB.Document = uiDoc.Document

        'Sélectionne et retourne le connecteur le plus proche du point de sélection (point d'accroche)
        Dim selElement As Autodesk.Revit.DB.Reference
        Try
            ' The filter limits which elements can be picked. PickObject throws
            ' OperationCanceledException when the user presses Escape, and that maps to Cancelled.
            selElement = uiDoc.Selection.PickObject(Autodesk.Revit.UI.Selection.ObjectType.Element,
                                                    New Common.FittingConnectedSelectionFilter,
                                                    "Sélectionnez le côté d'un Raccord de canalisation...")
            If selElement Is Nothing Then Return Autodesk.Revit.UI.Result.Cancelled

        Catch ex As Autodesk.Revit.Exceptions.OperationCanceledException
            Return Autodesk.Revit.UI.Result.Cancelled
        End Try


        ' SelNearConnector receives the whole Reference together with the UIDocument, not just the
        ' picked element.
        Dim selConnector As Autodesk.Revit.DB.Connector = Common.CsConnectorUtils.SelNearConnector(selElement, uiDoc)
        Dim selElement2 As Autodesk.Revit.DB.Element = Common.CsConnectorUtils.GetIsConnectedAt(selConnector).Owner


        'Commencement de la transaction pour lancer la command
        Using tgroup As New Autodesk.Revit.DB.Transaction(Document)
            Try
                tgroup.Start("Disconnecte 2 éléments")

                tgroup.Commit()
            Catch ex As Exception
                ' The rollback happens before the dialog opens, so the document is left unchanged
                ' while the resource title and exception text are shown.
                tgroup.RollBack()
                Autodesk.Revit.UI.TaskDialog.Show(My.Resources.Resources.Com_MsgErrorTitle, ex.Message)
                Return Autodesk.Revit.UI.Result.Failed
            End Try
        End Using

        Return Autodesk.Revit.UI.Result.Succeeded

    End Function

    ''' <summary>
    ''' Returning False greys out the command when no document is open or the active one is a family
    ''' document, so Execute can rely on ActiveUIDocument being set.
    ''' </summary>
    Public Function IsCommandAvailable(applicationData As Autodesk.Revit.UI.UIApplication, selectedCategories As DB.CategorySet) As Boolean Implements Autodesk.Revit.UI.IExternalCommandAvailability.IsCommandAvailable
        'Acces Objet UIApplication and Application
        Return applicationData.ActiveUIDocument IsNot Nothing AndAlso Not applicationData.ActiveUIDocument.Document.IsFamilyDocument
    End Function
End Class
