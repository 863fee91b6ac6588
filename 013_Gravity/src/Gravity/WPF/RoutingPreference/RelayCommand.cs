/*
 * Implements a WPF command from two delegates: an action to run and an optional predicate that
 * enables it. Subscribers to CanExecuteChanged join both the global WPF requery event and a
 * private event, so a re-check can come from either source.
 */
using System;
using System.Runtime.CompilerServices;
using System.Windows.Input;

namespace Gravity.WPF.RoutingPreference
{
  public partial class RelayCommand : ICommand
  {
    private event EventHandler CanExecuteChangedInternal;

    public RelayCommand(Action<object> Execute, Predicate<object> CanExecute)
    {
      // The action is required; the predicate may be null.
      if (Execute == null)
        throw new ArgumentNullException("Aucune action à exécuter pour cette commande.");
      this.Execute_ = Execute;
      this.CanExecute_ = CanExecute;
    }

    public bool CanExecute(object parameter)
    {
      Predicate<object> canExecute = this.CanExecute_;
      // With no predicate the command is always enabled; otherwise the predicate decides.
      return canExecute == null || canExecute(RuntimeHelpers.GetObjectValue(parameter));
    }

    public event EventHandler CanExecuteChanged 
    {
      add
      {
        // Remove must undo both attachments, or the handler stays on the global event.
        CommandManager.RequerySuggested += value;
        this.CanExecuteChangedInternal += value;
      }
      remove
      {
        CommandManager.RequerySuggested -= value;
        this.CanExecuteChangedInternal -= value;
      }
    }

    private void raise_CanExecuteChanged(object sender, EventArgs e)
    {
      // Copying to a local keeps a concurrent unsubscribe between the check and the call from
      // leaving a null delegate.
      EventHandler changedInternalEvent = this.CanExecuteChangedInternal;
      if (changedInternalEvent == null)
        return;
      changedInternalEvent(RuntimeHelpers.GetObjectValue(sender), e);
    }

    public void Execute(object parameter)
    {
      this.Execute_(RuntimeHelpers.GetObjectValue(parameter));
    }
  }
}
