Imports Gravity.WPF.FilesCleaner

Namespace FilesCleaner
    ''' <summary>
    ''' The cleaner's recent folders (MruList.xml). Not tested here, as Mono cannot load them: the
    ''' search and deletion (private to MainWindow, a WPF window) and the presets (DatasTools, whose
    ''' methods call a MessageBox helper with a WPF signature).
    ''' </summary>
    Public Class MruListPathTests
        Implements IDisposable

        Private ReadOnly Dir As String = Path.Combine(Path.GetTempPath(), "fc" & Guid.NewGuid().ToString("N"))

        Public Sub New()
            Directory.CreateDirectory(Dir)
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            Directory.Delete(Dir, True)
        End Sub

        <Fact>
        Public Sub RecentFoldersAreSavedAndReadBackWithoutMissingOnes()
            Dim File = Path.Combine(Dir, "MruList.xml")
            ' A rooted name is used as it stands (Path.Combine).
            Dim Mru As New MruListPath(File)
            Assert.Equal({"C:\"}, Mru.MruList)

            Dim Kept = Directory.CreateDirectory(Path.Combine(Dir, "kept")).FullName
            Dim Gone = Directory.CreateDirectory(Path.Combine(Dir, "gone")).FullName
            Mru.SetMruList(New List(Of String) From {Kept, Gone})
            Directory.Delete(Gone)

            Assert.Equal({Kept}, New MruListPath(File).MruList)
        End Sub

    End Class
End Namespace
