Namespace FilesFolders
    ''' <summary>
    ''' Folder chooser: Title is shown above the tree, InputPath is the folder selected at first;
    ''' after ShowDialog returns True, ResultPath holds the chosen folder and ResultName its name.
    ''' </summary>
    Public Class FolderPicker

        Public Property Title As String
        Public Property InputPath As String
        ''' <summary>True limits the choice to file-system folders (the folder dialog offers only those).</summary>
        Public Property ForceFileSystem As Boolean
        Public Property ResultPath As String
        Public Property ResultName As String

        ''' <summary>Shows the dialog; True when a folder was chosen. Errors are thrown only when ThrowOnError is True.</summary>
        Public Function ShowDialog(ByVal Owner As System.Windows.Window, Optional ByVal ThrowOnError As Boolean = False) As Boolean
            Try
                Using Dialog As New System.Windows.Forms.FolderBrowserDialog()
                    Dialog.Description = Title
                    Dialog.ShowNewFolderButton = True
                    If Not String.IsNullOrEmpty(InputPath) AndAlso IO.Directory.Exists(InputPath) Then Dialog.SelectedPath = InputPath
                    If Dialog.ShowDialog() <> System.Windows.Forms.DialogResult.OK Then Return False
                    ResultPath = Dialog.SelectedPath
                    ResultName = IO.Path.GetFileName(ResultPath.TrimEnd(IO.Path.DirectorySeparatorChar))
                    Return True
                End Using
            Catch ex As Exception
                If ThrowOnError Then Throw
                Return False
            End Try
        End Function

    End Class
End Namespace
