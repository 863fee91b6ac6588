' Keeps per-document add-in settings in Revit extensible storage, inside one DataStorage element
' named "GravityDocumentSettings". That element holds a settings-schema entity and a unique-id
' entity. The settings entity has a version header and string dictionary fields "Setting0" to
' "Setting9", one for each distinct BuiltInSettings value. The public functions find the element
' with a schema filter plus a name match, create it in a separate transaction when it is missing,
' and then read or replace one dictionary field. Option Compare Text makes every string "=" here
' case-insensitive, including the element-name match.
Option Compare Text

Imports System.ComponentModel
Imports Autodesk.Revit.DB
Imports Autodesk.Revit.UI
Imports Autodesk.Revit.DB.ExtensibleStorage

''' <summary>
''' Each group's integer value chooses its storage field, so aliases that share a value read and
''' write the same dictionary. Only the ten values 0 to 9 are distinct, which gives ten fields.
''' </summary>
Public Enum BuiltInSettings
	<Description("Settings Divers, Commun")>
	DIVERSE = 0
	<Description("Settings Pipe Clamps")>
	PIPECLAMPS = 1
	<Description("Settings Duct Clamps")>
	DUCTCLAMPS = 2
	<Description("Settings Formwork Clamps")>
	FORMWORKCLAMPS = 3
	<Description("Reserved for others")>
    RESERVED_4 = 4
    <Description("Reserved for others")>
    RESERVED_5 = 5
    <Description("Reserved for others")>
    RESERVED_6 = 6
    <Description("Reserved for others")>
    RESERVED_7 = 7
    <Description("Reserved for others")>
    RESERVED_8 = 8
    <Description("Reserved for others")>
    RESERVED_9 = 9
    ' Names the clamp commands use for the groups above (one field per value, not per name).
    ' The placing commands read the pipe clamps under these names, which CmdListClamp saves as Pipe.
    BSGeneral = PIPECLAMPS
    ClampSettings = PIPECLAMPS
    SupportsSettings = PIPECLAMPS
    ForClampAndAnchor = PIPECLAMPS
    Pipe = PIPECLAMPS
    PipeSupports = PIPECLAMPS
    Duct = DUCTCLAMPS
    DuctSupports = DUCTCLAMPS
    Clamp_Ducts_For_Demo = DUCTCLAMPS
    Formwork = FORMWORKCLAMPS
    CONCRETE = FORMWORKCLAMPS
    ConduitSupports = RESERVED_4
    SamvazZoneAppartementCollective = RESERVED_5
End Enum

''' <summary>
''' Numbered keys 0 to 10 for the entries of a clamp settings group, each with a French
''' DescriptionAttribute text.
''' </summary>
Public Enum ClampSettingField As Integer
	<Description("Nom de la famille par défaut")> DefaultFamilyName = 0
	<Description("ElementId de la famille par défaut")> DefaultFamilyId = 1
	<Description("Nom du Symbole par défaut")> DefaultFamilySymbolName = 2
	<Description("ElementId du Symbole par défaut")> DefaultFamilySymbolId = 3
	<Description("Collier est verouiller sur le tuyau")> LockOnPipe = 4
	<Description("ElementId pour les diamètres supérieur de Auto diamètre")> AutoDiameterUpFamilyId = 5
	<Description("ElementId pour les diamètres inférieurs de Auto diamètre")> AutoDiameterDwFamilyId = 6
	<Description("ElementId pour les diamètres supérieur de Auto diamètre")> AutoDiameterUpFamilySymbolId = 7
	<Description("ElementId pour les diamètres inférieurs de Auto diamètre")> AutoDiameterDwFamilySymbolId = 8
	<Description("Auto diamètre ON")> AutoDiameterOn = 9
    <Description("Valeur du Diamètre supérieur")> UpDiameter = 10
End Enum

Public Class SettingsStorage

    ''' <summary>
    ''' Written into the unique-id entity when the storage is created. WriteNamedTypeSetting
    ''' compares against it before it changes anything.
    ''' </summary>
    Private Shared ReadOnly SettingDsId As New Guid("{4E4F1C20-2A64-4955-A8FB-2997EB34CBAC}")

    ''' <summary>
    ''' Returns the dictionary stored for the group Bis, creating the storage element first when
    ''' none exists. It returns Nothing if creation fails or no valid settings entity is found. The
    ''' error dialog covers only a failure to find or create the element.
    ''' </summary>
    Public Shared Function ReadNamedTypeSetting(doc As Document, Bis As BuiltInSettings) As IDictionary(Of String, String)
        Const DsName As String = "GravityDocumentSettings"
        Dim DsFound, success As Boolean
        Dim SettingEntity As Entity
        Dim SettingValue As IDictionary(Of String, String) = Nothing

        'Essai de charger la Setting
        Dim filter As New ExtensibleStorageFilter(New Guid("{88C70BA1-FC68-445D-BDD1-31970E57656C}"))
        ' Keeps only DataStorage elements carrying an entity of the schema with this Guid.
        ' FirstOrDefault takes the first whose name matches DsName, ignoring case.
        Dim SettingDs As DataStorage = TryCast(New FilteredElementCollector(doc).OfClass(GetType(DataStorage)).WherePasses(filter).
                                    Where(Function(e) DsName = e.Name).FirstOrDefault, DataStorage)

        If SettingDs Is Nothing Then
            'Création si nécessaire
            SettingDs = CreateSettingsStorage(doc, True)
            DsFound = SettingDs IsNot Nothing
        Else
            DsFound = True
        End If

        'Enregistre et lis
        If DsFound And SettingDs IsNot Nothing Then
            'Charge l'Entity
            SettingEntity = GetSettingsEntity(doc)
            ' GetSettingsEntity(doc) scans every DataStorage element in the document and returns
            ' the first valid settings entity. That entity need not belong to SettingDs.
            If SettingEntity IsNot Nothing AndAlso SettingEntity.IsValid Then

                'Lis l'entête
                Dim SchemaVersion As String = SettingEntity.Get(Of String)("VersionSchema")
                Dim AddinVersion As String = SettingEntity.Get(Of String)("VersionAddin")

                'Lis le réseau via le champ de l'Entity correspondant au BISType cible
                Dim SettingType As New BuiltInSettingType(Bis)
                ' The field name comes from BuiltInSettingType for Bis, so aliases of one value
                ' read the same field.
                SettingValue = SettingEntity.Get(Of IDictionary(Of String, String))(SettingType.MapFieldName)
            End If
        Else
            'Signale une erreur!
            ShowMessageDialog("Lire les Settings document", "Une erreur c'est produite lors de la lecture des Settings du document !.", TaskDialogIcon.TaskDialogIconError)
        End If

        Return SettingValue
    End Function

    ''' <summary>
    ''' Replaces the stored dictionary for group Bis with DataStoreDictionary and refreshes the
    ''' version header. It returns True only after the transaction commits.
    ''' </summary>
    Public Shared Function WriteNamedTypeSetting(doc As Document, Bis As BuiltInSettings, DataStoreDictionary As IDictionary(Of String, String)) As Boolean

        Const DsName As String = "GravityDocumentSettings"
        Dim DsFound, success As Boolean
        Dim settingsEntity As Entity = Nothing
        'DataStorage exists? retrieve it. Else create it
        Dim filter As New ExtensibleStorageFilter(New Guid("{88C70BA1-FC68-445D-BDD1-31970E57656C}"))
        Dim SettingDs As DataStorage = TryCast(New FilteredElementCollector(doc).OfClass(GetType(DataStorage)).WherePasses(filter).
                                    Where(Function(e) DsName = e.Name).FirstOrDefault, DataStorage)

        If SettingDs Is Nothing Then
            SettingDs = CreateSettingsStorage(doc, True)
            DsFound = SettingDs IsNot Nothing
        Else
            DsFound = True
        End If

        If DsFound And SettingDs IsNot Nothing Then
            'Bon DS
            If SettingDs.GetEntity(DataStorageUniqueIdSchema.GetUniqueIdSchema).Get(Of Guid)("Id").Equals(SettingDsId) Then
                'Ok c'est le bon Ds
                settingsEntity = SettingDs.GetEntity(SettingsDocumentSchema.GetSettingsSchema)
                ' The entity is taken from SettingDs itself, so it carries the current contents of
                ' every other Setting field. Writing it back changes only the targeted group.
                If settingsEntity.IsValid Then
                    Try
                        Using TransGroup As New Transaction(doc, "Write Named Type Setting")
                            TransGroup.Start()
                            'Ecrire l'entête
                            settingsEntity.Set(Of String)("VersionAddin", doc.Application.VersionNumber)
                            settingsEntity.Set(Of String)("VersionSchema", "1.0")

                            'Ecrit le réseau dans la structure de données
                            'Dans le champ de l'Entity réservé au BISType cible
                            Dim SettingType As New BuiltInSettingType(Bis)
                            settingsEntity.Set(Of IDictionary(Of String, String))(SettingType.MapFieldName, DataStoreDictionary)

                            ' SetEntity replaces the element's stored settings entity. The change
                            ' persists only after Commit. An exception before that leaves the
                            ' Using without a commit, which rolls the transaction back, and the
                            ' catch shows the error.
                            SettingDs.SetEntity(settingsEntity)
                            TransGroup.Commit()
                            success = True
                        End Using
                    Catch ex As Exception
                        'Signale une erreur!
                        ShowErrorDialog("Ecrire les Settings document", "Une erreur c'est produite lors de l'enregistrement des Settings !.", ex)
                    End Try
                End If
            End If
        End If

        ' False when the element cannot be found or created, its stored Id differs from
        ' SettingDsId, the settings entity is invalid, or the transaction throws.
        Return success
    End Function

    ''' <summary>
    ''' Fills BisType with the header versions and the dictionary of group Bis, creating the storage
    ''' element when missing. BisType is replaced only on success; otherwise it keeps whatever the
    ''' caller passed and the function returns False.
    ''' </summary>
    Public Shared Function GetDocumentSettings(doc As Document, ByRef BisType As BuiltInSettingType, Bis As BuiltInSettings) As Boolean
        Const DsName As String = "GravityDocumentSettings"
        Dim DsFound, success As Boolean

        'Load DS, create if not found
        Dim filter As New ExtensibleStorageFilter(New Guid("{88C70BA1-FC68-445D-BDD1-31970E57656C}"))
        Dim SettingDs As DataStorage = TryCast(New FilteredElementCollector(doc).OfClass(GetType(DataStorage)).WherePasses(filter).
                                    Where(Function(e) DsName = e.Name).FirstOrDefault, DataStorage)

        If SettingDs Is Nothing Then
            'Création si nécessaire
            SettingDs = CreateSettingsStorage(doc, True)
            DsFound = SettingDs IsNot Nothing
        Else
            DsFound = True
        End If

        'Enregistre et lis
        If DsFound And SettingDs IsNot Nothing Then
            'Charge l'Entity
            Dim SettingEntity As Entity = GetSettingsEntity(doc)
            If SettingEntity IsNot Nothing AndAlso SettingEntity.IsValid Then

                'Lis l'entête
                Dim SchemaVersion As String = SettingEntity.Get(Of String)("VersionSchema")
                Dim AddinVersion As String = SettingEntity.Get(Of String)("VersionAddin")

                Dim FieldName As String = "Setting"
                ' The field name is built from the enum's integer value. For example, Duct equals
                ' DUCTCLAMPS = 2, which gives "Setting2". This is the same field that BSGeneral's
                ' neighbour DUCTCLAMPS and Clamp_Ducts_For_Demo map to.
                Dim setting As String = FieldName & CInt(Bis).ToString
                Dim setting0 As IDictionary(Of String, String) = SettingEntity.Get(Of IDictionary(Of String, String))(FieldName & "0")
                Dim setting1 As IDictionary(Of String, String) = SettingEntity.Get(Of IDictionary(Of String, String))(FieldName & "1")
                Dim setting2 As IDictionary(Of String, String) = SettingEntity.Get(Of IDictionary(Of String, String))(FieldName & "2")
                Dim setting3 As IDictionary(Of String, String) = SettingEntity.Get(Of IDictionary(Of String, String))(FieldName & "3")
                Dim setting4 As IDictionary(Of String, String) = SettingEntity.Get(Of IDictionary(Of String, String))(FieldName & "4")
                Dim setting5 As IDictionary(Of String, String) = SettingEntity.Get(Of IDictionary(Of String, String))(FieldName & "5")
                Dim setting6 As IDictionary(Of String, String) = SettingEntity.Get(Of IDictionary(Of String, String))(FieldName & "6")
                Dim setting7 As IDictionary(Of String, String) = SettingEntity.Get(Of IDictionary(Of String, String))(FieldName & "7")
                Dim setting8 As IDictionary(Of String, String) = SettingEntity.Get(Of IDictionary(Of String, String))(FieldName & "8")
                Dim setting9 As IDictionary(Of String, String) = SettingEntity.Get(Of IDictionary(Of String, String))(FieldName & "9")

                BisType = New BuiltInSettingType(Bis)
                With BisType
                    .VersionSchema = SchemaVersion
                    .VersionAddin = AddinVersion
                    .IDicValues = SettingEntity.Get(Of IDictionary(Of String, String))(setting)
                End With
                success = True
            End If
        End If

        Return success
    End Function

    ''' <summary>
    ''' Returns the settings storage element, creating it when absent. It returns Nothing after a
    ''' message dialog when creation fails.
    ''' </summary>
    Public Shared Function CreateDataStorageSettingsDocument(doc As Document) As DataStorage
        'On cherche si un DS pour Settings existe
        Const DsName As String = "GravityDocumentSettings"
        Dim DsFound As Boolean

        Dim filter As New ExtensibleStorageFilter(New Guid("{88C70BA1-FC68-445D-BDD1-31970E57656C}"))
        Dim SettingDs As DataStorage = TryCast(New FilteredElementCollector(doc).OfClass(GetType(DataStorage)).WherePasses(filter).
                                    Where(Function(e) DsName = e.Name).FirstOrDefault, DataStorage)


        ' Passing False suppresses the detailed error dialog inside CreateSettingsStorage, so only
        ' the generic message below appears.
        If SettingDs Is Nothing Then
            'Pas trouvé on créé
            SettingDs = CreateSettingsStorage(doc, False)
            DsFound = SettingDs IsNot Nothing
        Else
            DsFound = True
        End If

        If DsFound = False Then
            ShowMessageDialog("Création des Settings document", "Une erreur c'est produite lors de la création des Settings du document !.", TaskDialogIcon.TaskDialogIconError)
        End If

        Return SettingDs
    End Function

    ''' <summary>
    ''' Creates and names the storage element inside its own transaction. It attaches a settings
    ''' entity with a header and empty dictionaries, plus a unique-id entity holding SettingDsId. It
    ''' returns Nothing on any exception.
    ''' </summary>
    Private Shared Function CreateSettingsStorage(doc As Document, ShowErrorMessage As Boolean) As DataStorage
        Dim settingsDs As DataStorage = Nothing
        Try
            Using TransGroup As New Transaction(doc, "Créer Settings document")
                TransGroup.Start()
                settingsDs = DataStorage.Create(doc)
                settingsDs.Name = "GravityDocumentSettings"

                Dim settingsEntity As New Entity(SettingsDocumentSchema.GetSettingsSchema)
                settingsEntity.Set(Of String)("VersionAddin", doc.Application.VersionNumber)
                settingsEntity.Set(Of String)("VersionSchema", "1.0")

                ' Aliases collapse under Distinct: the enum has 24 names but only the integers 0
                ' to 9, so BisLength is 10.
                Dim BisLength As Integer = [Enum].GetValues(GetType(BuiltInSettings)).Cast(Of Integer).Distinct.Count

                'Créé les champs pour les différents BuiltIn Type Of Settings
                Dim EmptyDico As IDictionary(Of String, String) = New Dictionary(Of String, String)

                ' With BisLength 10 this creates fields "Setting0" through "Setting9", matching
                ' every value GetDocumentSettings can build from CInt(Bis).
                For i As Integer = 0 To BisLength - 1
                    Dim Field As String = "Setting" & i.ToString
                    settingsEntity.Set(Of IDictionary(Of String, String))(Field, EmptyDico)
                Next

                ' Both entities live on the same element, so the filtered lookups and the Id check
                ' in WriteNamedTypeSetting can work from one DataStorage.
                Dim UniqueIdEntity As New Entity(DataStorageUniqueIdSchema.GetUniqueIdSchema)
                UniqueIdEntity.Set(Of Guid)("Id", SettingDsId)
                settingsDs.SetEntity(UniqueIdEntity)
                settingsDs.SetEntity(settingsEntity)

                TransGroup.Commit()
            End Using
        Catch ex As Exception
            ' Leaving the Using without Commit rolls the transaction back, so no half-built
            ' element remains. The caller sees Nothing.
            settingsDs = Nothing
            'Signale une erreur!
            If ShowErrorMessage = True Then
                ShowErrorDialog("Création des Settings document", "Une erreur c'est produite lors de la création des Settings du document !.", ex)
            End If
        End Try
        Return settingsDs
    End Function

    ''' <summary>
    ''' Returns the settings entity from the first DataStorage that has a valid one, without
    ''' checking its name or unique Id. It returns Nothing when no element qualifies.
    ''' </summary>
    Private Shared Function GetSettingsEntity(doc As Document) As Entity

        Dim Collector As FilteredElementCollector = New FilteredElementCollector(doc).OfClass(GetType(DataStorage))

        For Each element As DataStorage In Collector
            Dim containedEntity As Entity = element.GetEntity(SettingsDocumentSchema.GetSettingsSchema)
            If containedEntity.IsValid Then
                Return containedEntity
            End If
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Looks up a named DataStorage that passes a filter on the schema with this Guid. It returns
    ''' that element's settings entity when valid, and Nothing otherwise.
    ''' </summary>
    Private Shared Function GetSettingsEntity(doc As Document, DsName As String) As Entity
        Dim filter As New ExtensibleStorageFilter(New Guid("{EEEFD606-7262-4782-93F0-2DA87D5AE6E4}"))
        Dim SettingDs As DataStorage = TryCast(New FilteredElementCollector(doc).OfClass(GetType(DataStorage)).WherePasses(filter).
                                    Where(Function(e) DsName = e.Name).FirstOrDefault, DataStorage)

        If SettingDs IsNot Nothing Then
            Dim containedEntity As Entity = SettingDs.GetEntity(SettingsDocumentSchema.GetSettingsSchema)
            If containedEntity.IsValid Then
                Return containedEntity
            End If
        End If
        Return Nothing
    End Function

    ''' <summary>
    ''' Shows a modal error dialog. The exception's source and message sit in the expandable
    ''' section, and TitleAutoPrefix False keeps the title exactly as given.
    ''' </summary>
    Private Shared Sub ShowErrorDialog(title As String, message As String, DataException As Exception)
        Dim dlg As TaskDialog = New TaskDialog(title) With {.MainInstruction = message,
                                       .ExpandedContent = "Source : " + DataException.Source + vbCrLf + "Message : " + DataException.Message,
                                       .TitleAutoPrefix = False,
                                       .MainIcon = TaskDialogIcon.TaskDialogIconError}
        dlg.Show()
    End Sub

    ''' <summary>
    ''' Shows a modal dialog with the caller's icon and no exception details.
    ''' </summary>
    Private Shared Sub ShowMessageDialog(title As String, message As String, DialogIcon As TaskDialogIcon)
        Dim dlg As TaskDialog = New TaskDialog(title) With {.MainInstruction = message,
                                       .TitleAutoPrefix = False,
                                       .MainIcon = DialogIcon}
        dlg.Show()
    End Sub

End Class
