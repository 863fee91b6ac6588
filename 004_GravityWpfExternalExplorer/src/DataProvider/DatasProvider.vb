' Builds the explorer's three-level tree of classifications, categories and sub-categories from
' Classification.xml in the explorer data folder, and keeps DataFamilyPaths.xml in step with it.
' The constructor loads the family-path document into an XmlDatasTools instance first. It then
' loads the classification file and raises Loaded_XmlDataCompleted, whose own handler runs
' synchronously and turns the document into ClassificationList and ClassificationCollection
' through GetCategories and GetSousCategories. Each sub-category Id read along the way that is
' absent from the family-path document gets a default node, and the flag this sets makes the
' constructor save that document afterwards. A missing, malformed or unparseable classification
' file falls back to a fixed tree built by SetDatasDelegateCommand. Option Compare Text makes
' string comparisons in this file case-insensitive.
Option Compare Text

Imports System.Collections.ObjectModel
Imports System.IO
Imports System.Windows
Imports System.Xml
Imports System.Xml.Linq
Imports Gravity.Wpf.ExternalExplorer.DataTools
Imports Gravity.Wpf.ExternalExplorer.Shared.DataProviders
Imports Gravity.Wpf.ExternalExplorer.ViewModels
Imports Gravity.WIN.Common.Messages
Imports Gravity.WIN.Common.FilesFoldersExplorer

Namespace DataProvider

	Public Class DatasProvider

#Region "Constantes"
        ''' <summary>
        ''' Joins node names into a path string, so a category "Robinetteries" under "Sanitaire"
        ''' gets the path "Sanitaire&gt;Robinetteries".
        ''' </summary>
        Const PathNodeSeparator As String = ">"
#End Region

#Region "Propriétés Privée"

        ''' <summary>
        ''' Stays None unless the classification file is missing and the user answers the fallback
        ''' prompt; a malformed file falls back to defaults without changing it.
        ''' </summary>
        Private _Status As DatasProviderStatus = DatasProviderStatus.None

		Private _AssemblyPath As String

		Private _DatasPath As String

		''' <summary>
		''' Set only when the XML parses without error; the default tree fills
		''' ClassificationCollection but leaves this list as it was.
		''' </summary>
		Private _ClassificationList As List(Of Classification)
		Private _ClassificationCollection As ObservableCollection(Of Classification)

		Private _XmlDataProvider As XmlDataProvider

		''' <summary>
		''' Both file names are recomputed from _DatasPath during loading, overwriting whatever the
		''' public setters stored.
		''' </summary>
		Private _XmlDatasClassificationFullFileName As String
		''' <summary>
		''' Nothing when Classification.xml is absent or fails to parse.
		''' </summary>
		Private _XdocClassification As XDocument
		Private _XmlDatasFamilyPathsFullFileName As String
		''' <summary>
		''' Handed to _XmlTools, which AddXmlDatas and Save work through.
		''' </summary>
		Private _XdocFamilyPaths As XDocument
		Private _XmlTools As XmlDatasTools
		''' <summary>
		''' Set by AddXmlDatas when a sub-category Id was missing from the family-path document; the
		''' constructor reads it to decide whether to save.
		''' </summary>
		Private _NodesAdd As Boolean

#End Region

#Region "Evènnements publics"
		''' <summary>
		''' Apparait quand le chargement des datas sont achevés
		''' </summary>
		Public Event Loaded_XmlDataCompleted As EventHandler(Of XmlDataCompletedEventArgs)
#End Region

#Region "Constructors"

		''' <summary>
		''' With LoadXmlDatas False only the two paths are resolved, so the documents, collections
		''' and _XmlTools stay Nothing.
		''' </summary>
		Public Sub New(LoadXmlDatas As Boolean)

			_AssemblyPath = FileFolderExplorerUtils.GetAssemblyPath()

			_DatasPath = FileFolderExplorerUtils.GetExplorerDatasPath(True, False)

            If LoadXmlDatas Then
                ' _XmlTools must exist before either load: LoadFamilyPathsDatas fills it and
                ' classification parsing calls AddXmlDatas on it.
                _XmlTools = New XmlDatasTools(DefaultVersionFamilies.Last)

                ' Family paths load first so the Id checks made while parsing the classification
                ' see the existing nodes; an empty data path only suppresses the not-found
                ' messages.
                LoadFamilyPathsDatas(_DatasPath <> String.Empty)

                LoadClassificationDatas(_DatasPath <> String.Empty)

                ' Default nodes are added while the classification is parsed, so they are saved here
                ' when the family-path file was loaded.
                If _NodesAdd AndAlso _XmlTools.XdocFamilyPaths IsNot Nothing Then
                    _XmlTools.Save()
                End If
            End If


            Select Case Status
                Case DatasProviderStatus.None

                Case DatasProviderStatus.AsErrorAndContinous

                Case DatasProviderStatus.AsErrorAndStop

            End Select

        End Sub

#End Region

#Region "Propriétés Publiques"

		Public Property XmlDatasClassificationFullFileName As String
			Get
				Return _XmlDatasClassificationFullFileName
			End Get
			Set
				_XmlDatasClassificationFullFileName = Value
			End Set
		End Property

		Public Property XmlDatasFamilyPathsFullFileName As String
			Get
				Return _XmlDatasFamilyPathsFullFileName
			End Get
			Set
				_XmlDatasFamilyPathsFullFileName = Value
			End Set
		End Property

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

		Public Property DatasPath() As String
			Get
				Return _DatasPath
			End Get
			Set
				_DatasPath = Value
			End Set
		End Property

		Public ReadOnly Property ClassificationCollection As ObservableCollection(Of Classification)
			Get
				Return _ClassificationCollection
			End Get
		End Property

		Public ReadOnly Property ClassificationList As List(Of Classification)
			Get
				Return _ClassificationList
			End Get
		End Property

		Public ReadOnly Property Status As DatasProviderStatus
			Get
				Return _Status
			End Get
		End Property

#End Region

#Region "Loaded  Datas Classification Event"
		''' <summary>
		''' Structure XML.
		'''  
		''' </summary>
		''' <param name="sender"></param>
		''' <param name="e"></param>
		Private Sub LoadedXmlDataCompleted(sender As Object, e As XmlDataCompletedEventArgs)

			' A Nothing argument means the classification file was not found; the user chooses
			' between the default tree and the stop state.
			If e Is Nothing Then
				If WinMessages.ShowMessageContinuous("Voulez-vous continuer avec les datas par défaut ?." & vbCrLf & vbCrLf & "Pressez Oui pour continuer...", "Question") = MessageBoxResult.Yes Then
					_Status = DatasProviderStatus.AsErrorAndContinous

					Dim CollClassif As ObservableCollection(Of Classification) = New ObservableCollection(Of Classification)()

					' Fills the new collection with the fixed tree and stores it as
					' ClassificationCollection.
					SetDatasDelegateCommand(CollClassif)

				Else
					_Status = DatasProviderStatus.AsErrorAndStop
                End If

                Exit Sub

			End If

			Dim xdoc As XDocument = e.Result

			' A non-null e with a null Result means the file existed but failed to parse; that
			' case goes straight to the defaults with no prompt and Status unchanged.
			If xdoc IsNot Nothing Then
				Try

					If xdoc IsNot Nothing Then

						Dim KeyClassif As String = String.Empty
						' FirstNode is the first top-level node, so a leading comment or
						' processing instruction leaves the key empty; otherwise the root's local
						' name becomes the key of every Classification.
						If xdoc.FirstNode.NodeType = XmlNodeType.Element Then
							Dim Elem As XElement = CType(xdoc.FirstNode, XElement)
							KeyClassif = Elem.Name.LocalName

							Console.WriteLine(Elem.Name)
						End If

						' Descendants matches Classification elements at any depth, and a
						' classification's path is its own name. The query is deferred, so
						' GetCategories and the default-node additions run only when ToList
						' enumerates it. A missing ClassificationName, CFC, Description or Icon
						' child makes .Value throw on Nothing, which lands in the Catch.
						Dim QClassification = From P In xdoc.Descendants("Classification")
							Let Classification = New Classification(p.Element("ClassificationName").Value,
													   p.Element("CFC").Value,
													   p.Element("Description").Value,
													   p.Element("Icon").Value,
													   KeyClassif,
													   p.Element("ClassificationName").Value,
													   GetCategories(p, p.Element("ClassificationName").Value))
								Select Classification

						' créer les données de classification dans ma liste de classification
						_ClassificationList = QClassification.ToList()

						' The constructor copies the list's items, so adding to one collection
						' afterwards does not change the other.
						_ClassificationCollection = New ObservableCollection(Of Classification)(_ClassificationList)

					End If


				Catch ex As Exception
					' The partial result is dropped, but default nodes already added to the
					' family-path document stay and are still saved by the constructor.
					WinMessages.ShowMessageError("Une erreur c'est produite lors de la mise en forme des Datas Xml Classification !." & vbCrLf & ex.Message, "Erreur  Datas")

					Dim CollClassif As ObservableCollection(Of Classification) = New ObservableCollection(Of Classification)()

					SetDatasDelegateCommand(CollClassif)

				End Try

			Else
				' Reached when Classification.xml existed but could not be parsed.
				Dim CollClassif As ObservableCollection(Of Classification) = New ObservableCollection(Of Classification)()

				SetDatasDelegateCommand(CollClassif)
			End If

		End Sub
#End Region

#Region "Private Methods"
		''' <summary>
		''' Création de la collection des Catégories
		''' </summary>
		''' <param name="XElementParent"></param>
		''' <param name="NodePath"></param>
		''' <returns></returns>
		Private Function GetCategories(XElementParent As XElement, NodePath As String) As ObservableCollection(Of Categorie)

			' Used as the parent name of each category; NodePath carries the same value from the
			' caller.
			Dim ClassificationName As String = XElementParent.Element("ClassificationName").Value

			' Each Categories element anywhere below the classification becomes one Categorie with
			' path NodePath>CategorieName. Sub-categories receive only the category name as
			' NodePath, so a sub-category "JRG" under "Robinetteries" gets "Robinetteries>JRG".
			Dim QCategorie = From D In XElementParent.Descendants("Categories")
				Let Categorie = New Categorie(D.Element("CategorieName").Value,
									D.Element("CFC").Value,
									D.Element("Description").Value,
									D.Element("Icon").Value,
									ClassificationName,
									NodePath & PathNodeSeparator & D.Element("CategorieName").Value,
									GetSousCategories(D, D.Element("CategorieName").Value))
					Select Categorie

			Return New ObservableCollection(Of Categorie)(QCategorie.ToList())
		End Function
        ''' <summary>
        ''' Creation des Sous Categories
        ''' </summary>
        ''' <param name="XElementParent"></param>
        ''' <param name="NodePath"></param>
        ''' <returns></returns>
        Private Function GetSousCategories(XElementParent As XElement, NodePath As String) As ObservableCollection(Of SousCategorie)

            Dim CategorieName As String = XElementParent.Element("CategorieName").Value

            ' Deferred query: each enumeration builds new SousCategorie objects from the same
            ' elements.
            Dim QSous = From D In XElementParent.Descendants("SousCategories")
                    Let Sous = New SousCategorie(D.Element("Id").Value,
                                        D.Element("SousCategorieName").Value,
                                        D.Element("Description").Value,
                                        D.Element("Icon").Value,
                                        CategorieName,
                                        NodePath & PathNodeSeparator & D.Element("SousCategorieName").Value)
                        Select Sous

            ' Enumerates the query once to register missing Ids. The ToList below enumerates it
            ' again, so the returned objects are fresh instances carrying the same Ids.
            AddXmlDatas(QSous)

            Return New ObservableCollection(Of SousCategorie)(QSous.ToList())
        End Function

        ''' <summary>
        ''' The For Each casts each item of the non-generic sequence to SousCategorie, so items of
        ''' another type throw InvalidCastException.
        ''' </summary>
        Private Sub AddXmlDatas(SousCategories As IEnumerable)
            For Each Sous As SousCategorie In SousCategories
                ' Only Ids that ExistIdAttribut reports as absent get a default node, and
                ' _NodesAdd then records that the family-path document needs saving.
                If _XmlTools.ExistIdAttribut(Sous.Id) = False Then
                    _XmlTools.AddDefaultNode(Sous.Id)
                    _NodesAdd = True
                End If
            Next

        End Sub

        ''' <summary>
        ''' Méthode de chargement des données
        ''' </summary>
        ''' <remarks></remarks>
        Private Function LoadClassificationDatas(ShowMessage As Boolean) As Boolean
			_XmlDataProvider = New XmlDataProvider

			' RaiseEvent calls handlers synchronously, so the collections are built before this
			' function returns; each call attaches the handler once more.
			AddHandler Loaded_XmlDataCompleted, AddressOf LoadedXmlDataCompleted

			_XmlDatasClassificationFullFileName = Path.Combine(_DatasPath, "Classification.xml")

			If File.Exists(_XmlDatasClassificationFullFileName) Then
				' A malformed file leaves _XdocClassification as Nothing, so the handler uses the
				' defaults.
				Try
					' Only XmlException is caught here; other load errors propagate to the caller.
					_XdocClassification = XDocument.Load(_XmlDatasClassificationFullFileName)
				Catch ex As XmlException
					WinMessages.ShowMessageError("Une erreur c'est produite lors de la mise en forme des Datas Xml Classification !." & vbCrLf & ex.Message, "Erreur  Datas")
					_XdocClassification = Nothing
				End Try

                ' True only when parsing succeeded; the not-found branch returns the default
                ' False.
                LoadClassificationDatas = _XdocClassification IsNot Nothing

                ' Raised even with a null document so the handler substitutes the default tree.
                RaiseEvent Loaded_XmlDataCompleted(Me, New XmlDataCompletedEventArgs(_XdocClassification))

            Else
                If ShowMessage Then
                    WinMessages.ShowMessageError("Ne trouve pas le Fichier : " & _XmlDatasClassificationFullFileName, "Erreur  Datas")
                End If

                ' Passing Nothing instead of an args object is what makes the handler prompt the
                ' user.
                RaiseEvent Loaded_XmlDataCompleted(Me, Nothing)
            End If
		End Function
		''' <summary>
		''' Chargement du fichier XML des chemins des familles de Raccords.
		''' </summary>
		''' <returns>True si tout est ok sinon False.</returns>
        Private Function LoadFamilyPathsDatas(ShowMessage As Boolean) As Boolean
            ' Returns True only when the file exists and both loading and handing it to _XmlTools
            ' succeed. Any exception in that block shows a message and returns False.
            _XmlDatasFamilyPathsFullFileName = Path.Combine(_DatasPath, "DataFamilyPaths.xml")

            If File.Exists(_XmlDatasFamilyPathsFullFileName) Then
                Try
                    _XdocFamilyPaths = XDocument.Load(_XmlDatasFamilyPathsFullFileName)

                    With _XmlTools
                        .XmlDatasFullFileName = _XmlDatasFamilyPathsFullFileName
                        .XdocFamilyPaths = _XdocFamilyPaths

                        Dim c As Integer = .GetPaths.Count
                        FileFolderExplorerUtils.GetLastVersion()

                        If _NodesAdd Then
                            _XmlTools.Save()
                        End If

                    End With

                    LoadFamilyPathsDatas = True

                Catch ex As Exception
                    WinMessages.ShowMessageError("Une erreur c'est produite lors de la mise en forme des Datas Xml FamilyPath !." & vbCrLf & ex.Message, "Erreur  Datas")
                End Try
            ElseIf ShowMessage Then
                WinMessages.ShowMessageError("Ne trouve pas le Fichier : " & _XmlDatasFamilyPathsFullFileName, "Erreur  Datas")
            End If

        End Function

#End Region

#Region "Public Methods"

        ''' <summary>
        ''' Appends a fixed tree to the given collection: Sanitaire (25), Chauffage (24) and
        ''' Electricité (223), each with two categories and their sub-categories. That same
        ''' collection object becomes ClassificationCollection. Sub-category Ids are new GUIDs on
        ''' every call, and these defaults do not pass through AddXmlDatas, so no family-path nodes
        ''' are added for them.
        ''' </summary>
        Public Sub SetDatasDelegateCommand(ByRef ClassificationCollection As ObservableCollection(Of Classification))

			Dim Collsous As ObservableCollection(Of SousCategorie) = New ObservableCollection(Of SousCategorie)()

			With Collsous
				.Add(New SousCategorie(System.Guid.NewGuid.ToString, "Mannesmann Inox", "Mannesmann Inox", "rfa.png", "Parent", "Mannesmann Inox"))
				.Add(New SousCategorie(System.Guid.NewGuid.ToString, "Optipress Inox", "Optipress Inox", "rfa.png", "Parent", "Optipress Inox"))
				.Add(New SousCategorie(System.Guid.NewGuid.ToString, "Sanipex Classic", "Sanipex Classic", "rfa.png", "Parent", "Sanipex Classic"))
				.Add(New SousCategorie(System.Guid.NewGuid.ToString, "Optiflex PROFIX", "Optiflex PROFIX", "rfa.png", "Parent", "Optiflex PROFIX"))
				.Add(New SousCategorie(System.Guid.NewGuid.ToString, "Geberit PE-HD", "Geberit PE-HD", "rfa.png", "Parent", "Geberit PE-HD"))
				.Add(New SousCategorie(System.Guid.NewGuid.ToString, "Geberit PE-DB20", "Geberit PE-DB20", "rfa.png", "Parent", "Geberit PE-DB20"))
				.Add(New SousCategorie(System.Guid.NewGuid.ToString, "Fonte d'écoulement", "Fonte d'écoulement", "rfa.png", "Parent", "Fonte d'écoulement"))
				.Add(New SousCategorie(System.Guid.NewGuid.ToString, "CANPLAST-HDPE", "CANPLAST-HDPE", "rfa.png", "Parent", "CANPLAST-HDPE"))
				.Add(New SousCategorie(System.Guid.NewGuid.ToString, "Divers", "Divers", "rfa.png", "Parent", "Divers"))
            End With

			' Default items use "Parent" as their parent name and their own name alone as path,
			' unlike the ">"-joined paths built from XML.
			Dim Cat1 As Categorie = New Categorie("Raccords de canalisation", "254.1", "Canalisations et Raccords", "TreeItem.png", "Parent", "Raccords de canalisation", Collsous)

			Collsous = New ObservableCollection(Of SousCategorie)()
			With Collsous
				.Add(New SousCategorie(System.Guid.NewGuid.ToString(), "JRG", "Robinetteries JRG", "rfa.png", "Parent", "JRG"))
                .Add(New SousCategorie(System.Guid.NewGuid.ToString(), "Nussbaum", "Robinetteries Nussbaum", "rfa.png", "Parent", "Nussbaum"))
                .Add(New SousCategorie(System.Guid.NewGuid.ToString(), "Divers", "Robinetteries Diverses", "rfa.png", "Parent", "Divers"))
            End With

			Dim Cat2 As Categorie = New Categorie("Robinetteries", "254.2", "Robinetteries", "TreeItem.png", "Parent", "Robinetteries", Collsous)

			Dim CollCategorie As ObservableCollection(Of Categorie) = New ObservableCollection(Of Categorie)()

			CollCategorie.Add(Cat1)
			CollCategorie.Add(Cat2)

			Dim Clas1 As Classification = New Classification("Sanitaire", "25", "Installations Sanitaire", "TreeItem.png", "Parent", "Sanitaire", CollCategorie)

			ClassificationCollection.Add(Clas1)

			Collsous = New ObservableCollection(Of SousCategorie)()
			With Collsous
				.Add(New SousCategorie(System.Guid.NewGuid.ToString, "Mannesmann Carbone", "Mannesmann Carbone", "rfa.png", "Parent", "Mannesmann Carbone"))
				.Add(New SousCategorie(System.Guid.NewGuid.ToString, "Divers", "Divers", "rfa.png", "Parent", "Divers"))
            End With

			Dim Cat1Chauf As Categorie = New Categorie("Raccords de canalisation", "244.1", "Raccords de canalisation", "TreeItem.png", "Parent", "Raccords de canalisation", Collsous)

			Collsous = New ObservableCollection(Of SousCategorie)()
			With Collsous
				.Add(New SousCategorie(System.Guid.NewGuid.ToString(), "JRG", "JRG", "rfa.png", "Parent", "JRG"))
                .Add(New SousCategorie(System.Guid.NewGuid.ToString(), "Nussbaum", "Nussbaum", "rfa.png", "Parent", "Nussbaum"))
                .Add(New SousCategorie(System.Guid.NewGuid.ToString(), "Divers", "Divers", "rfa.png", "Parent", "Divers"))
            End With

			Dim Cat2chauf As Categorie = New Categorie("Robinetteries", "244.2", "Robinetteries", "TreeItem.png", "Parent", "Robinetteries", Collsous)

			CollCategorie = New ObservableCollection(Of Categorie)()

			CollCategorie.Add(Cat1Chauf)
			CollCategorie.Add(Cat2chauf)

			Dim Clas2 As Classification = New Classification("Chauffage", "24", "Installations de Chauffage", "TreeItem.png", "Parent", "Chauffage", CollCategorie)

			ClassificationCollection.Add(Clas2)

			Collsous = New ObservableCollection(Of SousCategorie)()
			With Collsous
				.Add(New SousCategorie(System.Guid.NewGuid.ToString, "Encastré", "Encastré", "rfa.png", "Parent", "Encastré"))
				.Add(New SousCategorie(System.Guid.NewGuid.ToString, "Garnitures", "Garnitures", "rfa.png", "Parent", "Garnitures"))
				.Add(New SousCategorie(System.Guid.NewGuid.ToString, "Divers", "Divers", "rfa.png", "Parent", "Divers"))
            End With

			Dim Cat3 As Categorie = New Categorie("Appareils", "231.1", "Appareils", "TreeItem.png", "Parent", "Appareils", Collsous)

			Collsous = New ObservableCollection(Of SousCategorie)()
			With Collsous
				.Add(New SousCategorie(System.Guid.NewGuid.ToString, "Encastré", "Encastré", "rfa.png", "Parent", "Encastré"))
				.Add(New SousCategorie(System.Guid.NewGuid.ToString, "Garnitures", "Garnitures", "rfa.png", "Parent", "Garnitures"))
				.Add(New SousCategorie(System.Guid.NewGuid.ToString, "Divers", "Divers", "rfa.png", "Parent", "Divers"))
			End With

			Dim Cat4 As Categorie = New Categorie("Tableaux", "231.2", "Tableaux", "TreeItem.png", "Parent", "Tableaux", Collsous)

			CollCategorie = New ObservableCollection(Of Categorie)()

			CollCategorie.Add(Cat3)
			CollCategorie.Add(Cat4)

			Dim Clas3 As Classification = New Classification("Electricité", "223", "Installations électriques", "TreeItem.png", "Parent", "Electricité", CollCategorie)

			ClassificationCollection.Add(Clas3)

			' Shares the caller's collection object rather than copying it, so later changes
			' through either reference show in both.
			_ClassificationCollection = ClassificationCollection
		End Sub
#End Region

#Region "Private Methods"

		''' <summary>
		''' string  Convert CFC to Integer...
		''' </summary>
		''' <param name="CFCName"></param>
		''' <returns>Integer</returns>
		Private Function ConvertCFC(CFCName As String) As String
			Dim CFCInt As Integer
			' Pads each part after the first to two digits: "254.1" gives "254" & "01", which is
			' 25401, and "231.12.3" gives 2311203.
			Dim CFCPart As String() = CFCName.Split(New Char() {"."c})
			Dim CFCPartInt As String = String.Empty

			' More than three parts matches no Case, leaving CFCPartInt empty so CInt throws; a
			' non-numeric part also throws.
			Select Case CFCPart.Length
				Case 1
					CFCPartInt = CFCPart(0)
				Case 2
					CFCPartInt = CFCPart(0) & String.Format(CType(CFCPart(1), Integer).ToString("00"))
				Case 3
					CFCPartInt = CFCPart(0) & (String.Format(CType(CFCPart(1), Integer).ToString("00"))) & String.Format(CType(CFCPart(2), Integer).ToString("00"))

			End Select

			' The round trip through Integer drops leading zeros of the first part: "025.1"
			' becomes "02501", then 2501.
			CFCInt = CInt(CFCPartInt)

			Return CFCInt.ToString

		End Function
#End Region

	End Class

End Namespace
