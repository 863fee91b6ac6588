Imports System.Windows.Input

''' <summary>
''' The panel's command (ViewModel.CommandField): runs the action it was made with, always available.
''' </summary>
Public Class RelayCommand
    Implements ICommand

    Private ReadOnly m_Execute As Action(Of Object)

    Public Sub New(Execute As Action(Of Object))
        m_Execute = Execute
    End Sub

    Public Event CanExecuteChanged As EventHandler Implements ICommand.CanExecuteChanged

    Public Function CanExecute(parameter As Object) As Boolean Implements ICommand.CanExecute
        Return True
    End Function

    Public Sub Execute(parameter As Object) Implements ICommand.Execute
        m_Execute(parameter)
    End Sub

End Class
