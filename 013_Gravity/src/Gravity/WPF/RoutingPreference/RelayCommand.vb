' Wraps a required action and an optional predicate as a WPF command, forwarding Execute and
' CanExecute to them.
Imports System.Windows.Input

Namespace Gravity.WPF.RoutingPreference
Public Class RelayCommand : Implements ICommand
    Public Custom Event CanExecuteChanged As EventHandler Implements ICommand.CanExecuteChanged
        AddHandler(value As EventHandler)
            ' Each handler joins two events. CommandManager.RequerySuggested lets WPF requery
            ' passes reach it, and the private event is fired only by the RaiseEvent block.
            AddHandler CommandManager.RequerySuggested, value
            AddHandler CanExecuteChangedInternal, value
        End AddHandler
        RemoveHandler(value As EventHandler)
            RemoveHandler CommandManager.RequerySuggested, value
            RemoveHandler CanExecuteChangedInternal, value
        End RemoveHandler
        RaiseEvent(sender As Object, e As EventArgs)
            RaiseEvent CanExecuteChangedInternal(sender, e)
        End RaiseEvent
    End Event

    Private Event CanExecuteChangedInternal As EventHandler

    Public Sub New(ByVal Execute As Action(Of Object), ByVal CanExecute As Predicate(Of Object))
        If Execute Is Nothing Then
            ' The text passed here becomes the exception's parameter name.
            Throw New ArgumentNullException("Aucune action à exécuter pour cette commande.")
        End If
        Me.Execute_ = Execute
        Me.CanExecute_ = CanExecute
    End Sub


    Public Function CanExecute(ByVal parameter As Object) As Boolean Implements ICommand.CanExecute
        ' With no predicate the command can always execute; otherwise the predicate's answer for
        ' the parameter decides.
        Return Me.CanExecute_ Is Nothing OrElse (Me.CanExecute_ IsNot Nothing AndAlso Me.CanExecute_(parameter))
    End Function

    Public Sub Execute(ByVal parameter As Object) Implements ICommand.Execute
        Me.Execute_(parameter)
    End Sub

    Private Execute_ As Action(Of Object)
    Private CanExecute_ As Predicate(Of Object)
End Class
End Namespace
