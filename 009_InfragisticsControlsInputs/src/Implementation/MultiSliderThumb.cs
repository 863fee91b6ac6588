using System;
using System.ComponentModel;
using Infragistics;
using Infragistics.Collections;
using System.Windows;
using System.Windows.Media;
using System.ComponentModel;
using Infragistics.Collections;
using Infragistics.Controls.Charts;

namespace Infragistics.Controls.Inputs.Implementation
{
	/// <summary>
	/// Represents an element of a <see cref="XamMultiSlider"/>'s track that resides on the track's thumb.
	/// </summary>
	[System.Runtime.CompilerServices.WidgetAttribute()]
	internal class MultiSliderThumb : System.Runtime.CompilerServices.IWidgetInternalObject, INotifyPropertyChanged
	{
		internal Infragistics.Controls.Inputs.MultiSliderThumb ExternalObject;

		private double _position;
		private double _width;
		private MultiSliderTrackThumbRange _range;
		private MultiSliderThumbRangePosition _rangePosition = MultiSliderThumbRangePosition.PinnedHigher;
		private ISliderTrackOwner _owner;

		/// <summary>
		/// Builds the public wrapper. The empty property name tells it to refresh all of its
		/// properties at once.
		/// </summary>
		internal virtual Infragistics.Controls.Inputs.MultiSliderThumb CreateExternalObject()
		{
			Infragistics.Controls.Inputs.MultiSliderThumb ret = new Infragistics.Controls.Inputs.MultiSliderThumb(this);
			ret.OnImplementation_PropertyChanged(string.Empty);
			return ret;
		}
		object System.Runtime.CompilerServices.IWidgetInternalObject.ExternalObject
		{
			get
			{
				// A new wrapper is created on each read until ExternalObject is assigned.
				return this.ExternalObject ?? this.CreateExternalObject();
			}
		}

		/// <summary>
		/// Track owner instance.
		/// </summary>
		[System.Runtime.CompilerServices.WeakAttribute()]
		internal ISliderTrackOwner Owner
		{
			get
			{
				return this._owner;
			}
			set
			{
				// Owner is compared by reference, so assigning the same owner again raises no
				// change events.
				object __temp_prevset_value = this._owner;
				this._owner = value;
				if ((object)__temp_prevset_value != (object)this._owner)
				{
					this.OnPropertyChanged("Owner", __temp_prevset_value, this._owner);
				}
			}
		}

		/// <summary>
		/// OnPropertyUpdated runs before either event is raised, so owner side effects such as
		/// syncing Value and ActualPosition are done before listeners see the change.
		/// </summary>
		protected void OnPropertyChanged(string propertyName, object oldValue, object newValue)
		{
			this.OnPropertyUpdated(propertyName, oldValue, newValue);
			if (this.PropertyUpdated != null)
			{
				this.PropertyUpdated(this, new Infragistics.Controls.Charts.PropertyUpdatedEventArgs(propertyName, oldValue, newValue));
			}
			if (this.PropertyChanged != null)
			{
				this.PropertyChanged(this, new PropertyChangedEventArgs(propertyName));
			}
		}
		/// <summary>
		/// Event that gets raised when the value of a property changes on the object.
		/// </summary>
		public event Infragistics.Controls.Charts.PropertyUpdatedEventHandler PropertyUpdated;

		/// <summary>
		/// Event that gets raised when the value of a property changes on the object.
		/// </summary>
		public event System.ComponentModel.PropertyChangedEventHandler PropertyChanged;


		/// <summary>
		/// Sets the Position of the object to the specified amount keeping the position in its bounds of the track.
		/// </summary>
		/// <param name="amount">The amount used to update the position of the thumb.</param>
		/// <returns>The pushed amount.</returns>
		public double Push(double amount)
		{
			// Clamps the amount so Position stays within 0 to 1. For example, at Position 0.9 a
			// push of 0.3 becomes 0.1.
			if ((this.Position + amount) > 1.0)
			{
				amount = 1.0 - this.Position;
			}
			if ((this.Position + amount) < 0.0)
			{
				amount = -this.Position;
			}
			// A linked range may shrink the amount further because of its width limits. The
			// returned amount is what the thumb actually moved.
			if (this.Range != null)
			{
				if (this.RangePosition == MultiSliderThumbRangePosition.PinnedLower)
				{
					amount = this.Range.PushFromLower(amount);
				}
				else
				{
					amount = this.Range.PushFromHigher(amount);
				}
			}
			this.Position += amount;

			return amount;
		}
		/// <summary>
		/// Position and Value drive each other through the owner. The two flags stop the recursion:
		/// a Position change sets Value, and that Value change does not write Position back.
		/// </summary>
		private void OnPropertyUpdated(string propertyName, object oldValue, object newValue)
		{
			if (this.Owner != null)
			{
				if (propertyName == "Position")
				{
					this._duringPositionUpdate = true;

					// The casts assume old and new values are doubles, which holds for the
					// Position and Value setters.
					this.ActualPosition = this.Owner.UpdateActualPosition((double)oldValue, (double)newValue);
					if (!this._duringValueUpdate)
					{
						// This is skipped while Value is driving Position, so a Value set from
						// outside is not overwritten by rounding from the position.
						this.Value = this.Owner.UpdateThumbValue(this.ActualPosition);
					}

					this._duringPositionUpdate = false;
				}

				if (propertyName == "Value")
				{
					this._duringValueUpdate = true;

					if (!this._duringPositionUpdate)
					{
						// Value was set directly, so Position and ActualPosition are derived from
						// it here.
						this.Position = this.Owner.UpdateThumbPosition(this.Value);
						this.ActualPosition = this.Owner.UpdateActualPosition((double)Position, (double)Position);
					}
					// The owner is notified on every Value change, whether it came from a drag or
					// from a direct set.
					this.Owner.OnThumbValueUpdated(this, (double)oldValue, (double)newValue);

					this._duringValueUpdate = false;
				}
			}
			// Every property change, including Owner and Range, marks the track for redraw when an
			// owner is present.
			this.MarkDirty();
		}
		/// <summary>
		/// Invokes the <see cref="XamMultiSlider.TrackDirty"/> member of the track owner.
		/// </summary>
		protected void MarkDirty()
		{
			// A thumb that is not attached to a track does nothing here.
			if (this.Owner == null)
				return;
			this.Owner.TrackDirty();
		}


		/// <summary>
		/// Gets or sets the position of the thumb.
		/// </summary>
		/// <remarks>
		/// This should be a value between 0 and 1.
		/// </remarks>
		internal double Position
		{
			get
			{
				return this._position;
			}
			set
			{
				double __temp_prevset_value = this._position;
				this._position = value;
				// Uses exact double equality, so any tiny difference counts as a change and runs
				// the update chain.
				if (__temp_prevset_value != this._position)
				{
					this.OnPropertyChanged("Position", __temp_prevset_value, this._position);
				}
			}
		}


		internal double ActualPosition
		{
			get
			{
				return this._actualPosition;
			}
			set
			{
				double __temp_prevset_value = this._actualPosition;
				this._actualPosition = value;
				if (__temp_prevset_value != this._actualPosition)
				{
					this.OnPropertyChanged("ActualPosition", __temp_prevset_value, this._actualPosition);
				}
			}
		}
		private double _actualPosition;
		private double _value;
		private bool _duringPositionUpdate;
		private bool _duringValueUpdate;
		/// <summary>
		/// Gets and sets the actual value of the thumb
		/// </summary>
		public double Value
		{
			get
			{
				return this._value;
			}
			set
			{
				double __temp_prevset_value = this._value;
				this._value = value;
				if (__temp_prevset_value != this._value)
				{
					this.OnPropertyChanged("Value", __temp_prevset_value, this._value);
				}
			}
		}
		/// <summary>
		/// Gets and sets the position of the range relative to the thumb.
		/// </summary>
		public MultiSliderThumbRangePosition RangePosition
		{
			get
			{
				return this._rangePosition;
			}
			set
			{
				MultiSliderThumbRangePosition __temp_prevset_value = this._rangePosition;
				this._rangePosition = value;
				if (__temp_prevset_value != this._rangePosition)
				{
					this.OnPropertyChanged("RangePosition", __temp_prevset_value, this._rangePosition);
				}
			}
		}

		/// <summary>
		/// The range instance.
		/// </summary>		
		[System.Runtime.CompilerServices.JsonAPITreatAsRefAttribute]
		public MultiSliderTrackThumbRange Range
		{
			get
			{
				return this._range;
			}
			set
			{
				object __temp_prevset_value = this._range;
				this._range = value;
				if ((object)__temp_prevset_value != (object)this._range)
				{
					this.OnPropertyChanged("Range", __temp_prevset_value, this._range);
				}
			}
		}

		internal IMultiSliderTrackThumbVisual Visual
		{
			get;
			set;
		}

		internal IMultiSliderTrackThumbCalloutVisual CalloutVisual
		{
			get;
			set;
		}
	}
}
