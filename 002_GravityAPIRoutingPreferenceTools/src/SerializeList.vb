' Saves a list of strings to an XML file with XmlSerializer and loads it back.
Imports System.IO
Imports System.Xml.Serialization

Module SerializeList
    Public Sub SerializeObject(ByVal list As List(Of String), ByVal fileName As String)
        Dim ser As XmlSerializer = New XmlSerializer(GetType(List(Of String)))
        ' File.Create overwrites any existing file at that path.
        Using writer As FileStream = File.Create(fileName)
            ser.Serialize(writer, list)
        End Using
    End Sub

    Public Sub Deserialize(list As List(Of String), fileName As String)
        Dim ser As XmlSerializer = New XmlSerializer(GetType(List(Of String)))
        Using reader As FileStream = File.OpenRead(fileName)
            ' The target list is cleared only after deserializing succeeds. A malformed file
            ' therefore leaves it unchanged and the exception propagates.
            Dim objectList As List(Of String) = ser.Deserialize(reader)
            list.Clear()
            list.AddRange(objectList)
        End Using
    End Sub
End Module
