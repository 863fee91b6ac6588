Imports System.Windows

Namespace Messages
    ''' <summary>
    ''' The message boxes the explorer parts (003, 004) show; the Yes/No questions default to No.
    ''' Same boxes as the copies in 019's LoadXmlDatasCategorie.
    ''' </summary>
    Public Class WinMessages

        Public Shared Function ShowMessageError(Message As String, Caption As String) As MessageBoxResult
            Return MessageBox.Show(Message, Caption, MessageBoxButton.OK, MessageBoxImage.Error, MessageBoxResult.OK, MessageBoxOptions.None)
        End Function

        Public Shared Function ShowMessageContinuous(Message As String, Caption As String) As MessageBoxResult
            Return MessageBox.Show(Message, Caption, MessageBoxButton.YesNo, MessageBoxImage.Question, MessageBoxResult.No, MessageBoxOptions.None)
        End Function

        Public Shared Function ShowMessageQuestionYesNo(Message As String, Caption As String) As MessageBoxResult
            Return MessageBox.Show(Message, Caption, MessageBoxButton.YesNo, MessageBoxImage.Question, MessageBoxResult.No, MessageBoxOptions.None)
        End Function

    End Class
End Namespace
