' Keeps one Extensible Storage record per document for the family explorer and fills the
' explorer's family list from Revit elements. ExplorerDocumentCreator finds the DataStorage that
' carries the explorer schema or creates one. It uses ExplorerDocumentSchema to look up or build
' that schema under a fixed GUID, then publishes itself through a shared property.
' ExploreAndSetFamily turns a list of element ids into DataFamilyItem rows, each with its symbols
' as DataSymbolItem children, and applies the page's category filter, where -1 means no filter.
' The field names written by the creator must match the ones the schema builder declares.
Imports System.IO
Imports System.Collections.ObjectModel
Imports System.Windows.Media
Imports System.Windows.Media.Imaging
Imports System.Collections.Generic

Imports Autodesk.Revit.UI.Events
Imports Autodesk.Revit.UI

Imports Autodesk.Revit.DB
Imports Autodesk.Revit.DB.Events
Imports Autodesk.Revit.DB.ExtensibleStorage
Imports Autodesk.Revit.DB.Structure


Imports Gravity.WIN.Common
Imports Gravity.WIN.Common.WPF.ml
Imports Gravity.WIN.Common.WPF.ml.Converter
Imports Gravity.WIN.Common.DrawingUtils

''' <summary>
''' Binds one Document to its explorer DataStorage; the constructor does all the work and reports
''' the outcome through Status and IsValid.
''' </summary>
Public Class ExplorerDocumentCreator

    Public Property m_doc As Document

    Private _IsValid As Boolean
    Public ReadOnly Property IsValid As Boolean
        Get
            Return Me._IsValid
        End Get
    End Property

    Private _AsData As Boolean
    Public ReadOnly Property AsData As Boolean
        Get
            Return Me._AsData
        End Get
    End Property

    Private _Status As DataStorageStatus
    Public ReadOnly Property Status As DataStorageStatus
        Get
            Return Me._Status
        End Get
    End Property

    ''' <summary>
    ''' Holds the latest instance whose constructor finished without an exception; a failing
    ''' constructor leaves the previous value in place.
    ''' </summary>
    Public Shared Property DataStorageExplorer As ExplorerDocumentCreator

    Public Sub New(doc As Document)
        m_doc = doc

        ' Creating elements changes the document, which Revit permits only inside an open
        ' transaction; any exception is caught and reported by the dialog below, leaving IsValid
        ' False.
        Try

            'On cherche si le datastorage existe deja
            Dim eEntityRecup As Entity = Nothing

            ' Returns Nothing when the schema is not registered or no DataStorage carries an
            ' entity of it; eEntityRecup is filled only when one is found.
            Dim datastorage = GetDataStorage(doc, eEntityRecup)

            'Si n'existe pas on le construit
            If datastorage Is Nothing Then
                'On recupere le Schema avec la function statique GetExplorerSchema
                Dim ExplorerSchema As Schema = ExplorerDocumentSchema.GetExplorerSchema()

                'On construit le DataStorage
                Dim dsDataStorage = DataStorage.Create(doc)
                dsDataStorage.Name = "Gravity Data Storage for Family Explorer"

                'On creer l'Entité
                Dim eExplorer As Entity = New Entity(ExplorerSchema)

                ' The new entity starts with the document path and title, InvalidElementId as the
                ' last category, and two empty id lists.
                eExplorer.Set(Of String)("DocumentPathName", doc.PathName)
                eExplorer.Set(Of String)("DocumentTitle", doc.Title)
                eExplorer.Set(Of ElementId)("LastCategorie", ElementId.InvalidElementId)
                Dim intIds As New List(Of Integer)
                Dim elementIds As New List(Of ElementId)
                eExplorer.Set(Of IList(Of Integer))("IntegerIds", intIds)
                eExplorer.Set(Of IList(Of ElementId))("ElementIds", elementIds)

                ' Attaching the entity writes it into the document; the field names and types set
                ' above must match those declared in GetExplorerSchema, or Set throws.
                dsDataStorage.SetEntity(eExplorer)
                Me._Status = DataStorageStatus.Created
            Else
                Me._Status = DataStorageStatus.Exist
            End If
            ' Because And binds tighter than Or, this reads Created Or (Exist And Not
            ' VersionDepreciate); since only Created or Exist can be set above, IsValid is True
            ' whenever this line is reached.
            Me._IsValid = Me.Status = DataStorageStatus.Created Or Me.Status = DataStorageStatus.Exist And Not Me.Status = DataStorageStatus.VersionDepreciate

            DataStorageExplorer = Me

        Catch ex As Exception
            ' The dialog shows the exception message and source, and the constructor still returns
            ' normally, so callers need to check IsValid.
            Application.ShowErrorDialog("Explorer DataStorage Creator : Erreur", "Impossible d'initialiser le DataStorage sur le document !." & vbNewLine & ex.Message & vbNewLine & ex.Source)
        End Try
    End Sub

    ''' <summary>
    ''' Holds an in-memory value that defaults to empty; the constructor does not read it from the
    ''' stored entity.
    ''' </summary>
    Private _documentPathName As String = String.Empty
    Public Property DocumentPathName As String
        Get
            Return Me._documentPathName
        End Get
        Set(value As String)
            Me._documentPathName = value
        End Set
    End Property

    Private _documentTitle As String = String.Empty
    Public Property DocumentTitle As String
        Get
            Return Me._documentTitle
        End Get
        Set(value As String)
            Me._documentTitle = value
        End Set
    End Property

    ''' <summary>
    ''' Starts as InvalidElementId, the same value the new entity stores in its LastCategorie field.
    ''' </summary>
    Private _lastCategorie As ElementId = ElementId.InvalidElementId
    Public Property LastCategorie As ElementId
        Get
            Return Me._lastCategorie
        End Get
        Set(value As ElementId)
            Me._lastCategorie = value
        End Set
    End Property

    ''' <summary>
    ''' Starts as an empty list, so callers can add to it at once until a setter assigns another
    ''' list.
    ''' </summary>
    Private _integerIds As IList(Of Integer) = New List(Of Integer)
    Public Property IntegerIds As IList(Of Integer)
        Get
            Return Me._integerIds
        End Get
        Set(value As IList(Of Integer))
            Me._integerIds = value
        End Set
    End Property

    Private _elementIds As IList(Of ElementId) = New List(Of ElementId)
    Public Property ElementIds As IList(Of ElementId)
        Get
            Return Me._elementIds
        End Get
        Set(value As IList(Of ElementId))
            Me._elementIds = value
        End Set
    End Property

    ''' <summary>
    ''' Finds the explorer DataStorage in doc and hands its entity back to the caller through
    ''' eEntity.
    ''' </summary>
    Private Function GetDataStorage(doc As Document, ByRef eEntity As Entity) As DataStorage

        ' Same GUID as ExplorerDocumentSchema.SchemaGuid; the braces in that string do not change
        ' the parsed value.
        Dim schemaGuid As New Guid("0584A364-FA50-45AF-A913-11316218EA54")
        Dim dataSchema = Schema.Lookup(schemaGuid)

        Dim dataStorage As DataStorage = Nothing
        ' Without a registered schema there is nothing to filter on, so no search runs and Nothing
        ' is returned.
        If dataSchema IsNot Nothing Then
            'Si elle existe, on peut l'extraire
            Dim extensibleFilter As New ExtensibleStorageFilter(schemaGuid)
            ' The ExtensibleStorageFilter keeps only DataStorage elements that hold an entity of
            ' this schema; if there are several, the first one the collector yields is used.
            dataStorage = New FilteredElementCollector(doc) _
            .OfClass(GetType(DataStorage)) _
            .WherePasses(extensibleFilter) _
            .FirstOrDefault
            If dataStorage IsNot Nothing Then
                eEntity = dataStorage.GetEntity(dataSchema)

                If Not eEntity.IsValid Then
                    'Schema depracie
                End If

            End If

        End If
        Return dataStorage
    End Function

End Class

''' <summary>
''' Owns the explorer schema definition; GetExplorerSchema builds the schema only when Lookup finds
''' none, so repeated calls return the same schema.
''' </summary>
Public Class ExplorerDocumentSchema

    Public Shared ReadOnly SchemaGuid As New Guid("{0584A364-FA50-45AF-A913-11316218EA54}")

    Public Shared Function GetExplorerSchema() As Schema
        Dim SchemaLkp = Schema.Lookup(SchemaGuid)
        If SchemaLkp Is Nothing Then
            Dim builder As New SchemaBuilder(SchemaGuid)
            ' Ties the schema to the running add-in's id. Because write access is at Vendor level,
            ' only code carrying vendor id "RGY_" may write entities, while any code may read
            ' them.
            builder.SetApplicationGUID(Application.MainUicApp.ActiveAddInId.GetGUID)
            builder.SetVendorId("RGY_")
            builder.SetReadAccessLevel(AccessLevel.Public)
            builder.SetWriteAccessLevel(AccessLevel.Vendor)
            builder.SetSchemaName("GravityDataStorageElementIds")
            builder.SetDocumentation("Gravity Data Storage For Family Explorer")
            ' These five field names and types are the contract that the creator's Set calls rely
            ' on.
            builder.AddSimpleField("DocumentPathName", GetType(String))
            builder.AddSimpleField("DocumentTitle", GetType(String))
            builder.AddSimpleField("LastCategorie", GetType(ElementId))
            builder.AddArrayField("IntegerIds", GetType(Integer))
            builder.AddArrayField("ElementIds", GetType(ElementId))
            ' Finish registers the schema, so later Lookup calls with the same GUID return it.
            SchemaLkp = builder.Finish()
        End If
        Return SchemaLkp
    End Function

    ''' <summary>
    ''' True once the schema is registered, whether it was built here or loaded with an opened
    ''' document.
    ''' </summary>
    Public Shared Function ExistExplorerSchema() As Boolean
        Return (Schema.Lookup(SchemaGuid) IsNot Nothing)
    End Function

End Class

''' <summary>
''' Shared helpers that read families and symbols from a document and turn them into rows for the
''' explorer page.
''' </summary>
Public Class ExploreAndSetFamily

    '----------------------------------------------------------------------------------------------------------------------------------------->

    Private Shared Function GetFilteredElement(ByVal doc As Document, ByVal FilterBuiltInCategory As BuiltInCategory) As ICollection(Of Element)

        ''Creer le filtre
        Dim collector As FilteredElementCollector = New FilteredElementCollector(doc)

        ''Cherche l'element dans le document par Filtre puis par nom
        Dim FilterByclass As ICollection(Of Element) = New List(Of Element)
        Dim FilterName As String = String.Empty
        Dim CategorieName As String = String.Empty

        'Si aucune Filtre On retourne toutes les familles du documents
        If CLng(FilterBuiltInCategory) = -1 Then

            ' With the -1 sentinel the result holds Family elements, while any real category gives
            ' FamilySymbol elements, so the element kind returned depends on the filter.
            FilterByclass = collector.OfClass(GetType(Family)).ToElements()

        Else
            'Retourne uniquement les symbols de la categories filtrée
            FilterName = [Enum].GetName(GetType(BuiltInCategory), FilterBuiltInCategory)
            CategorieName = GetBuiltInCategoryName(doc, FilterBuiltInCategory)

            ' Otherwise only FamilySymbol types of the chosen built-in category are collected.
            FilterByclass = collector.OfClass(GetType(FamilySymbol)).OfCategory(FilterBuiltInCategory).ToElements

        End If

        Return FilterByclass

    End Function

    ''' <summary>
    ''' Adds one DataFamilyItem per family, built from its first symbol, with one DataSymbolItem
    ''' child per symbol; a family with no symbols adds nothing.
    ''' </summary>
    Private Shared Sub AddToData(ByRef CollectionDataFamily As ObservableCollection(Of DataFamilyItem), eFamily As Family)

        Dim FamillySymbolsId As ISet(Of ElementId) = eFamily.GetFamilySymbolIds()
        If FamillySymbolsId.Count > 0 Then

            Dim eFamillySymbolsItem As New DataFamilyItem
            ' ElementAtOrDefault(0) takes whichever id the set yields first; that symbol's
            ' category, manufacturer, model, description and preview stand for the whole family.
            Dim eFamillySymbols As FamilySymbol = TryCast(eFamily.Document.GetElement(FamillySymbolsId.ElementAtOrDefault(0)), FamilySymbol)

            With eFamillySymbolsItem
                .ElementId = eFamillySymbols.Id.Value
                .UniqueId = eFamillySymbols.UniqueId
                .Categorie = eFamillySymbols.Category.Name
                .Fabricant = GetFisBuiltInParameters(eFamillySymbols, BuiltInParameter.ALL_MODEL_MANUFACTURER)
                .Model = GetFisBuiltInParameters(eFamillySymbols, BuiltInParameter.ALL_MODEL_MODEL)
                .Description = GetFisBuiltInParameters(eFamillySymbols, BuiltInParameter.ALL_MODEL_DESCRIPTION)
                .FamilyName = eFamillySymbols.FamilyName

                .Image = ImageUtils.BitmapToBitmapImage(eFamillySymbols.GetPreviewImage(New System.Drawing.Size(70, 70)))

                .IsEditable = eFamillySymbols.Family.IsEditable
                ' When the direct 70 by 70 preview is Nothing, GetsPreviewImage reloads the symbol
                ' as an ElementType and asks again at the same size.
                If .Image Is Nothing Then
                    .Image = GetsPreviewImage(eFamillySymbols.Document, eFamillySymbols)
                End If

                ' Children start empty and are filled in the loop below, one for each symbol id,
                ' in the order the set yields them.
                .DataSymbolItem = New ObservableCollection(Of DataSymbolItem)
            End With

            If FamillySymbolsId.Count > 0 Then
                For Each eFamillySymbolsId As ElementId In FamillySymbolsId

                    eFamillySymbols = TryCast(eFamily.Document.GetElement(eFamillySymbolsId), FamilySymbol)

                    Dim eFamillySymbolItem = New DataSymbolItem
                    With eFamillySymbolItem
                        .ElementId = eFamillySymbols.Id.Value
                        .UniqueId = eFamillySymbols.UniqueId
                        .SymbolName = eFamillySymbols.Name

                        eFamillySymbolsItem.DataSymbolItem.Add(eFamillySymbolItem)
                    End With
                Next
            End If
            ' The family row is added only after all of its symbols are attached.
            CollectionDataFamily.Add(eFamillySymbolsItem)

        End If

    End Sub

    ''' <summary>
    ''' Reloads e by its own id and returns its 70 by 70 preview when e is an ElementType, such as a
    ''' FamilySymbol; any other element gives Nothing.
    ''' </summary>
    Public Shared Function GetsPreviewImage(doc As Document, e As Element) As ImageSource

        Dim eType = e.GetTypeId
        Dim eElem = doc.GetElement(eType)
        Dim eTypeBirth = doc.GetElement(New ElementId(e.Id.IntegerValue))

        Dim eFamilyType = TryCast(eTypeBirth, ElementType)

        If eFamilyType IsNot Nothing Then

            Dim sizeBmp As New System.Drawing.Size(70, 70)
            Return ImageUtils.BitmapToBitmapImage(eFamilyType.GetPreviewImage(sizeBmp))

        End If

        Return Nothing
    End Function

    ''' <summary>
    ''' Returns the same 70 by 70 preview without the lookup, for callers that already hold the
    ''' ElementType.
    ''' </summary>
    Public Shared Function GetsPreviewImage(eType As ElementType) As BitmapSource

        Dim sizeBmp As New System.Drawing.Size(70, 70)
        Return ImageUtils.BitmapToBitmapImage(eType.GetPreviewImage(sizeBmp))

    End Function

    ''' <summary>
    ''' True when the category of the family's first symbol has the id of bic; False when the family
    ''' has no symbols or that symbol has no category.
    ''' </summary>
    Private Shared Function FamilyFirstSymbolCategoryEquals(f As Family, bic As BuiltInCategory) As Boolean
        Dim doc As Document = f.Document
        Dim symids As ISet(Of ElementId) = f.GetFamilySymbolIds()
        Dim ele As Autodesk.Revit.DB.Element = If(symids.Count = 0, Nothing, doc.GetElement(symids.First()))
        Dim cat As Category = If((symids.Count = 0), Nothing, ele.Category)
        If cat IsNot Nothing Then
            ' Built-in category ids carry the enum's numeric value, so comparing the Long id with
            ' CLng(bic) matches the category.
            Return cat.Id.Value.Equals(CLng(bic))
        End If
        Return False
    End Function

    ''' <summary>
    ''' True when the family's own category is not among bics; the category id is cast to the enum
    ''' and then looked up in the array.
    ''' </summary>
    Private Shared Function OtherFamily(eFamily As Family, bics As BuiltInCategory()) As Boolean

        Dim FamCat As BuiltInCategory = CType(eFamily.FamilyCategory.Id.Value, BuiltInCategory)

        Return Not bics.Contains(FamCat)

    End Function

    Private Shared Function GetFamiliesOfCategory(doc As Document, ExcludeCategorie As BuiltInCategory()) As ICollection(Of Family)

        ' Keeps every family whose category is not in ExcludeCategorie, in collector order.
        Return (From f As Family In New FilteredElementCollector(doc).OfClass(GetType(Family)) Where OtherFamily(f, ExcludeCategorie)).ToList

    End Function

    ''' <summary>
    ''' Explorer les famille présente dans la case history de Revit sous forme d'ElementId Triée par ordre inverse
    ''' </summary>
    ''' <param name="doc"></param>
    ''' <param name="DockPage_Explorer"></param>
    ''' <param name="Ids"></param>
    ''' <remarks></remarks>
    Public Shared Sub ExploreHistory(ByVal doc As Document, ByVal DockPage_Explorer As DockPageExplorer, ByVal Ids As List(Of ElementId))

        'Efface tous les Filter active
        DockPage_Explorer.ClearAllFilter()

        'On Vide les champs
        DockPage_Explorer.CollectionDataFamily.Clear()


        'Exclusion
        Dim FilterCategory As BuiltInCategory = DockPage_Explorer.FilterBuiltInCategory

        'Puis on boucle
        For Each eId As ElementId In Ids

            ' -1 is the value of InvalidElementId, so entries holding it are skipped.
            If eId.Value <> -1 Then

                ' An id whose element no longer exists gives Nothing and is skipped by the check
                ' below.
                Dim sElement = doc.GetElement(eId)

                'interresse uniquement Family ou FamilySymbole
                Dim eFamily = TryCast(sElement, Family)

                If sElement IsNot Nothing Then

                    ' A symbol is replaced by its family, so both family ids and symbol ids lead
                    ' to a family row.
                    If TypeOf (sElement) Is FamilySymbol Then eFamily = CType(sElement, FamilySymbol).Family

                    ' In a family document the shared check is not applied; in a project, shared
                    ' families are left out before their category is read.
                    If doc.IsFamilyDocument Then

                        Dim FamCategory = eFamily.FamilyCategory
                        If FamCategory IsNot Nothing Then
                            ' The filter's numeric value is compared with the family's category
                            ' id; a family whose FamilyCategory is Nothing is never added.
                            If CLng(FilterCategory) = -1 Then
                                'Si aucune Filtre On retourne toutes les familles du documents
                                AddToData(DockPage_Explorer.CollectionDataFamily, eFamily)

                            ElseIf CInt(FilterCategory) = FamCategory.Id.Value Then

                                AddToData(DockPage_Explorer.CollectionDataFamily, eFamily)

                            End If

                        End If
                    Else
                        'Filter le shared  System.ArgumentException: L'élément paramètre de famille n'est pas ou n'est plus présent dans le document.
                        If Not FamilyIsShared(eFamily) Then
                            Dim FamCategory = eFamily.FamilyCategory
                            If FamCategory IsNot Nothing Then
                                If CLng(FilterCategory) = -1 Then
                                    'Si aucune Filtre On retourne toutes les familles du documents
                                    AddToData(DockPage_Explorer.CollectionDataFamily, eFamily)

                                ElseIf CInt(FilterCategory) = FamCategory.Id.Value Then

                                    AddToData(DockPage_Explorer.CollectionDataFamily, eFamily)

                                End If

                            End If
                        End If

                    End If
                End If
            End If
        Next
    End Sub

    '----------------------------------------------------------------------------------------------------------------------------------------------------------------->

    Private Shared Function GetFisBuiltInParameters(ByVal Fs As FamilySymbol, ByVal Bip As BuiltInParameter) As String

        ' An empty string comes back when the symbol is Nothing or does not have the parameter.
        Dim ParamString As String = String.Empty

        If Fs IsNot Nothing Then

            Dim param As Parameter = Fs.Parameter(Bip)

            If param IsNot Nothing Then

                Dim Desc = param.AsValueString()
                ' Returns the raw stored string, not the display text that AsValueString gives.
                ParamString = param.AsString()

            End If
        End If

        Return ParamString

    End Function

    ''' <summary>
    ''' Looks the category up in the document's category settings by its built-in value and returns
    ''' its display name.
    ''' </summary>
    Private Shared Function GetBuiltInCategoryName(doc As Document, ByVal Bic As BuiltInCategory) As String
        Return doc.Settings.Categories(Bic).Name
    End Function

    ''' <summary>
    ''' FAMILY_SHARED holds 1 when the family is marked shared; any other value counts as not
    ''' shared.
    ''' </summary>
    Private Shared Function FamilyIsShared(ByVal FamilyToCheck As Family) As Boolean

        If FamilyToCheck.Parameter(BuiltInParameter.FAMILY_SHARED).AsInteger = 1 Then
            Return True

        Else
            Return False

        End If

    End Function

End Class
