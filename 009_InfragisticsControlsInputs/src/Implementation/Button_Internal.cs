/*
 * Keeps the state of a button widget and hands all visual work to its View. Each public property
 * setter stores the new value and calls OnPropertyChanged with the old and new values, but only
 * when the value actually changed. OnViewReady readies the animation factory, pushes the ripple
 * colors to the View and then updates the button, in that order. Export reads the View's position,
 * size and native element colors together with this object's resolved appearance values to build a
 * snapshot that can also be serialized. Attach, detach, content and container calls go straight to
 * the View.
 */
using System.ComponentModel;
using System.Windows;
using System.Runtime.CompilerServices;
using Infragistics.Controls.Inputs;

namespace Infragistics.Controls.Inputs.Implementation
{
	#region Widget
	/// <exclude/>
	internal partial class Button : IWidgetInternalObject, INotifyPropertyChanged
	{
		#region Member Variables

		/// <summary>
		/// Reports whether the button has focus; a change raises a property change under
		/// IsFocusedPropertyName.
		/// </summary>
		[TSClientName("focused")]
		[JSClientName("focused")]
        public bool IsFocused
        {
            get
            {
                return this._isFocused;
            }
            set
            {
               // The old value is captured before the field is overwritten so the comparison below
               // can detect a real change; assigning the value the property already holds raises
               // no notification. The other setters in this class use the same pattern.
               var oldValue = this._isFocused;
				this._isFocused = value;
				
                if (oldValue != this._isFocused)
                {
                    this.OnPropertyChanged(IsFocusedPropertyName, oldValue, value);
                }
            }
        }

		
		/// <summary>
		/// Setting the same value twice in a row raises only one notification, for the first
		/// assignment.
		/// </summary>
		public bool IsFocusStyleEnabled
        {
            get
            {
                return this._isFocusStyleEnabled;
            }
            set
            {
               var oldValue = this._isFocusStyleEnabled;
				this._isFocusStyleEnabled = value;
				
                if (oldValue != this._isFocusStyleEnabled)
                {
                    this.OnPropertyChanged(IsFocusStyleEnabledPropertyName, oldValue, value);
                }
            }
        }

		/// <summary>
		/// Stores the caller's ripple setting; the resolved setting is kept separately in
		/// ActualDisableRipple.
		/// </summary>
		public bool DisableRipple
        {
            get
            {
                return this._disableRipple;
            }
            set
            {
               var oldValue = this._disableRipple;
				this._disableRipple = value;
				
                if (oldValue != this._disableRipple)
                {
                    this.OnPropertyChanged(DisableRipplePropertyName, oldValue, value);
                }
            }
        }

        /// <summary>
        /// The setter is private, so only this class can change the resolved ripple flag, and that
        /// value is the one Export copies into the visual model.
        /// </summary>
        public bool ActualDisableRipple
        {
            get
            {
                return this._actualDisableRipple;
            }
            private set
            {
               var oldValue = this._actualDisableRipple;
				this._actualDisableRipple = value;
				
                if (oldValue != this._actualDisableRipple)
                {
                    this.OnPropertyChanged(ActualDisableRipplePropertyName, oldValue, value);
                }
            }
        }

		public bool DisableHover
        {
            get
            {
                return this._disableHover;
            }
            set
            {
               var oldValue = this._disableHover;
				this._disableHover = value;
				
                if (oldValue != this._disableHover)
                {
                    // The new value is passed from the field rather than from value; both are
                    // equal at this point, so listeners see the same value either way.
                    this.OnPropertyChanged(DisableHoverPropertyName, oldValue, this._disableHover);
                }
            }
        }

		/// <summary>
		/// Holds the hover state that Export copies into the visual model.
		/// </summary>
		public bool IsHover
        {
            get
            {
                return this._isHover;
            }
            set
            {
               var oldValue = this._isHover;
				this._isHover = value;
				
                if (oldValue != this._isHover)
                {
                    this.OnPropertyChanged(IsHoverPropertyName, oldValue, value);
                }
            }
        }

		/// <summary>
		/// Holds the disabled state; Export copies it into the visual model.
		/// </summary>
		[TSClientName("disabled")]
		[JSClientName("disabled")]
        public bool IsDisabled
        {
            get
            {
                return this._isDisabled;
            }
            set
            {
               var oldValue = this._isDisabled;
				this._isDisabled = value;
				
                if (oldValue != this._isDisabled)
                {
                    this.OnPropertyChanged(IsDisabledPropertyName, oldValue, value);
                }
            }
        }

		public bool DisableTransitions
        {
            get
            {
                return this._disableTransitions;
            }
            set
            {
               var oldValue = this._disableTransitions;
				this._disableTransitions = value;
				
                if (oldValue != this._disableTransitions)
                {
                    this.OnPropertyChanged(DisableTransitionsPropertyName, oldValue, value);
                }
            }
        }

		public bool DisablePointer
        {
            get
            {
                return this._disablePointer;
            }
            set
            {
               var oldValue = this._disablePointer;
				this._disablePointer = value;
				
                if (oldValue != this._disablePointer)
                {
                    this.OnPropertyChanged(DisablePointerPropertyName, oldValue, this._disablePointer);
                }
            }
        }

		

		/// <summary>
		/// Because the check uses != on a double, assigning NaN when the field already holds NaN
		/// still counts as a change, since NaN never equals itself, and raises a notification every
		/// time. The other three padding setters behave the same way.
		/// </summary>
		public double ContentPaddingLeft
        {
            get
            {
                return this._contentPaddingLeft;
            }
            set
            {
               var oldValue = this._contentPaddingLeft;
				this._contentPaddingLeft = value;
				
                if (oldValue != this._contentPaddingLeft)
                {
                    this.OnPropertyChanged(ContentPaddingLeftPropertyName, oldValue, this._contentPaddingLeft);
                }
            }
        }
		
		public double ContentPaddingTop
        {
            get
            {
                return this._contentPaddingTop;
            }
            set
            {
               var oldValue = this._contentPaddingTop;
				this._contentPaddingTop = value;
				
                if (oldValue != this._contentPaddingTop)
                {
                    this.OnPropertyChanged(ContentPaddingTopPropertyName, oldValue, this._contentPaddingTop);
                }
            }
        }
		
		public double ContentPaddingRight
        {
            get
            {
                return this._contentPaddingRight;
            }
            set
            {
               var oldValue = this._contentPaddingRight;
				this._contentPaddingRight = value;
				
                if (oldValue != this._contentPaddingRight)
                {
                    this.OnPropertyChanged(ContentPaddingRightPropertyName, oldValue, this._contentPaddingRight);
                }
            }
        }
		
		public double ContentPaddingBottom
        {
            get
            {
                return this._contentPaddingBottom;
            }
            set
            {
               var oldValue = this._contentPaddingBottom;
				this._contentPaddingBottom = value;
				
                if (oldValue != this._contentPaddingBottom)
                {
                    this.OnPropertyChanged(ContentPaddingBottomPropertyName, oldValue, this._contentPaddingBottom);
                }
            }
        }
		
		[WpfSuppressWidgetMember]
		public HorizontalAlignment HorizontalContentAlignment
        {
            get
            {
                return this._horizontalContentAlignment;
            }
            set
            {
               // Enum values are compared by their underlying value, so only a different alignment
               // member raises a notification.
               var oldValue = this._horizontalContentAlignment;
				this._horizontalContentAlignment = value;
				
                if (oldValue != this._horizontalContentAlignment)
                {
                    this.OnPropertyChanged(HorizontalContentAlignmentPropertyName, oldValue, this._horizontalContentAlignment);
                }
            }
        }
		
		[WpfSuppressWidgetMember]
		public VerticalAlignment VerticalContentAlignment
        {
            get
            {
                return this._verticalContentAlignment;
            }
            set
            {
               var oldValue = this._verticalContentAlignment;
				this._verticalContentAlignment = value;
				
                if (oldValue != this._verticalContentAlignment)
                {
                    this.OnPropertyChanged(VerticalContentAlignmentPropertyName, oldValue, this._verticalContentAlignment);
                }
            }
        }
		
		[WpfSuppressWidgetMember]
		public bool ClickTunneling
        {
            get
            {
                return this._clickTunneling;
            }
            set
            {
               var oldValue = this._clickTunneling;
				this._clickTunneling = value;
				
                if (oldValue != this._clickTunneling)
                {
                    this.OnPropertyChanged(ClickTunnelingPropertyName, oldValue, this._clickTunneling);
                }
            }
        }
		
		[WpfSuppressWidgetMember]
		public bool StopPropagation
        {
            get
            {
                return this._stopPropagation;
            }
            set
            {
               var oldValue = this._stopPropagation;
				this._stopPropagation = value;
				
                if (oldValue != this._stopPropagation)
                {
                    this.OnPropertyChanged(StopPropagationPropertyName, oldValue, this._stopPropagation);
                }
            }
        }
		

		/// <summary>
		/// The order matters: the animation factory is ensured first, then the View gets its ripple
		/// colors, and only then is UpdateButton called, so the update runs after both are in
		/// place.
		/// </summary>
		internal void OnViewReady()
		{
			this.EnsureAnimations();

			// The second color is built from four zero components in argument order, giving a zero
			// alpha, which makes it a fully transparent brush.
			this.View.UpdateRippleColors(this.ActualRippleColor, Infragistics.BrushUtil.FromArgb(0, 0, 0, 0));

			this.UpdateButton();

		}

		/// <summary>
		/// Each read builds a new timing object with a duration of 300 and ease-out easing, so a
		/// caller that changes the returned object does not affect the timing that later readers
		/// get.
		/// </summary>
		private Infragistics.AnimationKeyFrameEffectTiming CheckAnimationTiming
		{
			get
			{
				return new Infragistics.AnimationKeyFrameEffectTiming()
				{
					Duration = 300,
					Easing = Infragistics.KeyFrameEffectEasing.EaseOut
				};
			}
		}

		/// <summary>
		/// Wraps the View call so the rest of this class has a single place to prepare animations
		/// before it uses them.
		/// </summary>
		private void EnsureAnimations()
		{
			this.View.EnsureAnimationFactory();
		}

		#endregion

		#region Events

		#region PropertyChanged

		/// <exclude />
		public event PropertyChangedEventHandler PropertyChanged;
		#endregion // PropertyChanged


		#endregion Events

		#region Methods

		#region Public Methods

		#region OnDetachedFromUI
		/// <summary>
		/// Cleans up resources when the control is detached from the visual tree
		/// </summary>
		[DontObfuscate]
		public void OnDetachedFromUI()
		{
             // Cleanup is left entirely to the View; this object keeps its own property values.
             this.View.OnDetachedFromUI();
        }
		#endregion //OnDetachedFromUI

		#region OnAttachedToUI
		/// <summary>
		/// Called when the control is attached to the visual tree
		/// </summary>
		[DontObfuscate]
		public void OnAttachedToUI()
		{
			
			// Attachment work is left entirely to the View.
			this.View.OnAttachedToUI();
		}
		#endregion //OnAttachedToUI

		#region AppendButtonContent
		/// <summary>
		/// Content is added through the View, and GetButtonContent reads it back from the View as
		/// well, so this class stores no copy of its own.
		/// </summary>
		[DontObfuscate]
		internal void AppendButtonContent(object content)
		{
			this.View.AppendButtonContent(content);
		}
		#endregion // AppendButtonContent

		#region ClearButtonContent
		[DontObfuscate]
		internal void ClearButtonContent()
		{
			// Clearing goes through the View in the same way, so what GetButtonContent returns
			// afterward depends on the View.
			this.View.ClearButtonContent();
		}
		#endregion // ClearButtonContent

		#region GetButtonContent
		[DontObfuscate]
		internal object GetButtonContent()
		{
			return this.View.GetButtonContent();
		}
		#endregion // GetButtonContent


		/// <summary>
		/// The button counts as valid only once its View reports that it is ready; derived classes
		/// may override this test.
		/// </summary>
		protected virtual bool IsValid()
		{
			return this.View.Ready();
		}

		#endregion Public Methods

		#endregion Methods

		#region API methods

		#region ExportVisualModel
		/// <summary>
		/// Returns all of the visual properties of the current instance that have been exported
		/// </summary>
		[JAVASuppressWidgetMember]
		public Infragistics.Controls.Inputs.ExportData.ButtonVisualModelExport ExportVisualModel()
		{
			// Public entry point that returns a new snapshot built by Export on every call.
			return this.Export();
		}
		/// <summary>
		/// Returns a serialized version of the visual properties
		/// of the current instance that have been exported.
		/// This method may be useful if the visual model needs to be
		/// sent over the wire or some where else.
		/// </summary>
		
		public string ExportSerializedVisualModel()
		{
			// Builds a fresh snapshot and serializes it right away, so two calls made on either
			// side of a property change return different strings.
			return this.Export().Serialize();
		}

		/// <summary>
		/// Gathers the snapshot from three sources: position and size come from the View, border,
		/// background and text colors are read from the native button and label elements, and the
		/// remaining values come from this object's Actual properties and state flags.
		/// </summary>
		internal Infragistics.Controls.Inputs.ExportData.ButtonVisualModelExport Export()
		{
			var button = View.Button;
			var label = View.Label;

			var r = new Infragistics.Controls.Inputs.ExportData.ButtonVisualModelExport();

			// The View returns a pair in which index 0 is the top and index 1 is the left, so the
			// order is the reverse of the order the names suggest.
			var topAndLeft = View.GetTopAndLeft();

			r.Top = topAndLeft[0];
			r.Left = topAndLeft[1];

			// Index 0 of this pair is the width and index 1 is the height.
			var widthAndHeight = View.GetSize();

			r.Width = widthAndHeight[0];
			r.Height = widthAndHeight[1];

			r.BaseTheme = this.BaseTheme;
			r.ActualDensity = this.ActualDensity;

			// The border color is read from the rendered button element rather than from a
			// property, so it reflects what is actually displayed.
			r.ActualBorderColor = Infragistics.AppearanceHelper.FromBrushExtended(Infragistics.NativeUI.GetBorderColor(button));
			r.ActualUmbraShadowColor = Infragistics.AppearanceHelper.FromBrushExtended(this.ActualUmbraShadowColor);
			r.ActualPenumbraShadowColor = Infragistics.AppearanceHelper.FromBrushExtended(this.ActualPenumbraShadowColor);
			r.ActualAmbientShadowColor = Infragistics.AppearanceHelper.FromBrushExtended(this.ActualAmbientShadowColor);
			r.ActualRestingElevation = this.ActualRestingElevation;
			r.ActualRippleColor = Infragistics.AppearanceHelper.FromBrushExtended(this.ActualRippleColor);
			r.ActualCornerRadius = this.ActualCornerRadius;
			r.ActualBackgroundColor = Infragistics.AppearanceHelper.FromBrushExtended(Infragistics.NativeUI.GetBackgroundColor(button));
			r.ActualElevationMode = this.ActualElevationMode;
			// The text color is read from the label element, not from the button element.
			r.ActualTextColor = Infragistics.AppearanceHelper.FromBrushExtended(Infragistics.NativeUI.GetColor(label));
			r.ActualBorderWidth = this.ActualBorderWidth;
			r.IsFocused = this.IsFocused;
			r.ActualDisableRipple = this.ActualDisableRipple;
			r.IsHover = this.IsHover;
			r.IsDisabled = this.IsDisabled;

			// When TextStyle is null, all the text-style fields of the snapshot keep the defaults
			// they get from the export object's construction.
			if (this.TextStyle != null)
			{
				var fontInfo = this.TextStyle;

				// Each part of the font is copied only when it is present, so a partly specified
				// style fills only those snapshot fields.
				if (fontInfo.FontFamily != null)
				{
					r.TextStyleFontFamily = fontInfo.FontFamily.Source;
				}
				if (fontInfo.FontSize != null)
				{
					// A size that is present but NaN is also skipped. For example, a FontSize of
					// NaN leaves TextStyleFontSize unset, while a size of 14 is copied as 14.
					if (!double.IsNaN((double)fontInfo.FontSize))
					{
						r.TextStyleFontSize = (double)fontInfo.FontSize;
					}
				}
				if (fontInfo.FontWeight != null)
				{
					// The weight, style and stretch are stored as their string forms, so the
					// export holds text rather than the font objects.
					r.TextStyleFontWeight = fontInfo.FontWeight.ToString();
				}
				if (fontInfo.FontStyle != null)
				{
					r.TextStyleFontStyle = fontInfo.FontStyle.ToString();
				}
				if (fontInfo.FontStretch != null)
				{
					r.TextStyleFontStretch = fontInfo.FontStretch.ToString();
				}
			}
			return r;
		}
		#endregion // ExportVisualModel





		#region ProvideContainer
		/// <summary>
		/// Allows the control to wire up the visual elements to direct mouse/other events to the control
		/// </summary>
		/// <param name="container">The container of the visual elements.</param>
		public void ProvideContainer(object container)
		{
			// Hands the container to the View, which wires the visual elements to the control.
			// ExportVisualModel and the other View-based members rely on this View for their
			// results.
			View.OnContainerProvided(container);
		}
		
		#endregion

		#endregion

		#region Events
		/// <summary>
		/// This event is raised when the button is clicked.
		/// </summary>
		public event ButtonClickEventHandler Clicked;

		
		/// <summary>
		/// This event becomes raised when the mouse cursor enters the bounds of the button.
		/// </summary>
		public event System.Windows.Input.MouseEventHandler MouseEnter;

		/// <summary>
		/// This event becomes raised when the mouse cursor leaves the bounds of the button.
		/// </summary>
		public event System.Windows.Input.MouseEventHandler MouseLeave;

		/// <summary>
		/// This event becomes raised when the left mouse button is pressed down.
		/// </summary>
		public event System.Windows.Input.MouseEventHandler MouseDown;

		/// <summary>
		/// This event becomes raised when the left mouse button is released.
		/// </summary>
		public event System.Windows.Input.MouseEventHandler MouseUp;

		/// <summary>
		/// This event becomes raised when the button receives focus.
		/// </summary>
		[WpfSuppressWidgetMember]
		public event Infragistics.FocusEventHandler GotFocus;

		/// <summary>
		/// This event becomes raised when the button loses focus.
		/// </summary>
		[WpfSuppressWidgetMember]
		public event Infragistics.FocusEventHandler LostFocus;
		#endregion // Events
	}
	#endregion // Widget
}
