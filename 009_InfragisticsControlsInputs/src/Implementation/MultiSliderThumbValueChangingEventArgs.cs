using Infragistics;
using Infragistics.Collections;
using Infragistics.Controls.Inputs;
using System.Windows;

namespace Infragistics.Controls.Inputs.Implementation
{
	/// <summary>
	/// Used as event arguments in the ThumbValueChanging event.
	/// </summary>	
	[System.Runtime.CompilerServices.WidgetAttribute()]
	internal class MultiSliderThumbValueChangingEventArgs : System.Runtime.CompilerServices.IWidgetInternalObject
	{
		internal Infragistics.Controls.Inputs.MultiSliderThumbValueChangingEventArgs ExternalObject;

		internal virtual Infragistics.Controls.Inputs.MultiSliderThumbValueChangingEventArgs CreateExternalObject()
		{
			// Builds the public event args wrapper and initializes it from this object through a
			// full refresh.
			Infragistics.Controls.Inputs.MultiSliderThumbValueChangingEventArgs ret = new Infragistics.Controls.Inputs.MultiSliderThumbValueChangingEventArgs(this);
			ret.OnImplementation_PropertyChanged(string.Empty);
			return ret;
		}
		object System.Runtime.CompilerServices.IWidgetInternalObject.ExternalObject
		{
			get
			{
				// A new wrapper is produced on each access while ExternalObject is null.
				return this.ExternalObject ?? this.CreateExternalObject();
			}
		}

		/// <summary>
		/// The new value that is being proposed to the thumb.
		/// </summary>
		public double Value { get; internal set; }


		/// <summary>
		/// The thumb instance.
		/// </summary>
		public MultiSliderThumb Thumb { get; internal set; }
	}
}
