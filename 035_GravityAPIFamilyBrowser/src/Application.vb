' Keeps the add-in's UIControlledApplication in a shared field for MainUicApp, builds the
' explorer's data storage inside one transaction, and reports failures in an error task dialog.
Imports Autodesk.Revit.UI
Imports Autodesk.Revit.DB
Imports Autodesk.Revit.DB.Visual


Public Class Application
  Public Sub New(UicApp As UIControlledApplication)
    m_UicApp = UicApp
    ' Misc info
    Dim v As AddInId = UicApp.ActiveAddInId
    v.GetGUID()
    v.GetAddInName()
  End Sub


  ''' <summary>
  ''' Shared, so each new Application replaces what MainUicApp returns.
  ''' </summary>
  Private Shared m_UicApp As UIControlledApplication

  Public Shared ReadOnly Property MainUicApp() As UIControlledApplication
    Get
      Return m_UicApp
    End Get
  End Property

  Public Sub CreateDataStorageExplorerDocument(Doc As Document)
    Try
      ' If the creator throws, Commit is skipped, and disposing the started transaction rolls its
      ' changes back.
      Using t As New Transaction(Doc, "Create DataStorage Explorer document")
        t.Start()
        ' Create Storage of the Explorer document and writing data on on a entity and commit the DataStorage of Explorer
        ExplorerDocumentCreator.DataStorageExplorer = New ExplorerDocumentCreator(Doc)
        t.Commit()
      End Using
    Catch ex As Exception
      ShowErrorDialog("Erreur", "CreateDataStorageExplorerDocument : " & ControlChars.NewLine & ex.Message & ControlChars.NewLine & ex.Source)
    End Try
  End Sub

  Public Shared Sub ShowErrorDialog(title As String, message As String)
    Dim dialog As New Autodesk.Revit.UI.TaskDialog(title)
    dialog.MainInstruction = message
    ' Stops Revit from prefixing the title with the add-in's name.
    dialog.TitleAutoPrefix = False
    dialog.MainIcon = Autodesk.Revit.UI.TaskDialogIcon.TaskDialogIconError
    dialog.Show()
  End Sub

End Class
