' Resets the clamp support settings of the active project for pipes, ducts and conduits, after a
' yes/no confirmation. Execute builds one SettingsClamps object per category. SetSetting then
' blanks the object's default family and auto-diameter fields and sets a large-diameter value for
' that category. Each object next goes through WritePropertiesToDictionary and then WriteSettings
' for the same category. IsCommandAvailable turns the command off when no document is open or the
' active one is a family.
Imports Autodesk.Revit.Attributes
Imports Autodesk.Revit.UI
Imports Autodesk.Revit.DB
Imports Gravity.API.Common
Imports Gravity.API.DataStorageSettings



Namespace Gravity.API.ModularSupportSystem
<Transaction(TransactionMode.Manual)>
<Regeneration(RegenerationOption.Manual)>
<Journaling(JournalingMode.UsingCommandData)>
    Public Class CmdResetSettingsClamps
    Implements IExternalCommand
    Implements IExternalCommandAvailability


    Public Function Execute(ByVal commandData As ExternalCommandData,
                            ByRef message As String,
                            ByVal elements As ElementSet) As Result Implements IExternalCommand.Execute

        Dim ClampSchema_Guid_V1 As String = String.Empty
        Dim ClampSchema_Guid_V2 As String = String.Empty


        'Variables Revit Application
        Dim Uidoc As UIDocument = Nothing
        Dim Doc As Document = Nothing
        Dim Uiapp As UIApplication = commandData.Application
        Dim App As Autodesk.Revit.ApplicationServices.Application = Uiapp.Application
        Uidoc = Uiapp.ActiveUIDocument
        Doc = Uidoc.Document
        Dim RevitVersion As String = App.VersionNumber


        Dim MsgSetting As String = "Voulez-vous vraiment réinitialiser les valeurs par défaut ?."
        Dim TaskSetting As New TaskDialog("Valeurs par défaut")
        With TaskSetting
            .MainContent = MsgSetting
            .MainIcon = TaskDialogIcon.TaskDialogIconInformation
            .CommonButtons = TaskDialogCommonButtons.Yes Or TaskDialogCommonButtons.No
            .DefaultButton = TaskDialogResult.Yes
        End With


        ' Only an explicit No cancels; any other dialog result lets the reset run for all three
        ' categories.
        If TaskSetting.Show = TaskDialogResult.No Then
            Return Result.Cancelled
        End If


        ' Each object is bound to the document and to one category, and the same category is
        ' passed again to its WriteSettings call below.
        Dim PipeSettings As New SettingsClamps(Doc, BuiltInSettings.PipeSupports)
        Dim DuctSettings As New SettingsClamps(Doc, BuiltInSettings.DuctSupports)
        Dim ConduitSettings As New SettingsClamps(Doc, BuiltInSettings.ConduitSupports)


        Dim DefaultsFamilyn0 As String = String.Empty
        Dim DefaultsFamilyl0 As String = String.Empty
        Dim mfsitem0 As FamilySymbolItem = Nothing
        ' Pipes get 35 as the large-diameter value, ducts 200 and conduits 110. The item passed is
        ' Nothing, so each category ends with no default family.
        SetSetting(PipeSettings, mfsitem0, 35)
        ' Property values are pushed into the object's dictionary first; WriteSettings then stores
        ' them for the category.
        PipeSettings.WritePropertiesToDictionary()
        PipeSettings.WriteSettings(BuiltInSettings.PipeSupports)

        Dim DefaultsFamilyn2 As String = String.Empty
        Dim DefaultsFamilyl2 As String = String.Empty
        Dim mfsitem2 As FamilySymbolItem = Nothing
        SetSetting(DuctSettings, mfsitem2, 200)
        DuctSettings.WritePropertiesToDictionary()
        DuctSettings.WriteSettings(BuiltInSettings.DuctSupports)

        Dim DefaultsFamilyn4 As String = String.Empty
        Dim DefaultsFamilyl4 As String = String.Empty
        Dim mfsitem4 As FamilySymbolItem = Nothing
        SetSetting(ConduitSettings, mfsitem4, 110)
        ConduitSettings.WritePropertiesToDictionary()
        ConduitSettings.WriteSettings(BuiltInSettings.ConduitSupports)

        Return Result.Succeeded


    End Function

    Public Function IsCommandAvailable(applicationData As UIApplication, selectedCategories As CategorySet) As Boolean Implements IExternalCommandAvailability.IsCommandAvailable
        If applicationData.ActiveUIDocument Is Nothing Then
            Return False
        Else
            ' Family documents are excluded, so the command is only offered in a project.
            Return Not applicationData.ActiveUIDocument.Document.IsFamilyDocument
        End If
    End Function

    ''' <summary>
    ''' Sets every field to a reset state: names empty, all family and symbol ids -1 and automatic
    ''' diameter off. Only the threshold comes from the caller. When an item is given, its family
    ''' and symbol names and the integer values of its ids replace the empty default. The
    ''' auto-diameter up and down ids stay -1 either way.
    ''' </summary>
    Public Sub SetSetting(Settings As SettingsClamps, eFamilySymbolItem As FamilySymbolItem, AutoBigDiameter As Double)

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


            If eFamilySymbolItem IsNot Nothing Then
                .DefaulFamilyName = eFamilySymbolItem.FamilyName
                .DefaultFamilySymbolName = eFamilySymbolItem.FamilySymbolName
                .DefaultFamilyId = eFamilySymbolItem.IdFamily.IntegerValue
                .DefaultFamilySymbolId = eFamilySymbolItem.IdFamilySymbol.IntegerValue
            End If

        End With

    End Sub
End Class
End Namespace
