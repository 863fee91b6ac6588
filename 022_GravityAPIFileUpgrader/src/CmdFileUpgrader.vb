' Runs an upgrade dialog from inside Revit and can then open one file that the dialog names. The
' application's DocumentOpened handler is detached while the dialog runs and reattached
' afterwards. A Retry result from the dialog means a file should be opened, and its name is copied
' before the dialog is disposed. The file is opened only once the handler is back in place.
Option Compare Text

Imports Autodesk.Revit.UI
Imports Autodesk.Revit.DB
Imports Autodesk.Revit.DB.Events
Imports Autodesk.Revit.Attributes
Imports Gravity.WIN.Common
Imports System.Windows.Forms

<Transaction(TransactionMode.Manual)>
Public Class CmdFileUpgrader
    Implements IExternalCommand
    Implements IExternalCommandAvailability

    Public Function Execute(ByVal commandData As ExternalCommandData, ByRef message As String, ByVal elements As ElementSet) As Result Implements IExternalCommand.Execute

        ' Get application and document objects
        Dim uiApp As UIApplication = commandData.Application
        Dim uiDoc As UIDocument = uiApp.ActiveUIDocument
        Dim app As Autodesk.Revit.ApplicationServices.Application = uiApp.Application
        Dim addinVersion As String = GravityApplication.AddinVersion
        Dim bOpenFile As Boolean
        Dim sNameFile As String = String.Empty

        ' Documents opened while the dialog runs do not reach the application's DocumentOpened
        ' handler; the Finally block reattaches it even if the dialog throws.
        RemoveHandler GravityApplication.CtrlApp.DocumentOpened, AddressOf GravityApplication.CtrlApp_DocumentOpened
        Try
            ' Get a handle for use as the parent window when we call the ShowDialog method.        
            Dim handle As IntPtr = uiApp.MainWindowHandle
            Using controler As New CFUpgrader(commandData, addinVersion, handle)
            controler.ShowDialog(New WindowHandle(handle))
            ' OpenFileName is copied here because the dialog is disposed at End Using.
            If (controler.DialogResult = DialogResult.Retry) Then
                bOpenFile = True
                sNameFile = controler.OpenFileName
            End If
            End Using

        Catch ex As Exception
            ' Dialog errors are shown but are not passed on, so the command still returns
            ' Succeeded.
            TaskDialog.Show("Une erreur c'est produite lors des mise à niveau de fichiers !.", ex.ToString())

        Finally
            AddHandler GravityApplication.CtrlApp.DocumentOpened, AddressOf GravityApplication.CtrlApp_DocumentOpened

        End Try

        ' Ouverture du fichier 
        If (bOpenFile) And (sNameFile <> String.Empty) Then
            Dim sTitleError As String = "Une erreur c'est produite lors de l'ouverture d'un fichier !."
            Try
                ' The handler has been reattached by now, so this opened document does reach
                ' DocumentOpened.
                uiApp.OpenAndActivateDocument(sNameFile)
            Catch ex As Autodesk.Revit.Exceptions.CorruptModelException
                TaskDialog.Show(sTitleError, ex.ToString())
                Return Result.Failed
            Catch ex As Exception
                TaskDialog.Show(sTitleError, ex.ToString())
                Return Result.Failed
            End Try

        End If


        Return Result.Succeeded


    End Function


    Public Function IsCommandAvailable(applicationData As UIApplication, selectedCategories As CategorySet) As Boolean Implements IExternalCommandAvailability.IsCommandAvailable
        ' The command is enabled in every context, even when no document is open.
        Return True
    End Function


End Class
