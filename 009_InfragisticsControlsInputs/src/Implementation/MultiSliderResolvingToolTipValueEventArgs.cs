using Infragistics;
using Infragistics.Collections;
using System.Windows;

namespace Infragistics.Controls.Inputs.Implementation
{
	/// <summary>
	/// Used as event arguments in <see cref="MultiSliderResolvingToolTipValueEventArgs"/>.
	/// </summary>
	[System.Runtime.CompilerServices.DontObfuscateAttribute]
	[System.Runtime.CompilerServices.WidgetAttribute()]
	internal class MultiSliderResolvingToolTipValueEventArgs : System.Runtime.CompilerServices.IWidgetInternalObject
	{
		internal Infragistics.Controls.Inputs.MultiSliderResolvingToolTipValueEventArgs ExternalObject;

		/// <summary>
		/// Builds the public wrapper around this object. The wrapper is notified once with an empty
		/// property name so it can read every property.
		/// </summary>
		internal virtual Infragistics.Controls.Inputs.MultiSliderResolvingToolTipValueEventArgs CreateExternalObject()
		{
			Infragistics.Controls.Inputs.MultiSliderResolvingToolTipValueEventArgs ret = new Infragistics.Controls.Inputs.MultiSliderResolvingToolTipValueEventArgs(this);
			ret.OnImplementation_PropertyChanged(string.Empty);
			return ret;
		}
		object System.Runtime.CompilerServices.IWidgetInternalObject.ExternalObject
		{
			get
			{
				// No wrapper is stored by this class, so one is created here whenever
				// ExternalObject is still null.
				return this.ExternalObject ?? this.CreateExternalObject();
			}
		}

		///<summary>
		/// Gets the relative position in the range of [0 to 1].
		///</summary>
		public double Position { get; set; }

		///<summary>
		/// Gets the corresponding value based on the offset and scale.
		///</summary>
		public object Value { get; set; }
	}
}
