Imports Autodesk.Revit.DB
Imports Autodesk.Revit.UI
Imports Gravity.API.DataStorageSettings

''' <summary>Per-document settings of Gravity.API.DataStorageSettings (018), through the Revit stand-in.</summary>
Public Class DataStorageSettingsTests

    <Fact>
    Public Sub ClampSettingsAreWrittenThenReadBackPerGroup()
        Dim doc As New Document()
        ' Settings are read for the Pipe group as soon as the object is constructed.
        Dim pipes As New SettingsClamps(doc, BuiltInSettings.Pipe)
        ' A new document gets the defaults.
        Assert.Equal(-1, pipes.DefaultFamilyId)
        Assert.Equal(35.0, pipes.AutoBigDiameter)
        ' DefaulFamilyName is the property's own spelling.
        pipes.DefaulFamilyName = "Collier isophonique"
        pipes.DefaultFamilyId = 1234
        pipes.AutoDiameterOn = True
        pipes.AutoBigDiameter = 50
        ' WriteSettings stores all four values under the group's map field.
        Assert.True(pipes.WriteSettings())

        ' The clamp commands' name and the stored group name select the same field.
        Assert.Equal("Setting1", New BuiltInSettingType(BuiltInSettings.PipeSupports).MapFieldName)
        ' PIPECLAMPS reads back what was written under Pipe, so both names resolve to the same
        ' field.
        Dim again As New SettingsClamps(doc, BuiltInSettings.PIPECLAMPS)
        Assert.Equal("Collier isophonique", again.DefaulFamilyName)
        Assert.Equal(1234, again.DefaultFamilyId)
        Assert.True(again.AutoDiameterOn)
        Assert.Equal(50.0, again.AutoBigDiameter)
        ' Duct uses its own field, which holds nothing, so it still shows the default of 35.
        Assert.Equal(35.0, New SettingsClamps(doc, BuiltInSettings.Duct).AutoBigDiameter)

        ' One settings storage, with one map field per group value (Setting0 to Setting9).
        Assert.Single(New FilteredElementCollector(doc).OfClass(GetType(DataStorage)))
        Dim bis As BuiltInSettingType = Nothing
        ' GetDocumentSettings fills bis through the ByRef argument and returns True when the group
        ' is found.
        Assert.True(SettingsStorage.GetDocumentSettings(doc, bis, BuiltInSettings.PIPECLAMPS))
        ' Values are stored as text. 50 is written as "50", with no decimals.
        Assert.Equal("50", bis.IDicValues("UpDiameter"))
    End Sub

    <Fact>
    Public Sub TheDiameterReadsBackTheSameUnderAnotherCulture()
        Dim doc As New Document()
        ' The thread culture is saved so it can be restored in Finally.
        Dim saved = Threading.Thread.CurrentThread.CurrentCulture
        Try
            ' fr-FR uses a comma as the decimal separator.
            Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("fr-FR")
            Dim pipes As New SettingsClamps(doc, BuiltInSettings.Pipe)
            pipes.AutoBigDiameter = 35.5
            ' The write happens while the comma culture is active.
            Assert.True(pipes.WriteSettings())
            Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("en-US")
            ' Reading under en-US still gives 35.5, so the written text does not depend on the
            ' culture.
            Assert.Equal(35.5, New SettingsClamps(doc, BuiltInSettings.Pipe).AutoBigDiameter)
            ' A document saved before under a comma-decimal culture holds "35,5".
            pipes.FieldsDataStoreDictionary("UpDiameter") = "35,5"
            ' The dictionary is written as it is, with the comma text, bypassing the property's
            ' formatting.
            Assert.True(SettingsStorage.WriteNamedTypeSetting(doc, BuiltInSettings.Pipe, pipes.FieldsDataStoreDictionary))
            ' The read still gives 35.5, so the comma form is accepted as well.
            Assert.Equal(35.5, New SettingsClamps(doc, BuiltInSettings.Pipe).AutoBigDiameter)
        Finally
            ' The culture is restored so later tests on this thread are not affected.
            Threading.Thread.CurrentThread.CurrentCulture = saved
        End Try
    End Sub

    <Fact>
    Public Sub ReadingAnEntryWithNothingStoredGivesItsDefaults()
        Dim doc As New Document()
        Dim clamps As New SettingsClamps(doc, BuiltInSettings.Pipe)
        clamps.DefaultFamilyId = 1234
        clamps.AutoBigDiameter = 50
        Assert.True(clamps.WriteSettings())
        ' Nothing is stored for ducts: the pipe values read before must not stay.
        clamps.ReadSettings(BuiltInSettings.Duct)
        ' The defaults return: -1 for the family id and 35 for the diameter.
        Assert.Equal(-1, clamps.DefaultFamilyId)
        Assert.Equal(35.0, clamps.AutoBigDiameter)
    End Sub

    <Fact>
    Public Sub WriteDocumentSettingsCreatesTheStorageOnce()
        Dim doc As New Document()
        ' The command reaches the document through the active UIDocument.
        Dim uiApp As New UIApplication(doc.Application) With {.ActiveUIDocument = New UIDocument(doc)}
        Dim message As String = Nothing
        Assert.Equal(Result.Succeeded, New CmdWriteDocumentSettings().Execute(New ExternalCommandData(uiApp), message, New ElementSet()))
        ' The second run must reuse the storage made by the first.
        Assert.Equal(Result.Succeeded, New CmdWriteDocumentSettings().Execute(New ExternalCommandData(uiApp), message, New ElementSet()))
        ' Single() shows that running the command twice left exactly one DataStorage.
        Dim storage = New FilteredElementCollector(doc).OfClass(GetType(DataStorage)).Single()
        Assert.Equal("GravityDocumentSettings", storage.Name)
    End Sub

End Class
