Imports Gravity.WIN.Common.FilesFolders

Namespace Win.Common
    Public Class PathHelpersTests

        <Fact>
        Public Sub SeparatorHelpersTrimEveryRepeatedSeparatorAndLeaveBlankEmpty()
            ' The surrounding spaces are trimmed and both trailing backslashes are removed, not
            ' just one.
            Assert.Equal("C:\Data", FileFolderWinUtils.RemoveEndDirSep(" C:\Data\\ "))
            ' Both leading backslashes of a share name are removed.
            Assert.Equal("server\share", FileFolderWinUtils.RemoveStartDirSep("\\server\share"))
            ' A lone separator becomes an empty string.
            Assert.Equal("", FileFolderWinUtils.RemoveDirSep("\"))
            Assert.Equal("C:\Data\", FileFolderWinUtils.AddDirSep("C:\Data"))
            ' AddEndDirSep does not double a separator that is already there.
            Assert.Equal("C:\Data\", FileFolderWinUtils.AddEndDirSep("C:\Data\"))
            Assert.Equal("\Data", FileFolderWinUtils.AddStartDirSep("Data"))
            ' A string of spaces gives an empty string, not a lone separator.
            Assert.Equal("", FileFolderWinUtils.AddDirSep("   "))
            ' Forward slashes become backslashes, and the doubled separator collapses to one.
            Assert.Equal("C:\A\B", FileFolderWinUtils.ConvertPath("C:/A//B"))
            ' With True, "\Data" is turned into the relative form "..\Data\", with an end
            ' separator.
            Assert.Equal("..\Data\", FileFolderWinUtils.FormatPath("\Data", True))
        End Sub

        <Fact>
        Public Sub ConvertPathKeepsTheDoubleBackslashThatStartsAShare()
            ' Only the leading pair of backslashes survives; the doubled pair inside the path
            ' collapses to one.
            Assert.Equal("\\server\share\Gravity\Data", FileFolderWinUtils.ConvertPath("\\server\share\Gravity\\Data"))
        End Sub

        <Fact>
        Public Sub PrefixIsSwappedOnlyForAnExistingFolderAndBackupsAreRecognised()
            Dim Root As String = Path.GetTempPath()
            ' The "..\" prefix is replaced by the root as given, then "\Fam", because that folder
            ' exists.
            Assert.Equal(Root & "\Fam", FileFolderWinUtils.SubsPrefixToPath("..\Fam", Root))
            ' A random folder name that does not exist leaves the prefix untouched.
            Assert.Equal("..\Fam", FileFolderWinUtils.SubsPrefixToPath("..\Fam", Path.Combine(Root, Guid.NewGuid().ToString("N"))))
            ' The reverse swap turns the root followed by "\Fam" back into "..\Fam".
            Assert.Equal("..\Fam", FileFolderWinUtils.SubsPathToPrefix(Root & "\Fam", Root))

            ' A number of four digits before the extension marks a backup, while a001, which holds
            ' a letter, does not.
            Assert.False(FileFolderWinUtils.IsNotBackupFile("Model.0001.rvt"))
            Assert.True(FileFolderWinUtils.IsNotBackupFile("Model.rvt"))
            Assert.True(FileFolderWinUtils.IsNotBackupFile("Model.a001.rfa"))
            ' The FileInfo overload works on a file that need not exist.
            Assert.True(FileFolderWinUtils.IsNotBackupFile(New FileInfo("a.rfa")))
        End Sub

        <Fact>
        Public Sub InFoldersFilesFindsTheUserCopyBeforeTheCommonOne()
            Dim Version As String = "T" & Guid.NewGuid().ToString("N")
            ' The per-user and common data folders for the random version are both removed in
            ' Finally.
            Dim UserFolder As String = FileFolderAppUtils.GetApplicationDataPath(Version)
            Dim CommonFolder As String = FileFolderAppUtils.GetCommonApplicationDataPath(Version)
            Try
                Dim Found As Boolean
                ' When neither folder has the file, an empty string comes back and Found is False.
                Assert.Equal("", FileFolderAppUtils.GetInFoldersFiles(Version, "Test.xml", Found))
                Assert.False(Found)

                ' The common copy is written at the root of the common folder, while the user copy
                ' goes under DATAS.
                File.WriteAllText(Path.Combine(CommonFolder, "Test.xml"), "<a/>")
                Directory.CreateDirectory(Path.Combine(UserFolder, "DATAS"))
                File.WriteAllText(Path.Combine(UserFolder, "DATAS", "Test.xml"), "<a/>")
                ' With both copies present, the one under the user's DATAS folder is returned.
                Assert.Equal(Path.Combine(UserFolder, "DATAS", "Test.xml"), FileFolderAppUtils.GetInFoldersFiles(Version, "Test.xml", Found))
                Assert.True(Found)
            Finally
                Directory.Delete(UserFolder, True)
                Directory.Delete(CommonFolder, True)
            End Try
        End Sub

    End Class
End Namespace
