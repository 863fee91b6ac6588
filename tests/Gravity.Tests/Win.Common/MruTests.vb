Imports Microsoft.Win32
Imports Gravity.WIN.Common.MRU
Imports Gravity.WIN.Common.RegistreUtils

Namespace Win.Common
    Public Class MruTests

        <Fact>
        Public Sub RegistryListReadsBackWhatItWrote()
            ' A random version name gives each run its own registry branch, which the Finally
            ' block deletes whole.
            Dim Version As String = "T" & Guid.NewGuid().ToString("N")
            Try
                Dim List As New CsMruRegList(Version, "FILEUPGRADER", "MruListPathSource")
                List.WriteMruList(New Dictionary(Of Integer, String) From {{0, "C:\A"}, {1, "C:\B"}})
                ' Opens the expected key directly under the current user, built from the Gravity
                ' key name, the version, FILEUPGRADER\MRU and the list name, so the test checks
                ' where the list is written and not only that it reads back.
                Using Key = Registry.CurrentUser.OpenSubKey(CsRegistre.REG_KEY_GRAVITY_KEYNAME & Version & "\FILEUPGRADER\MRU\MruListPathSource")
                    ' Each entry is stored as a value named by its dictionary index.
                    Assert.Equal("C:\B", Key.GetValue("1"))
                End Using
                Dim Read = List.ReadMruList()
                ' Count is expected to reflect the two entries loaded by the read.
                Assert.Equal(2, List.Count)
                ' The values are sorted before comparing, so the order ReadMruList returns them in
                ' does not matter.
                Assert.Equal(New String() {"C:\A", "C:\B"}, Read.Values.OrderBy(Function(v) v).ToArray())
                List.ClearMruList()
                Assert.Empty(List.ReadMruList())
            Finally
                ' With False, the delete passes without an error when the branch was never
                ' created.
                Registry.CurrentUser.DeleteSubKeyTree(CsRegistre.REG_KEY_GRAVITY_KEYNAME & Version, False)
            End Try
        End Sub

        <Fact>
        Public Sub XmlListDropsFoldersThatAreGoneAndKeepsItsListWhenGivenAnEmptyOne()
            ' Kept exists on disk, while the Gone folder below it is never created.
            Dim Kept As String = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), "MruKept")).FullName
            Dim FileName As String = Path.GetTempFileName()
            Dim Serializer As New Xml.Serialization.XmlSerializer(GetType(List(Of String)))
            Using Writer As New StreamWriter(FileName)
                ' The list is written with the same XmlSerializer for List(Of String) that the
                ' test later uses to read the file back.
                Serializer.Serialize(Writer, New List(Of String) From {Kept, Path.Combine(Kept, "Gone")})
            End Using
            Try
                ' A rooted name is used as it is, outside the fixed MRU folder.
                Dim Mru As New CsMruXmlListPath(FileName)
                ' Loading is expected to drop the folder that does not exist.
                Assert.Equal(New String() {Kept}, Mru.MruList.ToArray())
                Mru.SetMruList(New List(Of String))
                ' Giving an empty list leaves the current list as it was.
                Assert.Equal(New String() {Kept}, Mru.MruList.ToArray())
                Using Reader As New StreamReader(FileName)
                    ' By now the file itself holds only Kept, so the pruned list has been written
                    ' back to disk.
                    Assert.Equal(New String() {Kept}, DirectCast(Serializer.Deserialize(Reader), List(Of String)).ToArray())
                End Using

                File.Delete(FileName)
                ' With no file, a new list is expected to start with the single folder
                ' C:\ProgramData\Gravity.
                Assert.Equal(New String() {"C:\ProgramData\Gravity"}, New CsMruXmlListPath(FileName).MruList.ToArray())
            Finally
                ' File.Delete does not throw for a file that is already gone, so this cleanup also
                ' runs after the earlier delete.
                File.Delete(FileName)
            End Try
        End Sub

    End Class
End Namespace
