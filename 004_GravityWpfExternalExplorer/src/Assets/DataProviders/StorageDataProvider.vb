' Reads a resource embedded in this class's assembly into a byte array, extending the base storage
' provider.
Imports Gravity.Wpf.ExternalExplorer.Assets.Providers
Imports System.IO

Namespace Assets.DataProviders

    Public Class StorageDataProvider
        Inherits StorageProvider

        Public Sub New()
            MyBase.New()
        End Sub

        Private Function ReadBytesFromStream(streamName As String) As Byte()
            Using input As Stream = Me.[GetType]().Assembly.GetManifestResourceStream(streamName)
                ' VB array bounds are inclusive, so a 10-byte stream gives indices 0 to 9, exactly
                ' Length bytes.
                Dim data As Byte() = New Byte(CInt(input.Length - 1)) {}
                input.Read(data, 0, CInt(input.Length))
                Return data
            End Using
        End Function

    End Class

End Namespace
