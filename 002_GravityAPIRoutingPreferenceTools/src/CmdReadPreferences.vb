' Implements a Revit external command that imports routing preferences into the active document
' from an XML file the user picks. It also holds helpers for XSD validation, a message-only
' exception and pipe-size unit conversion. The command first checks MEP availability and that pipe
' types exist, then validates the XML against a schema. During the import it records every family
' Revit loads through the FamilyLoadedIntoDocument event into ListFiles, and serializes that list
' beside the preference folder. On success it can show the list again in a WPF window. Option
' Compare Text makes string comparisons here, including Select Case, case-insensitive.
Option Compare Text

Imports System.IO
Imports System.Text
Imports System.Xml
Imports System.Xml.Schema
Imports Autodesk.Revit.Attributes
Imports Autodesk.Revit.DB
Imports Autodesk.Revit.DB.Events
Imports Autodesk.Revit.UI
Imports Gravity.WIN.Common.FilesFolders
Imports System.Reflection
Imports Gravity.API.RoutingPreference
Imports Gravity.WPF

<Autodesk.Revit.Attributes.Transaction(Autodesk.Revit.Attributes.TransactionMode.Manual)>
Public Class CmdReadPreferences
    Implements Autodesk.Revit.UI.IExternalCommand
    ''' <summary>
    ''' Title shared by the validation and error dialogs; the success dialog built by InitTaskDialog
    ''' uses its own title.
    ''' </summary>
    Private Const TitleDialog As String = "Lit les préférences de routage Gravity"


    ''' <summary>
    ''' Filled only by OnFamilyLoaded while the handler is attached, and recreated at the start of
    ''' each import so entries from earlier runs are not kept.
    ''' </summary>
    Dim ListFiles As List(Of String)

    Public Function Execute(commandData As Autodesk.Revit.UI.ExternalCommandData, ByRef message As String, elements As Autodesk.Revit.DB.ElementSet) As Autodesk.Revit.UI.Result Implements Autodesk.Revit.UI.IExternalCommand.Execute

        Dim uiApp As UIApplication = commandData.Application
        Dim doc As Document = uiApp.ActiveUIDocument.Document
        Dim versionNumber As String = uiApp.Application.VersionNumber
        Dim thisAssemblyPath As String = System.IO.Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly().Location)
        Dim allUsersFolder As String = FileFolderAppUtils.GetCommonApplicationDataPath(versionNumber)
        Dim currentUserFolder As [String] = FileFolderAppUtils.GetApplicationDataPath(versionNumber)

        ' Create a strings buffer for a message display
        MessageManager.MessageBuff = New StringBuilder()
        ' Initialisation de la boite de dialogue
        Dim importDialog As TaskDialog = InitTaskDialog()
        ' Vérifie la licence MEP ainsi que la version de Revit 
        If (Not CsRoutingValidation.ValidateMep(commandData.Application.Application) _
            ) Then
            ' Affiche une boite de dialogue avec le warning et quitte
            CsRoutingValidation.MepWarning()
            ' Both prerequisite checks run before any file dialog, so a failed check leaves the
            ' document untouched.
            Return Result.Cancelled
        End If

        ' Vérifie qu'au moins un type de tuyau Gravity est importé
        If (Not CsRoutingValidation.ValidatePipesDefined(commandData.Application.ActiveUIDocument.Document)) Then
            ' Affiche une boite de dialogue avec le warning et quitte
            CsRoutingValidation.PipesDefinedWarning()
            Return Result.Cancelled
        End If
        'Find File
        Dim SourcePath As String = PreferencesPathUtils.GetPathRoutingPreference(versionNumber)
        ' This is the WPF dialog, so ShowDialog returns a nullable Boolean rather than a
        ' DialogResult.
        Dim dlg As New Microsoft.Win32.OpenFileDialog()
        With dlg
            ' Falls back to the user's documents folder when the routing-preference folder does
            ' not exist yet.
            If (System.IO.Directory.Exists(SourcePath)) Then
                .InitialDirectory = SourcePath
            Else
                .InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.Personal)
            End If
            .DefaultExt = ".xml"
            .Filter = "RoutingPreference Builder Xml files (*.xml)|*.xml"
        End With
        Dim dialogResult As Nullable(Of Boolean) = dlg.ShowDialog()
        ' A Nothing result compares as not True, so closing or cancelling the dialog skips the
        ' import and reaches the final Succeeded return.
        If dialogResult = True Then
            Dim filename As String = dlg.FileName
            Dim xml As XDocument
            If (File.Exists(filename)) Then
                Using sr As New StreamReader(filename)
                    ' With no XmlResolver, the reader does not fetch external DTDs or entities
                    ' referenced by the file.
                    xml = XDocument.Load(New XmlTextReader(sr) With {.XmlResolver = Nothing})
                End Using
                ' Filled ByRef by the validator with the schema error text and its line and
                ' position when validation fails.
                Dim Response = ""
                'valide le fichier 
                '--------------------------------------------------
                If Gravity.API.RoutingPreference.Tools.SchemaValidationHelper.ValidateRoutingPreferenceBuilderXml(xml, Response) = False Then
                    Dim msg As String = "Le fichier XML n'est pas un document XML de Préférences de routage Gravity valide. _
                                    Veuillez vérifier RoutingPreferenceBuilderData.xsd." + vbCrLf + Response
                    TaskDialog.Show(TitleDialog, msg)
                    Return Result.Cancelled
                End If

                ' Importe les préférences de routage dans le document 
                Try
                    ' Track loaded families
                    ListFiles = New List(Of String)()
                    ' Attached before the import starts so that every family loaded by
                    ' ParseAllPipingPoliciesFromXml is recorded. The Finally block detaches it
                    ' even when the import throws.
                    AddHandler uiApp.Application.FamilyLoadedIntoDocument, AddressOf OnFamilyLoaded
                    ' Import so we can track if families loaded
                    Dim importStatus As Gravity.API.RoutingPreference.Tools.ImportSytemStatus
                    ' Only RoutingPreferenceDataException is caught below; any other exception
                    ' leaves the method after the Finally block runs.
                    importStatus = (New Gravity.API.RoutingPreference.Tools.RoutingPreferencePipeBuilder(doc, versionNumber)).ParseAllPipingPoliciesFromXml(uiApp, xml)

                    ' Sérialise la liste des familles chargées (ListFiles)
                    Dim filepath As String = System.IO.Path.Combine(SourcePath, "ListLoadedFamilies.xml")
                    ' Any earlier list file is removed before writing, and the list is serialized
                    ' whatever the import status is.
                    If System.IO.File.Exists(filepath) Then
                        System.IO.File.Delete(filepath)
                    End If
                    Gravity.API.RoutingPreference.Tools.SerializeList.SerializeObject(ListFiles, filepath)
                    If importStatus = ImportSytemStatus.Success Then
                        TaskDialogueUtility.ShowTaskDialog(importDialog, ListFiles)
                        ' Vérifie si l'utilisateur a voulu voir le rapport des familles non chargées
                        ' Affiche la liste dans une autre dialogue
                        If Not (importDialog.VerificationText Is Nothing) AndAlso importDialog.WasVerificationChecked() Then
                            Try
                                Dim h As System.IntPtr = uiApp.MainWindowHandle

                                Dim w As New Gravity.WPF.ListFamilies()
                                ' Making Revit's main window the owner keeps the WPF window tied
                                ' to Revit, for example when Revit is minimized or brought
                                ' forward.
                                Dim helper = New System.Windows.Interop.WindowInteropHelper(w) With {
                                     .Owner = uiApp.MainWindowHandle
                                 }
                                With w
                                    DirectCast(w, System.Windows.Window).Topmost = True
                                    ' Deserialize List Families
                                    If System.IO.File.Exists(filepath) Then
                                        ' The list is read back from the file just written rather
                                        ' than taken from ListFiles in memory.
                                        Dim loadedFamilies As New List(Of String)()
                                        Gravity.API.RoutingPreference.Tools.SerializeList.Deserialize(loadedFamilies, filepath)
                                        ' Populate list
                                        w.LoadFamilies(loadedFamilies)
                                        ' Show is non-modal, so the command returns while the
                                        ' window stays open.
                                        DirectCast(w, System.Windows.Window).Show()
                                    End If
                                End With
                            Catch DataException As RoutingPreferenceDataException
                                ' An error here only shows a dialog; the command still goes on and
                                ' returns Succeeded.
                                ShowErrorDialog(TitleDialog, "Une erreur c'est produite lors de l'affichage des familles importées !.", DataException)
                            End Try
                        End If
                    End If
                Catch DataException As RoutingPreferenceDataException
                    ShowErrorDialog(TitleDialog, "Une erreur c'est produite lors de l'importation des préférences de routage Gravity !.", DataException)
                    Return Result.Failed
                Finally
                    RemoveHandler uiApp.Application.FamilyLoadedIntoDocument, AddressOf OnFamilyLoaded
                End Try
                ' The null-conditional call refreshes the browser only when its instance exists,
                ' after any import that did not throw, whatever its status.
                API.FamilyBrowser.DockPageExplorer.DockPageExplorerClass?.RefreshDatas()
            Else
                'le fichier n'existe pas 
                '------------------------
                Dim msg As String = "Le fichier XML" + filename + " est introuvable !." + vbCrLf + "Veuillez vérifier le dossier du fichier."
                TaskDialog.Show(TitleDialog, msg)
                Return Result.Cancelled
            End If

        End If
        Return Result.Succeeded
     
    End Function
    ''' <summary>
    ''' Puts the exception's Source and Message in the expandable section. TitleAutoPrefix False
    ''' stops Revit from prefixing the add-in name to the title.
    ''' </summary>
    Private Sub ShowErrorDialog(title As String, message As String, DataException As RoutingPreferenceDataException)
        Dim dialog = New TaskDialog(title)
        dialog.MainInstruction = message
        dialog.ExpandedContent = "Source : " + DataException.Source + vbCrLf + "Message : " + DataException.Message
        dialog.TitleAutoPrefix = False
        dialog.MainIcon = TaskDialogIcon.TaskDialogIconError
        dialog.Show()
    End Sub
    ''' <summary>
    ''' Each family becomes a full path made by joining the event's folder and the family name plus
    ''' ".rfa".
    ''' </summary>
    Private Sub OnFamilyLoaded(sender As Object, e As FamilyLoadedIntoDocumentEventArgs)
        Dim status As RevitAPIEventStatus = e.Status

        Dim famName As String = e.FamilyName
        Dim famPath As String = e.FamilyPath

        ListFiles.Add(Path.Combine(famPath, famName + ".rfa"))

    End Sub
    ''' <summary>
    ''' Init TaskDialog
    ''' </summary>
    ''' <returns>TaskDialog</returns>
    Private Function InitTaskDialog() As TaskDialog
        ' Shown only after a successful import; its verification checkbox decides whether the
        ' family report window opens.
        Dim dialog As New TaskDialog("Importation des préférences de routage Gravity")
        dialog.Title = "Importation des préférences de routage Gravity"
        dialog.MainInstruction = "Les préférences de routage ont été importées avec succès."
        dialog.MainIcon = TaskDialogIcon.TaskDialogIconInformation
        dialog.VerificationText = "Voir le rapport des importations de familles..."
        dialog.CommonButtons = TaskDialogCommonButtons.Ok
        dialog.DefaultButton = TaskDialogResult.Ok
        Return dialog
    End Function
End Class
''' <summary>
''' Exception whose ToString returns only the message passed in, without type name or stack trace.
''' </summary>
Friend Class RoutingPreferenceDataException
    Inherits Exception
    ' This message is passed to the ctor and buffered
    Private ReadOnly m_message As String

    Public Sub New(message As String)
        MyBase.New(message)
        m_message = message
    End Sub

    Public Overrides Function ToString() As String
        Return m_message
    End Function
End Class
Friend Class SchemaValidationHelper
    ''' <summary>
    ''' MAIN
    ''' </summary>
    ''' <param name="doc"></param>
    ''' <returns>bool, message</returns>
    Public Shared Function ValidateRoutingPreferenceBuilderXml(doc As XDocument, ByRef message As String) As Boolean
        ' Reset first so a caller never sees text from an earlier call after a successful
        ' validation.
        message = String.Empty
        Dim schemas As New System.Xml.Schema.XmlSchemaSet()
        ' The schema is loaded from the embedded resource on every call and registered for the
        ' empty target namespace.
        schemas.Add("", XmlReader.Create(New StringReader(GetXmlSchema())))
        Try
            ' Passing Nothing as the handler makes Validate throw on the first schema error
            ' instead of reporting each one.
            doc.Validate(schemas, Nothing)
            Return True
        Catch ex As XmlSchemaValidationException
            ' Produces text such as "<error>, 12, 5", with the line number and then the position
            ' of the failing node.
            message = ex.Message + ", " + ex.LineNumber.ToString() + ", " + ex.LinePosition.ToString()
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Returns the embedded XSD as text, looked up by its exact manifest resource name in the
    ''' executing assembly.
    ''' </summary>
    Private Shared Function GetXmlSchema() As String


        Dim schemaStream As System.IO.Stream = Nothing
        Dim assembly As System.Reflection.Assembly = System.Reflection.Assembly.GetAssembly(GetType(String))
        Dim listing As String() = assembly.GetManifestResourceNames()
        Dim myassembly As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
        Try
            schemaStream = myassembly.GetManifestResourceStream("Gravity.API.RoutingPreference.Tools.RoutingPreferenceBuilderData.xsd")
        Catch ex As Exception
            Throw New Exception("Impossible de trouver la ressource de schéma xml RoutingPreferenceBuilder intégrée.")
        End Try

        ' GetManifestResourceStream returns Nothing for an unknown name instead of throwing, so
        ' this check raises the same error as the Catch block.
        If schemaStream Is Nothing Then
            Throw New Exception("Impossible de trouver la ressource de schéma xml RoutingPreferenceBuilder intégrée.")
        End If

        ' Disposing the reader also closes the resource stream.
        Using r As System.IO.StreamReader = New System.IO.StreamReader(schemaStream)

            Return r.ReadToEnd()
        End Using
    End Function
End Class
Friend Class CsRoutingUnitConvert
    ''' <summary>
    ''' Converts a length from Revit internal units (decimal feet) into the unit the document uses
    ''' for pipe size, for example 1.0 to 304.8 in a millimetre document.
    ''' </summary>
    Public Shared Function ConvertValueDocumentUnits(decimalFeet As Double, document As Document) As Double
        Dim pipeLengthFormatOptions As FormatOptions = document.GetUnits().GetFormatOptions(SpecTypeId.PipeSize)
        Dim documentUnits As ForgeTypeId = pipeLengthFormatOptions.GetUnitTypeId()
        ConvertValueDocumentUnits = UnitUtils.ConvertFromInternalUnits(decimalFeet, documentUnits)
    End Function
    Public Shared Function ConvertValueToFeet(unitValue As Double, document As Document) As Double
        Dim valeurUnite As Double = ConvertValueDocumentUnits(unitValue, document)
        ' cf is the size of one document unit in feet. In a millimetre document, 304.8 converts to
        ' 92903.04, so cf = 1/304.8 and the result is 1.0 ft. An input of 0 returns 0 directly.
        If unitValue = 0 Then Return 0
        Dim cf As Double = unitValue / valeurUnite
        ConvertValueToFeet = unitValue * cf
    End Function

    ''' <summary>
    ''' Maps the three legacy unit names to unit type id strings. With Option Compare Text,
    ''' "dut_meters" also matches and gives "autodesk.unit.unit:meters-1.0.1". Any other input is
    ''' returned lower-cased with spaces removed, so "Some Unit" gives "someunit".
    ''' </summary>
    Public Shared Function ForgeUnitConverter(UT_Unit As String) As String
        Dim ResultUnit As String = UT_Unit
        Select Case UT_Unit
            Case "DUT_MILLIMETERS"
                ResultUnit = "autodesk.unit.unit:millimeters-1.0.1"
            Case "DUT_CENTIMETERS"
                ResultUnit = "autodesk.unit.unit:centimeters-1.0.1"
            Case "DUT_METERS"
                ResultUnit = "autodesk.unit.unit:meters-1.0.1"
        End Select
        Return ResultUnit.ToLower().Replace(" ", "")
    End Function
End Class
