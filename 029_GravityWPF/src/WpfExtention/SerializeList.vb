Imports System.IO
Imports System.Xml.Serialization

Namespace Gravity.WPF.WpfExtention
''' <summary>
''' Writes and reads a List(Of String) as XML with XmlSerializer. File.Create replaces any existing
''' file.
''' </summary>
Module SerializeList

    ' Saving data to a file in XML format
    Sub SerializeObject(ByVal list As List(Of String), ByVal fileName As String)

        'creates a new instance of XmlSerializer
        'specifies that the class that needs serialized is of type List(Of string)
        Dim s = New XmlSerializer(GetType(List(Of String)))

        'creating a new stream for writing to file, which will live inside a using block;

        Using writer As FileStream = File.Create(fileName)
            'serialize the list, which will write it to the stream "writer"
            s.Serialize(writer, list)
        End Using

    End Sub

    ' Reading data from a file in XML format and putting into a common list
    Sub Deserialize(ByVal list As List(Of String), ByVal fileName As String)

        'creates an instance of XmlSerializer, again specifying the
        'type of object that will be serialized (List(Of String)).
        'also creates a new list to hold the de-searialized info.
        'creating a new stream for reading the file, which will live inside a using block
        Dim serializer = New XmlSerializer(GetType(List(Of String)))
        Using reader As FileStream = File.OpenRead(fileName)

            ' If the read or the parse throws, this happens before Clear, so the caller's list
            ' keeps its old contents.
            Dim newList = CType(serializer.Deserialize(reader), List(Of String))
            ' The caller's list is refilled in place rather than replaced, so other references to
            ' it see the loaded items.
            list.Clear()
            list.AddRange(newList)

        End Using

    End Sub

End Module
End Namespace
