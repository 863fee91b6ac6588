' Copies an embedded manifest resource of this provider's assembly into a byte array.
Imports System.IO

Namespace Assets.DataProviders
    Public Class StorageDataProvider
        Inherits Providers.StorageProvider

        ''' <summary>
        ''' Reads bytes from stream
        ''' </summary>
        Private Function ReadBytesFromStream(ByVal streamName As String) As Byte()
            ' GetType() yields the runtime type, so a subclass searches its own assembly for
            ' streamName.
            Using stream = Me.GetType().Assembly.GetManifestResourceStream(streamName)
                Using memoryStream As New MemoryStream()
                    stream.CopyTo(memoryStream)
                    Return memoryStream.ToArray()
                End Using
            End Using
        End Function

    End Class
End Namespace
