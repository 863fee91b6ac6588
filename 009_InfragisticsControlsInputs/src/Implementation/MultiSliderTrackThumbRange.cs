using System;
using System.ComponentModel;
using System.Linq;
using Infragistics;
using Infragistics.Collections;
using System.Windows;
using System.ComponentModel;
using System.Linq;
using System.Windows;
using Infragistics;
using Infragistics.Controls.Charts;

namespace Infragistics.Controls.Inputs.Implementation
{
	/// <summary>
	/// Represents an element in the track that connects two thumbs.
	/// </summary>
	[System.Runtime.CompilerServices.WidgetAttribute()]
	internal class MultiSliderTrackThumbRange : System.Runtime.CompilerServices.IWidgetInternalObject, INotifyPropertyChanged
	{
		/// <summary>
		/// Position is the midpoint of the range and Width is its extent. Both are in the 0 to 1
		/// track space used by the thumbs.
		/// </summary>
		internal Infragistics.Controls.Inputs.MultiSliderTrackThumbRange ExternalObject;

		private double _position;
		private double _width;
		private double _minWidth;
		/// <summary>
		/// MaxWidth defaults to the full track and MinWidth defaults to zero.
		/// </summary>
		private double _maxWidth = 1.0;
		private MultiSliderThumb _lowerThumb;
		private MultiSliderThumb _higherThumb;
		private ISliderTrackOwner _owner;

		internal virtual Infragistics.Controls.Inputs.MultiSliderTrackThumbRange CreateExternalObject()
		{
			Infragistics.Controls.Inputs.MultiSliderTrackThumbRange ret = new Infragistics.Controls.Inputs.MultiSliderTrackThumbRange(this);
			ret.OnImplementation_PropertyChanged(string.Empty);
			return ret;
		}
		object System.Runtime.CompilerServices.IWidgetInternalObject.ExternalObject
		{
			get
			{
				return this.ExternalObject ?? this.CreateExternalObject();
			}
		}

		/// <summary>
		/// Every change marks the track dirty before PropertyChanged is raised.
		/// </summary>
		protected void OnPropertyChanged(string propertyName, object oldValue, object newValue)
		{
			this.PropertyUpdated(propertyName, oldValue, newValue);
			if (this.PropertyChanged != null)
			{
				this.PropertyChanged(this, new PropertyChangedEventArgs(propertyName));
			}
		}
		private void PropertyUpdated(string propertyName, object oldValue, object newValue)
		{
			this.MarkDirty();
		}
		/// <summary>
		/// Event that gets raised when the value of a property changes on the object.
		/// </summary>
		public event System.ComponentModel.PropertyChangedEventHandler PropertyChanged;


		/// <summary>
		/// Invokes the <see cref="XamMultiSlider.TrackDirty"/> member of the track owner.
		/// </summary>
		protected void MarkDirty()
		{
			if (this.Owner == null)
				return;
			this.Owner.TrackDirty();
		}


		/// <summary>
		/// Single use track owner.
		/// </summary>
		internal ISliderTrackOwner Owner
		{
			get
			{
				return this._owner;
			}
			set
			{
				object __temp_prevset_value = this._owner;
				this._owner = value;
				if ((object)__temp_prevset_value != (object)this._owner)
				{
					this.OnPropertyChanged("Owner", __temp_prevset_value, this._owner);
				}
			}
		}

		/// <summary>
		/// The position of the range.
		/// </summary>
		public double Position
		{
			get
			{
				return this._position;
			}
			set
			{
				double __temp_prevset_value = this._position;
				this._position = value;
				if (__temp_prevset_value != this._position)
				{
					this.OnPropertyChanged("Position", __temp_prevset_value, this._position);
				}
			}
		}

		/// <summary>
		/// Pushes the range in an amount both directions. Resizes the range if one of the thumbs hits 0 or 1.
		/// </summary>
		/// <param name="amount"></param>
		/// <returns></returns>
		internal double Push(double amount)
		{
			// Clamps the amount so the range edges stay within 0 to 1. For example, with Position
			// 0.8 and Width 0.2, a push of 0.3 becomes 0.1.
			if ((amount > 0) && (this.Position + this.Width / 2 + amount > 1))
			{
				amount = 1 - (this.Position + (this.Width / 2));
			}
			if ((amount < 0) && (this.Position - this.Width / 2 + amount < 0))
			{
				amount = (this.Position - (this.Width / 2)) * -1;
			}

			// Both thumbs and the midpoint move by the same clamped amount, so the width is kept.
			// This requires both thumbs to be set.
			this.LowerThumb.Position += amount;
			this.HigherThumb.Position += amount;
			this.Position += amount;

			return amount;
		}

		/// <summary>
		/// Pushes from the higher position of the range and alters its width.
		/// </summary>
		/// <param name="amount">The amount that the range will be resized.</param>
		/// <returns>The pushed amount.</returns>
		internal double PushFromHigher(double amount)
		{
			// The lower edge stays fixed and only the upper edge moves. For example, start 0.2 and
			// Width 0.3 plus 0.1 gives Width 0.4 and Position 0.4.
			amount = this.CoerceAmount(amount);

			double start = this.Position - (this.Width / 2);

			this.Width += amount;
			this.Position = start + this.Width / 2;

			return amount;
		}

		/// <summary>
		/// Limits a width change so Width + amount stays between MinWidth and MaxWidth. For
		/// example, Width 0.3 with MinWidth 0.2 and amount -0.2 gives -0.1.
		/// </summary>
		private double CoerceAmount(double amount)
		{
			if (amount < 0 && this.Width + amount < this.MinWidth)
			{
				amount = this.MinWidth - this.Width;
			}
			if (amount > 0 && this.Width + amount > this.MaxWidth)
			{
				amount = this.MaxWidth - this.Width;
			}

			return amount;
		}

		/// <summary>
		/// Pushes from the lower position of the range and alters its width.
		/// </summary>
		/// <param name="amount">The amout that the range will be resized.</param>
		/// <returns>The pushed amount.</returns>
		internal double PushFromLower(double amount)
		{
			// The amount is negated because moving the lower edge by a positive amount shrinks the
			// range. The result is in thumb-movement terms.
			amount = -1 * this.CoerceAmount(amount * -1);

			double end = this.Position + (this.Width / 2);

			// The upper edge stays fixed. For example, end 0.5 and Width 0.3 with amount 0.1 gives
			// Width 0.2 and Position 0.4.
			this.Width -= amount;
			this.Position = end - (this.Width / 2);

			return amount;
		}

		/// <summary>
		/// Gets or sets the width of the range.
		/// </summary>
		public double Width
		{
			get
			{
				return this._width;
			}
			set
			{
				double __temp_prevset_value = this._width;
				this._width = value;
				if (__temp_prevset_value != this._width)
				{
					this.OnPropertyChanged("Width", __temp_prevset_value, this._width);
				}
			}
		}

		/// <summary>
		/// Gets or sets the minimum width of the range.
		/// </summary>
		public double MinWidth
		{
			get
			{
				return this._minWidth;
			}
			set
			{
				double __temp_prevset_value = this._minWidth;
				this._minWidth = value;
				if (__temp_prevset_value != this._minWidth)
				{
					this.OnPropertyChanged("MinWidth", __temp_prevset_value, this._minWidth);
				}
			}
		}

		/// <summary>
		/// Gets or sets the maximum width of the range.
		/// </summary>
		public double MaxWidth
		{
			get
			{
				return this._maxWidth;
			}
			set
			{
				double __temp_prevset_value = this._maxWidth;
				this._maxWidth = value;
				if (__temp_prevset_value != this._maxWidth)
				{
					this.OnPropertyChanged("MaxWidth", __temp_prevset_value, this._maxWidth);
				}
			}
		}

		/// <summary>
		/// Represents the Lower thumb.
		/// </summary>
		public MultiSliderThumb LowerThumb
		{
			get
			{
				return this._lowerThumb;
			}
			set
			{
				object __temp_prevset_value = this._lowerThumb;
				this._lowerThumb = value;
				if ((object)__temp_prevset_value != (object)this._lowerThumb)
				{
					this.OnPropertyChanged("LowerThumb", __temp_prevset_value, this._lowerThumb);
				}
			}
		}

		/// <summary>
		/// Represents the higher thumb.
		/// </summary>
		public MultiSliderThumb HigherThumb
		{
			get
			{
				return this._higherThumb;
			}
			set
			{
				object __temp_prevset_value = this._higherThumb;
				this._higherThumb = value;
				if ((object)__temp_prevset_value != (object)this._higherThumb)
				{
					this.OnPropertyChanged("HigherThumb", __temp_prevset_value, this._higherThumb);
				}
			}
		}
	}
}
