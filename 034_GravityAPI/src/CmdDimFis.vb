Imports Autodesk.Revit.Attributes
Imports Autodesk.Revit.DB
Imports Autodesk.Revit.UI
Imports Autodesk.Revit.UI.Selection
Imports Gravity.API.Common
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Interop

Imports Gravity.WPF

''' <summary>
''' Manual mode means Revit wraps no transaction around Execute, so any model change made during the
''' command needs a transaction started by the code that makes it.
''' </summary>
<Transaction(TransactionMode.Manual)>
Public Class CmdDimFis
    Implements IExternalCommand, IExternalCommandAvailability

    Const quote As String = ControlChars.Quote

    ''' <summary>
    ''' The fitting is changed inside CsChangeDim; this command opens no transaction of its own.
    ''' </summary>
    Public Function Execute(ByVal commandData As ExternalCommandData, ByRef Message As String, ByVal elements As ElementSet) As Result Implements IExternalCommand.Execute
        Dim app As UIApplication = commandData.Application
        Dim uiDoc As UIDocument = app.ActiveUIDocument
        Dim rvtApp As Autodesk.Revit.ApplicationServices.Application = app.Application
        Dim doc As Document = uiDoc.Document
        Dim CurrentElem As Element = Nothing
        Dim ListElems As New Generic.List(Of Element)
        Try
            ' PickObject blocks until the user picks an element the filter accepts; pressing Esc
            ' raises OperationCanceledException, which is caught below, while any other exception
            ' leaves Execute uncaught.
            Dim elemRef As Reference = uiDoc.Selection.PickObject(ObjectType.Element, New FittingSelectionFilter, "Sélectionnez un Raccord de canalisation...")
            If elemRef IsNot Nothing Then
                CurrentElem = doc.GetElement(elemRef.ElementId)
                ' Receives the document, the main Revit window handle and the picked fitting.
                Dim _changeDim As New CsChangeDim(doc, app.MainWindowHandle, CurrentElem)
            End If
        Catch ex As Autodesk.Revit.Exceptions.OperationCanceledException
            ' Cancelled reports the abandoned pick to Revit instead of success.
            Return Result.Cancelled
        End Try
        ' Succeeded is returned once the CsChangeDim constructor has returned, and also when the
        ' pick gave no reference.
        Return Result.Succeeded
    End Function
    Public Function IsCommandAvailable(ByVal applicationData As Autodesk.Revit.UI.UIApplication, ByVal selectedCategories As Autodesk.Revit.DB.CategorySet) As Boolean Implements IExternalCommandAvailability.IsCommandAvailable
        ' The command is enabled only for an open project document: with no active document, or
        ' with a family document open, it is disabled.
        If applicationData.ActiveUIDocument IsNot Nothing Then Return (Not applicationData.ActiveUIDocument.Document.IsFamilyDocument) Else Return False
    End Function
End Class

''' <summary>
''' Unlike CmdDimFis, this command asks for no selection and passes no document or element to the
''' window it opens.
''' </summary>
<Transaction(TransactionMode.Manual)>
Public Class CmdDimGaz
    Implements IExternalCommand, IExternalCommandAvailability

    Public Function Execute(ByVal commandData As ExternalCommandData, ByRef message As String, ByVal elements As ElementSet) As Result Implements IExternalCommand.Execute
        Dim doc As Document = commandData.Application.ActiveUIDocument.Document
        ' Show is modeless, so Execute returns Succeeded at once and the window stays open
        ' after the command ends.
        Dim dimGazWindow As System.Windows.Window = New DimGaz
        dimGazWindow.WindowStartupLocation = WindowStartupLocation.CenterScreen
        ' Topmost keeps the window above the Revit main window.
        dimGazWindow.Topmost = True
        dimGazWindow.Show()
        Return Result.Succeeded
    End Function
    Public Function IsCommandAvailable(ByVal applicationData As Autodesk.Revit.UI.UIApplication, ByVal selectedCategories As Autodesk.Revit.DB.CategorySet) As Boolean Implements IExternalCommandAvailability.IsCommandAvailable
        ' Same rule as CmdDimFis: disabled without an active document or when a family document is
        ' open.
        If applicationData.ActiveUIDocument IsNot Nothing Then Return (Not applicationData.ActiveUIDocument.Document.IsFamilyDocument) Else Return False
    End Function
End Class
