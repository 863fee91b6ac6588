Option Compare Text

Imports Autodesk.Revit.UI
Imports Autodesk.Revit.DB
Imports Autodesk.Revit.DB.ExtensibleStorage


''' <summary>
''' Runs in Revit's API context when the panel raises its ExternalEvent, so every document read or
''' change from the panel goes through here.
''' </summary>
Public Class ExternalEvent_Explorer
  Implements IExternalEventHandler

  Private m_request As New RequestHandler_Explorer

  ''' <summary>
  ''' A public property to access the request queue 
  ''' </summary>
  ''' <returns>The request object</returns>
  ''' <remarks></remarks>
  Public ReadOnly Property Request() As RequestHandler_Explorer
    Get
      Return m_request
    End Get
  End Property

  Private m_DockPageExplorer As DockPageExplorer
  ''' <summary>
  ''' A Public property to access the
  ''' </summary>
  ''' <value>DockPageExplorer</value>
  ''' <returns>DockPageExplorer</returns>
  ''' <remarks></remarks>
  Public Property DockPageExplorer() As DockPageExplorer
    Get
      Return m_DockPageExplorer
    End Get
    Set(value As DockPageExplorer)
      m_DockPageExplorer = value
    End Set
  End Property


  Private Delegate Sub ExplorerOperation(fis As FamilyInstance)

  Public Function GetName() As String Implements IExternalEventHandler.GetName
    Return "External Event"
  End Function
  ''' <summary>
  ''' ExternalEvent callback enabling events to run Revits API
  ''' </summary>
  ''' <param name="uiapp">UIApplication</param>
  ''' <remarks></remarks>
  Public Sub Execute(ByVal uiapp As UIApplication) Implements Autodesk.Revit.UI.IExternalEventHandler.Execute

    ' Get Revit document.
    Dim uiDoc As UIDocument = uiapp.ActiveUIDocument
    Dim app As Autodesk.Revit.ApplicationServices.Application = uiapp.Application
    Dim doc As Document = uiDoc.Document

    ' Take clears the stored request, so each raise runs at most one action; a request made
    ' after this point waits for the next raise.
    Select Case Request.Take

      Case RequestId_Explorer.Refresh
        ' Retrieve the symbol list
        ExploreAndSetFamily.ExploreFamily(doc, DockPageExplorer)


      ' The selected id is read when this handler runs, not when the request was made.
      Case RequestId_Explorer.Place
        ' Execute instruction to place the currently clicked tyoe
        PlaceSymbol(uiapp, DockPageExplorer.ElementIdSelected)


      Case RequestId_Explorer.SetHistory
        ' Execute Place and set the ElementIdHistoy
        SetHistoryId(uiapp, New ElementId(DockPageExplorer.ElementIdSelected))


      Case RequestId_Explorer.GetHistory
        ' Execute Place and set the ElementIdHistoy
        GetHistoryId(uiapp)

      Case RequestId_Explorer.EditFamily
        EditFamily(uiapp, doc, DockPageExplorer.ElementIdSelected)

      Case RequestId_Explorer.None
        Return

      Case Else
        Return
    End Select

  End Sub

  ''' <summary>
  ''' Places the family type with the given id; -1 means nothing is selected, and the call does
  ''' nothing. Controls stay disabled while it runs, and WakeUp in Finally runs even when a step
  ''' throws.
  ''' </summary>
  Private Sub PlaceSymbol(uiapp As UIApplication, ElementId As Integer)
    ' Get Revit document.
    Dim uiDoc As UIDocument = uiapp.ActiveUIDocument
    Dim app As Autodesk.Revit.ApplicationServices.Application = uiapp.Application
    Dim doc As Document = uiDoc.Document

    DockPageExplorer.EnabledControl(False)
    Try
      If ElementId <> -1 Then
        Dim ElementIDSymbol As New ElementId(ElementId)
        ' DirectCast throws when the id belongs to an element that is not a FamilySymbol; the
        ' Catch below ends the call and shows the error message.
        Dim Fis = DirectCast(doc.GetElement(ElementIDSymbol), FamilySymbol)
        If Not Fis Is Nothing Then
          ' The placement is only queued and starts after this handler returns, so the history
          ' below records the type whether or not an instance is actually placed.
          uiDoc.PostRequestForElementTypePlacement(Fis)

          SetHistoryId(uiapp, ElementIDSymbol)
        End If
      End If

    Catch ex As Exception
      Autodesk.Revit.UI.TaskDialog.Show("Placer un type", ex.Message)
    Finally
      DockPageExplorer.WakeUp()
    End Try

  End Sub

  ''' <summary>
  ''' Open editing of the familly
  ''' </summary>
  ''' <param name="uiApp">UiApplication</param>
  ''' <param name="doc">Document Current Revit</param>
  ''' <param name="ElementId">familly selected to edit</param>
  ''' <remarks></remarks>
  Private Sub EditFamily(uiApp As UIApplication, doc As Document, ElementId As Integer)
    Dim FamilyDoc As Document = Nothing
    Dim PathFamilyToOpen As String = String.Empty
    Try
      If ElementId <> -1 Then
        Dim ElementIDSymbol As New ElementId(ElementId)
        ' is a default familiy symbol of the type
        Dim Fis = DirectCast(doc.GetElement(ElementIDSymbol), FamilySymbol)
        If Not Fis Is Nothing Then
          ' Get the family
          Dim eFamily = Fis.Family
          If eFamily.IsEditable Then

            ' Called outside any transaction, as Document.EditFamily requires; it returns a
            ' separate family document.
            FamilyDoc = doc.EditFamily(eFamily)

            If Not FamilyDoc Is Nothing AndAlso FamilyDoc.IsFamilyDocument Then
              PathFamilyToOpen = FamilyDoc.PathName
              FamilyDoc.Close(False)
              ' PathName is empty when the family document was never saved to disk, so the
              ' family base folders are searched by family name instead.
              If PathFamilyToOpen = String.Empty Then
                PathFamilyToOpen = FindPathFamilyName(doc, eFamily.Name)
              End If
              Dim tdg As New Autodesk.Revit.UI.TaskDialog("Edit une Famille")
              tdg.MainIcon = TaskDialogIcon.TaskDialogIconInformation
              tdg.MainContent = "Nom de la Famille : " & eFamily.Name & ControlChars.CrLf &
                              "Dossier du fichier : " & IIf(PathFamilyToOpen = String.Empty, "Non trouvé !.", PathFamilyToOpen).ToString

              If PathFamilyToOpen = String.Empty Then
                tdg.MainInstruction = "Le fichier rfa de la famille n'a pas été trouvé dans les dossiers de base des familles !." &
                                    ControlChars.CrLf &
                                    ControlChars.CrLf &
                                    "Editez cette famille Insitu via l'arborescence de familles revit..."
                tdg.CommonButtons = TaskDialogCommonButtons.Ok
                tdg.DefaultButton = TaskDialogResult.Ok
              Else
                tdg.MainInstruction = "Voulez-vous ouvrir cette Famille ?."
                tdg.CommonButtons = TaskDialogCommonButtons.Yes Or TaskDialogCommonButtons.No
                ' No is the default button, so pressing Enter does not open the file.
                tdg.DefaultButton = TaskDialogResult.No
              End If

              ' Afficher le TaskDialog pour obtenir la réponse de l'utilisateur
              Dim result = tdg.Show()
              tdg = Nothing

              ' Yes is offered only when a path was found, so the Ok-only dialog never opens
              ' anything.
              If (result = TaskDialogResult.Yes) And PathFamilyToOpen IsNot String.Empty Then
                uiApp.OpenAndActivateDocument(PathFamilyToOpen)
              End If

            End If
          Else
            Dim tdg As New Autodesk.Revit.UI.TaskDialog("Edit une Famille")
            tdg.MainIcon = TaskDialogIcon.TaskDialogIconWarning
            tdg.MainInstruction = "Cette famille n'est pas éditable"
            tdg.Show()
          End If

        End If

      End If

    Catch ex As Exception
      Autodesk.Revit.UI.TaskDialog.Show("Edit une Famille", ex.Message)
    Finally
      DockPageExplorer.WakeUp()
    End Try
  End Sub

  ''' <summary>
  ''' Searches every subfolder of the family base path for files matching FamilyName and returns
  ''' the file path of the first hit, or an empty string when nothing matches. GetFiles throws when
  ''' the base path does not exist, and EditFamily's Catch reports it.
  ''' </summary>
  Private Function FindPathFamilyName(doc As Document, FamilyName As String) As String
    Dim folder As String = String.Empty

    ' Récupérer tous les fichiers correspondant au nom de famille
    Dim familyFiles As String() = System.IO.Directory.GetFiles(Gravity.WIN.Common.FilesFolders.FileFolderAppUtils.GetFamilyBasePath(doc.Application.VersionNumber, True), FamilyName & ".rfa", System.IO.SearchOption.AllDirectories)

    ' Récupérer le fichier RFA
    If familyFiles.Length > 0 Then
      folder = familyFiles(0)
    End If

    Return folder

  End Function

  ''' <summary>
  ''' Schema 000001
  ''' </summary>
  ''' <param name="doc">Current Document Revit</param>
  ''' <param name="eEntity">Entity for storing the values of the Explorer</param>
  ''' <returns>Storage Data Explorer</returns>
  ''' <remarks></remarks>
  Private Function GetHistoryEntity(doc As Document, ByRef eEntity As Entity) As DataStorage

    ' Reference the schema by its GUID
    Dim schemaGuid As Guid = New Guid(ExplorerDocumentSchema.ExplorerSchemaGUIDName.SCHEMA_EXPLORER)
    ' Lookup returns Nothing when the schema is not registered in this session; the function
    ' then returns Nothing.
    Dim explorerSchema As Schema = Schema.Lookup(schemaGuid)

    Dim DataStorageExplorer As DataStorage = Nothing

    If explorerSchema IsNot Nothing Then
      ' Filter the extensible storage element by the explorer schema
      Dim eesf As New ExtensibleStorageFilter(schemaGuid)
      ' Get DataStorage Explorer element
      DataStorageExplorer = TryCast(New FilteredElementCollector(doc).OfClass(GetType(DataStorage)).WherePasses(eesf).FirstOrDefault, DataStorage)

      ' eEntity is assigned only when a storage is found, so callers preset it to Nothing and
      ' test it afterwards.
      If DataStorageExplorer IsNot Nothing Then
        eEntity = DataStorageExplorer.GetEntity(explorerSchema)
        eEntity.IsValid()
      End If

    End If

    Return DataStorageExplorer
  End Function

  ''' <summary>
  ''' Write the ElementIdHistory in the Storage Data of the Document
  ''' </summary>
  ''' <param name="uiapp">UIApplication</param>
  ''' <remarks>UIApplication</remarks>
  ''' <param name="ElementIdToAdd">ElementId to to the list of 20 max</param>
  Private Sub SetHistoryId(uiapp As UIApplication, ElementIdToAdd As ElementId)
    ' Get Revit document.
    Dim uiDoc As UIDocument = uiapp.ActiveUIDocument
    Dim app As Autodesk.Revit.ApplicationServices.Application = uiapp.Application
    Dim doc As Document = uiDoc.Document

    ' Nothing is written when the document has no explorer storage. An id already in the list is
    ' skipped, so each type appears once, in order of first placement.
    Dim ElementIdList As IList(Of ElementId)
    Dim entity As Entity = Nothing
    Dim DataStorageExplorer As DataStorage = GetHistoryEntity(doc, entity)

    ' Récupérer la valeur de l'entité
    If entity IsNot Nothing AndAlso entity.IsValid() Then
      ElementIdList = entity.Get(Of IList(Of ElementId))("ElementIds")

      If Not ElementIdList.Contains(ElementIdToAdd) Then

        ' The id is appended only in memory; the document changes only when Set and SetEntity
        ' run inside the transaction below.
        ElementIdList.Add(ElementIdToAdd)

        Using t As New Transaction(doc, "Update DataStorage Explorer document")
          t.Start()
          Try

            ' Mettez à jour l'entité avec les nouveaux ElementIds
            entity.[Set](Of IList(Of ElementId))("ElementIds", ElementIdList)

            ' Mettez à jour la valeur de l'entité dans le DataStorage
            DataStorageExplorer.SetEntity(entity)

            t.Commit()
          Catch ex As Exception
            ' The transaction is left uncommitted here, and disposing it rolls back every change
            ' it made.
            Application.ShowErrorDialog("AddId StorageData Explorer : Erreur", _
                                        "Impossible d'écrire les Datas sur le document !. : " & ControlChars.NewLine &
                                        ex.Message & ControlChars.NewLine &
                                        ex.Source)
          Finally
            t.Dispose()
          End Try
        End Using
      End If
    End If

  End Sub

  ''' <summary>
  ''' Get the List ElementIdHistory from Storage Data of the Document
  ''' </summary>
  ''' <param name="uiapp">UIApplication</param>
  ''' <remarks></remarks>
  Private Sub GetHistoryId(uiapp As UIApplication)
    ' Get Revit document.
    Dim uiDoc As UIDocument = uiapp.ActiveUIDocument
    Dim app As Autodesk.Revit.ApplicationServices.Application = uiapp.Application
    Dim doc As Document = uiDoc.Document

    ' Collect the storage data for the family in the current document
    Dim ElementIdList As IList(Of ElementId)
    Dim entity As Entity = Nothing
    Dim DataStorageExplorer As DataStorage = GetHistoryEntity(doc, entity)

    ' Récupérer la valeur de l'entité
    If entity IsNot Nothing AndAlso entity.IsValid() Then
      ' Nothing happens when the document has no explorer storage; ExploreHistory receives a
      ' copy of the stored list.
      ElementIdList = entity.Get(Of IList(Of ElementId))("ElementIds")

      '  Explorer the history
      ExploreAndSetFamily.ExploreHistory(doc, DockPageExplorer, ElementIdList.ToList)

    End If
  End Sub

End Class
