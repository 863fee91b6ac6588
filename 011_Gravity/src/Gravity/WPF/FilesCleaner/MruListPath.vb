' Keeps a most-recently-used list of folder paths in memory and persists it as an XML-serialized
' List(Of String), in a file whose full name the constructor derives from the given name. Loading
' drops paths whose directory no longer exists and falls back to a single C:\ entry when there is
' no file. Saving replaces the whole file with the current list. GetListMru and SetMruList go
' through ReadFromXmlFile and WriteToXmlFile.
Imports System.IO
Imports System.Windows
Imports System.Windows.Controls
Imports Gravity.Win.Common.DatasTools
Imports System.Xml
Imports System.Xml.Serialization

Namespace Gravity.WPF.FilesCleaner
    ''' <summary>
    ''' Stock une liste de path dans un attribut, ainsi que dans un objet defini par le parametre XmlFilename du constructeur
    ''' </summary>
    Public Class MruListPath
        Private m_MruList As List(Of String)
        Private m_XmlFullFileName As String

        Public Sub New(XmlFileName As String)
            ' The file name must be resolved before loading, because GetListMru reads from
            ' m_XmlFullFileName.
            m_XmlFullFileName = GetDefaultXmlFullFileName(XmlFileName)
            m_MruList = GetListMru()
        End Sub

        Public Property MruList As List(Of String)
            Get
                Return m_MruList
            End Get
            Set(value As List(Of String))
                m_MruList = value
            End Set
        End Property

        Public ReadOnly Property XmlFullFileName As String
            Get
                Return m_XmlFullFileName
            End Get
        End Property

        Private Sub InitMruList()
            m_MruList = New List(Of String) From {
            "C:\"
        }
        End Sub

        Public Function GetListMru() As List(Of String)

            ' Yields Nothing when the file does not exist, which triggers the default list below.
            Dim MruList As List(Of String) = ReadFromXmlFile(Of List(Of String))(m_XmlFullFileName)

            If MruList Is Nothing Then
                InitMruList()

            Else
                ' The loaded entries are copied in their stored order, keeping only directories
                ' that exist now; if none survive, the list stays empty rather than being reset.
                m_MruList = New List(Of String)

                For Each m In MruList

                    If Not Directory.Exists(m) Then
                        Continue For
                    End If
                    m_MruList.Add(m)

                Next
            End If

            Return m_MruList

        End Function

        Public Sub SetMruList(MruList As List(Of String))

            ' A Nothing argument keeps the current list. An empty one keeps it too, falling back
            ' to the C:\ default only when the current list is also empty. A non-empty argument is
            ' adopted by reference.
            If MruList IsNot Nothing Then
                If MruList.Count > 0 Then
                    m_MruList = MruList
                Else
                    If m_MruList.Count = 0 Then
                        InitMruList()
                    End If
                End If
            End If
            ' The file is written in every case, even when the list was not changed.
            WriteToXmlFile(m_XmlFullFileName, m_MruList)

        End Sub

        Private Sub WriteToXmlFile(Of T As New)(FilePath As String, ObjectToWrite As T, Optional Append As Boolean = False)
            Dim writer As TextWriter = Nothing
            Try
                Dim serializer As New XmlSerializer(GetType(T))

                ' With Append False the file is overwritten, so it always holds exactly one
                ' serialized list.
                writer = New StreamWriter(FilePath, Append)
                serializer.Serialize(writer, ObjectToWrite)

            Finally
                ' Finally closes the writer even when serialization throws; the exception still
                ' reaches the caller.
                If IsNothing(writer) = False Then
                    writer.Close()
                End If
            End Try
        End Sub

        Private Function ReadFromXmlFile(Of T As New)(FilePath As String) As T
            ' Left at its default, so for a reference type such as List(Of String) a missing file
            ' returns Nothing.
            Dim ObjectToWrite As T

            If File.Exists(FilePath) Then
                Dim reader As TextReader = Nothing
                Try
                    Dim serializer As New XmlSerializer(GetType(T))

                    reader = New StreamReader(FilePath)
                    ObjectToWrite = CType(serializer.Deserialize(reader), T)

                Finally
                    If IsNothing(reader) = False Then
                        reader.Close()
                    End If
                End Try
            End If

            Return ObjectToWrite
        End Function

        Private Function ToXML(Of T)(ObjectToWrite As T) As String
            'Utilisation de Writer
            Using writer As New StreamWriter("D:\MruList.xml")
                Dim serializer As New XmlSerializer(GetType(T))
                serializer.Serialize(writer, ObjectToWrite)
                Return writer.ToString
            End Using
        End Function

        Private Function FromXML(Of T)() As T
            'Utilisation de Reader
            Using reader As StringReader = New StringReader("D:\MruList.xml")
                Dim serializer As New XmlSerializer(GetType(T))
                Return CType(serializer.Deserialize(reader), T)
            End Using
        End Function

        Private Sub ReadFromXml()
            'Utilisation de XML dans le namespace XMLandLinq
            Using reader1 As XmlReader = XmlReader.Create("D:\Root.xml")
                Dim XDoc As XElement = XNode.ReadFrom(reader1)
            End Using
        End Sub

    End Class
End Namespace
