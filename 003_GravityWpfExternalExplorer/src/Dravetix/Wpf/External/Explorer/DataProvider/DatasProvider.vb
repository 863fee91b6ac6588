' Builds the Classification > Categorie > SousCategorie tree for the explorer, either from
' Classification.xml in the data folder or from a fixed built-in set. The constructor first loads
' DataFamilyPaths.xml into the shared XmlDatasTools instance. It then loads the classification
' file and raises Loaded_XmlDataCompleted, which its own handler processes synchronously before
' the constructor goes on. While the tree is projected, each SousCategorie Id missing from the
' family-paths document gets a default node, and the constructor saves those additions once both
' loads are done. A missing file, a parse failure or a malformed element all end in the built-in
' tree, and Status records only the missing-file choice.
Option Compare Text

Imports Gravity.Wpf.External.Explorer
Imports System.ComponentModel
Imports System.Windows
Imports Dravetix.WIN.Common
Imports Dravetix.WIN.Common.FilesFoldersExplorer
Imports Dravetix.Wpf.External.Explorer.DataTools
Imports Dravetix.Wpf.External.Explorer.[Shared].DataProviders
Imports Dravetix.Wpf.External.Explorer.ViewModels

Namespace Global.Dravetix.Wpf.External.Explorer.DataProvider
Public Class DatasProvider

    ''' <summary>
    ''' Joins a parent path and a child name, so a Categorie named Robinetteries under the
    ''' classification Sanitaire gets the path Sanitaire&gt;Robinetteries.
    ''' </summary>
    Const PathNodeSeparator As String = ">"
    ''' <summary>
    ''' Stays None unless a missing classification file makes the user choose between continuing
    ''' with the defaults (AsErrorAndContinous) and stopping (AsErrorAndStop).
    ''' </summary>
    Dim _Status As DatasProviderStatus = DatasProviderStatus.None
    Dim _AssemblyPath As String = FileFolderExplorerUtils.GetAssemblyPath
    ''' <summary>
    ''' Both loaders receive _DatasPath &lt;&gt; String.Empty as their ShowMessage flag, so an empty
    ''' folder turns off the missing-file messages.
    ''' </summary>
    Dim _DatasPath As String = FileFolderExplorerUtils.GetExplorerDatasPath(True, False)
    ''' <summary> Événement lorsque le chargement du Fichier Xml des Datas est terminé </summary>
    Public Event Loaded_XmlDataCompleted As EventHandler(Of XmlDataCompletedEventArgs)
    ''' <summary>
    ''' Filled only when Classification.xml is projected successfully; the built-in tree sets only
    ''' _ClassificationCollection and leaves this list as it was.
    ''' </summary>
    Dim _ClassificationList As List(Of Classification)
    Dim _ClassificationCollection As ObjectModel.ObservableCollection(Of Classification)
    Dim _XmlDataProvider As XmlDataProvider
    Dim _XmlDatasClassificationFullFileName As String
    Dim _XdocClassification As XDocument
    Dim _XmlDatasFamilyPathsFullFileName As String
    Dim _XdocFamilyPaths As XDocument
    ''' <summary>
    ''' Created only when LoadXmlDatas is True; LoadFamilyPathsDatas gives it the family-paths
    ''' document, and AddXmlDatas then queries and extends that document during the classification
    ''' pass, so family paths must load first.
    ''' </summary>
    Dim _XmlTools As XmlDatasTools
    ''' <summary>
    ''' Set by AddXmlDatas when at least one default node was added; the constructor saves only when
    ''' this is True and the family-paths file loaded.
    ''' </summary>
    Dim _NodesAdd As Boolean
    Public Sub New(LoadXmlDatas As Boolean)

        If LoadXmlDatas Then
            ' Uses the last entry of DefaultVersionFamilies and must exist before either loader
            ' runs, because both reach it.
            _XmlTools = New XmlDatasTools(DefaultVersionFamilies.Last)

            ' FamilyPaths
            Dim FamilyPathsLoaded As Boolean = LoadFamilyPathsDatas(_DatasPath <> String.Empty) ' Charger FamilyPaths

            LoadClassificationDatas(_DatasPath <> String.Empty)
            ' Default nodes are added while the classification is read, so save afterwards.
            If FamilyPathsLoaded AndAlso _NodesAdd Then
                _XmlTools.Save()
            End If
        End If


        Select Case Status
            Case DatasProviderStatus.None
                Exit Select
            Case DatasProviderStatus.AsErrorAndContinous
                ' Je continu donc en mode par défaut.
                Exit Select
            Case DatasProviderStatus.AsErrorAndStop
                Exit Select
        End Select

    End Sub

    Public Property XmlDatasClassificationFullFileName As String
        Get
            Return _XmlDatasClassificationFullFileName
        End Get
        Set
            _XmlDatasClassificationFullFileName = Value
        End Set
    End Property

    ''' <summary>
    ''' The setter only stores the name; LoadFamilyPathsDatas overwrites it and passes its own value
    ''' to _XmlTools, so a name set from outside does not reach the tools.
    ''' </summary>
    Public Property XmlDatasFamilyPathsFullFileName As String
        Get
            Return _XmlDatasFamilyPathsFullFileName
        End Get
        Set
            _XmlDatasFamilyPathsFullFileName = Value
        End Set
    End Property

    ''' <summary>
    ''' Nothing until the classification file loads, and set back to Nothing when XDocument.Load
    ''' fails.
    ''' </summary>
    Public ReadOnly Property XdocClassification As XDocument
        Get
            Return _XdocClassification
        End Get
    End Property

    Public ReadOnly Property XdocFamilyPaths As XDocument
        Get
            Return _XdocFamilyPaths
        End Get
    End Property

    ''' <summary>
    ''' Both file names and documents are computed from this folder inside the constructor, so
    ''' setting it afterwards reloads nothing.
    ''' </summary>
    Public Property DatasPath As String
        Get
            Return _DatasPath
        End Get
        Set(value As String)
            _DatasPath = value
        End Set
    End Property

    ''' <summary> Classification Data collection </summary>
    Public ReadOnly Property ClassificationCollection As ObjectModel.ObservableCollection(Of Classification)
        Get
            ' Nothing when LoadXmlDatas was False or the user declined the defaults; otherwise it
            ' holds either the XML tree or the built-in tree.
            Return _ClassificationCollection
        End Get
    End Property

    Public ReadOnly Property ClassificationList As List(Of Classification)
        Get
            Return _ClassificationList
        End Get
    End Property

    Public ReadOnly Property Status() As DatasProviderStatus
        Get
            Return _Status
        End Get
    End Property

    ''' <summary> Traitement du Result de l'événement RaisedXmlDataCompletedEvent </summary>
    ''' <param name="sender"> Objet Sender à l'origine des informations </param>
    ''' <param name="e">        Informations de Deformation </param>
    Private Sub LoadedXmlDataCompleted(sender As Object, e As XmlDataCompletedEventArgs)
        ' A Nothing argument comes only from LoadClassificationDatas when the file is missing; the
        ' user then chooses between the built-in tree and no tree at all.
        If e Is Nothing Then
            If Messages.WinMessages.ShowMessageContinuous("Voulez-vous continuer avec les datas par défaut ?." & vbCrLf & vbCrLf & "Pressez Oui pour continuer...", "Question") = MessageBoxResult.Yes Then
                _Status = DatasProviderStatus.AsErrorAndContinous
                Dim ClassificationCollection As New ObjectModel.ObservableCollection(Of Classification)
                ' This local shadows the property name; SetDatasDelegateCommand fills it and
                ' publishes it as _ClassificationCollection.
                SetDatasDelegateCommand(ClassificationCollection)
            Else
                _Status = DatasProviderStatus.AsErrorAndStop
            End If

            Exit Sub
        End If
        Dim XDoc As XDocument = e.Result
        ' A Result of Nothing means XDocument.Load failed and the error was already shown, so the
        ' defaults are used without asking and Status stays None.
        If XDoc IsNot Nothing Then
            Try
                If XDoc IsNot Nothing Then
                    Dim NodeName As String = String.Empty
                    ' NodeName becomes the root element's local name and is passed to every
                    ' Classification; if the first node is not an element, such as a leading
                    ' comment, it stays empty.
                    If XDoc.FirstNode.NodeType = Xml.XmlNodeType.Element Then
                        Dim element As XElement = CType(XDoc.FirstNode, XElement)
                        NodeName = element.Name.LocalName
                    End If
                    ' Descendants matches Classification elements at any depth. The query is lazy,
                    ' so GetCategories, GetSousCategories and AddXmlDatas run only when ToList
                    ' enumerates it below. A missing child element makes .Value throw
                    ' NullReferenceException, which the Catch turns into the built-in tree.
                    Dim classifications = From xElement In XDoc.Descendants("Classification")
                                          Select New Classification(xElement.Element("ClassificationName").Value,
                                                                 xElement.Element("CFC").Value,
                                                                 xElement.Element("Description").Value,
                                                                 xElement.Element("Icon").Value,
                                                                 NodeName,
                                                                 xElement.Element("ClassificationName").Value,
                                                                 GetCategories(xElement, xElement.Element("ClassificationName").Value))


                    _ClassificationList = classifications.ToList
                    _ClassificationCollection = New ObjectModel.ObservableCollection(Of Classification)(_ClassificationList)
                End If
            Catch ex As Exception
                Messages.WinMessages.ShowMessageError("Une erreur c'est produite lors de la mise en forme des Datas Xml Classification !." & vbCrLf & ex.Message, "Erreur  Datas")
                Dim ClassificationCollection As New ObjectModel.ObservableCollection(Of Classification)
                SetDatasDelegateCommand(ClassificationCollection)
            End Try
        Else
            Dim ClassificationCollection As New ObjectModel.ObservableCollection(Of Classification)
            SetDatasDelegateCommand(ClassificationCollection)
        End If


    End Sub

    ''' <summary>
    ''' Builds one Categorie for each Categories element anywhere under the classification, with the
    ''' classification name as parent and a path such as Chauffage&gt;Robinetteries; only the
    ''' CategorieName is passed on as the prefix for its subcategories.
    ''' </summary>
    Private Function GetCategories(XElementParent As XElement, NodePath As String) As ObjectModel.ObservableCollection(Of Categorie)
        Dim ParentName As String = XElementParent.Element("ClassificationName").Value
        Dim lCategories = From xElement In XElementParent.Descendants("Categories")
                          Select New Categorie(xElement.Element("CategorieName").Value,
                                                                 xElement.Element("CFC").Value,
                                                                 xElement.Element("Description").Value,
                                                                 xElement.Element("Icon").Value,
                                                                 ParentName,
                                                                 NodePath & PathNodeSeparator & xElement.Element("CategorieName").Value,
                                                                 GetSousCategories(xElement, xElement.Element("CategorieName").Value))

        Return New ObjectModel.ObservableCollection(Of Categorie)(lCategories.ToList)
    End Function

    ''' <summary>
    ''' Each SousCategories element under the category becomes a SousCategorie whose path is the
    ''' category name alone plus its own name, e.g. Robinetteries&gt;JRG. AddXmlDatas enumerates the
    ''' lazy query first and ToList enumerates it again, so the returned objects are fresh instances
    ''' built from the same elements.
    ''' </summary>
    Private Function GetSousCategories(XElementParent As XElement, NodePath As String) As ObjectModel.ObservableCollection(Of SousCategorie)
        Dim ParentName As String = XElementParent.Element("CategorieName").Value
        Dim lSousCategories = From xElement In XElementParent.Descendants("SousCategories")
                              Select New SousCategorie(xElement.Element("Id").Value,
                                                      xElement.Element("SousCategorieName").Value,
                                                      xElement.Element("Description").Value,
                                                      xElement.Element("Icon").Value,
                                                      ParentName,
                                                      NodePath & ">" & xElement.Element("SousCategorieName").Value)

        AddXmlDatas(lSousCategories)
        Return New ObjectModel.ObservableCollection(Of SousCategorie)(lSousCategories.ToList)
    End Function

    ''' <summary>
    ''' Checks each SousCategorie Id against the family-paths document held by _XmlTools; an Id
    ''' without a matching attribute gets a default node. Items come from a non-generic IEnumerable
    ''' and are cast to SousCategorie, so any other item type throws InvalidCastException.
    ''' </summary>
    Private Sub AddXmlDatas(SousCategories As IEnumerable)
        For Each sousCategorie As SousCategorie In SousCategories
            If Not _XmlTools.ExistIdAttribut(sousCategorie.Id) Then
                _XmlTools.AddDefaultNode(sousCategorie.Id)
                _NodesAdd = True
            End If
        Next
    End Sub

    ''' <summary>
    ''' The handler is attached here and runs inside RaiseEvent, so the tree already exists when
    ''' this returns; the constructor discards the Boolean.
    ''' </summary>
    Private Function LoadClassificationDatas(ShowMessage As Boolean) As Boolean
        _XmlDataProvider = New XmlDataProvider()
        AddHandler Loaded_XmlDataCompleted, AddressOf LoadedXmlDataCompleted
        _XmlDatasClassificationFullFileName = IO.Path.Combine(_DatasPath, "Classification.xml")
        If IO.File.Exists(_XmlDatasClassificationFullFileName) Then
            ' A malformed file leaves the document unset, so the handler falls back to the defaults.
            Try
                _XdocClassification = XDocument.Load(_XmlDatasClassificationFullFileName)
            Catch ex As Exception
                _XdocClassification = Nothing
                Messages.WinMessages.ShowMessageError("Une erreur c'est produite lors de la mise en forme des Datas Xml Classification !." & vbCrLf & ex.Message, "Erreur  Datas")
            End Try
            ' True only when Load has succeeded.
            Dim Result = _XdocClassification IsNot Nothing
            RaiseEvent Loaded_XmlDataCompleted(Me, New XmlDataCompletedEventArgs(_XdocClassification))
            Return Result
        Else
            If ShowMessage Then Messages.WinMessages.ShowMessageError("Ne trouve pas le Fichier : " & _XmlDatasClassificationFullFileName, "Erreur  Datas")
            ' The handler reads this Nothing argument as a missing file and turns it into the
            ' continue-or-stop question.
            RaiseEvent Loaded_XmlDataCompleted(Me, Nothing)
            Return False
        End If
    End Function

    ''' <summary>
    ''' Loads DataFamilyPaths.xml and hands both the document and its file name to _XmlTools, so
    ''' later Id checks and saves work on that document. It returns True on success; a missing file
    ''' or any exception reaches End Function without a Return and gives the default False.
    ''' </summary>
    Private Function LoadFamilyPathsDatas(ShowMessage As Boolean) As Boolean
        _XmlDatasFamilyPathsFullFileName = IO.Path.Combine(_DatasPath, "DataFamilyPaths.xml")
        If IO.File.Exists(_XmlDatasFamilyPathsFullFileName) Then
            Try
                _XdocFamilyPaths = XDocument.Load(_XmlDatasFamilyPathsFullFileName)
                With _XmlTools
                    .XmlDatasFullFileName = _XmlDatasFamilyPathsFullFileName
                    .XdocFamilyPaths = _XdocFamilyPaths
                    Dim paths = .GetPaths()
                    Dim pathscount = paths.Count
                    Dim version = FileFolderExplorerUtils.GetLastVersion()
                    ' When the constructor calls this, _NodesAdd is still False, so saving happens
                    ' there after the classification pass.
                    If _NodesAdd Then
                        _XmlTools.Save()
                    End If
                    Return True
                End With
            Catch ex As Exception
                Messages.WinMessages.ShowMessageError("Une erreur c'est produite lors de la mise en forme des Datas Xml FamilyPath !." & vbCrLf & ex.Message, "Erreur  Datas")
            End Try
        Else
            ' Only the message depends on ShowMessage; _XdocFamilyPaths stays Nothing either way.
            If ShowMessage Then Messages.WinMessages.ShowMessageError("Ne trouve pas le Fichier : " & _XmlDatasFamilyPathsFullFileName, "Erreur  Datas")
        End If
    End Function

    ''' <summary>
    ''' Builds the fixed fallback tree: Sanitaire (25), Chauffage (24) and Electricité (223), each
    ''' with two categories. Subcategory Ids are new GUIDs on every call, every node's path is its
    ''' own name, and these entries never pass through AddXmlDatas, so no default nodes are added or
    ''' saved.
    ''' </summary>
    Sub SetDatasDelegateCommand(ByRef ClassificationCollection As ObjectModel.ObservableCollection(Of Classification))
        '' Raccords de canalisation
        Dim lSousCategories As New ObjectModel.ObservableCollection(Of SousCategorie)
        With lSousCategories
            lSousCategories.Add(New SousCategorie(Guid.NewGuid.ToString, "Mannesmann Inox", "Mannesmann Inox", "rfa.png", "Parent", "Mannesmann Inox"))
            lSousCategories.Add(New SousCategorie(Guid.NewGuid.ToString, "Optipress Inox", "Optipress Inox", "rfa.png", "Parent", "Optipress Inox"))
            lSousCategories.Add(New SousCategorie(Guid.NewGuid.ToString, "Sanipex Classic", "Sanipex Classic", "rfa.png", "Parent", "Sanipex Classic"))
            lSousCategories.Add(New SousCategorie(Guid.NewGuid.ToString, "Optiflex PROFIX", "Optiflex PROFIX", "rfa.png", "Parent", "Optiflex PROFIX"))
            lSousCategories.Add(New SousCategorie(Guid.NewGuid.ToString, "Geberit PE-HD", "Geberit PE-HD", "rfa.png", "Parent", "Geberit PE-HD"))
            lSousCategories.Add(New SousCategorie(Guid.NewGuid.ToString, "Geberit PE-DB20", "Geberit PE-DB20", "rfa.png", "Parent", "Geberit PE-DB20"))
            lSousCategories.Add(New SousCategorie(Guid.NewGuid.ToString, "Fonte d'écoulement", "Fonte d'écoulement", "rfa.png", "Parent", "Fonte d'écoulement"))
            lSousCategories.Add(New SousCategorie(Guid.NewGuid.ToString, "CANPLAST-HDPE", "CANPLAST-HDPE", "rfa.png", "Parent", "CANPLAST-HDPE"))
            lSousCategories.Add(New SousCategorie(Guid.NewGuid.ToString, "Divers", "Divers", "rfa.png", "Parent", "Divers"))
        End With

        Dim Categorie1 As New Categorie("Raccords de canalisation", "254.1", "Canalisations et Raccords", "TreeItem.png", "Parent", "Raccords de canalisation", lSousCategories)


        '' Robinetteries
        lSousCategories = New ObjectModel.ObservableCollection(Of SousCategorie)
        With lSousCategories
            lSousCategories.Add(New SousCategorie(Guid.NewGuid.ToString, "JRG", "Robinetteries JRG", "rfa.png", "Parent", "JRG"))
            lSousCategories.Add(New SousCategorie(Guid.NewGuid.ToString, "Nussbaum", "Robinetteries Nussbaum", "rfa.png", "Parent", "Nussbaum"))
            lSousCategories.Add(New SousCategorie(Guid.NewGuid.ToString, "Divers", "Robinetteries Diverses", "rfa.png", "Parent", "Divers"))
        End With
        Dim Categorie2 As New Categorie("Robinetteries", "254.2", "Robinetteries", "TreeItem.png", "Parent", "Robinetteries", lSousCategories)

        Dim categories As New ObjectModel.ObservableCollection(Of Categorie)
        categories.Add(Categorie1)
        categories.Add(Categorie2)

        Dim classification3 As New Classification("Sanitaire", "25", "Installations Sanitaire", "TreeItem.png", "Parent", "Sanitaire", categories)
        ClassificationCollection.Add(classification3)

        '' Raccords de canalisation
        lSousCategories = New ObjectModel.ObservableCollection(Of SousCategorie)
        With lSousCategories
            lSousCategories.Add(New SousCategorie(Guid.NewGuid.ToString, "Mannesmann Carbone", "Mannesmann Carbone", "rfa.png", "Parent", "Mannesmann Carbone"))
            lSousCategories.Add(New SousCategorie(Guid.NewGuid.ToString, "Divers", "Divers", "rfa.png", "Parent", "Divers"))
        End With
        Dim Categorie3 As New Categorie("Raccords de canalisation", "244.1", "Raccords de canalisation", "TreeItem.png", "Parent", "Raccords de canalisation", lSousCategories)


        '' Robinetteries
        lSousCategories = New ObjectModel.ObservableCollection(Of SousCategorie)
        With lSousCategories
            lSousCategories.Add(New SousCategorie(Guid.NewGuid.ToString, "JRG", "JRG", "rfa.png", "Parent", "JRG"))
            lSousCategories.Add(New SousCategorie(Guid.NewGuid.ToString, "Nussbaum", "Nussbaum", "rfa.png", "Parent", "Nussbaum"))
            lSousCategories.Add(New SousCategorie(Guid.NewGuid.ToString, "Divers", "Divers", "rfa.png", "Parent", "Divers"))
        End With
        Dim Categorie4 As New Categorie("Robinetteries", "244.2", "Robinetteries", "TreeItem.png", "Parent", "Robinetteries", lSousCategories)

        Dim categories2 As New ObjectModel.ObservableCollection(Of Categorie)
        categories2.Add(Categorie3)
        categories2.Add(Categorie4)

        Dim classification2 As New Classification("Chauffage", "24", "Installations de Chauffage", "TreeItem.png", "Parent", "Chauffage", categories2)
        ClassificationCollection.Add(classification2)



        '' Appareils
        lSousCategories = New ObjectModel.ObservableCollection(Of SousCategorie)
        With lSousCategories
            lSousCategories.Add(New SousCategorie(Guid.NewGuid.ToString, "Encastré", "Encastré", "rfa.png", "Parent", "Encastré"))
            lSousCategories.Add(New SousCategorie(Guid.NewGuid.ToString, "Garnitures", "Garnitures", "rfa.png", "Parent", "Garnitures"))
            lSousCategories.Add(New SousCategorie(Guid.NewGuid.ToString, "Divers", "Divers", "rfa.png", "Parent", "Divers"))
        End With
        Dim Categorie5 As New Categorie("Appareils", "231.1", "Appareils", "TreeItem.png", "Parent", "Appareils", lSousCategories)

        '' Tableaux
        lSousCategories = New ObjectModel.ObservableCollection(Of SousCategorie)
        With lSousCategories
            lSousCategories.Add(New SousCategorie(Guid.NewGuid.ToString, "Encastré", "Encastré", "rfa.png", "Parent", "Encastré"))
            lSousCategories.Add(New SousCategorie(Guid.NewGuid.ToString, "Garnitures", "Garnitures", "rfa.png", "Parent", "Garnitures"))
            lSousCategories.Add(New SousCategorie(Guid.NewGuid.ToString, "Divers", "Divers", "rfa.png", "Parent", "Divers"))
        End With
        Dim Categorie6 As New Categorie("Tableaux", "231.2", "Tableaux", "TreeItem.png", "Parent", "Tableaux", lSousCategories)

        Dim categories1 As New ObjectModel.ObservableCollection(Of Categorie)
        categories1.Add(Categorie5)
        categories1.Add(Categorie6)

        Dim classification1 As New Classification("Electricité", "223", "Installations électriques", "TreeItem.png", "Parent", "Electricité", categories1)
        ClassificationCollection.Add(classification1)
        ' The caller's collection object itself becomes the exposed collection, so both references
        ' see later changes.
        _ClassificationCollection = ClassificationCollection
    End Sub


    ''' <summary>
    ''' Turns a dotted CFC code into an integer string by padding each segment after the first to
    ''' two digits and letting the final CInt drop leading zeros: 254.1 gives 25401, and 2.3.4 gives
    ''' 20304.
    ''' </summary>
    Private Function ConvertCFC(CFCName As String) As String
        Dim items() As String = CFCName.Split("."c)
        Dim StringCFC As String = String.Empty
        Select Case items.Length
            Case 1
                StringCFC = items(0)
                Exit Select
            Case 2
                StringCFC = items(0) & String.Format(CInt(items(1)).ToString("00"))
                Exit Select
            Case 3
                StringCFC = items(0) & String.Format(CInt(items(1)).ToString("00")) & String.Format(CInt(items(2)).ToString("00"))
                Exit Select
        End Select


        ' With four or more segments StringCFC stays empty and CInt throws InvalidCastException; a
        ' non-numeric segment throws as well.
        Return CInt(StringCFC).ToString()
    End Function

End Class
End Namespace
