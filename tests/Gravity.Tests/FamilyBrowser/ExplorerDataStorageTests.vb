Imports Autodesk.Revit.DB
Imports Autodesk.Revit.DB.ExtensibleStorage
Imports Autodesk.Revit.UI
Imports Gravity.API.FamilyBrowser

Namespace FamilyBrowser
    ''' <summary>035's explorer data storage on a document of the Revit stand-in: written once, read back, found again.</summary>
    Public Class ExplorerDataStorageTests

        <Fact>
        Public Sub WritesTheExplorerStorageOnceAndReadsItBack()
            ' The application is built on a new UIControlledApplication.
            ' CreateDataStorageExplorerDocument is then called on it with the document.
            Dim Browser As New Gravity.API.FamilyBrowser.Application(New UIControlledApplication())
            Dim Doc As New Document() With {.Title = "Projet.rvt", .PathName = "C:\Projets\Projet.rvt"}

            ' Doc holds no DataStorage yet, so this first call creates one. It leaves the result
            ' in the shared ExplorerDocumentCreator.DataStorageExplorer field, which is read just
            ' below.
            Browser.CreateDataStorageExplorerDocument(Doc)
            Dim Created = ExplorerDocumentCreator.DataStorageExplorer
            Assert.Equal(DataStorageStatus.Created, Created.Status)
            Assert.True(Created.IsValid)

            ' Single fails if the call made no storage or made more than one.
            Dim Storage = New FilteredElementCollector(Doc).OfClass(GetType(DataStorage)).Cast(Of DataStorage)().Single()
            Assert.Equal("Gravity Data Storage for Family Explorer", Storage.Name)
            ' The entity is read through the same explorer schema. A new storage holds the
            ' document's path and title, an invalid category id and an empty id list.
            Dim Data As Entity = Storage.GetEntity(ExplorerDocumentSchema.GetExplorerSchema())
            Assert.Equal("C:\Projets\Projet.rvt", Data.Get(Of String)("DocumentPathName"))
            Assert.Equal("Projet.rvt", Data.Get(Of String)("DocumentTitle"))
            Assert.Equal(ElementId.InvalidElementId, Data.Get(Of ElementId)("LastCategorie"))
            Assert.Empty(Data.Get(Of IList(Of ElementId))("ElementIds"))
            ' Ties the schema's Guid constant to the GUID string kept in the name enum, so the two
            ' cannot drift apart.
            Assert.Equal(ExplorerDocumentSchema.SchemaGuid, New Guid(ExplorerDocumentSchema.ExplorerSchemaGUIDName.SCHEMA_EXPLORER))

            ' A second pass finds the storage and makes no other.
            Browser.CreateDataStorageExplorerDocument(Doc)
            ' The second call reports Exist through the same shared field, and the collector below
            ' still counts a single storage.
            Assert.Equal(DataStorageStatus.Exist, ExplorerDocumentCreator.DataStorageExplorer.Status)
            Assert.Single(New FilteredElementCollector(Doc).OfClass(GetType(DataStorage)).ToElements())
        End Sub

    End Class
End Namespace
