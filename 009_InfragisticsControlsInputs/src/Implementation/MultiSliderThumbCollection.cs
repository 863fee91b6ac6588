/*
 * Holds MultiSliderThumb items in an observable collection and pairs it with a public
 * MultiSliderThumbCollection wrapper that is built from this instance on demand.
 */
using System.Windows;
using Infragistics;
using System.Collections.ObjectModel;

namespace Infragistics.Controls.Inputs.Implementation
{
	/// <summary>
	/// Collection of MultiSliderThumb objects.
	/// </summary>
	[System.Runtime.CompilerServices.WidgetAttribute()]
	internal class MultiSliderThumbCollection : System.Collections.ObjectModel.ObservableCollection<MultiSliderThumb>, System.Runtime.CompilerServices.IWidgetInternalObject
	{
		internal Infragistics.Controls.Inputs.MultiSliderThumbCollection ExternalObject;

		internal virtual Infragistics.Controls.Inputs.MultiSliderThumbCollection CreateExternalObject()
		{
			// The wrapper receives this instance and gets OnImplementation_PropertyChanged called
			// once before it is handed out.
			Infragistics.Controls.Inputs.MultiSliderThumbCollection ret = new Infragistics.Controls.Inputs.MultiSliderThumbCollection(this);
			ret.OnImplementation_PropertyChanged(string.Empty);
			return ret;
		}
		object System.Runtime.CompilerServices.IWidgetInternalObject.ExternalObject
		{
			get
			{
				// Returns the assigned wrapper if there is one, otherwise a newly built one.
				return this.ExternalObject ?? this.CreateExternalObject();
			}
		}
	}
}
