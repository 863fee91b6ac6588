Option Compare Text

Imports System.IO
Imports System.Xml

Imports Gravity.WIN.Common.FilesFolders
Imports Gravity.WIN.Common.RegistreUtils

Namespace MRU
''' <summary>
''' class Utils des Mru fichiers et Folders
''' </summary>
''' <remarks></remarks>
Public Class CsMruFileFolder
    ''' <summary>
    ''' chemin des images Categories
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function GetPathImagesCategories() As String
        ' Tries the ProgramData folder, then the UNC share, then falls back to MyDocuments, which
        ' is returned without any check. Directory.Exists is also False for a folder that cannot
        ' be reached or accessed, so that case falls through as well.
        Dim DirToCheck As String = "C:\ProgramData\Gravity\Common Datas\FamiliesExplorer\Images Categorie"
        If Not Directory.Exists(DirToCheck) Then
            DirToCheck = "\\NAS-SELRILIN.example\Data\Selrilin\Revit Gravity\Revit Gravity\Common Datas\FamiliesExplorer\Images Categorie"
            If Not Directory.Exists(DirToCheck) Then
                DirToCheck = System.Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments)
            End If
        End If

        Return DirToCheck
    End Function
    ''' <summary>
    '''chemins des fichiers MruFiles
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function GetPathMru() As String
        ' Same three-step fallback, here for the MRU folder. CsMruXmlListPath uses this method
        ' to locate its file.
        Dim DirToCheck As String = "C:\ProgramData\Gravity\Common Datas\FamiliesExplorer\MRU"
        If Not Directory.Exists(DirToCheck) Then
            DirToCheck = "\\NAS-SELRILIN.example\Data\Selrilin\Revit Gravity\Revit Gravity\Common Datas\FamiliesExplorer\MRU"
            If Not Directory.Exists(DirToCheck) Then
                DirToCheck = System.Environment.GetFolderPath(System.Environment.SpecialFolder.MyDocuments)
            End If
        End If

        Return DirToCheck

    End Function
    ''' <summary>
    ''' chemins des fichiers XmlDatas
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function GetPathXmlDatas() As String
        ' Same fallback, but the second candidate is a local drive path rather than the share.
        Dim DirToCheck As String = "C:\ProgramData\Gravity\Common Datas\FamiliesExplorer\XmlDatas"
        If Not Directory.Exists(DirToCheck) Then
            DirToCheck = "D:\Melrono SA\Revit Addin\Revit Melrono\Common Datas\FamiliesExplorer\XmlDatas"
            If Not Directory.Exists(DirToCheck) Then
                DirToCheck = System.Environment.GetFolderPath(System.Environment.SpecialFolder.MyDocuments)
            End If
        End If
        Return DirToCheck
    End Function
End Class
''' <summary>
''' class qui gère les listes des MRU(most recently used) Addin et Familles
''' </summary>
''' <remarks></remarks>
Public Class CsMruRegList
    ''' <summary>
    ''' Every list lives under the application root from GetRegAppRacine, then RegSection &amp;
    ''' "\MRU\" &amp; MruListName. For example, section "Families" with list "Recent" gives the
    ''' relative key "Families\MRU\Recent".
    ''' </summary>
    Public Const MruKeyName As String = "\MRU\"
    Private m_RegSestion, m_MruListName As String
    Private m_Count As Integer
    Private m_AddinVersion As String

    ''' <summary>
    ''' constructeur
    ''' </summary>
    ''' <param name="AddinVersion">version de l'Addin (from Code)</param>
    ''' <param name="RegSection">Session d'utilisation</param>
    ''' <param name="MruListName">nom de la liste</param>
    ''' <remarks></remarks>
    Public Sub New(ByVal AddinVersion As String, ByVal RegSection As String, ByVal MruListName As String)

        Me.m_RegSestion = RegSection
        Me.m_MruListName = MruListName
        Me.m_AddinVersion = AddinVersion
    End Sub
    ''' <summary>
    ''' constructeur
    ''' </summary>
    ''' <param name="AddinVersion">version de l'Addin (from Code)</param>
    ''' <param name="RegSection">Session d'utilisation</param>
    ''' <remarks></remarks>
    Public Sub New(ByVal AddinVersion As String, ByVal RegSection As String)
        ' This constructor leaves MruListName as Nothing. ReadMruList, WriteMruList and
        ' CountMruList do nothing until it is set, and ClearMruList(name) sets it.
        Me.m_RegSestion = RegSection
        Me.m_AddinVersion = AddinVersion
    End Sub
    ''' <summary>
    ''' propriété Section d'utilisation
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property RegSestion() As String
        Get
            Return Me.m_RegSestion
        End Get
        Set(ByVal value As String)
            Me.m_RegSestion = value
        End Set
    End Property
    ''' <summary>
    ''' propriété de la Liste MRU
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property MruListName() As String
        Get
            Return Me.m_MruListName
        End Get
        Set(ByVal value As String)
            Me.m_MruListName = value
        End Set
    End Property
    ''' <summary>
    ''' count Addin or Addin product
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property Count() As Integer
        Get
            ' Updated only by ReadMruList. CountMruList and WriteMruList leave it unchanged.
            Return m_Count
        End Get
    End Property
    ''' <summary>
    ''' lecture MRU list use vars for access datum origin
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function ReadMruList() As Dictionary(Of Integer, String)
        Dim oResult As New Dictionary(Of Integer, String)

        ' VB treats Nothing as equal to String.Empty, so a missing section or list name also skips
        ' the registry and returns an empty dictionary.
        If Me.m_RegSestion <> String.Empty _
           And Me.m_MruListName <> String.Empty Then
            ' The existence test uses the full path joined with a separator (the version root has
            ' none at its end), while the value calls take the version and the relative key separately.
            Dim sKeyRacine As String = CsRegistre.GetRegAppRacine(RegRootKey.HKEY_CURRENT_USER, Me.m_AddinVersion)
            Dim sKey As String = Me.m_RegSestion & MruKeyName & Me.m_MruListName
            Dim sFullKey As String = CsRegistre.RegKeyCombine(sKeyRacine, sKey)

            ' Any exception is swallowed, so a registry failure returns the same result as an
            ' empty list.
            Try
                If CsRegistre.ExistFullKey(RegRootKey.HKEY_CURRENT_USER, sFullKey) Then
                    ' List of values in this key.
                    Dim valueNames As List(Of String)
                    valueNames = CsRegistre.GetValueNames(RegRootKey.HKEY_CURRENT_USER, Me.m_AddinVersion, sKey)

                    ' Add each value.
                    For i As Integer = 0 To valueNames.Count - 1
                        ' Keys are positions 0 to n-1 in the order GetValueNames returns them, not
                        ' registry value names; each value is the text stored under that name.
                        oResult.Add(i, CsRegistre.GetRegSZ(RegRootKey.HKEY_CURRENT_USER, Me.m_AddinVersion, sKey, valueNames.Item(i)))
                    Next i

                End If
            Catch ex As Exception
            End Try
        End If
        ' Mirrors the last read, and is 0 after a failure.
        Me.m_Count = oResult.Count
        Return oResult
    End Function
    ''' <summary>
    ''' ecriture des Mru
    ''' </summary>
    ''' <param name="MruList"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function WriteMruList(ByVal MruList As Dictionary(Of Integer, String)) As Dictionary(Of Integer, String)
        ' False by default, so nothing is written when the key neither exists nor gets created.
        Dim bResult As Boolean

        If Me.m_RegSestion <> String.Empty _
           And Me.m_MruListName <> String.Empty Then
            Dim sKeyRacine As String = CsRegistre.GetRegAppRacine(RegRootKey.HKEY_CURRENT_USER, Me.m_AddinVersion)
            Dim sKeyName As String = CsRegistre.RegKeyCombine(Me.m_RegSestion, MruKeyName, Me.m_MruListName)
            Dim sFullKey As String = CsRegistre.RegKeyCombine(sKeyRacine, sKeyName)

            Try
                If CsRegistre.ExistFullKey(RegRootKey.HKEY_CURRENT_USER, sFullKey) Then
                    bResult = True
                Else
                    bResult = CsRegistre.CreateKey(RegRootKey.HKEY_CURRENT_USER, Me.m_AddinVersion, sKeyRacine, FileFolderWinUtils.RemoveStartDirSep(sKeyName))
                End If
                If bResult Then
                    With MruList

                        ' Each entry becomes a string value named by its integer key; for example,
                        ' key 2 writes the value named "2". Values already in the key whose names
                        ' are not in MruList stay in place, so writing a shorter list leaves the
                        ' older higher-numbered entries unless ClearMruList runs first.
                        For Each oKeyValue As KeyValuePair(Of Integer, String) In MruList
                            Dim sItemValueName As String = oKeyValue.Key.ToString
                            Dim sItemValueValue As String = oKeyValue.Value
                            CsRegistre.SetRegSZ(RegRootKey.HKEY_CURRENT_USER, Me.m_AddinVersion, sKeyName, sItemValueName, sItemValueValue, False)
                        Next
                    End With
                End If
            Catch ex As Exception
            End Try
        End If

        ' The argument comes back unchanged whether or not anything was written. Exceptions are
        ' swallowed, including the one from a Nothing MruList, so the return value does not signal
        ' success.
        Return MruList
    End Function
    ''' <summary>
    ''' supprime tous les Alias stockés dans la clé
    ''' </summary>
    ''' <param name="MruListName">nom de la liste à effacer</param>
    ''' <remarks></remarks>
    Public Sub ClearMruList(ByVal MruListName As String)

        ' The argument replaces the stored list name before the check, so later calls on this
        ' instance use it. An empty or Nothing name clears nothing.
        Me.m_MruListName = MruListName
        If Me.m_RegSestion <> String.Empty _
           And Me.m_MruListName <> String.Empty Then
            Dim sKeyRacine As String = CsRegistre.GetRegAppRacine(RegRootKey.HKEY_CURRENT_USER, Me.m_AddinVersion)
            Dim sKey As String = Me.m_RegSestion & MruKeyName & Me.m_MruListName
            Dim sFullKey As String = CsRegistre.RegKeyCombine(sKeyRacine, sKey)
            Dim bresult As Boolean
            Try
                If CsRegistre.ExistFullKey(RegRootKey.HKEY_CURRENT_USER, sFullKey) Then
                    bresult = True
                End If
                If bresult Then
                    ' Runs only when the key already exists.
                    CsRegistre.DeleteRegValues(RegRootKey.HKEY_CURRENT_USER, Me.m_AddinVersion, sKey)
                End If
            Catch ex As Exception
            End Try
        End If

    End Sub
    ''' <summary>
    ''' supprime tous les Alias stockés dans la clé
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub ClearMruList()
        ClearMruList(Me.m_MruListName)
    End Sub
    ''' <summary>
    ''' Count le nombre d'alias stockés dans la clé
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function CountMruList() As Integer
        ' Returns 0 when either name is empty, the key is missing or the registry call throws,
        ' because the result is never assigned in those paths.
        If Me.m_RegSestion <> String.Empty _
   And Me.m_MruListName <> String.Empty Then
            Dim sKeyRacine As String = CsRegistre.GetRegAppRacine(RegRootKey.HKEY_CURRENT_USER, Me.m_AddinVersion)
            Dim sKey As String = Me.m_RegSestion & MruKeyName & Me.m_MruListName
            Dim sFullKey As String = CsRegistre.RegKeyCombine(sKeyRacine, sKey)

            Try
                If CsRegistre.ExistFullKey(RegRootKey.HKEY_CURRENT_USER, sFullKey) Then
                    CountMruList = CsRegistre.CountRegValues(RegRootKey.HKEY_CURRENT_USER, Me.m_AddinVersion, sKey)
                End If
            Catch ex As Exception
            End Try
        End If

    End Function

End Class
''' <summary>
''' classe de gestion des ListPath dans un Xml
'''     sérialisation et déserialization des datas dans un fichier Xml
''' </summary>
''' <remarks>
'''     utilisation 
'''        https://www.youtube.com/watch?v=yY2nJ95yqSo
'''        http://www.binaryintellect.net/articles/c15ecd0e-efed-4f10-aa8a-a0f5203b07f7.aspx
'''     les chemins d'accès aux fichiers
'''     
'''     addding an XmlRootAttribute
''' https://stackoverflow.com/questions/26717724/serialize-a-list-of-objects-to-xml
'''     
''''''' Constructing the nodes with LINQ to XML
'''  http://www.codeproject.com/Articles/32075/Working-with-XmlRootAttribute-in-NET
'''  http://www.codeproject.com/Tips/1166566/Working-with-XmlRootAttribute-in-NET
''' </remarks>
Public Class CsMruXmlListPath
    Private m_MruList As List(Of String)
    Private m_XmlFullFileName As String
    ''' <summary>
    ''' constructor create MruList
    ''' </summary>
    ''' <param name="XmlFileName">nom du fichier dans le répertoire des MRU</param>
    ''' <remarks></remarks>
    Public Sub New(ByVal XmlFileName As String)

        ' The folder comes from GetPathMru. If XmlFileName is rooted,
        ' Path.Combine returns it unchanged and the folder is ignored.
        m_XmlFullFileName = Path.Combine(CsMruFileFolder.GetPathMru(), XmlFileName)
        ' Construction reads the file, drops folders that no longer exist and writes the result
        ' straight back, so creating an instance rewrites the file. If the chosen folder cannot
        ' be written, the write throws out of the constructor.
        m_MruList = GetListMru()
        SetMruList(m_MruList)
    End Sub

    Private Sub AddPath(ByVal sPath As String)
        If Not String.IsNullOrEmpty(sPath) AndAlso Not m_MruList.Contains(sPath) AndAlso Directory.Exists(sPath) Then
            m_MruList.Add(sPath)
        End If
    End Sub
    ''' <summary>
    ''' List of strings of Paths
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property MruList As List(Of String)
        Get
            ' Returns the live list. Changes made to it reach the file only on the next SetMruList
            ' or SaveMruList.
            Return m_MruList

        End Get

        Set(ByVal value As List(Of String))
            m_MruList = value
        End Set
    End Property
    ''' <summary>
    ''' read only XmlFilename 
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property XmlFullFileName As String
        Get
            Return m_XmlFullFileName
        End Get
    End Property

    ''' <summary>
    ''' Value On Default if none file
    '''  Per default = the DirOrigins
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub InitMruList()
        ' Single-entry default, used when there is no file or when a save would otherwise store an
        ' empty list.
        m_MruList = New List(Of String) From {"C:\ProgramData\Gravity"}
    End Sub
    ''' <summary>
    ''' [Read]
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetListMru() As List(Of String)
        ' Nothing only when the file does not exist; a malformed file makes Deserialize throw out
        ' of this method. An existing file whose folders are all gone gives an empty list here,
        ' not the default.
        Dim lMruList As List(Of String) = Me.ReadFromXmlFile(Of List(Of String))(m_XmlFullFileName)
        If lMruList Is Nothing Then
            InitMruList()
        Else
            m_MruList = New List(Of String)
            For Each sPath As String In lMruList
                'ne teste pas l'existence du fichier necessite chemin
                If Directory.Exists(sPath) Then
                    m_MruList.Add(sPath)
                End If
            Next
        End If
        Return m_MruList
    End Function
    ''' <summary>
    ''' [Save] un List Of string
    ''' </summary>
    ''' <param name="MruList"></param>
    ''' <remarks></remarks>
    Public Sub SetMruList(ByVal MruList As List(Of String))
        ' A non-empty list is stored by reference, so later changes the caller makes to it show up
        ' here. A Nothing argument keeps the current list. An empty one also keeps it, unless the
        ' current list is itself empty, in which case the default is used. The file is written in
        ' every case.
        If MruList IsNot Nothing Then
            If MruList.Count > 0 Then
                m_MruList = MruList
            Else
                If m_MruList.Count = 0 Then
                    InitMruList()
                End If
            End If

        End If
        ' on sauve la List
        WriteToXmlFile(Me.m_XmlFullFileName, m_MruList)

    End Sub
    ''' <summary>
    ''' [Save] un ObservableCollection(Of String)
    ''' </summary>
    ''' <param name="MruList"></param>
    ''' <remarks></remarks>
    Public Sub SetMruList(ByVal MruList As ObjectModel.ObservableCollection(Of String))
        If MruList IsNot Nothing Then
            If MruList.Count > 0 Then
                ' ToList copies the collection, so unlike the List overload, later changes to the
                ' collection are not seen.
                m_MruList = MruList.ToList
            Else
                If m_MruList.Count = 0 Then
                    InitMruList()
                End If
            End If
        End If
        WriteToXmlFile(Me.m_XmlFullFileName, m_MruList)
    End Sub

    ''' <summary>
    ''' fonction wrapper
    ''' </summary>
    ''' <param name="MruList"></param>
    ''' <remarks></remarks>
    Public Sub SaveMruList(ByVal MruList As ObjectModel.ObservableCollection(Of String))
        ' Both SaveMruList overloads only forward to SetMruList, which always writes the file.
        SetMruList(MruList)
    End Sub
    Public Sub SaveMruList(ByVal MruList As List(Of String))
        SetMruList(MruList)
    End Sub

    ''' <summary>
    ''' Serializes an object of type T in to an xml string
    ''' </summary>
    ''' <typeparam name="T">Any class type</typeparam>
    ''' <param name="FilePath">path of the file to write to</param>
    ''' <param name="ObjectToWrite">Object to write in to xml file. A object instance of type T</param>
    ''' <param name="Append">If true appends to file else overwrites the file</param>
    ''' <remarks>To serialize a List Of String type in to XmlString to store
    ''' as Xml file. Check the definition of WriteToXmlFile(Of T As New)
    ''' So T becomes List(Of String). It should contain new() with no parameters.
    ''' So  WriteToXmlFile(Of List(Of String))(YourFilePath, YourListOfStrings) 
    ''' As List(Of String) has a parameterless constructor you can use it here
    ''' Remember List(Of String) is a list of string. And List(Of Employee) is a list of Employee objects</remarks>
    Private Sub WriteToXmlFile(Of T As New)(ByVal FilePath As String, _
ByVal ObjectToWrite As T, Optional ByVal Append As Boolean = False)
        ' Overwrites the file unless Append is True. The writer is closed even when Serialize
        ' throws, and the exception still propagates. A List(Of String) is written with an
        ' ArrayOfString root element.
        Dim xmlWriter As IO.TextWriter = Nothing
        Try
            Dim serializer = New Xml.Serialization.XmlSerializer(GetType(T))
            xmlWriter = New StreamWriter(FilePath, Append)
            serializer.Serialize(xmlWriter, ObjectToWrite)
        Finally
            If xmlWriter IsNot Nothing Then xmlWriter.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Reads an xml file and serializes in to list of type T defined here as List(Of String)
    ''' </summary>
    ''' <typeparam name="T">Type to serialize and return. Here it should be List(Of String) 
    ''' For read as list of Employee simply use T as List(Of Employee)</typeparam>
    ''' <param name="FilePath">Path of the xml file</param>
    ''' <returns>Of type List(Of String) or List(Of Employee) or List(Of T) whatever you want. 
    ''' So if you want a list of string you are serializing individual strings to store as xml file.
    ''' So in this case you will use  ReadFromXmlFile(Of List(Of String)(yourfilenam)!</returns>
    ''' <remarks>T here should be of type List(Of String)  or List(of Employee) etc. For individual string list of string types etc
    ''' T becomes List(Of String). T should have a new() with no parameters. Because we are using value type List(Of String) as T.
    ''' For other value types such as Employee list of Employee in which Employee has a parameterless constructor use 
    ''' T as Employee 
    ''' </remarks>
    Private Function ReadFromXmlFile(Of T As New)(ByVal FilePath As String) As T
        Dim result As T = Nothing
        ' Returns Nothing when the file is missing, which GetListMru treats as the signal to use
        ' the default list. The reader is closed before any exception leaves the method.
        If IO.File.Exists(FilePath) Then
            Dim xmlReader As IO.TextReader = Nothing
            Try
                Dim deserializer As New Xml.Serialization.XmlSerializer(GetType(T))
                xmlReader = New IO.StreamReader(FilePath)
                result = CType(deserializer.Deserialize(xmlReader), T)
            Finally
                If xmlReader IsNot Nothing Then
                    xmlReader.Close()
                End If
            End Try
        End If
        Return result
    End Function

#Region "Methods not used"
    ''' <summary>
    ''' Use this method to serialize the List(Of String)  or list of any object xml and store as a string/Xml text.
    ''' List(Of String) is an example. It can be List(Of T)
    ''' </summary>
    ''' <typeparam name="T">The type of the List whose objects you want to serialize to a Xml string</typeparam>
    ''' <param name="ObjectToWrite">The object you want to serialize as Xml</param>
    ''' <returns>A Xml string containing the serialized xml text tags.</returns>
    Private Function ToXML(Of T)(ByVal ObjectToWrite As T) As String
        Using wr As New StreamWriter("D:\MruList.xml")
            Dim serializer = New Xml.Serialization.XmlSerializer(GetType(T))
            serializer.Serialize(wr, ObjectToWrite)
            Return wr.ToString
        End Using
    End Function

    ''' <summary>
    ''' Use this method to deserialize a Xml string to a List(Of String) i.e a List of strings. Or a List(Of MyClass).
    ''' </summary>
    ''' <typeparam name="T">Type to deserialize to</typeparam>
    ''' <returns>An object of type T</returns>
    Private Function FromXML(Of T)() As T
        Using rdr As New StringReader("D:\MruList.xml")
            Dim deserializer = New Xml.Serialization.XmlSerializer(GetType(T))
            Return CType(deserializer.Deserialize(rdr), T)
        End Using
    End Function

    ''' <summary>
    ''' Reads an xml file Of List(Of String) type
    ''' </summary>
    Private Sub ReadFromXml()
        Using reader = XmlReader.Create("D:\Root.xml")
            Dim root As System.Xml.Linq.XElement = DirectCast(System.Xml.Linq.XNode.ReadFrom(reader), System.Xml.Linq.XElement)
        End Using
    End Sub

#End Region


End Class

#Region "OBSOLETE"
''' <summary>
''' class qui gère les listes des MRU(most recently used) Addin et Familles
''' </summary>
''' <remarks></remarks>
<Obsolete("import Gravity.WIN.Common.MRU.CsMruFileFolder", False)>
Public Class MruList
    ''' <summary>
    ''' The Obsolete attribute only warns: 022 CFUpgrader still uses this class, so an error flag
    ''' would stop that part compiling. CsMruRegList holds the same registry logic.
    ''' </summary>
    Public Const MruKeyName As String = "\MRU\"
    Private m_RegSestion, m_MruListName As String
    Private m_Count As Integer
    Private m_AddinVersion As String

    ''' <summary>
    ''' constructeur
    ''' </summary>
    ''' <param name="AddinVersion">version de l'Addin (from Code)</param>
    ''' <param name="RegSection">Session d'utilisation</param>
    ''' <param name="MruListName">nom de la liste</param>
    ''' <remarks></remarks>
    Public Sub New(ByVal AddinVersion As String, ByVal RegSection As String, ByVal MruListName As String)

        Me.m_RegSestion = RegSection
        Me.m_MruListName = MruListName
        Me.m_AddinVersion = AddinVersion
    End Sub
    ''' <summary>
    ''' constructeur
    ''' </summary>
    ''' <param name="AddinVersion">version de l'Addin (from Code)</param>
    ''' <param name="RegSection">Session d'utilisation</param>
    ''' <remarks></remarks>
    Public Sub New(ByVal AddinVersion As String, ByVal RegSection As String)
        Me.m_RegSestion = RegSection
        Me.m_AddinVersion = AddinVersion
    End Sub
    ''' <summary>
    ''' propriété Section d'utilisation
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property RegSestion() As String
        Get
            Return Me.m_RegSestion
        End Get
        Set(ByVal value As String)
            Me.m_RegSestion = value
        End Set
    End Property
    ''' <summary>
    ''' propriété de la Liste MRU
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property MruListName() As String
        Get
            Return Me.m_MruListName
        End Get
        Set(ByVal value As String)
            Me.m_MruListName = value
        End Set
    End Property
    ''' <summary>
    ''' count Addin or Addin product
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property Count() As Integer
        Get
            Return m_Count
        End Get
    End Property
    ''' <summary>
    ''' lecture MRU list use vars for access datum origin
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function ReadMruList() As Dictionary(Of Integer, String)
        Dim oResult As New Dictionary(Of Integer, String)

        If Me.m_RegSestion <> String.Empty _
           And Me.m_MruListName <> String.Empty Then
            Dim sKeyRacine As String = CsRegistre.GetRegAppRacine(RegRootKey.HKEY_CURRENT_USER, Me.m_AddinVersion)
            Dim sKey As String = Me.m_RegSestion & MruKeyName & Me.m_MruListName
            Dim sFullKey As String = CsRegistre.RegKeyCombine(sKeyRacine, sKey)

            Try
                If CsRegistre.ExistFullKey(RegRootKey.HKEY_CURRENT_USER, sFullKey) Then
                    ' List of values in this key.
                    Dim valueNames As List(Of String)
                    valueNames = CsRegistre.GetValueNames(RegRootKey.HKEY_CURRENT_USER, Me.m_AddinVersion, sKey)

                    ' Add each value.
                    For i As Integer = 0 To valueNames.Count - 1
                        oResult.Add(i, CsRegistre.GetRegSZ(RegRootKey.HKEY_CURRENT_USER, Me.m_AddinVersion, sKey, valueNames.Item(i)))
                    Next i

                End If
            Catch ex As Exception
            End Try
        End If
        Me.m_Count = oResult.Count
        Return oResult
    End Function
    ''' <summary>
    ''' ecriture des Mru
    ''' </summary>
    ''' <param name="MruList"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function WriteMruList(ByVal MruList As Dictionary(Of Integer, String)) As Dictionary(Of Integer, String)
        Dim bResult As Boolean

        If Me.m_RegSestion <> String.Empty _
           And Me.m_MruListName <> String.Empty Then
            Dim sKeyRacine As String = CsRegistre.GetRegAppRacine(RegRootKey.HKEY_CURRENT_USER, Me.m_AddinVersion)
            Dim sKeyName As String = CsRegistre.RegKeyCombine(Me.m_RegSestion, MruKeyName, Me.m_MruListName)
            Dim sFullKey As String = CsRegistre.RegKeyCombine(sKeyRacine, sKeyName)

            Try
                If CsRegistre.ExistFullKey(RegRootKey.HKEY_CURRENT_USER, sFullKey) Then
                    bResult = True
                Else
                    bResult = CsRegistre.CreateKey(RegRootKey.HKEY_CURRENT_USER, Me.m_AddinVersion, sKeyRacine, FileFolderWinUtils.RemoveStartDirSep(sKeyName))
                End If
                If bResult Then
                    With MruList

                        For Each oKeyValue As KeyValuePair(Of Integer, String) In MruList
                            Dim sItemValueName As String = oKeyValue.Key.ToString
                            Dim sItemValueValue As String = oKeyValue.Value
                            CsRegistre.SetRegSZ(RegRootKey.HKEY_CURRENT_USER, Me.m_AddinVersion, sKeyName, sItemValueName, sItemValueValue, False)
                        Next
                    End With
                End If
            Catch ex As Exception
            End Try
        End If

        Return MruList
    End Function
    ''' <summary>
    ''' supprime tous les Alias stockés dans la clé
    ''' </summary>
    ''' <param name="MruListName">nom de la liste à effacer</param>
    ''' <remarks></remarks>
    Public Sub ClearMruList(ByVal MruListName As String)

        Me.m_MruListName = MruListName
        If Me.m_RegSestion <> String.Empty _
           And Me.m_MruListName <> String.Empty Then
            Dim sKeyRacine As String = CsRegistre.GetRegAppRacine(RegRootKey.HKEY_CURRENT_USER, Me.m_AddinVersion)
            Dim sKey As String = Me.m_RegSestion & MruKeyName & Me.m_MruListName
            Dim sFullKey As String = CsRegistre.RegKeyCombine(sKeyRacine, sKey)
            Dim bresult As Boolean
            Try
                If CsRegistre.ExistFullKey(RegRootKey.HKEY_CURRENT_USER, sFullKey) Then
                    bresult = True
                End If
                If bresult Then
                    CsRegistre.DeleteRegValues(RegRootKey.HKEY_CURRENT_USER, Me.m_AddinVersion, sKey)
                End If
            Catch ex As Exception
            End Try
        End If

    End Sub
    ''' <summary>
    ''' supprime tous les Alias stockés dans la clé
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub ClearMruList()
        ClearMruList(Me.m_MruListName)
    End Sub
    ''' <summary>
    ''' Count le nombre d'alias stockés dans la clé
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function CountMruList() As Integer
        If Me.m_RegSestion <> String.Empty _
   And Me.m_MruListName <> String.Empty Then
            Dim sKeyRacine As String = CsRegistre.GetRegAppRacine(RegRootKey.HKEY_CURRENT_USER, Me.m_AddinVersion)
            Dim sKey As String = Me.m_RegSestion & MruKeyName & Me.m_MruListName
            Dim sFullKey As String = CsRegistre.RegKeyCombine(sKeyRacine, sKey)

            Try
                If CsRegistre.ExistFullKey(RegRootKey.HKEY_CURRENT_USER, sFullKey) Then
                    CountMruList = CsRegistre.CountRegValues(RegRootKey.HKEY_CURRENT_USER, Me.m_AddinVersion, sKey)
                End If
            Catch ex As Exception
            End Try
        End If

    End Function

End Class
#End Region
End Namespace
