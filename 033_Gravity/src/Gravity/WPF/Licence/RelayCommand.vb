' Wraps an action and an optional predicate as a WPF command, so bindings can run the action and
' ask whether it may run. Each CanExecuteChanged subscriber is hooked to both
' CommandManager.RequerySuggested and a private event. This means WPF's automatic requery and an
' explicit raise both notify it.
Imports System.Windows.Input


Namespace Gravity.WPF.Licence
Public Class RelayCommand
    Implements ICommand
    'private variables
    Private ReadOnly Execute_ As Action(Of Object)
    Private ReadOnly CanExecute_ As Predicate(Of Object)

    ''' <summary>
    ''' Ctor
    ''' </summary>
    ''' <param name="Execute">Function à exécuter</param>
    ''' <param name="CanExecute">Indique si la functin peut s'exécuter</param>
    ''' <exception cref="ArgumentNullException"></exception>
    Public Sub New(Execute As Action(Of Object), CanExecute As Predicate(Of Object))
        ' Only the action is mandatory; the predicate may be Nothing.
        If Execute Is Nothing Then Throw New ArgumentNullException("Aucune action à exécuter pour cette commande.")
        Execute_ = Execute
        CanExecute_ = CanExecute
    End Sub

    Public Function CanExecute(parameter As Object) As Boolean Implements ICommand.CanExecute
        ' A missing predicate means the command can always execute.
        Return CanExecute_ Is Nothing OrElse CanExecute_.Invoke(parameter)
    End Function

    Private Event CanExecuteChangedInternal As EventHandler
    Public Custom Event CanExecuteChanged As EventHandler Implements ICommand.CanExecuteChanged
        AddHandler(value As EventHandler)
            AddHandler CommandManager.RequerySuggested, value
            AddHandler CanExecuteChangedInternal, value
        End AddHandler
        RemoveHandler(value As EventHandler)
            ' Removal mirrors addition, so both subscriptions are dropped together.
            RemoveHandler CommandManager.RequerySuggested, value
            RemoveHandler CanExecuteChangedInternal, value
        End RemoveHandler
        RaiseEvent(sender As Object, e As EventArgs)
            ' An explicit raise reaches handlers through the private event only, while
            ' RequerySuggested fires on its own from CommandManager.
            RaiseEvent CanExecuteChangedInternal(sender, e)
        End RaiseEvent
    End Event

    Public Sub Execute(parameter As Object) Implements ICommand.Execute
        Execute_.Invoke(parameter)
    End Sub
End Class
End Namespace
