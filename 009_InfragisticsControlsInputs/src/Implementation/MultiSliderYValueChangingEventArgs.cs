/*
 * Carries a proposed Y value for a change event and pairs it with a public
 * MultiSliderYValueChangingEventArgs wrapper, built from this instance when first asked for
 * through IWidgetInternalObject.
 */
using Infragistics;
using Infragistics.Collections;
using System.Windows;

namespace Infragistics.Controls.Inputs.Implementation
{
	/// <summary>
	/// Used as event arguments in the YValueChanging event.
	/// </summary>	
	[System.Runtime.CompilerServices.WidgetAttribute()]
	internal class MultiSliderYValueChangingEventArgs : System.Runtime.CompilerServices.IWidgetInternalObject
	{
		internal Infragistics.Controls.Inputs.MultiSliderYValueChangingEventArgs ExternalObject;

		internal virtual Infragistics.Controls.Inputs.MultiSliderYValueChangingEventArgs CreateExternalObject()
		{
			Infragistics.Controls.Inputs.MultiSliderYValueChangingEventArgs ret = new Infragistics.Controls.Inputs.MultiSliderYValueChangingEventArgs(this);
			ret.OnImplementation_PropertyChanged(string.Empty);
			return ret;
		}
		object System.Runtime.CompilerServices.IWidgetInternalObject.ExternalObject
		{
			get
			{
				// The ?? keeps an assigned wrapper; CreateExternalObject is called to build one
				// only when ExternalObject is null.
				return this.ExternalObject ?? this.CreateExternalObject();
			}
		}

		/// <summary>
		/// The Y value that is being proposed.
		/// </summary>
		public double Value { get; internal set; }
	}
}
