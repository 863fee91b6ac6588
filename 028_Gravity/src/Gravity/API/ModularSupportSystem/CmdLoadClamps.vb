' Provides two Revit commands that load the clamp and support families after a Yes/No
' confirmation. Per their dialog text, CmdLoadClamps keeps families already in the document, while
' CmdReloadClamps replaces them. Both pass the work to CsClampUtils and differ only in its last
' constructor flag, False versus True. Both map cancellation to Cancelled and a settings error to
' Failed. Any answer other than Yes returns Succeeded without loading anything.
Option Strict Off
Imports Autodesk.Revit.ApplicationServices
Imports Autodesk.Revit.Attributes
Imports Autodesk.Revit.DB
Imports Autodesk.Revit.UI

Imports Gravity.API.Common
Imports Gravity.API.DataStorageSettings
Imports Gravity.API.ModularSupportSystem

Namespace Gravity.API.ModularSupportSystem
<Autodesk.Revit.Attributes.Transaction(TransactionMode.Manual)> <Regeneration(RegenerationOption.Manual)> <Journaling(JournalingMode.UsingCommandData)> _
Public Class CmdLoadClamps
    Implements IExternalCommand, IExternalCommandAvailability

#Region "Load Clamps families"
    Public Function Execute(commandData As ExternalCommandData, ByRef message As String, elements As ElementSet) As Result Implements IExternalCommand.Execute
        Dim sRevitVersion As String = String.Empty
        Dim sError As String = String.Empty
        Dim uiApp As UIApplication = commandData.Application
        Dim uiDoc As UIDocument = uiApp.ActiveUIDocument
        Dim app As Autodesk.Revit.ApplicationServices.Application = uiApp.Application
        Dim doc As Document = uiDoc.Document
        Dim nVersion As String = app.VersionNumber

        Dim MessageText As String = "Voulez-vous Charger les familles de colliers et de supportages ?." & vbCrLf &
            "(Ne remplace pas les familles existantes)"
        Dim oTaskDialog As New TaskDialog("Charge des familles")
        oTaskDialog.MainContent = MessageText
        oTaskDialog.MainIcon = TaskDialogIcon.TaskDialogIconInformation
        ' Yes is the default button, so pressing Enter confirms the load.
        oTaskDialog.CommonButtons = TaskDialogCommonButtons.Yes Or TaskDialogCommonButtons.No
        oTaskDialog.DefaultButton = TaskDialogResult.Yes

        Dim oDialogResult As TaskDialogResult = oTaskDialog.Show()


        ' Loading runs only on Yes; the result of the load decides between Cancelled, Failed and
        ' Succeeded.
        If oDialogResult = TaskDialogResult.Yes Then
            ' Vérification et chargement des familles de collliers
            Dim csClampUtils As New CsClampUtils(doc, BuiltInSettings.SupportsSettings, True, False)
            If csClampUtils.IsCanceled Then Return Result.Cancelled
            If csClampUtils.Status = ClampStatus.SettingsError Then Return Result.Failed
        End If

        Return Result.Succeeded
    End Function
#End Region
#Region "Availibility of button command..."
    ''' <summary>
    ''' Returns False with no open document or for a family document, so the command cannot run in
    ''' the family editor.
    ''' </summary>
    Public Function IsCommandAvailable(applicationData As Autodesk.Revit.UI.UIApplication, selectedCategories As Autodesk.Revit.DB.CategorySet) As Boolean Implements Autodesk.Revit.UI.IExternalCommandAvailability.IsCommandAvailable
        If (Not applicationData.ActiveUIDocument Is Nothing) Then
            Return (Not applicationData.ActiveUIDocument.Document.IsFamilyDocument)
        Else
            Return False
        End If ' We call this command from document always except of Family.
    End Function
#End Region
End Class

''' <summary>
''' Same confirm-then-load flow as CmdLoadClamps, but the dialog warns that existing families will
''' be replaced.
''' </summary>
<Autodesk.Revit.Attributes.Transaction(TransactionMode.Manual)> <Regeneration(RegenerationOption.Manual)> <Journaling(JournalingMode.UsingCommandData)> _
Public Class CmdReloadClamps
    Implements IExternalCommand, IExternalCommandAvailability

#Region "Reload Clamps families"
    Public Function Execute(commandData As ExternalCommandData, ByRef message As String, elements As ElementSet) As Result Implements IExternalCommand.Execute
        Dim sRevitVersion As String = String.Empty
        Dim sError As String = String.Empty
        Dim uiApp As UIApplication = commandData.Application
        Dim uiDoc As UIDocument = uiApp.ActiveUIDocument
        Dim app As Autodesk.Revit.ApplicationServices.Application = uiApp.Application
        Dim doc As Document = uiDoc.Document
        Dim nVersion As String = app.VersionNumber

        Dim MessageText As String = "Voulez-vous recharger les familles de colliers et de supportages ?." & vbCrLf &
            "(Remplace les familles existantes !.)"
        Dim oTaskDialog As New TaskDialog("Recharge des familles")
        oTaskDialog.MainContent = MessageText
        oTaskDialog.MainIcon = TaskDialogIcon.TaskDialogIconInformation
        oTaskDialog.CommonButtons = TaskDialogCommonButtons.Yes Or TaskDialogCommonButtons.No
        oTaskDialog.DefaultButton = TaskDialogResult.Yes

        Dim oDialogResult As TaskDialogResult = oTaskDialog.Show()


        If oDialogResult = TaskDialogResult.Yes Then
            ' Vérification et chargement des familles de collliers
            Dim csClampUtils As New CsClampUtils(doc, BuiltInSettings.SupportsSettings, True, True)
            If csClampUtils.IsCanceled Then Return Result.Cancelled
            If csClampUtils.Status = ClampStatus.SettingsError Then Return Result.Failed
        End If

        Return Result.Succeeded
    End Function
#End Region
#Region "Availibility of button command..."
    ''' <summary>
    ''' Returns False with no open document or for a family document, so the button is disabled
    ''' there.
    ''' </summary>
    Public Function IsCommandAvailable(applicationData As Autodesk.Revit.UI.UIApplication, selectedCategories As Autodesk.Revit.DB.CategorySet) As Boolean Implements Autodesk.Revit.UI.IExternalCommandAvailability.IsCommandAvailable
        If (Not applicationData.ActiveUIDocument Is Nothing) Then
            Return (Not applicationData.ActiveUIDocument.Document.IsFamilyDocument)
        Else
            Return False
        End If ' We call this command from document always except of Family.
    End Function
#End Region
End Class
End Namespace
