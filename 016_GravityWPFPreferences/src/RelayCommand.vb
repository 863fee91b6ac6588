Imports System.Windows.Input

''' <summary>
''' Definit une commande
''' </summary>
Public Class RelayCommand
    Implements ICommand

#Region "Declarations"
    Private ReadOnly Execute_ As Action(Of Object)

    Private ReadOnly CanExecute_ As Predicate(Of Object)

#End Region

#Region "Constructeurs"

    ''' <summary>
    ''' Initializes a new instance of the <see cref="RelayCommand"/> class.
    ''' </summary>
    ''' <param name="Execute">The execute.</param>
    ''' <param name="CanExecute">The can execute.</param>
    ''' <exception cref="System.ArgumentNullException">Aucune action à exécuter pour cette
    ''' commande.</exception>
    Public Sub New(Execute As Action(Of Object), CanExecute As Predicate(Of Object))
        If Execute Is Nothing Then
            Throw New ArgumentNullException("Aucune action à exécuter pour cette commande.")
        End If
        Execute_ = Execute
        CanExecute_ = CanExecute
    End Sub

#End Region

#Region "Methodes"

    Public Function CanExecute(parameter As Object) As Boolean Implements ICommand.CanExecute
        ' With no condition supplied, the command can always run.
        Return CanExecute_ Is Nothing OrElse CanExecute_.Invoke(parameter)
    End Function

#End Region

#Region "Evènements"

    ''' <summary>
    ''' Se produit lorsque les conditions ayant une incidence sur la capacité à exécuter la
    ''' commande changent.
    ''' </summary>
    Public Custom Event CanExecuteChanged As EventHandler Implements ICommand.CanExecuteChanged
        AddHandler(ByVal value As EventHandler)
            ' Each listener is registered on two sources: WPF's own re-check notifications and the
            ' private event that this command raises itself.
            AddHandler CommandManager.RequerySuggested, value
            AddHandler CanExecuteChangedInternal, value
        End AddHandler

        RemoveHandler(ByVal value As EventHandler)
            ' Remove from both sources, mirroring the subscription, so that no notification
            ' reaches a detached listener.
            RemoveHandler CommandManager.RequerySuggested, value
            RemoveHandler CanExecuteChangedInternal, value
        End RemoveHandler

        RaiseEvent(ByVal sender As Object, ByVal e As System.EventArgs)
            ' Raising reaches only the private event's listeners; WPF raises its own
            ' notifications.
            RaiseEvent CanExecuteChangedInternal(sender, e)
        End RaiseEvent

    End Event

    Private Event CanExecuteChangedInternal As EventHandler

    ''' <summary>
    ''' Définit la méthode appelée quand la commande est invoquée.
    ''' </summary>
    ''' <param name="parameter">The parameter.</param>
    Public Sub Execute(parameter As Object) Implements ICommand.Execute
        ' Never Nothing, because the constructor rejects a missing action.
        Execute_.Invoke(parameter)
    End Sub

#End Region

End Class
