Option Compare Text

Imports System.IO
Imports System.Windows
Imports System.Xml

Imports Gravity.WIN.Common.FilesFoldersExplorer

Imports System.Xml.Linq

Namespace DataTools
    ''' <summary>
    ''' Holds an XDocument of Datas/NodeFamilyPath entries, each with an Id attribute and
    ''' FamilyBasePath, FamilyVersion, FamilyFolder and FamilyFullPath children.
    ''' </summary>
    Public Class XmlDatasTools

        Public Const Default_BasePath_Families As String = "C:\ProgramData\Gravity"
        Public Const Default_Folder_Families As String = "Libraries\French_INTL"
        ''' <summary>
        ''' Document XML
        ''' </summary>
        ''' <remarks></remarks>
        Private _XdocFamilyPaths As XDocument

        ''' <summary>
        ''' Chemin complet du fichier XML
        ''' </summary>
        ''' <remarks></remarks>
        Private _XmlDatasFullFileName As String

        ''' <summary>
        ''' List des versions gravity
        ''' </summary>
        ''' <remarks></remarks>
        Private _AddinVersions As List(Of String)

        ''' <summary>
        ''' Default version de gravity Addin 
        ''' </summary>
        ''' <remarks></remarks>
        Private _Default_Version_Families As String

        Private _PathsCount As Integer

        ''' <summary>
        ''' Constructeur par defaut
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub New(DefVersion As DefaultVersionFamilies)
            ' This constructor leaves the document and file name unset; call Load(path) before any
            ' query, since GetPaths, PathsCount and ExitPath use the document directly.
            _AddinVersions = FileFolderExplorerUtils.GetAddInVersions

            ' Other gives an empty version, which Path.Combine drops when the default path is
            ' built.
            Select Case DefVersion
                Case DefaultVersionFamilies.Other
                    Default_Version_Families = String.Empty
                Case DefaultVersionFamilies.Last
                    Default_Version_Families = FileFolderExplorerUtils.GetLastVersion
                Case DefaultVersionFamilies.First
                    Default_Version_Families = FileFolderExplorerUtils.GetFirstVersion
            End Select
        End Sub

        ''' <summary>
        ''' Constructeur par defaut
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub New(Xdoc As XDocument, XmlFullFileName As String)
            ' AddinVersions and Default_Version_Families stay Nothing with this constructor.
            _XdocFamilyPaths = Xdoc
            _XmlDatasFullFileName = XmlFullFileName
        End Sub

        ''' <summary>
        ''' Document Datas Xml
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Property XdocFamilyPaths As XDocument
            Get
                Return _XdocFamilyPaths
            End Get
            Set(value As XDocument)
                _XdocFamilyPaths = value
            End Set
        End Property

        ''' <summary>
        ''' Fichier XMl Complet sauvegardé
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Property XmlDatasFullFileName As String
            Get
                Return _XmlDatasFullFileName
            End Get
            Set(value As String)
                _XmlDatasFullFileName = value
            End Set
        End Property

        ''' <summary>
        ''' Liste des Versions de gravity addin
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public ReadOnly Property AddinVersions As List(Of String)
            Get
                Return _AddinVersions
            End Get
        End Property

        ''' <summary>
        ''' Version par defaut des familles
        ''' </summary>
        ''' <remarks></remarks>
        Public Property [Default_Version_Families] As String
            Get
                Return _Default_Version_Families
            End Get
            Set(value As String)
                _Default_Version_Families = value
            End Set
        End Property

        ''' <summary>
        ''' Nombre de Noeuds dans le Document
        ''' </summary>
        ''' <remarks></remarks>
        Public ReadOnly Property PathsCount As Integer
            Get
                ' Recounted on every read; counts every FamilyFullPath anywhere in the document,
                ' not only those under Datas.
                _PathsCount = GetPaths.Count
                Return _PathsCount
            End Get
        End Property

        ''' <summary>
        ''' Ajoute un noeud Datas
        ''' </summary>
        ''' <param name="sId"></param>
        ''' <param name="sFamilyBasePath"></param>
        ''' <param name="sFamilyVersion"></param>
        ''' <param name="sFamilyFolder"></param>
        ''' <remarks></remarks>
        Public Sub AddNode(ByVal sId As String, ByVal sFamilyBasePath As String, ByVal sFamilyVersion As String, ByVal sFamilyFolder As String)
            Try
                ' DeskAux is a deferred query, run again on each index, so after AddBeforeSelf
                ' DeskAux(0) is the newly inserted node. Nothing is added when no NodeFamilyPath
                ' exists yet, and any exception, including a missing document, is ignored.
                Dim DeskAux = From T In XdocFamilyPaths.Elements(XName.Get("Datas")).Elements(XName.Get("NodeFamilyPath")) Select T

                ' Ajoute un nouveau noeud
                If DeskAux.ToList.Count > 0 Then

                    ' Ajoute un noeud Datas avant le premier Noeud 'NodeFamilyPath'
                    DeskAux(0).AddBeforeSelf(New XElement(XName.Get("NodeFamilyPath"),
                    New XAttribute(XName.Get("Id"), sId)))

                    ' Ajoute les elements du noeuds Datas à l'interieur du Nouveau Noeud 'NodeFamilyPath'
                    DeskAux(0).AddFirst(New XElement(XName.Get("FamilyBasePath"), sFamilyBasePath))
                    ' Each Add appends inside DeskAux(0), so these three keep the call order.
                    DeskAux(0).Add(New XElement(XName.Get("FamilyVersion"), sFamilyVersion))
                    DeskAux(0).Add(New XElement(XName.Get("FamilyFolder"), sFamilyFolder))
                    DeskAux(0).Add(New XElement(XName.Get("FamilyFullPath"), Path.Combine(sFamilyBasePath, sFamilyVersion, sFamilyFolder)))
                End If

            Catch ex As Exception

            End Try

        End Sub

        ''' <summary>
        ''' Ajoute un noeud datas Par defaut 
        ''' </summary>
        ''' <param name="sId"></param>
        ''' <remarks></remarks>
        Public Sub AddDefaultNode(ByVal sId As String)
            ' Does nothing when no document is loaded.
            If _XdocFamilyPaths IsNot Nothing Then
                ' Deferred query: after the new node is inserted before the first one, DeskAux(0)
                ' returns that new node.
                Dim DeskAux = From T In _XdocFamilyPaths.Elements(XName.Get("Datas")).Elements(XName.Get("NodeFamilyPath")) Select T

                ' Path.Combine skips empty parts: with version "V" this gives
                ' C:\ProgramData\Gravity\V\Libraries\French_INTL, with an empty version
                ' C:\ProgramData\Gravity\Libraries\French_INTL. This line is outside the Try, so a
                ' Nothing version throws to the caller.
                Dim sNewFamilyFullPath = Path.Combine(Default_BasePath_Families, Default_Version_Families, Default_Folder_Families)
                Dim NewelementDatas As XElement() = {New XElement(XName.Get("FamilyBasePath"), Default_BasePath_Families),
                New XElement(XName.Get("FamilyVersion"), Default_Version_Families),
                New XElement(XName.Get("FamilyFolder"), Default_Folder_Families),
                New XElement(XName.Get("FamilyFullPath"), sNewFamilyFullPath)}

                ' When the document has no Datas element, First throws; the error is shown in a
                ' message box.
                Try
                    'Si Aucun Noeud existant alors ajouter un noeud de "Datas" 
                    If DeskAux.ToList.Count = 0 Then
                        ' Noeuds 'Datas' 
                        DeskAux = From T In _XdocFamilyPaths.Elements(XName.Get("Datas")) Select T

                        ' Creer le premier Noeud 'NodeFamilyPath' dans le premier noeud 'Datas' 
                        DeskAux.First.Add(New XElement(XName.Get("NodeFamilyPath"),
                        New XAttribute(XName.Get("Id"), sId)))

                        ' Ajoute les elements Datas à l'interieur du nouveau Noeud 'NodeFamilyPath'
                        DeskAux(0).Element(XName.Get("NodeFamilyPath")).Add(NewelementDatas)
                    Else
                        ' Ajoute un nouveau Noeud 'NodeFamilyPath' avant le premier Noeud existant
                        DeskAux(0).AddBeforeSelf(New XElement(XName.Get("NodeFamilyPath"),
                        New XAttribute(XName.Get("Id"), sId)))

                        ' Ajoute un noeud Datas à l'interieur du Noeud 'NodeFamilyPath'
                        DeskAux(0).AddFirst(New XElement(XName.Get("FamilyBasePath"), Default_BasePath_Families),
                            New XElement(XName.Get("FamilyVersion"), Default_Version_Families),
                            New XElement(XName.Get("FamilyFolder"), Default_Folder_Families),
                            New XElement(XName.Get("FamilyFullPath"), sNewFamilyFullPath))
                    End If

                Catch ex As Exception
                    ' The error is only shown, not rethrown, so the caller cannot tell whether the
                    ' node was added.
                    ShowMessageError("Erreur" & vbCrLf & vbCrLf & ex.Message, "Erreur AddDefaultNode")
                End Try
            End If

        End Sub

        ''' <summary>
        ''' Charge le document Datas
        ''' </summary>
        ''' <remarks></remarks>
        Public Function Load() As Boolean
            ' Malformed XML makes XDocument.Load throw; that is not caught here.
            If File.Exists(_XmlDatasFullFileName) Then
                ' Charge le document existant
                _XdocFamilyPaths = XDocument.Load(_XmlDatasFullFileName)
                ' XDocument.Load returns a document or throws, so this is True whenever loading
                ' succeeded.
                Return _XdocFamilyPaths IsNot Nothing
            Else
                ShowMessageError("Ne trouve pas le Fichier : " & _XmlDatasFullFileName, "Erreur  Datas")
                Return False
            End If
        End Function

        ''' <summary>
        ''' Charge le document Datas
        ''' </summary>
        ''' <remarks></remarks>
        Public Function Load(XmlDatasFullFileName As String) As Boolean
            If File.Exists(XmlDatasFullFileName) Then
                ' The file name is only replaced when the file exists; otherwise Save keeps
                ' writing to the previous path.
                _XmlDatasFullFileName = XmlDatasFullFileName

                ' Charge le document existant
                _XdocFamilyPaths = XDocument.Load(_XmlDatasFullFileName)

                Return _XdocFamilyPaths IsNot Nothing
            Else
                ShowMessageError("Ne trouve pas le Fichier : " & XmlDatasFullFileName, "Erreur  Datas")
                Return False
            End If
        End Function

        ''' <summary>
        '''Sauvegarde le document Datas
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub [Save]()
            ' Overwrites the file last loaded or assigned through XmlDatasFullFileName.
            XdocFamilyPaths.Save(_XmlDatasFullFileName)
        End Sub

        ''' <summary>
        ''' Sauvegarder sous un autre Nom
        ''' </summary>
        ''' <param name="FullFileName"></param>
        ''' <remarks></remarks>
        Public Sub SaveAs(ByVal FullFileName As String)
            XdocFamilyPaths.Save(FullFileName)
        End Sub

        ''' <summary>
        ''' Writes an import list as 017's list commands read it: a root element holding one child
        ''' per family path.
        ''' </summary>
        Public Shared Sub SaveImportList(Files As IEnumerable(Of String), FullFileName As String)
            Directory.CreateDirectory(Path.GetDirectoryName(FullFileName))
            Dim Xdoc As New XDocument(New XElement("root", Files.Select(Function(f) New XElement("File", f))))
            Xdoc.Save(FullFileName)
        End Sub

        ''' <summary>
        ''' Retourne la liste des Paths 'FamilyFullPath'
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function GetPaths() As IEnumerable(Of String)
            ' Returns the stored FamilyFullPath text as written, unlike GetPaths(sId), which
            ' rebuilds the path from its parts.
            Return _XdocFamilyPaths.Descendants(XName.Get("FamilyFullPath")) _
                .Select(Function(t) t.Value)
        End Function

        '' Methodes secondaires :

        ''' <summary>
        ''' Test Si lorsul exist 'FamilyFullPath'
        ''' </summary>
        ''' <param name="Path"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function ExitPath(ByVal Path As String) As Boolean
            ' Option Compare Text makes this comparison case-insensitive; otherwise the text must
            ' match exactly, so a trailing separator counts as a difference.
            Return _XdocFamilyPaths.Descendants(XName.Get("FamilyFullPath")) _
                .Where(Function(t) t.Value = Path) _
                .ToList.Count > 0
        End Function

        ''' <summary>
        ''' Test Si l'attribut dans la balise
        ''' </summary>
        ''' <param name="sid"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function ExistIdAttribut(sid As String) As Boolean
            If _XdocFamilyPaths IsNot Nothing Then
                ' Id comparison is case-insensitive too; False when no document is loaded.
                Return _XdocFamilyPaths.Descendants(XName.Get("NodeFamilyPath")).Attributes(XName.Get("Id")) _
                    .Select(Function(T) T) _
                    .ToList.Exists(Function(x) x.Value = sid)
            Else
                Return False
            End If
        End Function

        ''' <summary>
        ''' Retourne la liste des adresses Paths Pour un Id donné
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function GetPaths(ByVal sId As String) As IEnumerable(Of String)
            ' Liste des chemins
            Dim RPaths As New List(Of String)

            ' Boucler la liste des Xelements
            Dim oList = (From T In _XdocFamilyPaths.Descendants(XName.Get("NodeFamilyPath")) _
                         Where T.Attribute(XName.Get("Id")).Value = sId Select T).ToList

            ' The query above throws when a NodeFamilyPath has no Id attribute, and the loop
            ' throws when one of the four child elements is missing.
            If oList.Count > 0 Then
                Console.WriteLine(oList)
            End If

            ' Pour chaque Elements XElements trouvés
            For Each el In oList
                ' Liste des elementsChemin principal
                Dim FamilyBasePath As String = el.Element(XName.Get("FamilyBasePath")).Value

                ' Version 
                Dim FamilyVersion As String = el.Element(XName.Get("FamilyVersion")).Value

                ' Dossier
                Dim FamilyFolder As String = el.Element(XName.Get("FamilyFolder")).Value

                ' Chemmin Final
                Dim FamilyFullPath = el.Element(XName.Get("FamilyFullPath")).Value

                ' Elements ajoute dans la liste 
                RPaths.Add(Path.Combine(FamilyBasePath, FamilyVersion, FamilyFolder))
            Next

            ' Paths are rebuilt from base, version and folder, so they can differ from the stored
            ' FamilyFullPath; an unknown Id gives an empty list.
            Return RPaths
        End Function

        '- MessageBox 
        Private Function ShowMessageError(Message As String, Caption As String) As MessageBoxResult
            Return MessageBox.Show(Message,
                                   Caption,
                                   MessageBoxButton.OK,
                                   MessageBoxImage.Error,
                                   MessageBoxResult.OK,
                                   MessageBoxOptions.None)
        End Function
    End Class
End Namespace
