using System.Windows;
using System.Windows.Media;
using System.ComponentModel;
using System.Runtime.CompilerServices;
using System.Windows.Automation.Peers;
    /// <summary>
    /// Widget for specifying class-level styling properties to be shared by all instances of this XamInput
    /// </summary>
namespace Infragistics.Controls.Inputs.Implementation
{
    internal partial class InputGroup : IWidgetInternalObject, INotifyPropertyChanged
    {


        #region Properties
		
        
        #region Underline Properties

        /// <summary>
        /// Gets/Sets a double value that determines the default opacity of the bottom line when the line type has been selected to show a line under the control compared with the rest of the editor.
        /// </summary> 
        public double UnderlineRippleOpacity
        {
            // Returns the value exactly as last assigned. Nothing is clamped or defaulted here, so
            // an out-of-range opacity set earlier comes back unchanged.
            get
            {
                return this._underlineRippleOpacity;
            }
            // Any double is accepted, including negatives, values above 1, infinities and NaN. It
            // is stored and announced as given. This property has its own field, separate from
            // LineTypeUnderlineRippleOpacity, so setting one never updates the other even though
            // both carry the same description.
            set
            {
                // The previous value is captured before the field is overwritten, so listeners can
                // be handed both the old and the new value.
                double oldValue = this._underlineRippleOpacity;
                // The field is written before the notification is raised, so a handler that reads
                // the property back already sees the new value.
                this._underlineRippleOpacity = value;
                // Only a real change raises a notification. Setting 0.5 twice raises one; going
                // from 0.5 to 0.6 raises another, with old 0.5 and new 0.6. Under double
                // comparison NaN never equals itself, so assigning NaN over NaN notifies every
                // time. 0.0 and -0.0 compare equal, so switching between them raises nothing.
                if (oldValue != this._underlineRippleOpacity)
                {
                    // The name is passed as a string literal rather than a name constant. If the
                    // property is renamed, listeners keep receiving the old text until this
                    // literal is changed as well.
                    OnPropertyChanged("UnderlineRippleOpacity", oldValue, value);
                }
            }
        }

		#endregion



		// General Brushes

		#region BackgroundColor Property



		/// <summary>
		/// Gets or sets the <see cref="Brush"/> that will define the background color of this control.
		/// </summary>
		public Brush BackgroundColor
        {
            get
            {
                return this._backgroundColor;
            }
            // Brush is a reference type that does not redefine equality, so the check below
            // compares instances, not colours.
            set
            {
                Brush oldValue = this._backgroundColor;
                this._backgroundColor = value;
                // A new SolidColorBrush with the same colour as the current one still notifies.
                // Changing the colour of the brush already stored and assigning that same instance
                // again raises nothing. Null over null is silent; null to a brush, or a brush to
                // null, notifies.
                if (oldValue != this._backgroundColor)
                {
                    // This is another string literal name. Listeners filtering on it depend on
                    // this exact text.
                    OnPropertyChanged("BackgroundColor", oldValue, value);
                }
            }
        }

		#endregion


		#region Line

		/// <summary>
		/// Gets or sets the width of the line type border.
		/// </summary>
		public double LineTypeBorderWidth
        {
            get
            {
                return _lineTypeBorderWidth;
            }
            // The normal and the focus border widths live in separate fields and are announced
            // separately. Changing this one never changes LineTypeFocusBorderWidth.
            set
            {
                double oldValue = this._lineTypeBorderWidth;
                this._lineTypeBorderWidth = value;
                // 1 and 1.0 are the same double, so reassigning either over the other raises no
                // notification.
                if (oldValue != _lineTypeBorderWidth)
                {
                    // The announced name is whatever LineTypeBorderWidthPropertyName holds.
                    // Listeners have to match that value, not the member name.
                    OnPropertyChanged(LineTypeBorderWidthPropertyName, oldValue, value);
                }
            }
        }



		/// <summary>
		/// Gets or sets the width of the line type focus border.
		/// </summary>
		public double LineTypeFocusBorderWidth
        {
            get
            {
                return _lineTypeFocusBorderWidth;
            }
            set
            {
                // Setting the focus width to the same number as the normal width is allowed. The
                // two are compared only against their own previous values, never against each
                // other.
                double oldValue = this._lineTypeFocusBorderWidth;
                this._lineTypeFocusBorderWidth = value;
                if (oldValue != _lineTypeFocusBorderWidth)
                {
                    OnPropertyChanged(LineTypeFocusBorderWidthPropertyName, oldValue, value);
                }
            }
        }



		/// <summary>
		/// Gets or sets the <see cref="Brush"/> that will define the line type focus border color of this control.
		/// </summary>
		public Brush LineTypeFocusBorderColor
        {
            get
            {
                return _lineTypeFocusBorderColor;
            }
            set
            {
                // Capturing the old brush before reassignment lets listeners detach from it or
                // compare it against the new one.
                Brush oldValue = this._lineTypeFocusBorderColor;
                this._lineTypeFocusBorderColor = value;
                // This is a reference comparison. Two different brush objects always count as a
                // change, even if they paint identically.
                if (oldValue != _lineTypeFocusBorderColor)
                {
                    OnPropertyChanged(LineTypeFocusBorderColorPropertyName, oldValue, value);
                }
            }
        }

        /// <summary>
        /// Gets or sets the <see cref="Brush"/> that will define the line type border color of this control.
        /// </summary>
        public Brush LineTypeBorderColor
        {
            get
            {
                return _lineTypeBorderColor;
            }
            set
            {
                // Null is stored and announced like any other brush. No fallback to
                // LineTypeFocusBorderColor or BackgroundColor happens here.
                Brush oldValue = this._lineTypeBorderColor;
                this._lineTypeBorderColor = value;
                if (oldValue != _lineTypeBorderColor)
                {
                    OnPropertyChanged(LineTypeBorderColorPropertyName, oldValue, value);
                }
            }
        }

        /// <summary>
        /// Gets or sets the <see cref="CornerRadius"/> that will define the line type corner radius.
        /// </summary>
        public CornerRadius LineTypeCornerRadius
        {
            get
            {
                return _lineTypeCornerRadius;
            }
            // CornerRadius is a value type, so oldValue below is an independent copy and cannot be
            // affected by overwriting the field.
            set
            {
                CornerRadius oldValue = this._lineTypeCornerRadius;
                this._lineTypeCornerRadius = value;
                // CornerRadius compares its four corners by value. new CornerRadius(3) equals new
                // CornerRadius(3, 3, 3, 3), so swapping one for the other raises nothing.
                if (oldValue != _lineTypeCornerRadius)
                {
                    OnPropertyChanged(LineTypeCornerRadiusPropertyName, oldValue, value);
                }
            }
        }

        /// <summary>
        /// Gets or sets the <see cref="Thickness"/> that will define the line type content padding of this control.
        /// </summary>
        public Thickness LineTypeContentPadding
        {
            get
            {
                return _lineTypeContentPadding;
            }
            // Thickness is a value type as well, so the captured old padding stays intact after
            // the assignment.
            set
            {
                Thickness oldValue = this._lineTypeContentPadding;
                this._lineTypeContentPadding = value;
                // Thickness compares its four sides by value. new Thickness(8) and new
                // Thickness(8, 8, 8, 8) are equal and raise no notification, while changing only
                // the bottom from 8 to 6 does.
                if (oldValue != _lineTypeContentPadding)
                {
                    OnPropertyChanged(LineTypeContentPaddingPropertyName, oldValue, value);
                }
            }
        }

        /// <summary>
        /// Gets or sets the width of the line type underline.
        /// </summary>
        public double LineTypeUnderlineWidth
        {
            get
            {
                return _lineTypeUnderlineWidth;
            }
            // The underline width is held apart from the border widths above, so the line variant
            // can draw a border and an underline of different thickness.
            set
            {
                double oldValue = this._lineTypeUnderlineWidth;
                this._lineTypeUnderlineWidth = value;
                if (oldValue != _lineTypeUnderlineWidth)
                {
                    OnPropertyChanged(LineTypeUnderlineWidthPropertyName, oldValue, value);
                }
            }
        }

        /// <summary>
        /// Gets or sets the default width of the line type underline when the underline has a ripple effect showing.
        /// </summary>
        public double LineTypeUnderlineRippleWidth
        {
            get
            {
                return _lineTypeUnderlineRippleWidth;
            }
            // The ripple width is independent of LineTypeUnderlineWidth. Nothing here keeps the
            // two in any fixed ratio.
            set
            {
                double oldValue = this._lineTypeUnderlineRippleWidth;
                this._lineTypeUnderlineRippleWidth = value;
                if (oldValue != _lineTypeUnderlineRippleWidth)
                {
                    OnPropertyChanged(LineTypeUnderlineRippleWidthPropertyName, oldValue, value);
                }
            }
        }

        /// <summary>
        /// Gets or sets the width of the underline when the mouse hovers over the line type editor.
        /// </summary>
        public double LineTypeHoverUnderlineWidth
        {
            get
            {
                return _lineTypeHoverUnderlineWidth;
            }
            // The hover width is its own value. Equal normal and hover widths are allowed and
            // raise notifications only for the property actually set.
            set
            {
                double oldValue = this._lineTypeHoverUnderlineWidth;
                this._lineTypeHoverUnderlineWidth = value;
                if (oldValue != _lineTypeHoverUnderlineWidth)
                {
                    OnPropertyChanged(LineTypeHoverUnderlineWidthPropertyName, oldValue, value);
                }
            }
        }

        /// <summary>
        /// Gets or sets the <see cref="Brush"/> that will define the line type underline color of this control.
        /// </summary>
        public Brush LineTypeUnderlineColor
        {
            get
            {
                return _lineTypeUnderlineColor;
            }
            // The normal, ripple, hover and focus underline brushes are four separate fields.
            // Assigning one never fills in the others.
            set
            {
                Brush oldValue = this._lineTypeUnderlineColor;
                this._lineTypeUnderlineColor = value;
                if (oldValue != _lineTypeUnderlineColor)
                {
                    OnPropertyChanged(LineTypeUnderlineColorPropertyName, oldValue, value);
                }
            }
        }

        /// <summary>
        /// Gets or sets the <see cref="Brush"/> that will define the line type underline color of this control when there is a ripple effect.
        /// </summary>
        public Brush LineTypeUnderlineRippleColor
        {
            get
            {
                return _lineTypeUnderlineRippleColor;
            }
            set
            {
                // The same brush instance may be assigned to several of these properties. Each
                // then holds a reference to that one object, and each property is compared only
                // with its own previous reference.
                Brush oldValue = this._lineTypeUnderlineRippleColor;
                this._lineTypeUnderlineRippleColor = value;
                if (oldValue != _lineTypeUnderlineRippleColor)
                {
                    OnPropertyChanged(LineTypeUnderlineRippleColorPropertyName, oldValue, value);
                }
            }
        }

        /// <summary>
        /// Gets or sets the <see cref="Brush"/> that will define the line type underline hover color of this control when the mouse hovers over the editor.
        /// </summary>
        public Brush LineTypeHoverUnderlineColor
        {
            get
            {
                return _lineTypeHoverUnderlineColor;
            }
            set
            {
                // Assigning the brush already stored here, even after changing its colour, is not
                // reported, because the reference is unchanged.
                Brush oldValue = this._lineTypeHoverUnderlineColor;
                this._lineTypeHoverUnderlineColor = value;
                if (oldValue != _lineTypeHoverUnderlineColor)
                {
                    OnPropertyChanged(LineTypeHoverUnderlineColorPropertyName, oldValue, value);
                }
            }
        }

        /// <summary>
        /// Gets or sets the <see cref="Brush"/> that will define the line type underline color of this control when the control has focus.
        /// </summary>
        public Brush LineTypeFocusUnderlineColor
        {
            get
            {
                return _lineTypeFocusUnderlineColor;
            }
            set
            {
                // A null focus brush is accepted and announced. Nothing here substitutes the
                // normal underline colour.
                Brush oldValue = this._lineTypeFocusUnderlineColor;
                this._lineTypeFocusUnderlineColor = value;
                if (oldValue != _lineTypeFocusUnderlineColor)
                {
                    OnPropertyChanged(LineTypeFocusUnderlineColorPropertyName, oldValue, value);
                }
            }
        }

        /// <summary>
        /// Gets or sets a double value that determines the opacity of the underline when the XamInput has the line type selected.
        /// </summary>
        public double LineTypeUnderlineOpacity
        {
            get
            {
                return _lineTypeUnderlineOpacity;
            }
            // No range check is made. Values outside 0 to 1 are stored and announced exactly as
            // given.
            set
            {
                double oldValue = this._lineTypeUnderlineOpacity;
                this._lineTypeUnderlineOpacity = value;
                // Opacities are compared exactly. 0.1 + 0.2 does not equal 0.3 as a double, so a
                // computed value that only looks unchanged still raises a notification.
                if (oldValue != _lineTypeUnderlineOpacity)
                {
                    OnPropertyChanged(LineTypeUnderlineOpacityPropertyName, oldValue, value);
                }
            }
        }

        /// <summary>
        /// Gets or sets a double value that dictates the default opacity of the underline when the mouse is hovering the open.
        /// </summary>
        public double LineTypeHoverUnderlineOpacity
        {
            get
            {
                return _lineTypeHoverUnderlineOpacity;
            }
            // The hover opacity is kept apart from LineTypeUnderlineOpacity, so the hover state
            // can differ from the normal state without either affecting the other.
            set
            {
                double oldValue = this._lineTypeHoverUnderlineOpacity;
                this._lineTypeHoverUnderlineOpacity = value;
                if (oldValue != _lineTypeHoverUnderlineOpacity)
                {
                    OnPropertyChanged(LineTypeHoverUnderlineOpacityPropertyName, oldValue, value);
                }
            }
        }

        /// <summary>
        /// Gets or sets a double value that dictates the default opacity of the underline when the control has focus.
        /// </summary>
        public double LineTypeFocusUnderlineOpacity
        {
            get
            {
                return _lineTypeFocusUnderlineOpacity;
            }
            // The focus opacity follows the same rules: no clamping, and notification only when
            // the stored double actually changes.
            set
            {
                double oldValue = this._lineTypeFocusUnderlineOpacity;
                this._lineTypeFocusUnderlineOpacity = value;
                if (oldValue != _lineTypeFocusUnderlineOpacity)
                {
                    OnPropertyChanged(LineTypeFocusUnderlineOpacityPropertyName, oldValue, value);
                }
            }
        }

        /// <summary>
        /// Gets or sets a double value that determines the default opacity of the underline later when underline has a ripple effect.
        /// </summary> 
        public double LineTypeFocusUnderlineRippleOpacity
        {
            get
            {
                return _lineTypeFocusUnderlineRippleOpacity;
            }
            set
            {
                // This focus ripple opacity is separate from LineTypeUnderlineRippleOpacity below
                // and from UnderlineRippleOpacity. Each of the three raises its own notification.
                double oldValue = this._lineTypeFocusUnderlineRippleOpacity;
                this._lineTypeFocusUnderlineRippleOpacity = value;
                if (oldValue != _lineTypeFocusUnderlineRippleOpacity)
                {
                    OnPropertyChanged(LineTypeFocusUnderlineRippleOpacityPropertyName, oldValue, value);
                }
            }
        }

        /// <summary>
        /// Gets or sets a double value that determines the default opacity of the bottom line when the line type has been selected to show a line under the control compared with the rest of the editor.
        /// </summary> 
        public double LineTypeUnderlineRippleOpacity
        {
            get
            {
                return _lineTypeUnderlineRippleOpacity;
            }
            set
            {
                // Not linked to UnderlineRippleOpacity. The two fields can hold different values
                // at the same time.
                double oldValue = this._lineTypeUnderlineRippleOpacity;
                this._lineTypeUnderlineRippleOpacity = value;
                if (oldValue != _lineTypeUnderlineRippleOpacity)
                {
                    OnPropertyChanged(LineTypeUnderlineRippleOpacityPropertyName, oldValue, value);
                }
            }
        }

        /// <summary>
        /// Gets or sets the <see cref="Brush"/> that will define the line type background color of this control.
        /// </summary>
        public Brush LineTypeBackgroundColor
        {
            get
            {
                return _lineTypeBackgroundColor;
            }
            // The variant's own background is separate from BackgroundColor. Setting one does not
            // change or notify for the other.
            set
            {
                Brush oldValue = this._lineTypeBackgroundColor;
                this._lineTypeBackgroundColor = value;
                if (oldValue != _lineTypeBackgroundColor)
                {
                    OnPropertyChanged(LineTypeBackgroundColorPropertyName, oldValue, value);
                }
            }
        }

        #endregion

        #region Box

        /// <summary>
        /// Gets or sets the width of the box type border.
        /// </summary>
		public double BoxTypeBorderWidth
        {
            get
            {
                return _boxTypeBorderWidth;
            }
            // The box variant keeps its own border width. Changing the line variant's width never
            // touches this field.
            set
            {
                double oldValue = this._boxTypeBorderWidth;
                this._boxTypeBorderWidth = value;
                // NaN assigned over NaN reports a change on every assignment, because NaN never
                // compares equal to itself.
                if (oldValue != _boxTypeBorderWidth)
                {
                    OnPropertyChanged(BoxTypeBorderWidthPropertyName, oldValue, value);
                }
            }
        }



        /// <summary>
        /// Gets or sets the width of the box type focus border.
        /// </summary>
		public double BoxTypeFocusBorderWidth
        {
            get
            {
                return _boxTypeFocusBorderWidth;
            }
            set
            {
                // The focus border width is independent of BoxTypeBorderWidth. No relation between
                // them is enforced.
                double oldValue = this._boxTypeFocusBorderWidth;
                this._boxTypeFocusBorderWidth = value;
                if (oldValue != _boxTypeFocusBorderWidth)
                {
                    OnPropertyChanged(BoxTypeFocusBorderWidthPropertyName, oldValue, value);
                }
            }
        }



		/// <summary>
		/// Gets or sets the <see cref="Brush"/> that will define the box type focus border color of this control.
		/// </summary>
		public Brush BoxTypeFocusBorderColor
        {
            get
            {
                return _boxTypeFocusBorderColor;
            }
            set
            {
                // The old brush reference is kept so the notification carries the outgoing
                // instance, not just the new one.
                Brush oldValue = this._boxTypeFocusBorderColor;
                this._boxTypeFocusBorderColor = value;
                // This is a reference comparison. A different instance with the same colour counts
                // as a change.
                if (oldValue != _boxTypeFocusBorderColor)
                {
                    OnPropertyChanged(BoxTypeFocusBorderColorPropertyName, oldValue, value);
                }
            }
        }

        /// <summary>
        /// Gets or sets the <see cref="Brush"/> that will define the box type border color of this control.
        /// </summary>
        public Brush BoxTypeBorderColor
        {
            get
            {
                return _boxTypeBorderColor;
            }
            set
            {
                // Null is stored and announced without substitution.
                Brush oldValue = this._boxTypeBorderColor;
                this._boxTypeBorderColor = value;
                if (oldValue != _boxTypeBorderColor)
                {
                    OnPropertyChanged(BoxTypeBorderColorPropertyName, oldValue, value);
                }
            }
        }

        /// <summary>
        /// Gets or sets the <see cref="CornerRadius"/> that will define the box type corner radius.
        /// </summary>
        public CornerRadius BoxTypeCornerRadius
        {
            get
            {
                return _boxTypeCornerRadius;
            }
            set
            {
                // oldValue is a copy of the struct, so it stays valid as the outgoing value after
                // the field is overwritten.
                CornerRadius oldValue = this._boxTypeCornerRadius;
                this._boxTypeCornerRadius = value;
                // Corners are compared by value. Changing only the top-left corner from 4 to 2 is
                // a change; rebuilding an identical CornerRadius is not.
                if (oldValue != _boxTypeCornerRadius)
                {
                    OnPropertyChanged(BoxTypeCornerRadiusPropertyName, oldValue, value);
                }
            }
        }

        /// <summary>
        /// Gets or sets the <see cref="Thickness"/> that will define the box type content padding of this control.
        /// </summary>
        public Thickness BoxTypeContentPadding
        {
            get
            {
                return _boxTypeContentPadding;
            }
            set
            {
                Thickness oldValue = this._boxTypeContentPadding;
                this._boxTypeContentPadding = value;
                // Sides are compared by value. An identical Thickness built anew raises no
                // notification.
                if (oldValue != _boxTypeContentPadding)
                {
                    OnPropertyChanged(BoxTypeContentPaddingPropertyName, oldValue, value);
                }
            }
        }

        /// <summary>
        /// Gets or sets the width of the box type underline.
        /// </summary>
        public double BoxTypeUnderlineWidth
        {
            get
            {
                return _boxTypeUnderlineWidth;
            }
            set
            {
                // The box underline width is separate from BoxTypeBorderWidth. A box can show a
                // border and an underline of different thickness.
                double oldValue = this._boxTypeUnderlineWidth;
                this._boxTypeUnderlineWidth = value;
                if (oldValue != _boxTypeUnderlineWidth)
                {
                    OnPropertyChanged(BoxTypeUnderlineWidthPropertyName, oldValue, value);
                }
            }
        }

        /// <summary>
        /// Gets or sets the default width of the box type underline when the underline has a ripple effect showing.
        /// </summary>
        public double BoxTypeUnderlineRippleWidth
        {
            get
            {
                return _boxTypeUnderlineRippleWidth;
            }
            set
            {
                // The ripple width has no fixed relation to BoxTypeUnderlineWidth and is not
                // derived from it.
                double oldValue = this._boxTypeUnderlineRippleWidth;
                this._boxTypeUnderlineRippleWidth = value;
                if (oldValue != _boxTypeUnderlineRippleWidth)
                {
                    OnPropertyChanged(BoxTypeUnderlineRippleWidthPropertyName, oldValue, value);
                }
            }
        }

        /// <summary>
        /// Gets or sets the width of the underline when the mouse hovers over the box type editor.
        /// </summary>
        public double BoxTypeHoverUnderlineWidth
        {
            get
            {
                return _boxTypeHoverUnderlineWidth;
            }
            set
            {
                // The hover underline width is stored independently of the normal and ripple
                // widths.
                double oldValue = this._boxTypeHoverUnderlineWidth;
                this._boxTypeHoverUnderlineWidth = value;
                if (oldValue != _boxTypeHoverUnderlineWidth)
                {
                    OnPropertyChanged(BoxTypeHoverUnderlineWidthPropertyName, oldValue, value);
                }
            }
        }

        /// <summary>
        /// Gets or sets the <see cref="Brush"/> that will define the box type underline color of this control.
        /// </summary>
        public Brush BoxTypeUnderlineColor
        {
            get
            {
                return _boxTypeUnderlineColor;
            }
            set
            {
                // The box underline brushes for the normal, ripple, hover and focus states are
                // separate fields, each compared only with its own previous reference.
                Brush oldValue = this._boxTypeUnderlineColor;
                this._boxTypeUnderlineColor = value;
                if (oldValue != _boxTypeUnderlineColor)
                {
                    OnPropertyChanged(BoxTypeUnderlineColorPropertyName, oldValue, value);
                }
            }
        }

        /// <summary>
        /// Gets or sets the <see cref="Brush"/> that will define the box type underline color of this control when there is a ripple effect.
        /// </summary>
        public Brush BoxTypeUnderlineRippleColor
        {
            get
            {
                return _boxTypeUnderlineRippleColor;
            }
            set
            {
                // Sharing one brush instance between several properties is allowed. Each property
                // stores the same reference.
                Brush oldValue = this._boxTypeUnderlineRippleColor;
                this._boxTypeUnderlineRippleColor = value;
                if (oldValue != _boxTypeUnderlineRippleColor)
                {
                    OnPropertyChanged(BoxTypeUnderlineRippleColorPropertyName, oldValue, value);
                }
            }
        }

        /// <summary>
        /// Gets or sets the <see cref="Brush"/> that will define the box type underline hover color of this control when the mouse hovers over the editor.
        /// </summary>
        public Brush BoxTypeHoverUnderlineColor
        {
            get
            {
                return _boxTypeHoverUnderlineColor;
            }
            set
            {
                // Reassigning the same instance after changing its colour raises nothing, because
                // only the reference is compared.
                Brush oldValue = this._boxTypeHoverUnderlineColor;
                this._boxTypeHoverUnderlineColor = value;
                if (oldValue != _boxTypeHoverUnderlineColor)
                {
                    OnPropertyChanged(BoxTypeHoverUnderlineColorPropertyName, oldValue, value);
                }
            }
        }

        /// <summary>
        /// Gets or sets the <see cref="Brush"/> that will define the box type underline color of this control when the control has focus.
        /// </summary>
        public Brush BoxTypeFocusUnderlineColor
        {
            get
            {
                return _boxTypeFocusUnderlineColor;
            }
            set
            {
                // A null focus brush is accepted and announced like any other value.
                Brush oldValue = this._boxTypeFocusUnderlineColor;
                this._boxTypeFocusUnderlineColor = value;
                if (oldValue != _boxTypeFocusUnderlineColor)
                {
                    OnPropertyChanged(BoxTypeFocusUnderlineColorPropertyName, oldValue, value);
                }
            }
        }

        /// <summary>
        /// Gets or sets a double value that determines the opacity of the underline when the XamInput has the box type selected.
        /// </summary>
        public double BoxTypeUnderlineOpacity
        {
            get
            {
                return _boxTypeUnderlineOpacity;
            }
            set
            {
                // No clamping is done. An opacity of 1.5 or -1 is stored and announced as given.
                double oldValue = this._boxTypeUnderlineOpacity;
                this._boxTypeUnderlineOpacity = value;
                if (oldValue != _boxTypeUnderlineOpacity)
                {
                    OnPropertyChanged(BoxTypeUnderlineOpacityPropertyName, oldValue, value);
                }
            }
        }

        /// <summary>
        /// Gets or sets a double value that dictates the default opacity of the underline when the mouse is hovering the open.
        /// </summary>
        public double BoxTypeHoverUnderlineOpacity
        {
            get
            {
                return _boxTypeHoverUnderlineOpacity;
            }
            set
            {
                // The hover opacity is independent of BoxTypeUnderlineOpacity.
                double oldValue = this._boxTypeHoverUnderlineOpacity;
                this._boxTypeHoverUnderlineOpacity = value;
                if (oldValue != _boxTypeHoverUnderlineOpacity)
                {
                    OnPropertyChanged(BoxTypeHoverUnderlineOpacityPropertyName, oldValue, value);
                }
            }
        }

        /// <summary>
        /// Gets or sets a double value that determines the default opacity of the underline when the control has focus.
        /// </summary>
        public double BoxTypeFocusUnderlineOpacity
        {
            get
            {
                return _boxTypeFocusUnderlineOpacity;
            }
            set
            {
                // The focus opacity is stored on its own. No other opacity changes when it is set.
                double oldValue = this._boxTypeFocusUnderlineOpacity;
                this._boxTypeFocusUnderlineOpacity = value;
                if (oldValue != _boxTypeFocusUnderlineOpacity)
                {
                    OnPropertyChanged(BoxTypeFocusUnderlineOpacityPropertyName, oldValue, value);
                }
            }
        }

        /// <summary>
        /// Gets or sets a double value that determines the default opacity of the underline later when underline has a ripple effect.
        /// </summary> 
        public double BoxTypeFocusUnderlineRippleOpacity
        {
            get
            {
                return _boxTypeFocusUnderlineRippleOpacity;
            }
            set
            {
                // This focus ripple opacity is separate from BoxTypeUnderlineRippleOpacity, and
                // each raises its own notification.
                double oldValue = this._boxTypeFocusUnderlineRippleOpacity;
                this._boxTypeFocusUnderlineRippleOpacity = value;
                if (oldValue != _boxTypeFocusUnderlineRippleOpacity)
                {
                    OnPropertyChanged(BoxTypeFocusUnderlineRippleOpacityPropertyName, oldValue, value);
                }
            }
        }

        /// <summary>
        /// Gets or sets a double value that determines the default opacity of the bottom line when the box type has been selected to show a line under the control compared with the rest of the editor.
        /// </summary> 
        public double BoxTypeUnderlineRippleOpacity
        {
            get
            {
                return _boxTypeUnderlineRippleOpacity;
            }
            set
            {
                // This is independent of the line variant's ripple opacity, so the two variants
                // can differ.
                double oldValue = this._boxTypeUnderlineRippleOpacity;
                this._boxTypeUnderlineRippleOpacity = value;
                if (oldValue != _boxTypeUnderlineRippleOpacity)
                {
                    OnPropertyChanged(BoxTypeUnderlineRippleOpacityPropertyName, oldValue, value);
                }
            }
        }

        /// <summary>
        /// Gets or sets the <see cref="Brush"/> that will define the box type background color of this control.
        /// </summary>
        public Brush BoxTypeBackgroundColor
        {
            get
            {
                return _boxTypeBackgroundColor;
            }
            set
            {
                // The box background is separate from BackgroundColor and from the other variants'
                // backgrounds.
                Brush oldValue = this._boxTypeBackgroundColor;
                this._boxTypeBackgroundColor = value;
                if (oldValue != _boxTypeBackgroundColor)
                {
                    OnPropertyChanged(BoxTypeBackgroundColorPropertyName, oldValue, value);
                }
            }
        }

        #endregion

        #region Border

        /// <summary>
        /// Gets or sets the width of the border type border.
        /// </summary>
		public double BorderTypeBorderWidth
        {
            get
            {
                return _borderTypeBorderWidth;
            }
            set
            {
                // The border variant's width has its own field. The line and box widths are
                // unaffected.
                double oldValue = this._borderTypeBorderWidth;
                this._borderTypeBorderWidth = value;
                // Only a changed double is announced. 2 then 2 again raises one notification in
                // total.
                if (oldValue != _borderTypeBorderWidth)
                {
                    OnPropertyChanged(BorderTypeBorderWidthPropertyName, oldValue, value);
                }
            }
        }



        /// <summary>
        /// Gets or sets the width of the border type focus border.
        /// </summary>
		public double BorderTypeFocusBorderWidth
        {
            get
            {
                return _borderTypeFocusBorderWidth;
            }
            set
            {
                // The focus border width is independent of BorderTypeBorderWidth.
                double oldValue = this._borderTypeFocusBorderWidth;
                this._borderTypeFocusBorderWidth = value;
                if (oldValue != _borderTypeFocusBorderWidth)
                {
                    OnPropertyChanged(BorderTypeFocusBorderWidthPropertyName, oldValue, value);
                }
            }
        }



		/// <summary>
		/// Gets or sets the <see cref="Brush"/> that will define the border type focus border color of this control.
		/// </summary>
		public Brush BorderTypeFocusBorderColor
        {
            get
            {
                return _borderTypeFocusBorderColor;
            }
            set
            {
                // The outgoing brush reference is captured before reassignment.
                Brush oldValue = this._borderTypeFocusBorderColor;
                this._borderTypeFocusBorderColor = value;
                // This is a reference comparison, not a comparison of colour.
                if (oldValue != _borderTypeFocusBorderColor)
                {
                    OnPropertyChanged(BorderTypeFocusBorderColorPropertyName, oldValue, value);
                }
            }
        }

        /// <summary>
        /// Gets or sets the <see cref="Brush"/> that will define the border type border color of this control.
        /// </summary>
        public Brush BorderTypeBorderColor
        {
            get
            {
                return _borderTypeBorderColor;
            }
            set
            {
                // Null is accepted and announced as a change whenever a brush was stored before.
                Brush oldValue = this._borderTypeBorderColor;
                this._borderTypeBorderColor = value;
                if (oldValue != _borderTypeBorderColor)
                {
                    OnPropertyChanged(BorderTypeBorderColorPropertyName, oldValue, value);
                }
            }
        }

        /// <summary>
        /// Gets or sets the <see cref="CornerRadius"/> that will define the border type corner radius.
        /// </summary>
        public CornerRadius BorderTypeCornerRadius
        {
            get
            {
                return _borderTypeCornerRadius;
            }
            set
            {
                // The copy in oldValue is unaffected by the assignment that follows.
                CornerRadius oldValue = this._borderTypeCornerRadius;
                this._borderTypeCornerRadius = value;
                // Corner radii are compared corner by corner. Equal values raise nothing.
                if (oldValue != _borderTypeCornerRadius)
                {
                    OnPropertyChanged(BorderTypeCornerRadiusPropertyName, oldValue, value);
                }
            }
        }

        /// <summary>
        /// Gets or sets the <see cref="Thickness"/> that will define the border type content padding of this control.
        /// </summary>
        public Thickness BorderTypeContentPadding
        {
            get
            {
                return _borderTypeContentPadding;
            }
            set
            {
                Thickness oldValue = this._borderTypeContentPadding;
                this._borderTypeContentPadding = value;
                // Padding is compared side by side. Equal values raise nothing.
                if (oldValue != _borderTypeContentPadding)
                {
                    OnPropertyChanged(BorderTypeContentPaddingPropertyName, oldValue, value);
                }
            }
        }

        /// <summary>
        /// Gets or sets the width of the border type underline.
        /// </summary>
        public double BorderTypeUnderlineWidth
        {
            get
            {
                return _borderTypeUnderlineWidth;
            }
            set
            {
                // The underline width is independent of the border widths of the same variant.
                double oldValue = this._borderTypeUnderlineWidth;
                this._borderTypeUnderlineWidth = value;
                if (oldValue != _borderTypeUnderlineWidth)
                {
                    OnPropertyChanged(BorderTypeUnderlineWidthPropertyName, oldValue, value);
                }
            }
        }

        /// <summary>
        /// Gets or sets the default width of the border type underline when the underline has a ripple effect showing.
        /// </summary>
        public double BorderTypeUnderlineRippleWidth
        {
            get
            {
                return _borderTypeUnderlineRippleWidth;
            }
            set
            {
                // The ripple width is not derived from the normal underline width.
                double oldValue = this._borderTypeUnderlineRippleWidth;
                this._borderTypeUnderlineRippleWidth = value;
                if (oldValue != _borderTypeUnderlineRippleWidth)
                {
                    OnPropertyChanged(BorderTypeUnderlineRippleWidthPropertyName, oldValue, value);
                }
            }
        }

        /// <summary>
        /// Gets or sets the width of the underline when the mouse hovers over the border type editor.
        /// </summary>
        public double BorderTypeHoverUnderlineWidth
        {
            get
            {
                return _borderTypeHoverUnderlineWidth;
            }
            set
            {
                // The hover width is stored and announced on its own.
                double oldValue = this._borderTypeHoverUnderlineWidth;
                this._borderTypeHoverUnderlineWidth = value;
                if (oldValue != _borderTypeHoverUnderlineWidth)
                {
                    OnPropertyChanged(BorderTypeHoverUnderlineWidthPropertyName, oldValue, value);
                }
            }
        }

        /// <summary>
        /// Gets or sets the <see cref="Brush"/> that will define the border type underline color of this control.
        /// </summary>
        public Brush BorderTypeUnderlineColor
        {
            get
            {
                return _borderTypeUnderlineColor;
            }
            set
            {
                // The four underline brushes of this variant are independent fields.
                Brush oldValue = this._borderTypeUnderlineColor;
                this._borderTypeUnderlineColor = value;
                if (oldValue != _borderTypeUnderlineColor)
                {
                    OnPropertyChanged(BorderTypeUnderlineColorPropertyName, oldValue, value);
                }
            }
        }

        /// <summary>
        /// Gets or sets the <see cref="Brush"/> that will define the border type underline color of this control when there is a ripple effect.
        /// </summary>
        public Brush BorderTypeUnderlineRippleColor
        {
            get
            {
                return _borderTypeUnderlineRippleColor;
            }
            set
            {
                // One brush instance may be shared with other properties without being copied
                // here.
                Brush oldValue = this._borderTypeUnderlineRippleColor;
                this._borderTypeUnderlineRippleColor = value;
                if (oldValue != _borderTypeUnderlineRippleColor)
                {
                    OnPropertyChanged(BorderTypeUnderlineRippleColorPropertyName, oldValue, value);
                }
            }
        }

        /// <summary>
        /// Gets or sets the <see cref="Brush"/> that will define the border type underline hover color of this control when the mouse hovers over the editor.
        /// </summary>
        public Brush BorderTypeHoverUnderlineColor
        {
            get
            {
                return _borderTypeHoverUnderlineColor;
            }
            set
            {
                // A changed colour on the same instance is not reported, because the reference
                // stays the same.
                Brush oldValue = this._borderTypeHoverUnderlineColor;
                this._borderTypeHoverUnderlineColor = value;
                if (oldValue != _borderTypeHoverUnderlineColor)
                {
                    OnPropertyChanged(BorderTypeHoverUnderlineColorPropertyName, oldValue, value);
                }
            }
        }

        /// <summary>
        /// Gets or sets the <see cref="Brush"/> that will define the border type underline color of this control when the control has focus.
        /// </summary>
        public Brush BorderTypeFocusUnderlineColor
        {
            get
            {
                return _borderTypeFocusUnderlineColor;
            }
            set
            {
                // A null focus brush is accepted without substitution.
                Brush oldValue = this._borderTypeFocusUnderlineColor;
                this._borderTypeFocusUnderlineColor = value;
                if (oldValue != _borderTypeFocusUnderlineColor)
                {
                    OnPropertyChanged(BorderTypeFocusUnderlineColorPropertyName, oldValue, value);
                }
            }
        }

        /// <summary>
        /// Gets or sets a double value that determines the opacity of the underline when the XamInput has the border type selected.
        /// </summary>
        public double BorderTypeUnderlineOpacity
        {
            get
            {
                return _borderTypeUnderlineOpacity;
            }
            set
            {
                // No range check is made. Any double is stored.
                double oldValue = this._borderTypeUnderlineOpacity;
                this._borderTypeUnderlineOpacity = value;
                if (oldValue != _borderTypeUnderlineOpacity)
                {
                    OnPropertyChanged(BorderTypeUnderlineOpacityPropertyName, oldValue, value);
                }
            }
        }

        /// <summary>
        /// Gets or sets a double value that dictates the default opacity of the underline when the mouse is hovering the open.
        /// </summary>
        public double BorderTypeHoverUnderlineOpacity
        {
            get
            {
                return _borderTypeHoverUnderlineOpacity;
            }
            set
            {
                // The hover opacity is kept separate from BorderTypeUnderlineOpacity.
                double oldValue = this._borderTypeHoverUnderlineOpacity;
                this._borderTypeHoverUnderlineOpacity = value;
                if (oldValue != _borderTypeHoverUnderlineOpacity)
                {
                    OnPropertyChanged(BorderTypeHoverUnderlineOpacityPropertyName, oldValue, value);
                }
            }
        }

        /// <summary>
        /// Gets or sets a double value that determines the default opacity of the underline when the control has focus.
        /// </summary>
        public double BorderTypeFocusUnderlineOpacity
        {
            get
            {
                return _borderTypeFocusUnderlineOpacity;
            }
            set
            {
                // The focus opacity is independent of the normal and hover opacities.
                double oldValue = this._borderTypeFocusUnderlineOpacity;
                this._borderTypeFocusUnderlineOpacity = value;
                if (oldValue != _borderTypeFocusUnderlineOpacity)
                {
                    OnPropertyChanged(BorderTypeFocusUnderlineOpacityPropertyName, oldValue, value);
                }
            }
        }

        /// <summary>
        /// Gets or sets a double value that determines the default opacity of the underline later when underline has a ripple effect.
        /// </summary> 
        public double BorderTypeFocusUnderlineRippleOpacity
        {
            get
            {
                return _borderTypeFocusUnderlineRippleOpacity;
            }
            set
            {
                // This is separate from BorderTypeUnderlineRippleOpacity, and each is announced on
                // its own.
                double oldValue = this._borderTypeFocusUnderlineRippleOpacity;
                this._borderTypeFocusUnderlineRippleOpacity = value;
                if (oldValue != _borderTypeFocusUnderlineRippleOpacity)
                {
                    OnPropertyChanged(BorderTypeFocusUnderlineRippleOpacityPropertyName, oldValue, value);
                }
            }
        }

        /// <summary>
        /// Gets or sets a double value that determines the default opacity of the bottom line when the border type has been selected to show a line under the control compared with the rest of the editor.
        /// </summary> 
        public double BorderTypeUnderlineRippleOpacity
        {
            get
            {
                return _borderTypeUnderlineRippleOpacity;
            }
            set
            {
                // This is independent of the ripple opacities of the other variants.
                double oldValue = this._borderTypeUnderlineRippleOpacity;
                this._borderTypeUnderlineRippleOpacity = value;
                if (oldValue != _borderTypeUnderlineRippleOpacity)
                {
                    OnPropertyChanged(BorderTypeUnderlineRippleOpacityPropertyName, oldValue, value);
                }
            }
        }

        /// <summary>
        /// Gets or sets the <see cref="Brush"/> that will define the border type background color of this control.
        /// </summary>
        public Brush BorderTypeBackgroundColor
        {
            get
            {
                return _borderTypeBackgroundColor;
            }
            set
            {
                // The border variant's background is separate from BackgroundColor.
                Brush oldValue = this._borderTypeBackgroundColor;
                this._borderTypeBackgroundColor = value;
                if (oldValue != _borderTypeBackgroundColor)
                {
                    OnPropertyChanged(BorderTypeBackgroundColorPropertyName, oldValue, value);
                }
            }
        }

        #endregion

        #region Search

        /// <summary>
        /// Gets or sets the width of the search type border.
        /// </summary>
		public double SearchTypeBorderWidth
        {
            get
            {
                return _searchTypeBorderWidth;
            }
            set
            {
                // The search variant keeps its own border width, independent of the other three
                // variants.
                double oldValue = this._searchTypeBorderWidth;
                this._searchTypeBorderWidth = value;
                // 0.0 and -0.0 compare equal, so switching between them raises no notification.
                if (oldValue != _searchTypeBorderWidth)
                {
                    OnPropertyChanged(SearchTypeBorderWidthPropertyName, oldValue, value);
                }
            }
        }



		/// <summary>
		/// Gets or sets the width of the search type focus border.
		/// </summary>
		public double SearchTypeFocusBorderWidth
        {
            get
            {
                return _searchTypeFocusBorderWidth;
            }
            set
            {
                // The focus border width is independent of SearchTypeBorderWidth.
                double oldValue = this._searchTypeFocusBorderWidth;
                this._searchTypeFocusBorderWidth = value;
                if (oldValue != _searchTypeFocusBorderWidth)
                {
                    OnPropertyChanged(SearchTypeFocusBorderWidthPropertyName, oldValue, value);
                }
            }
        }



        /// <summary>
        /// Gets or sets the <see cref="Brush"/> that will define the search type focus border color of this control.
        /// </summary>
        public Brush SearchTypeFocusBorderColor
        {
            get
            {
                return _searchTypeFocusBorderColor;
            }
            set
            {
                // The old reference is captured so the notification can carry the outgoing brush.
                Brush oldValue = this._searchTypeFocusBorderColor;
                this._searchTypeFocusBorderColor = value;
                // Only a different instance, or a switch to or from null, counts as a change.
                if (oldValue != _searchTypeFocusBorderColor)
                {
                    OnPropertyChanged(SearchTypeFocusBorderColorPropertyName, oldValue, value);
                }
            }
        }

        /// <summary>
        /// Gets or sets the <see cref="Brush"/> that will define the search type border color of this control.
        /// </summary>
        public Brush SearchTypeBorderColor
        {
            get
            {
                return _searchTypeBorderColor;
            }
            set
            {
                // Null is stored and announced as given.
                Brush oldValue = this._searchTypeBorderColor;
                this._searchTypeBorderColor = value;
                if (oldValue != _searchTypeBorderColor)
                {
                    OnPropertyChanged(SearchTypeBorderColorPropertyName, oldValue, value);
                }
            }
        }

        /// <summary>
        /// Gets or sets the <see cref="CornerRadius"/> that will define the search type corner radius.
        /// </summary>
		public CornerRadius SearchTypeCornerRadius
        {
            get
            {
                return _searchTypeCornerRadius;
            }
            set
            {
                // The struct copy keeps the old corners intact after reassignment.
                CornerRadius oldValue = this._searchTypeCornerRadius;
                this._searchTypeCornerRadius = value;
                // Comparison is by value across all four corners.
                if (oldValue != _searchTypeCornerRadius)
                {
                    OnPropertyChanged(SearchTypeCornerRadiusPropertyName, oldValue, value);
                }
            }
        }

        /// <summary>
        /// Gets or sets the <see cref="Thickness"/> that will define the search type content padding of this control.
        /// </summary>
		public Thickness SearchTypeContentPadding
        {
            get
            {
                return _searchTypeContentPadding;
            }
            set
            {
                // The struct copy keeps the old sides intact after reassignment.
                Thickness oldValue = this._searchTypeContentPadding;
                this._searchTypeContentPadding = value;
                // Comparison is by value across all four sides.
                if (oldValue != _searchTypeContentPadding)
                {
                    OnPropertyChanged(SearchTypeContentPaddingPropertyName, oldValue, value);
                }
            }
        }

        /// <summary>
        /// Gets or sets the width of the search type underline.
        /// </summary>
        public double SearchTypeUnderlineWidth
        {
            get
            {
                return _searchTypeUnderlineWidth;
            }
            set
            {
                // The search underline width is separate from the search border widths.
                double oldValue = this._searchTypeUnderlineWidth;
                this._searchTypeUnderlineWidth = value;
                if (oldValue != _searchTypeUnderlineWidth)
                {
                    OnPropertyChanged(SearchTypeUnderlineWidthPropertyName, oldValue, value);
                }
            }
        }

        /// <summary>
        /// Gets or sets the default width of the search type underline when the underline has a ripple effect showing.
        /// </summary>
        public double SearchTypeUnderlineRippleWidth
        {
            get
            {
                return _searchTypeUnderlineRippleWidth;
            }
            set
            {
                // The ripple width is independent of SearchTypeUnderlineWidth.
                double oldValue = this._searchTypeUnderlineRippleWidth;
                this._searchTypeUnderlineRippleWidth = value;
                if (oldValue != _searchTypeUnderlineRippleWidth)
                {
                    OnPropertyChanged(SearchTypeUnderlineRippleWidthPropertyName, oldValue, value);
                }
            }
        }

        /// <summary>
        /// Gets or sets the width of the underline when the mouse hovers over the search type editor.
        /// </summary>
        public double SearchTypeHoverUnderlineWidth
        {
            get
            {
                return _searchTypeHoverUnderlineWidth;
            }
            set
            {
                // The hover width is stored independently of the normal and ripple widths.
                double oldValue = this._searchTypeHoverUnderlineWidth;
                this._searchTypeHoverUnderlineWidth = value;
                if (oldValue != _searchTypeHoverUnderlineWidth)
                {
                    OnPropertyChanged(SearchTypeHoverUnderlineWidthPropertyName, oldValue, value);
                }
            }
        }

        /// <summary>
        /// Gets or sets the <see cref="Brush"/> that will define the search type underline color of this control.
        /// </summary>
        public Brush SearchTypeUnderlineColor
        {
            get
            {
                return _searchTypeUnderlineColor;
            }
            set
            {
                // The search underline brushes are separate fields, each compared by reference.
                Brush oldValue = this._searchTypeUnderlineColor;
                this._searchTypeUnderlineColor = value;
                if (oldValue != _searchTypeUnderlineColor)
                {
                    OnPropertyChanged(SearchTypeUnderlineColorPropertyName, oldValue, value);
                }
            }
        }

        /// <summary>
        /// Gets or sets the <see cref="Brush"/> that will define the search type underline color of this control when there is a ripple effect.
        /// </summary>
        public Brush SearchTypeUnderlineRippleColor
        {
            get
            {
                return _searchTypeUnderlineRippleColor;
            }
            set
            {
                // The same brush instance may be assigned here and to other properties.
                Brush oldValue = this._searchTypeUnderlineRippleColor;
                this._searchTypeUnderlineRippleColor = value;
                if (oldValue != _searchTypeUnderlineRippleColor)
                {
                    OnPropertyChanged(SearchTypeUnderlineRippleColorPropertyName, oldValue, value);
                }
            }
        }

        /// <summary>
        /// Gets or sets the <see cref="Brush"/> that will define the search type underline hover color of this control when the mouse hovers over the editor.
        /// </summary>
        public Brush SearchTypeHoverUnderlineColor
        {
            get
            {
                return _searchTypeHoverUnderlineColor;
            }
            set
            {
                // Reassigning the stored instance raises nothing, even if its colour was changed
                // in place.
                Brush oldValue = this._searchTypeHoverUnderlineColor;
                this._searchTypeHoverUnderlineColor = value;
                if (oldValue != _searchTypeHoverUnderlineColor)
                {
                    OnPropertyChanged(SearchTypeHoverUnderlineColorPropertyName, oldValue, value);
                }
            }
        }

        /// <summary>
        /// Gets or sets the <see cref="Brush"/> that will define the search type underline color of this control when the control has focus.
        /// </summary>
        public Brush SearchTypeFocusUnderlineColor
        {
            get
            {
                return _searchTypeFocusUnderlineColor;
            }
            set
            {
                // A null focus brush is accepted and announced.
                Brush oldValue = this._searchTypeFocusUnderlineColor;
                this._searchTypeFocusUnderlineColor = value;
                if (oldValue != _searchTypeFocusUnderlineColor)
                {
                    OnPropertyChanged(SearchTypeFocusUnderlineColorPropertyName, oldValue, value);
                }
            }
        }

        /// <summary>
        /// Gets or sets a double value that determines the opacity of the underline when the XamInput has the search type selected.
        /// </summary>
        public double SearchTypeUnderlineOpacity
        {
            get
            {
                return _searchTypeUnderlineOpacity;
            }
            set
            {
                // Any double is stored without clamping. A notification is raised only when the
                // stored value changes, and always for NaN over NaN.
                double oldValue = this._searchTypeUnderlineOpacity;
                this._searchTypeUnderlineOpacity = value;
                if (oldValue != _searchTypeUnderlineOpacity)
                {
                    OnPropertyChanged(SearchTypeUnderlineOpacityPropertyName, oldValue, value);
                }
            }
        }

		#endregion

        #endregion // Properties
    }
}
