' Wraps a delegate and an optional predicate as a WPF ICommand, so bound controls run Execute and
' query CanExecute through the stored delegates.
Imports System.Windows.Input

Public Class RelayCommand : Implements ICommand
    Private Event CanExecuteChangedInternal As EventHandler

    Public Sub New(ByVal Execute As Action(Of Object), ByVal CanExecute As Predicate(Of Object))
        If Execute Is Nothing Then Throw New ArgumentNullException("Aucune action à exécuter pour cette commande.")
        Execute_ = Execute
        CanExecute_ = CanExecute
    End Sub

    Public Function CanExecute(ByVal parameter As Object) As Boolean Implements ICommand.CanExecute
        ' With no predicate the command is always enabled; otherwise the parameter goes to the
        ' predicate unchanged.
        Return CanExecute_ Is Nothing OrElse CanExecute_(parameter)
    End Function

    ''' <summary>
    ''' Each handler joins both WPF's RequerySuggested and the private event, so it fires on global
    ''' requeries and whenever this event is raised; removal detaches both.
    ''' </summary>
    Public Custom Event CanExecuteChanged As EventHandler Implements System.Windows.Input.ICommand.CanExecuteChanged
        AddHandler(ByVal value As EventHandler)
            AddHandler CommandManager.RequerySuggested, value
            AddHandler CanExecuteChangedInternal, value
        End AddHandler

        RemoveHandler(ByVal value As EventHandler)
            RemoveHandler CommandManager.RequerySuggested, value
            RemoveHandler CanExecuteChangedInternal, value
        End RemoveHandler

        RaiseEvent(ByVal sender As Object, ByVal e As System.EventArgs)
            RaiseEvent CanExecuteChangedInternal(sender, e)
        End RaiseEvent
    End Event

    Public Sub Execute(ByVal parameter As Object) Implements ICommand.Execute
        Execute_(parameter)
    End Sub

    Private ReadOnly CanExecute_ As Predicate(Of Object)
    Private ReadOnly Execute_ As Action(Of Object)
End Class
