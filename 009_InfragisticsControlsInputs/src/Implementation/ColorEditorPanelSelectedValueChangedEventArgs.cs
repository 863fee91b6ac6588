/*
 * Internal arguments for a color editor panel's selected-value change, holding the previous and
 * new brushes. The public ColorEditorPanelSelectedValueChangedEventArgs wraps this object and is
 * created on demand through IWidgetInternalObject.ExternalObject.
 */
using System;
using System.Runtime.CompilerServices;
using System.Windows;
using System.Windows.Media;
using Infragistics.Windows.Helpers;

namespace Infragistics.Controls.Inputs.Implementation
{
	 [WidgetAttribute()] 
	internal class ColorEditorPanelSelectedValueChangedEventArgs : EventArgs, IWidgetInternalObject
	{
		#region Properties

		#region Public Properties
		#region External and Internal Class
		internal Infragistics.Controls.Inputs.ColorEditorPanelSelectedValueChangedEventArgs ExternalObject;
		/// <summary>
		/// Passes this instance to the public wrapper's constructor, then calls the wrapper's
		/// OnImplementation_PropertyChanged with an empty name before returning it.
		/// </summary>
		internal virtual Infragistics.Controls.Inputs.ColorEditorPanelSelectedValueChangedEventArgs CreateExternalObject()
		{ Infragistics.Controls.Inputs.ColorEditorPanelSelectedValueChangedEventArgs newObject = new Infragistics.Controls.Inputs.ColorEditorPanelSelectedValueChangedEventArgs(this); newObject.OnImplementation_PropertyChanged(string.Empty); return newObject; }
		object IWidgetInternalObject.ExternalObject { get { return ExternalObject ?? CreateExternalObject(); } }
		#endregion //External and Internal Class
		#endregion //Public Properties

		#region Object Implementation
		
		/// <summary>
		/// Only code in this assembly can set these brushes, and both stay null until someone
		/// assigns them.
		/// </summary>
		public global::System.Windows.Media.Brush OldValue
		{ get; internal set; }
		
		public global::System.Windows.Media.Brush NewValue
		{ get; internal set; }
		
		#endregion

	    #endregion

	    #region Constructor   

        public ColorEditorPanelSelectedValueChangedEventArgs() 
        {
        }

	    #endregion

	}
}
