// Stand-in for Infragistics.Windows.Editors.Events (InfragisticsWPF.Editors): the edit-mode event arguments.
using System.Windows;

namespace Infragistics.Windows.Editors.Events
{
    public class EditModeStartedEventArgs : RoutedEventArgs
    {
        public EditModeStartedEventArgs(RoutedEvent routedEvent, object source) : base(routedEvent, source) { }
    }

    public class EditModeEndingEventArgs : RoutedEventArgs
    {
        public EditModeEndingEventArgs(RoutedEvent routedEvent, object source) : base(routedEvent, source) { }
        /// <summary>Set by a handler to keep the editor in edit mode.</summary>
        public bool Cancel { get; set; }
    }

    public class EditModeEndedEventArgs : RoutedEventArgs
    {
        public EditModeEndedEventArgs(RoutedEvent routedEvent, object source) : base(routedEvent, source) { }
    }
}
