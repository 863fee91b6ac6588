' Revit command that lets the user choose which extensible-storage schemas to purge, then erases
' those schemas and all their entities. Execute stops early when CsSchemaUtils.ListSchemaRgy
' returns an empty collection. Otherwise it fills a ListShemas window with
' CsSchemaUtils.ListSchemaRgyData and shows that window modally, owned by the Revit main window.
' On OK, every entry the user left flagged IsObsolete is erased inside one transaction. The
' command then reports how many schemas were removed.
#Region "Imports"
Imports Autodesk.Revit.ApplicationServices
Imports Autodesk.Revit.Attributes
Imports Autodesk.Revit.DB
Imports Autodesk.Revit.DB.ExtensibleStorage
Imports Autodesk.Revit.UI
Imports Gravity.WPF.DataExtention
Imports System.Windows.Interop
#End Region

''' <summary>
''' NoCommandData journaling keeps this command's data out of the Revit journal.
''' </summary>
<Transaction(TransactionMode.Manual), Journaling(JournalingMode.NoCommandData)>
Public Class CmdPurgeSchemas
    Implements IExternalCommand
    Implements IExternalCommandAvailability


    ''' <summary>
    ''' These fields are refreshed at the start of every Execute. m_doc is the document the erase
    ''' loop acts on.
    ''' </summary>
    Private m_uiapp As UIApplication
    Private m_uidoc As UIDocument
    Private m_app As Application
    Private m_doc As Document


    Public Function Execute(ByVal commandData As ExternalCommandData, ByRef message As String, ByVal elements As ElementSet) As Result Implements IExternalCommand.Execute
#Region "Error Message"
        'to inform user of the problem during execution of the command

        Dim Version As String = String.Empty
        Dim ErrorMessage As String = String.Empty

        m_uiapp = commandData.Application
        m_uidoc = m_uiapp.ActiveUIDocument
        m_app = m_uiapp.Application
        m_doc = m_uidoc.Document
#End Region

        'Check if minimum one Schema

        Try
            ' The count check is inside a Try, so an exception from the listing call is shown and
            ' returns Failed before any window opens.
            If CsSchemaUtils.ListSchemaRgy().Count = 0 Then
                Dim refDialog As New TaskDialog("Informations") With {
                    .MainContent = "Aucun schémas trouvés !.",
                    .MainIcon = TaskDialogIcon.TaskDialogIconInformation
                }
                refDialog.Show()
                Return Result.Cancelled
            End If
        Catch ex As Exception
            TaskDialog.Show("Erreur", ex.Message)
            Return Result.Failed
        End Try

        Dim uiapp As UIApplication = m_uiapp
        Dim mainwindow = uiapp.MainWindowHandle

        Dim rootVisual = HwndSource.FromHwnd(mainwindow).RootVisual
        Dim schemaList As New ListShemas
        ' Utiliser WindowInteropHelper pour définir l'objet parent
        Dim helper As New WindowInteropHelper(schemaList) With {
            .Owner = mainwindow
        }
        '   ****************************************************************

        Dim lShemasColl = CsSchemaUtils.ListSchemaRgyData()
        ' The loop below reads schemaList.ListSchemas back after the dialog closes. The IsObsolete
        ' flags it acts on are therefore whatever the window holds at that point.
        schemaList.ListSchemas = lShemasColl

        ' Définir la position de démarrage avant d'appeler ShowDialog
        schemaList.WindowStartupLocation = System.Windows.WindowStartupLocation.CenterOwner

        ' Ouvrir la fenêtre de dialogue modale
        Dim dialogResult = schemaList.ShowDialog()

        ' Vérifier le résultat de la boîte de dialogue
        If Not dialogResult.HasValue OrElse Not dialogResult.Value Then
            ' L'utilisateur a cliqué sur "Annuler" ou a fermé la fenêtre sans sélectionner
            Return Result.Cancelled
        End If
        '   ***************************************************************
        Dim count As Integer
        ' All erasures run in one transaction. If any single erase throws, every schema erased
        ' earlier in the loop is restored and no count is reported.
        Using t As New Transaction(commandData.Application.ActiveUIDocument.Document, "Erase obsolete Schemas")
            t.Start()
            Try
                ' An empty list skips the loop, and the transaction commits with nothing changed.
                If lShemasColl.Count > 0 Then
                    Dim ItemList = schemaList.ListSchemas.Where(Function(s) s.IsObsolete = True).ToList()
                    For Each item In ItemList

                        ' SchemaGuid is parsed from a string. A malformed value throws inside the
                        ' Try, which rolls back the whole purge.
                        Dim itemGuid As New Guid(item.SchemaGuid)
                        m_doc.EraseSchemaAndAllEntities(Schema.Lookup(itemGuid))

                        ' The counter rises once per erase call that did not throw. For example,
                        ' three entries marked obsolete give the message "3 schéma(s)…".
                        count += 1
                    Next
                End If
                t.Commit()
            Catch ex As Exception
                t.RollBack()
                TaskDialog.Show("Erreur", ex.Message)
                Return Result.Failed
            End Try
        End Using
        ' The count is zero when the user clicked OK without marking any schema obsolete.
        If count > 0 Then
            TaskDialog.Show("Informations", $"{count} schéma(s) et tout leurs stockages ont été supprimés.")
        Else
            TaskDialog.Show("Informations", "Aucun schéma n'a été supprimé.")
        End If
        Return Result.Succeeded
    End Function

    ''' <summary>
    ''' Unlike the delete commands, this one also stays available inside family documents, as long
    ''' as a document is open.
    ''' </summary>
    Public Function IsCommandAvailable(applicationData As UIApplication, selectedCategories As CategorySet) As Boolean Implements IExternalCommandAvailability.IsCommandAvailable
        If applicationData.ActiveUIDocument IsNot Nothing Then
            Return True
        Else
            Return False
        End If
    End Function


End Class
