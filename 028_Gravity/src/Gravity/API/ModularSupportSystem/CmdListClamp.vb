' Lets the user edit the default clamp settings for pipes, ducts and formwork in one modal form,
' then stores them. Execute reads three SettingsClamps objects through CsClampUtils and copies
' them into the form with SetSettings. It shows the form, and on OK copies the values back with
' SaveSettings and writes each object with WriteSettings. While the form is open, it can raise
' SetDefaultSettings; the handler reloads the values from the document into the form. The handler
' and SetSettings depend on m_doc and m_ObjPipeClamps, so Execute must assign both before the form
' is shown.
Imports System.Windows.Forms

Imports Autodesk.Revit.Attributes

Imports Autodesk.Revit.DB
Imports Autodesk.Revit.DB.Structure
Imports Autodesk.Revit.UI
Imports Autodesk.Revit.UI.Selection

Imports Gravity.API.Common
Imports Gravity.API.DataStorageSettings
Imports Gravity.WIN.Common

Namespace Gravity.API.ModularSupportSystem
    <Transaction(TransactionMode.Manual), Regeneration(RegenerationOption.Manual), Journaling(JournalingMode.UsingCommandData)>
    Public Class CmdListClamp
        Implements IExternalCommand
        Implements IExternalCommandAvailability

        ''' <summary>
        ''' Document of the running command. It is kept in a field because the event handler only
        ''' receives the form and must build new settings helpers for this document.
        ''' </summary>
        Private m_doc As Document

        ''' <summary>
        ''' WithEvents connects ObjListClamp_SetDefaultSettings to this form through its Handles
        ''' clause. The field holds the form only while the dialog is alive and is cleared in the
        ''' Finally block.
        ''' </summary>
        Private WithEvents m_ObjListClamp As CFListClampsV2

        ''' <summary>
        ''' Pipe settings helper. SetSettings takes the clamp symbol list for all three categories
        ''' from it, so it must be set before any call to SetSettings, including the one in the
        ''' event handler.
        ''' </summary>
        Private m_ObjPipeClamps As CsClampUtils

        Public Function Execute(commandData As ExternalCommandData, ByRef message As String, elements As ElementSet) As Result Implements IExternalCommand.Execute
            Dim _MepApp As UIApplication = commandData.Application
            Dim _MepUiDoc As UIDocument = _MepApp.ActiveUIDocument
            Dim _MepApplication As Autodesk.Revit.ApplicationServices.Application = _MepApp.Application
            Dim _MepDocument As Document = _MepUiDoc.Document

            ' Stored before the form opens because the SetDefaultSettings handler reads m_doc.
            m_doc = _MepDocument

            'Get object settings(Clamp)
            m_ObjPipeClamps = New CsClampUtils(_MepDocument, BuiltInSettings.Pipe)

            'Check if shared parameters is command file
            'if status is stCanceled on _ObjClampUpdaterUtils object canceled is configured
            If m_ObjPipeClamps.IsCanceled Then
                ' Cancellation is checked before the settings-error status. Both end the command
                ' before any form is created.
                Return Result.Cancelled
                'if status is stError is show message dialog box
            ElseIf m_ObjPipeClamps.Status = ClampStatus.SettingsError Then
                Return Result.Failed
            End If

            'Create data  clamp object list
            Dim DefaultFamilySymbolItem As FamilySymbol = m_ObjPipeClamps.FilterSymbol

            'Test Slope Value
            Dim _slop As Double = m_ObjPipeClamps.AngleClamp

            'Get default settings clamp
            Call m_ObjPipeClamps.GetDefaultClamp()

            'Get setting object
            Dim UiPipeSettingsClamp As SettingsClamps = m_ObjPipeClamps.Settings

            'Update Pipes Parameters
            Dim ObjDuctClamps As New CsClampUtils(_MepDocument, BuiltInSettings.Duct)
            ' Duct and formwork settings come from their own helpers. The three Settings objects
            ' go through the form, are updated from it and are written back, always in the order
            ' pipe, duct, formwork.
            Dim UiDuctSettingsClamp As SettingsClamps = ObjDuctClamps.Settings
            Dim ObjFormworkClamps As New CsClampUtils(_MepDocument, BuiltInSettings.Formwork)
            Dim UiFormworkSettingsClamp As SettingsClamps = ObjFormworkClamps.Settings

            'bind to datagrid
            Try
                ' The form is created inside Try so that Finally disposes it on every exit,
                ' including the Cancelled return inside the With block.
                m_ObjListClamp = New CFListClampsV2()

                With m_ObjListClamp
                    ' The form is filled before ShowDialog. Its values are the only source
                    ' SaveSettings reads from afterwards.
                    SetSettings(_MepDocument, m_ObjListClamp, UiPipeSettingsClamp, UiDuctSettingsClamp, UiFormworkSettingsClamp)

                    ' The application's main window is passed as owner of the modal form. The call
                    ' blocks until the user closes it.
                    Call .ShowDialog(New WindowHandle(_MepApp.MainWindowHandle))

                    'Check if user click on escape button
                    'Set to result Cancel
                    If .DialogResult <> DialogResult.OK Then
                        'Abort the command execution and discard any changes made to the model.
                        Return Result.Cancelled
                    Else
                        ' Only an OK result copies the form's values into the three Settings
                        ' objects. Nothing is written to storage until after the Try block.
                        SaveSettings(_MepDocument, m_ObjListClamp, UiPipeSettingsClamp, UiDuctSettingsClamp, UiFormworkSettingsClamp)
                    End If
                End With

            Catch ex As Autodesk.Revit.Exceptions.OperationCanceledException
                ' A Revit OperationCanceledException raised while the form is open ends the
                ' command as Cancelled. Other exceptions leave the method after Finally has
                ' disposed the form.
                Return Result.Cancelled
            Finally
                If m_ObjListClamp IsNot Nothing Then
                    m_ObjListClamp.Dispose()
                    m_ObjListClamp = Nothing
                End If
            End Try

            'End bind to datagrid

            'Write settings
            If Not UiPipeSettingsClamp.WriteSettings() Then
                ' Writes run in the order pipe, duct, formwork and stop at the first one that
                ' returns False. For example, a failed pipe write leaves the duct and formwork
                ' settings unwritten.
                Return Result.Failed
            ElseIf Not UiDuctSettingsClamp.WriteSettings() Then
                Return Result.Failed
            ElseIf Not UiFormworkSettingsClamp.WriteSettings() Then
                Return Result.Failed
            End If


            'End Get for current document

            Return Result.Succeeded
        End Function

        ''' <summary>
        ''' Returns the name of the element with the given integer id, or an empty string. An id
        ''' that is not -1 but matches no element resets the ByRef Id to -1; for example, id 12345
        ''' with no element gives "" and Id becomes -1.
        ''' </summary>
        Private Function GetElementName(doc As Document, ByRef Id As Integer) As String
            Dim _Result As String = String.Empty

            ' -1 is the "no element" marker used by these settings (see SetDefaultSetting), so it
            ' is never looked up.
            If Not Id = -1 Then
                Dim _eId As ElementId = New ElementId(Id)

                Dim _Types As Element = doc.GetElement(_eId)

                If _Types IsNot Nothing Then
                    _Result = _Types.Name
                Else
                    Id = -1
                End If
            End If

            Return _Result
        End Function

        Public Function IsCommandAvailable(applicationData As UIApplication, selectedCategories As CategorySet) As Boolean Implements IExternalCommandAvailability.IsCommandAvailable
            Return (Not applicationData.ActiveUIDocument Is Nothing) AndAlso (Not applicationData.ActiveUIDocument.Document.IsFamilyDocument)
        End Function

        ''' <summary>
        ''' Raised by the form while it is still open. A helper built with InitType.Alls is checked
        ''' first; if it is cancelled or has a settings error, an error dialog is shown and the form
        ''' keeps its current values.
        ''' </summary>
        Private Sub ObjListClamp_SetDefaultSettings(sender As Object, e As EventArgs) Handles m_ObjListClamp.SetDefaultSettings
            Dim objListClamp As CFListClampsV2 = DirectCast(sender, CFListClampsV2)

            Dim _TaskDialog As TaskDialog = Nothing

            'Update Pipes Parameters
            Dim _ObjClampUtils As New CsClampUtils(m_doc, InitType.Alls)

            'Check if shared parameters is command file
            'if status is stCanceled on _ObjClampUpdaterUtils object canceled is configured
            If _ObjClampUtils.IsCanceled Then
                _TaskDialog = New TaskDialog("Régler les paramètres par défaut")
                ShowErrorDialog("L'action a été annuler", _TaskDialog)
                Return
                'if status is stError is show message dialog box
            ElseIf _ObjClampUtils.Status = ClampStatus.SettingsError Then
                _TaskDialog = New TaskDialog("Régler les paramètres par défaut")
                ShowErrorDialog("Echec de l'action", _TaskDialog)
                Return
            End If

            'Get object settings( Pipes Clamp )
            Dim ObjPipeUtils As New CsClampUtils(m_doc, BuiltInSettings.Pipe)

            'Get object settings(Ducts Clamp)
            Dim ObjDuctUtils As New CsClampUtils(m_doc, BuiltInSettings.Duct)

            'Get object settings(Formwork Clamp)
            Dim ObjFormworkUtils As New CsClampUtils(m_doc, BuiltInSettings.Formwork)

            'Bind to datagrid
            SetSettings(m_doc, objListClamp, ObjPipeUtils.Settings, ObjDuctUtils.Settings, ObjFormworkUtils.Settings)

            'End bind to datalist

            objListClamp.SetDefaultValues(True)
        End Sub

        ''' <summary>
        ''' Resets a settings object to "nothing chosen": empty names, -1 for every id,
        ''' auto-diameter off, and the given threshold as AutoBigDiameter. A supplied
        ''' FamilySymbolItem then sets the default family and symbol from its names and integer ids;
        ''' Nothing keeps the cleared values.
        ''' </summary>
        Public Sub SetDefaultSetting(ByRef Settings As SettingsClamps, eFamilySymbolItem As FamilySymbolItem, AutoBigDiameter As Double)
            With Settings
                .DefaulFamilyName = String.Empty
                .DefaultFamilySymbolName = String.Empty
                .DefaultFamilyId = -1
                .DefaultFamilySymbolId = -1

                .AutoDiameterOn = False
                .AutoBigDiameter = AutoBigDiameter
                .AutoDiameterDwFamilyId = -1
                .AutoDiameterDwFamilySymbolId = -1
                .AutoDiameterUpFamilyId = -1
                .AutoDiameterUpFamilySymbolId = -1

                If Not eFamilySymbolItem Is Nothing Then
                    .DefaulFamilyName = eFamilySymbolItem.FamilyName
                    .DefaultFamilySymbolName = eFamilySymbolItem.FamilySymbolName
                    .DefaultFamilyId = eFamilySymbolItem.IdFamily.IntegerValue
                    .DefaultFamilySymbolId = eFamilySymbolItem.IdFamilySymbol.IntegerValue
                End If

            End With

        End Sub

        ''' <summary>
        ''' Copies each category's ids, auto-diameter flag and threshold into the form. The default
        ''' names are not copied but looked up from the ids in the document. All three categories
        ''' get the symbol list from m_ObjPipeClamps.
        ''' </summary>
        Private Sub SetSettings(doc As Document, ByRef ObjListClamp As CFListClampsV2, PipeSettingsClamp As SettingsClamps, DuctSettingsClamp As SettingsClamps, FormworkSettingsClamp As SettingsClamps)
            With ObjListClamp
                .CollFamilySymbol = m_ObjPipeClamps.ClampsCollection

                'Pipes parameters settings
                .PipeDefaultFamilyId = PipeSettingsClamp.DefaultFamilyId
                .PipeDefaultFamilySymbolId = PipeSettingsClamp.DefaultFamilySymbolId
                ' The id is assigned to the form first, then passed ByRef as a property, so VB
                ' copies the result back. A stored default id that no longer resolves shows on the
                ' form as -1 with an empty name.
                .PipeDefaultFamilyName = GetElementName(doc, .PipeDefaultFamilyId)
                .PipeDefaultFamilySymbolName = GetElementName(doc, .PipeDefaultFamilySymbolId)

                ' Auto-diameter ids are copied as stored, without the name lookup or -1 reset
                ' applied to the default ids.
                .PipeAutoDiameterDwFamilyId = PipeSettingsClamp.AutoDiameterDwFamilyId

                .PipeAutoDiameterDwFamilySymbolId = PipeSettingsClamp.AutoDiameterDwFamilySymbolId
                .PipeAutoDiameterOn = PipeSettingsClamp.AutoDiameterOn

                .PipeAutoDiameterUpFamilyId = PipeSettingsClamp.AutoDiameterUpFamilyId

                .PipeAutoDiameterUpFamilySymbolId = PipeSettingsClamp.AutoDiameterUpFamilySymbolId

                .PipeAutoBigDiameter = PipeSettingsClamp.AutoBigDiameter

                'Ducts parameters settings
                .DuctDefaultFamilyId = DuctSettingsClamp.DefaultFamilyId
                .DuctDefaultFamilySymbolId = DuctSettingsClamp.DefaultFamilySymbolId
                .DuctDefaultFamilyName = GetElementName(doc, .DuctDefaultFamilyId)
                .DuctDefaultFamilySymbolName = GetElementName(doc, .DuctDefaultFamilySymbolId)

                .DuctAutoDiameterDwFamilyId = DuctSettingsClamp.AutoDiameterDwFamilyId

                .DuctAutoDiameterDwFamilySymbolId = DuctSettingsClamp.AutoDiameterDwFamilySymbolId
                .DuctAutoDiameterOn = DuctSettingsClamp.AutoDiameterOn

                .DuctAutoDiameterUpFamilyId = DuctSettingsClamp.AutoDiameterUpFamilyId

                .DuctAutoDiameterUpFamilySymbolId = DuctSettingsClamp.AutoDiameterUpFamilySymbolId

                .DuctAutoBigDiameter = DuctSettingsClamp.AutoBigDiameter

                'Formworks parameters settings
                .FormworkDefaultFamilyId = FormworkSettingsClamp.DefaultFamilyId
                .FormworkDefaultFamilySymbolId = FormworkSettingsClamp.DefaultFamilySymbolId
                .FormworkDefaultFamilyName = GetElementName(doc, .FormworkDefaultFamilyId)
                .FormworkDefaultFamilySymbolName = GetElementName(doc, .FormworkDefaultFamilySymbolId)

                .FormworkAutoDiameterDwFamilyId = FormworkSettingsClamp.AutoDiameterDwFamilyId

                .FormworkAutoDiameterDwFamilySymbolId = FormworkSettingsClamp.AutoDiameterDwFamilySymbolId
                .FormworkAutoDiameterOn = FormworkSettingsClamp.AutoDiameterOn

                .FormworkAutoDiameterUpFamilyId = FormworkSettingsClamp.AutoDiameterUpFamilyId

                .FormworkAutoDiameterUpFamilySymbolId = FormworkSettingsClamp.AutoDiameterUpFamilySymbolId

                .FormworkAutoBigDiameter = FormworkSettingsClamp.AutoBigDiameter


            End With

        End Sub

        ''' <summary>
        ''' Mirror of SetSettings: copies every form value, including the default names, back into
        ''' the three settings objects. It only changes the objects in memory; Execute persists them
        ''' afterwards with WriteSettings.
        ''' </summary>
        Private Sub SaveSettings(doc As Document, ByRef ObjListClamp As CFListClampsV2, PipeSettingsClamp As SettingsClamps, DuctSettingsClamp As SettingsClamps, FormworkSettingsClamp As SettingsClamps)
            With ObjListClamp
                'Pipes parameters settings
                PipeSettingsClamp.DefaultFamilyId = .PipeDefaultFamilyId
                PipeSettingsClamp.DefaulFamilyName = .PipeDefaultFamilyName

                PipeSettingsClamp.DefaultFamilySymbolId = .PipeDefaultFamilySymbolId
                PipeSettingsClamp.DefaultFamilySymbolName = .PipeDefaultFamilySymbolName

                PipeSettingsClamp.AutoDiameterDwFamilyId = .PipeAutoDiameterDwFamilyId

                PipeSettingsClamp.AutoDiameterDwFamilySymbolId = .PipeAutoDiameterDwFamilySymbolId
                PipeSettingsClamp.AutoDiameterOn = .PipeAutoDiameterOn

                PipeSettingsClamp.AutoDiameterUpFamilyId = .PipeAutoDiameterUpFamilyId

                PipeSettingsClamp.AutoDiameterUpFamilySymbolId = .PipeAutoDiameterUpFamilySymbolId


                PipeSettingsClamp.AutoBigDiameter = .PipeAutoBigDiameter

                'Ducts parameters settings
                DuctSettingsClamp.DefaultFamilyId = .DuctDefaultFamilyId
                DuctSettingsClamp.DefaulFamilyName = .DuctDefaultFamilyName

                DuctSettingsClamp.DefaultFamilySymbolId = .DuctDefaultFamilySymbolId
                DuctSettingsClamp.DefaultFamilySymbolName = .DuctDefaultFamilySymbolName

                DuctSettingsClamp.AutoDiameterDwFamilyId = .DuctAutoDiameterDwFamilyId

                DuctSettingsClamp.AutoDiameterDwFamilySymbolId = .DuctAutoDiameterDwFamilySymbolId
                DuctSettingsClamp.AutoDiameterOn = .DuctAutoDiameterOn

                DuctSettingsClamp.AutoDiameterUpFamilyId = .DuctAutoDiameterUpFamilyId

                DuctSettingsClamp.AutoDiameterUpFamilySymbolId = .DuctAutoDiameterUpFamilySymbolId


                DuctSettingsClamp.AutoBigDiameter = .DuctAutoBigDiameter

                'Formworks parameters settings
                FormworkSettingsClamp.DefaultFamilyId = .FormworkDefaultFamilyId
                FormworkSettingsClamp.DefaulFamilyName = .FormworkDefaultFamilyName

                FormworkSettingsClamp.DefaultFamilySymbolId = .FormworkDefaultFamilySymbolId
                FormworkSettingsClamp.DefaultFamilySymbolName = .FormworkDefaultFamilySymbolName

                FormworkSettingsClamp.AutoDiameterDwFamilyId = .FormworkAutoDiameterDwFamilyId

                FormworkSettingsClamp.AutoDiameterDwFamilySymbolId = .FormworkAutoDiameterDwFamilySymbolId
                FormworkSettingsClamp.AutoDiameterOn = .FormworkAutoDiameterOn

                FormworkSettingsClamp.AutoDiameterUpFamilyId = .FormworkAutoDiameterUpFamilyId

                FormworkSettingsClamp.AutoDiameterUpFamilySymbolId = .FormworkAutoDiameterUpFamilySymbolId


                FormworkSettingsClamp.AutoBigDiameter = .FormworkAutoBigDiameter

            End With

        End Sub

        ''' <summary>
        ''' Sets up the given dialog with a fixed Id, an error icon, no title prefix and no
        ''' cancellation, then shows it. It returns the button the user chose.
        ''' </summary>
        Private Function ShowErrorDialog(message As String, ByRef td As TaskDialog) As TaskDialogResult
            With td
                .Id = "{1D428560-6072-4014-829F-12F8E6988566}"
                .MainIcon = TaskDialogIcon.TaskDialogIconError
                .TitleAutoPrefix = False
                .AllowCancellation = False

                .MainContent = message

                Return td.Show()
            End With
        End Function

        ''' <summary>
        ''' Same setup as ShowErrorDialog but with an information icon, another fixed Id and the
        ''' title as main instruction.
        ''' </summary>
        Private Function ShowInfosDialog(title As String, message As String, ByRef td As TaskDialog) As TaskDialogResult
            With td
                .Id = "{15c94451-5ec2-4f93-b806-33c72977bf1b}"
                .MainIcon = TaskDialogIcon.TaskDialogIconInformation

                .TitleAutoPrefix = False
                .AllowCancellation = False

                .MainInstruction = title
                .MainContent = message

                Return td.Show()
            End With
        End Function
    End Class
End Namespace
