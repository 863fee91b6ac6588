/*
 * Internal arguments for a color editor panel's closed event. They carry no data of their own. The
 * public ColorEditorPanelClosedEventArgs wraps this object and is reached through
 * IWidgetInternalObject.ExternalObject.
 */
using System.Runtime.CompilerServices;
using System.Windows;
using Infragistics.Windows.Helpers;

namespace Infragistics.Controls.Inputs.Implementation
{
	 [WidgetAttribute()] 
	internal class ColorEditorPanelClosedEventArgs : IWidgetInternalObject
	{
		#region Properties

		#region Public Properties
		#region External and Internal Class
		internal Infragistics.Controls.Inputs.ColorEditorPanelClosedEventArgs ExternalObject;
		internal virtual Infragistics.Controls.Inputs.ColorEditorPanelClosedEventArgs CreateExternalObject()
		{ Infragistics.Controls.Inputs.ColorEditorPanelClosedEventArgs newObject = new Infragistics.Controls.Inputs.ColorEditorPanelClosedEventArgs(this); newObject.OnImplementation_PropertyChanged(string.Empty); return newObject; }
		/// <summary>
		/// Falls back to CreateExternalObject without storing the result in ExternalObject, so
		/// while that field is null every read builds a new wrapper.
		/// </summary>
		object IWidgetInternalObject.ExternalObject { get { return ExternalObject ?? CreateExternalObject(); } }
		#endregion //External and Internal Class
		#endregion //Public Properties

	    #endregion

	    #region Constructor   

        public ColorEditorPanelClosedEventArgs() 
        {
        }

	    #endregion

	}
}
