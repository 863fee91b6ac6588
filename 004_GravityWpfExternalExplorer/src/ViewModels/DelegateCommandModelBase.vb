' Base for view models that expose delete and create commands but do not act on them. Executing
' either command raises UpdateNeeded with an ActionToTake value (DeleteItem or CreateItem), so
' subscribers perform the actual change. A handler must be attached for either command to have any
' effect.
Imports System.Windows.Input
Imports Revit.Gravity.Mvvm

Namespace ViewModels
  Public MustInherit Class DelegateCommandModelBase

    ''' <summary>
    ''' Both commands are built here and their setters are private, so bindings see fixed instances
    ''' for the object's lifetime.
    ''' </summary>
    Public Sub New()
      DeleteCommand = New DelegateCommand(AddressOf OnDeleteCommandExecuted)
      NewClassificationCommand = New DelegateCommand(AddressOf OnNewClassificationCommandExecuted)
    End Sub

#Region "événement"

    ''' <summary>
    ''' Raised with this instance as sender, which lets a handler know which item to delete or
    ''' create under.
    ''' </summary>
    Public Event UpdateNeeded As EventHandler(Of UpdateNeededEventArgs)

#End Region

#Region "Commands"

    Private Sub OnDeleteCommandExecuted()
      OnUpdateNeeded(New UpdateNeededEventArgs() With {.ActionToTake = ActionToTake.DeleteItem})
    End Sub

    Private Sub OnNewClassificationCommandExecuted()
      OnUpdateNeeded(New UpdateNeededEventArgs() With {.ActionToTake = ActionToTake.CreateItem})
    End Sub

    ''' <summary>
    ''' Derived classes can override this to intercept updates; an override that skips MyBase will
    ''' not raise UpdateNeeded.
    ''' </summary>
    Protected Overridable Sub OnUpdateNeeded(e As UpdateNeededEventArgs)
      RaiseEvent UpdateNeeded(Me, e)
    End Sub

    Private _DeleteCommand As ICommand
    Public Property DeleteCommand As ICommand
      Get
        Return _DeleteCommand
      End Get
      Private Set(value As ICommand)
        _DeleteCommand = value
      End Set
    End Property

    Private _NewClassificationCommand As ICommand
    Public Property NewClassificationCommand As ICommand
      Get
        Return _NewClassificationCommand
      End Get
      Private Set(value As ICommand)
        _NewClassificationCommand = value
      End Set
    End Property
#End Region

  End Class
End Namespace
