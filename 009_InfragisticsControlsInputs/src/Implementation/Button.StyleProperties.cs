/*
 * Stores the button's style settings in backing fields. The settings come in groups: flat,
 * outlined, floating-action and icon variants, an unprefixed set, Raised-prefixed text and focus
 * brushes, a text font and a fill flag. Every setter follows the same steps: it reads the old
 * field value, overwrites the field, then passes the property name with the old and new values to
 * OnPropertyChanged. Most setters make that call only when old and new differ under !=, but the
 * five CornerRadius-typed setters call it on every assignment. No setter validates, clamps or
 * copies its value, and no setter depends on the order in which the others are called.
 */
namespace Infragistics.Controls.Inputs.Implementation
{
    using Infragistics.Controls.Theming.Implementation;
    using System.ComponentModel;
    using System.Runtime.CompilerServices;
    using System.Windows;
    using System.Windows.Media;

    internal partial class Button : IWidgetInternalObject, INotifyPropertyChanged
    {
        #region Flat Properties
        /// <summary>
        /// Accepts any int, including zero, negative values or int.MaxValue, with no range check.
        /// Because ints compare by value, writing the value the field already holds produces no
        /// notification.
        /// </summary>
        public int FlatRestingElevation
        {
            get
            {
                return this._flatRestingElevation;
            }
            set
            {
                // The old value is read before the field is overwritten so that both values can be
                // reported together. Every setter in this class keeps this read-then-write order.
                int oldValue = this._flatRestingElevation;
                this._flatRestingElevation = value;
                // The comparison reads the field after the assignment, so the field already holds
                // the new value when OnPropertyChanged runs. A handler that reads this property
                // sees the new value, not the old one.
                if (oldValue != this._flatRestingElevation)
                {
                    this.OnPropertyChanged(FlatRestingElevationPropertyName, oldValue, value);
                }
            }
        }
        /// <summary>
        /// Example: with the field at 2, assigning 4 reports the pair (2, 4). Assigning 4 a second
        /// time reports nothing, because the check finds 4 equal to 4.
        /// </summary>
        public int FlatHoverElevation
        {
            get
            {
                return this._flatHoverElevation;
            }
            set
            {
                int oldValue = this._flatHoverElevation;
                this._flatHoverElevation = value;
                if (oldValue != this._flatHoverElevation)
                {
                    this.OnPropertyChanged(FlatHoverElevationPropertyName, oldValue, value);
                }
            }
        }
        /// <summary>
        /// The reported name comes from a name constant rather than a literal. Renaming the
        /// property therefore does not change the name that listeners receive.
        /// </summary>
        public int FlatFocusElevation
        {
            get
            {
                return this._flatFocusElevation;
            }
            set
            {
                int oldValue = this._flatFocusElevation;
                this._flatFocusElevation = value;
                if (oldValue != this._flatFocusElevation)
                {
                    this.OnPropertyChanged(FlatFocusElevationPropertyName, oldValue, value);
                }
            }
        }
        /// <summary>
        /// Brush does not overload ==, so != compares references here. Two separate SolidColorBrush
        /// instances with the same colour count as different and trigger a notification.
        /// </summary>
        public Brush FlatRippleColor
        {
            get
            {
                return this._flatRippleColor;
            }
            set
            {
                Brush oldValue = this._flatRippleColor;
                this._flatRippleColor = value;
                // Null passes through. Assigning null over a brush reports a change whose new
                // value is null, while assigning null over null reports nothing, because both
                // references are equal.
                if (oldValue != this._flatRippleColor)
                {
                    this.OnPropertyChanged(FlatRippleColorPropertyName, oldValue, value);
                }
            }
        }
        /// <summary>
        /// Only the reference to the caller's brush is stored. Later edits to that same brush
        /// object do not go through this setter, so they are never reported from here.
        /// </summary>
        public Brush FlatTextColor
        {
            get
            {
                return this._flatTextColor;
            }
            set
            {
                Brush oldValue = this._flatTextColor;
                this._flatTextColor = value;
                // Reassigning the very same brush instance finds the references equal and skips
                // OnPropertyChanged, even if the brush's contents changed in between.
                if (oldValue != this._flatTextColor)
                {
                    this.OnPropertyChanged(FlatTextColorPropertyName, oldValue, value);
                }
            }
        }
        /// <summary>
        /// Same reference check as the other flat brushes. A handler that assigns this property
        /// again while OnPropertyChanged runs compares against the already-updated field, so
        /// repeating the value just set stops the nested call.
        /// </summary>
        public Brush FlatHoverTextColor
        {
            get
            {
                return this._flatHoverTextColor;
            }
            set
            {
                Brush oldValue = this._flatHoverTextColor;
                this._flatHoverTextColor = value;
                if (oldValue != this._flatHoverTextColor)
                {
                    this.OnPropertyChanged(FlatHoverTextColorPropertyName, oldValue, value);
                }
            }
        }
        /// <summary>
        /// Follows the flat brush pattern: the field is replaced first, and only a different
        /// reference leads to OnPropertyChanged.
        /// </summary>
        public Brush FlatFocusBackgroundColor
        {
            get
            {
                return this._flatFocusBackgroundColor;
            }
            set
            {
                Brush oldValue = this._flatFocusBackgroundColor;
                this._flatFocusBackgroundColor = value;
                if (oldValue != this._flatFocusBackgroundColor)
                {
                    this.OnPropertyChanged(FlatFocusBackgroundColorPropertyName, oldValue, value);
                }
            }
        }
        /// <summary>
        /// The focus text brush is kept independently of the focus background brush, and changing
        /// one never touches the other's field.
        /// </summary>
        public Brush FlatFocusTextColor
        {
            get
            {
                return this._flatFocusTextColor;
            }
            set
            {
                Brush oldValue = this._flatFocusTextColor;
                this._flatFocusTextColor = value;
                if (oldValue != this._flatFocusTextColor)
                {
                    this.OnPropertyChanged(FlatFocusTextColorPropertyName, oldValue, value);
                }
            }
        }
        /// <summary>
        /// Doubles compare with IEEE rules, so NaN assigned over NaN is reported every time,
        /// because NaN never equals NaN. Negative and infinite widths are stored as given.
        /// </summary>
        public double FlatBorderWidth
        {
            get
            {
                return this._flatBorderWidth;
            }
            set
            {
                double oldValue = this._flatBorderWidth;
                this._flatBorderWidth = value;
                // Example: 1.0 then 1.0 reports nothing, and 1.0 then 2.5 reports (1.0, 2.5).
                // Also, 0.0 and -0.0 compare equal, so switching between them is silent.
                if (oldValue != this._flatBorderWidth)
                {
                    this.OnPropertyChanged(FlatBorderWidthPropertyName, oldValue, value);
                }
            }
        }
        /// <summary>
        /// This setter has no equality check. Assigning a CornerRadius equal to the current one
        /// still calls OnPropertyChanged, with old and new values that are identical.
        /// </summary>
        public CornerRadius FlatCornerRadius
        {
            get
            {
                return this._flatCornerRadius;
            }
            set
            {
                CornerRadius oldValue = this._flatCornerRadius;
                this._flatCornerRadius = value;
                // Listeners receive the call on every write to this property, so a handler that
                // assigns it again without a guard of its own re-enters this setter each time.
                this.OnPropertyChanged(FlatCornerRadiusPropertyName, oldValue, value);
            }
        }
        #endregion
        /// <summary>
        /// Unprefixed brushes report under a string literal instead of a name constant. If the
        /// property is renamed, the literal keeps the old text until it is edited by hand.
        /// </summary>
        public Brush BackgroundColor
        {
            get
            {
                return this._backgroundColor;
            }
            set
            {
                Brush oldValue = this._backgroundColor;
                this._backgroundColor = value;
                if (oldValue != this._backgroundColor)
                {
                    // The literal matches the property name exactly. Listeners that compare names
                    // as strings depend on it staying that way.
                    this.OnPropertyChanged("BackgroundColor", oldValue, value);
                }
            }
        }
        /// <summary>
        /// Reference comparison, as in the other brush setters. A null brush is stored and reported
        /// like any other value.
        /// </summary>
        public Brush DisabledBackgroundColor
        {
            get
            {
                return this._disabledBackgroundColor;
            }
            set
            {
                Brush oldValue = this._disabledBackgroundColor;
                this._disabledBackgroundColor = value;
                if (oldValue != this._disabledBackgroundColor)
                {
                    // The notification is reached only after the field write, so the new disabled
                    // background is already visible to any handler.
                    this.OnPropertyChanged("DisabledBackgroundColor", oldValue, value);
                }
            }
        }
        /// <summary>
        /// Stores the disabled-state border brush and reports a new reference under its literal
        /// name.
        /// </summary>
        public Brush DisabledBorderColor
        {
            get
            {
                return this._disabledBorderColor;
            }
            set
            {
                Brush oldValue = this._disabledBorderColor;
                this._disabledBorderColor = value;
                if (oldValue != this._disabledBorderColor)
                {
                    this.OnPropertyChanged("DisabledBorderColor", oldValue, value);
                }
            }
        }
        /// <summary>
        /// Behaves like DisabledBackgroundColor, with its own field and its own literal.
        /// </summary>
        public Brush DisabledTextColor
        {
            get
            {
                return this._disabledTextColor;
            }
            set
            {
                Brush oldValue = this._disabledTextColor;
                this._disabledTextColor = value;
                if (oldValue != this._disabledTextColor)
                {
                    this.OnPropertyChanged("DisabledTextColor", oldValue, value);
                }
            }
        }
        /// <summary>
        /// Any int is accepted. Example: moving from 0 to -3 reports (0, -3), with no clamping to a
        /// lower bound.
        /// </summary>
        public int DisabledElevation
        {
            get
            {
                return this._disabledElevation;
            }
            set
            {
                int oldValue = this._disabledElevation;
                this._disabledElevation = value;
                if (oldValue != this._disabledElevation)
                {
                    this.OnPropertyChanged("DisabledElevation", oldValue, value);
                }
            }
        }
        /// <summary>
        /// Enum values compare by their underlying number. Any integer cast to ElevationMode is
        /// stored and reported, including one that matches no named member.
        /// </summary>
        public ElevationMode ElevationMode
        {
            get
            {
                return this._elevationMode;
            }
            set
            {
                ElevationMode oldValue = this._elevationMode;
                this._elevationMode = value;
                if (oldValue != this._elevationMode)
                {
                    // The old and new enum values are handed over together, so a listener can tell
                    // which mode was left and which was entered.
                    this.OnPropertyChanged("ElevationMode", oldValue, value);
                }
            }
        }
        /// <summary>
        /// Hover background brush for the unprefixed set; assigning a new reference triggers a
        /// notification.
        /// </summary>
        public Brush HoverBackgroundColor
        {
            get
            {
                return this._hoverBackgroundColor;
            }
            set
            {
                Brush oldValue = this._hoverBackgroundColor;
                this._hoverBackgroundColor = value;
                if (oldValue != this._hoverBackgroundColor)
                {
                    this.OnPropertyChanged("HoverBackgroundColor", oldValue, value);
                }
            }
        }
        /// <summary>
        /// Border brush reported under its literal. Assigning null after a brush reports the
        /// change, with null as the new value.
        /// </summary>
        public Brush BorderColor
        {
            get
            {
                return this._borderColor;
            }
            set
            {
                Brush oldValue = this._borderColor;
                this._borderColor = value;
                if (oldValue != this._borderColor)
                {
                    this.OnPropertyChanged("BorderColor", oldValue, value);
                }
            }
        }
        /// <summary>
        /// Resting elevation for the unprefixed set. It compares with int equality, so assigning
        /// the current value is silent.
        /// </summary>
        public int RestingElevation
        {
            get
            {
                return this._restingElevation;
            }
            set
            {
                int oldValue = this._restingElevation;
                this._restingElevation = value;
                if (oldValue != this._restingElevation)
                {
                    this.OnPropertyChanged("RestingElevation", oldValue, value);
                }
            }
        }
        /// <summary>
        /// Example: 6 over 2 reports (2, 6). The value is not checked against RestingElevation or
        /// any other elevation.
        /// </summary>
        public int HoverElevation
        {
            get
            {
                return this._hoverElevation;
            }
            set
            {
                int oldValue = this._hoverElevation;
                this._hoverElevation = value;
                if (oldValue != this._hoverElevation)
                {
                    this.OnPropertyChanged("HoverElevation", oldValue, value);
                }
            }
        }
        /// <summary>
        /// The focus elevation is stored independently. It can be lower than the resting or hover
        /// values, because nothing here relates them.
        /// </summary>
        public int FocusElevation
        {
            get
            {
                return this._focusElevation;
            }
            set
            {
                int oldValue = this._focusElevation;
                this._focusElevation = value;
                if (oldValue != this._focusElevation)
                {
                    this.OnPropertyChanged("FocusElevation", oldValue, value);
                }
            }
        }
        /// <summary>
        /// The attribute attaches its six arguments to this property as metadata. The getter and
        /// setter themselves never read it.
        /// </summary>
        [WidgetFontProperty("", "text", "Verdana", 13.0, false, false)]
        public Infragistics.FontInfo TextStyle
        {
            get
            {
                return this._textStyle;
            }
            set
            {
                // Whether two FontInfo values count as equal depends on how that type defines !=.
                // The setter reports only when that comparison says they differ.
                Infragistics.FontInfo oldValue = this._textStyle;
                this._textStyle = value;
                if (oldValue != this._textStyle)
                {
                    // Unlike its unprefixed neighbours, this setter reports under a name constant,
                    // so the name does not follow the literal convention used nearby.
                    this.OnPropertyChanged(TextStylePropertyName, oldValue, value);
                }
            }
        }
        /// <summary>
        /// Unprefixed text brush; it uses a literal name and the usual reference check.
        /// </summary>
        public Brush TextColor
        {
            get
            {
                return this._textColor;
            }
            set
            {
                Brush oldValue = this._textColor;
                this._textColor = value;
                if (oldValue != this._textColor)
                {
                    this.OnPropertyChanged("TextColor", oldValue, value);
                }
            }
        }
        /// <summary>
        /// Hover text brush: a different reference triggers a notification, while the same
        /// reference is skipped.
        /// </summary>
        public Brush HoverTextColor
        {
            get
            {
                return this._hoverTextColor;
            }
            set
            {
                Brush oldValue = this._hoverTextColor;
                this._hoverTextColor = value;
                if (oldValue != this._hoverTextColor)
                {
                    this.OnPropertyChanged("HoverTextColor", oldValue, value);
                }
            }
        }
        /// <summary>
        /// The ripple brush is stored as given, including null, and reported only when the
        /// reference changes.
        /// </summary>
        public Brush RippleColor
        {
            get
            {
                return this._rippleColor;
            }
            set
            {
                Brush oldValue = this._rippleColor;
                this._rippleColor = value;
                if (oldValue != this._rippleColor)
                {
                    this.OnPropertyChanged("RippleColor", oldValue, value);
                }
            }
        }
        /// <summary>
        /// Raised-prefixed brushes report under name constants, like the variant groups, rather
        /// than under literals like the unprefixed brushes around them.
        /// </summary>
        public Brush RaisedTextColor
        {
            get
            {
                return this._raisedTextColor;
            }
            set
            {
                Brush oldValue = this._raisedTextColor;
                this._raisedTextColor = value;
                if (oldValue != this._raisedTextColor)
                {
                    this.OnPropertyChanged(RaisedTextColorPropertyName, oldValue, value);
                }
            }
        }
        /// <summary>
        /// Stored independently of RaisedTextColor. Assigning the same brush object to both
        /// properties makes both fields refer to that one object.
        /// </summary>
        public Brush RaisedHoverTextColor
        {
            get
            {
                return this._raisedHoverTextColor;
            }
            set
            {
                Brush oldValue = this._raisedHoverTextColor;
                this._raisedHoverTextColor = value;
                if (oldValue != this._raisedHoverTextColor)
                {
                    this.OnPropertyChanged(RaisedHoverTextColorPropertyName, oldValue, value);
                }
            }
        }
        /// <summary>
        /// Raised focus background brush; reference check, then notification with old and new.
        /// </summary>
        public Brush RaisedFocusBackgroundColor
        {
            get
            {
                return this._raisedFocusBackgroundColor;
            }
            set
            {
                Brush oldValue = this._raisedFocusBackgroundColor;
                this._raisedFocusBackgroundColor = value;
                if (oldValue != this._raisedFocusBackgroundColor)
                {
                    this.OnPropertyChanged(RaisedFocusBackgroundColorPropertyName, oldValue, value);
                }
            }
        }
        /// <summary>
        /// Raised focus text brush, following the same read, write and compare sequence.
        /// </summary>
        public Brush RaisedFocusTextColor
        {
            get
            {
                return this._raisedFocusTextColor;
            }
            set
            {
                Brush oldValue = this._raisedFocusTextColor;
                this._raisedFocusTextColor = value;
                if (oldValue != this._raisedFocusTextColor)
                {
                    this.OnPropertyChanged(RaisedFocusTextColorPropertyName, oldValue, value);
                }
            }
        }
        /// <summary>
        /// Unprefixed focus background brush reported under a literal name.
        /// </summary>
        public Brush FocusBackgroundColor
        {
            get
            {
                return this._focusBackgroundColor;
            }
            set
            {
                Brush oldValue = this._focusBackgroundColor;
                this._focusBackgroundColor = value;
                if (oldValue != this._focusBackgroundColor)
                {
                    this.OnPropertyChanged("FocusBackgroundColor", oldValue, value);
                }
            }
        }
        /// <summary>
        /// Reference check, as in the other brushes. An equal-looking but distinct brush still
        /// notifies.
        /// </summary>
        public Brush FocusTextColor
        {
            get
            {
                return this._focusTextColor;
            }
            set
            {
                Brush oldValue = this._focusTextColor;
                this._focusTextColor = value;
                if (oldValue != this._focusTextColor)
                {
                    this.OnPropertyChanged("FocusTextColor", oldValue, value);
                }
            }
        }
        /// <summary>
        /// Double comparison, as in FlatBorderWidth: NaN written over NaN notifies on every write,
        /// while -0.0 written over 0.0 is silent.
        /// </summary>
        public double BorderWidth
        {
            get
            {
                return this._borderWidth;
            }
            set
            {
                double oldValue = this._borderWidth;
                this._borderWidth = value;
                if (oldValue != this._borderWidth)
                {
                    this.OnPropertyChanged("BorderWidth", oldValue, value);
                }
            }
        }
        /// <summary>
        /// The property has the same name as its type. C# still resolves CornerRadius as the type
        /// in the declarations below, so the setter's local compiles as the struct.
        /// </summary>
        public CornerRadius CornerRadius
        {
            get
            {
                return this._cornerRadius;
            }
            set
            {
                CornerRadius oldValue = this._cornerRadius;
                this._cornerRadius = value;
                // There is no guard here either, so every assignment reaches OnPropertyChanged,
                // even one that leaves all four corner values unchanged.
                this.OnPropertyChanged("CornerRadius", oldValue, value);
            }
        }
        #region Outlined Properties
        /// <summary>
        /// Outlined group: each setter reports under a name constant and keeps the same read, write
        /// and compare order as the flat group.
        /// </summary>
        public Brush OutlinedBackgroundColor
        {
            get
            {
                return this._outlinedBackgroundColor;
            }
            set
            {
                Brush oldValue = this._outlinedBackgroundColor;
                this._outlinedBackgroundColor = value;
                if (oldValue != this._outlinedBackgroundColor)
                {
                    // Only a new brush reference reaches this call. Reassigning the current brush
                    // does not.
                    this.OnPropertyChanged(OutlinedBackgroundColorPropertyName, oldValue, value);
                }
            }
        }
        /// <summary>
        /// Outlined disabled background brush; null is accepted and is reported when it replaces a
        /// brush.
        /// </summary>
        public Brush OutlinedDisabledBackgroundColor
        {
            get
            {
                return this._outlinedDisabledBackgroundColor;
            }
            set
            {
                Brush oldValue = this._outlinedDisabledBackgroundColor;
                this._outlinedDisabledBackgroundColor = value;
                if (oldValue != this._outlinedDisabledBackgroundColor)
                {
                    this.OnPropertyChanged(OutlinedDisabledBackgroundColorPropertyName, oldValue, value);
                }
            }
        }
        /// <summary>
        /// Outlined disabled border brush, stored by reference.
        /// </summary>
        public Brush OutlinedDisabledBorderColor
        {
            get
            {
                return this._outlinedDisabledBorderColor;
            }
            set
            {
                Brush oldValue = this._outlinedDisabledBorderColor;
                this._outlinedDisabledBorderColor = value;
                if (oldValue != this._outlinedDisabledBorderColor)
                {
                    this.OnPropertyChanged(OutlinedDisabledBorderColorPropertyName, oldValue, value);
                }
            }
        }
        /// <summary>
        /// Outlined disabled text brush, kept apart from the unprefixed DisabledTextColor. Setting
        /// one leaves the other untouched.
        /// </summary>
        public Brush OutlinedDisabledTextColor
        {
            get
            {
                return this._outlinedDisabledTextColor;
            }
            set
            {
                Brush oldValue = this._outlinedDisabledTextColor;
                this._outlinedDisabledTextColor = value;
                if (oldValue != this._outlinedDisabledTextColor)
                {
                    this.OnPropertyChanged(OutlinedDisabledTextColorPropertyName, oldValue, value);
                }
            }
        }
        /// <summary>
        /// Accepts any int. Example: 0 over 1 reports (1, 0).
        /// </summary>
        public int OutlinedDisabledElevation
        {
            get
            {
                return this._outlinedDisabledElevation;
            }
            set
            {
                int oldValue = this._outlinedDisabledElevation;
                this._outlinedDisabledElevation = value;
                if (oldValue != this._outlinedDisabledElevation)
                {
                    this.OnPropertyChanged(OutlinedDisabledElevationPropertyName, oldValue, value);
                }
            }
        }
        /// <summary>
        /// Outlined hover background brush with a reference check.
        /// </summary>
        public Brush OutlinedHoverBackgroundColor
        {
            get
            {
                return this._outlinedHoverBackgroundColor;
            }
            set
            {
                Brush oldValue = this._outlinedHoverBackgroundColor;
                this._outlinedHoverBackgroundColor = value;
                if (oldValue != this._outlinedHoverBackgroundColor)
                {
                    this.OnPropertyChanged(OutlinedHoverBackgroundColorPropertyName, oldValue, value);
                }
            }
        }
        /// <summary>
        /// Outlined border brush. A distinct instance with the same colour still counts as a
        /// change.
        /// </summary>
        public Brush OutlinedBorderColor
        {
            get
            {
                return this._outlinedBorderColor;
            }
            set
            {
                Brush oldValue = this._outlinedBorderColor;
                this._outlinedBorderColor = value;
                if (oldValue != this._outlinedBorderColor)
                {
                    this.OnPropertyChanged(OutlinedBorderColorPropertyName, oldValue, value);
                }
            }
        }
        /// <summary>
        /// Outlined resting elevation; int equality suppresses repeated values.
        /// </summary>
        public int OutlinedRestingElevation
        {
            get
            {
                return this._outlinedRestingElevation;
            }
            set
            {
                int oldValue = this._outlinedRestingElevation;
                this._outlinedRestingElevation = value;
                if (oldValue != this._outlinedRestingElevation)
                {
                    this.OnPropertyChanged(OutlinedRestingElevationPropertyName, oldValue, value);
                }
            }
        }
        /// <summary>
        /// Outlined hover elevation, with no relation enforced to the resting value.
        /// </summary>
        public int OutlinedHoverElevation
        {
            get
            {
                return this._outlinedHoverElevation;
            }
            set
            {
                int oldValue = this._outlinedHoverElevation;
                this._outlinedHoverElevation = value;
                if (oldValue != this._outlinedHoverElevation)
                {
                    this.OnPropertyChanged(OutlinedHoverElevationPropertyName, oldValue, value);
                }
            }
        }
        /// <summary>
        /// Outlined focus elevation; any int, including a negative one, is stored.
        /// </summary>
        public int OutlinedFocusElevation
        {
            get
            {
                return this._outlinedFocusElevation;
            }
            set
            {
                int oldValue = this._outlinedFocusElevation;
                this._outlinedFocusElevation = value;
                if (oldValue != this._outlinedFocusElevation)
                {
                    this.OnPropertyChanged(OutlinedFocusElevationPropertyName, oldValue, value);
                }
            }
        }
        /// <summary>
        /// Outlined border width compared as a double. NaN always notifies, and negative widths are
        /// kept as given.
        /// </summary>
        public double OutlinedBorderWidth
        {
            get
            {
                return this._outlinedBorderWidth;
            }
            set
            {
                double oldValue = this._outlinedBorderWidth;
                this._outlinedBorderWidth = value;
                if (oldValue != this._outlinedBorderWidth)
                {
                    this.OnPropertyChanged(OutlinedBorderWidthPropertyName, oldValue, value);
                }
            }
        }
        /// <summary>
        /// No equality check: every assignment is reported, even when the new CornerRadius equals
        /// the old one.
        /// </summary>
        public CornerRadius OutlinedCornerRadius
        {
            get
            {
                return this._outlinedCornerRadius;
            }
            set
            {
                CornerRadius oldValue = this._outlinedCornerRadius;
                this._outlinedCornerRadius = value;
                this.OnPropertyChanged(OutlinedCornerRadiusPropertyName, oldValue, value);
            }
        }
        /// <summary>
        /// Outlined ripple brush; the reference must change for a notification.
        /// </summary>
        public Brush OutlinedRippleColor
        {
            get
            {
                return this._outlinedRippleColor;
            }
            set
            {
                Brush oldValue = this._outlinedRippleColor;
                this._outlinedRippleColor = value;
                if (oldValue != this._outlinedRippleColor)
                {
                    this.OnPropertyChanged(OutlinedRippleColorPropertyName, oldValue, value);
                }
            }
        }
        /// <summary>
        /// Outlined text brush, reported under its name constant.
        /// </summary>
        public Brush OutlinedTextColor
        {
            get
            {
                return this._outlinedTextColor;
            }
            set
            {
                Brush oldValue = this._outlinedTextColor;
                this._outlinedTextColor = value;
                if (oldValue != this._outlinedTextColor)
                {
                    this.OnPropertyChanged(OutlinedTextColorPropertyName, oldValue, value);
                }
            }
        }
        /// <summary>
        /// Outlined hover text brush, stored by reference.
        /// </summary>
        public Brush OutlinedHoverTextColor
        {
            get
            {
                return this._outlinedHoverTextColor;
            }
            set
            {
                Brush oldValue = this._outlinedHoverTextColor;
                this._outlinedHoverTextColor = value;
                if (oldValue != this._outlinedHoverTextColor)
                {
                    this.OnPropertyChanged(OutlinedHoverTextColorPropertyName, oldValue, value);
                }
            }
        }
        /// <summary>
        /// Outlined focus background brush, with the same sequence as the other outlined brushes.
        /// </summary>
        public Brush OutlinedFocusBackgroundColor
        {
            get
            {
                return this._outlinedFocusBackgroundColor;
            }
            set
            {
                Brush oldValue = this._outlinedFocusBackgroundColor;
                this._outlinedFocusBackgroundColor = value;
                if (oldValue != this._outlinedFocusBackgroundColor)
                {
                    this.OnPropertyChanged(OutlinedFocusBackgroundColorPropertyName, oldValue, value);
                }
            }
        }
        /// <summary>
        /// Outlined focus text brush; reassigning the same instance is silent.
        /// </summary>
        public Brush OutlinedFocusTextColor
        {
            get
            {
                return this._outlinedFocusTextColor;
            }
            set
            {
                Brush oldValue = this._outlinedFocusTextColor;
                this._outlinedFocusTextColor = value;
                if (oldValue != this._outlinedFocusTextColor)
                {
                    this.OnPropertyChanged(OutlinedFocusTextColorPropertyName, oldValue, value);
                }
            }
        }
        
        #endregion
        #region Fab Properties
        /// <summary>
        /// Fab group: name constants, reference comparison for brushes, value comparison for ints
        /// and doubles.
        /// </summary>
        public Brush FabBackgroundColor
        {
            get
            {
                return this._fabBackgroundColor;
            }
            set
            {
                Brush oldValue = this._fabBackgroundColor;
                this._fabBackgroundColor = value;
                if (oldValue != this._fabBackgroundColor)
                {
                    this.OnPropertyChanged(FabBackgroundColorPropertyName, oldValue, value);
                }
            }
        }
        /// <summary>
        /// Fab disabled background brush; null is accepted.
        /// </summary>
        public Brush FabDisabledBackgroundColor
        {
            get
            {
                return this._fabDisabledBackgroundColor;
            }
            set
            {
                Brush oldValue = this._fabDisabledBackgroundColor;
                this._fabDisabledBackgroundColor = value;
                if (oldValue != this._fabDisabledBackgroundColor)
                {
                    this.OnPropertyChanged(FabDisabledBackgroundColorPropertyName, oldValue, value);
                }
            }
        }
        /// <summary>
        /// Fab disabled border brush, stored by reference.
        /// </summary>
        public Brush FabDisabledBorderColor
        {
            get
            {
                return this._fabDisabledBorderColor;
            }
            set
            {
                Brush oldValue = this._fabDisabledBorderColor;
                this._fabDisabledBorderColor = value;
                if (oldValue != this._fabDisabledBorderColor)
                {
                    this.OnPropertyChanged(FabDisabledBorderColorPropertyName, oldValue, value);
                }
            }
        }
        /// <summary>
        /// Fab disabled text brush, independent of the other groups' disabled text brushes.
        /// </summary>
        public Brush FabDisabledTextColor
        {
            get
            {
                return this._fabDisabledTextColor;
            }
            set
            {
                Brush oldValue = this._fabDisabledTextColor;
                this._fabDisabledTextColor = value;
                if (oldValue != this._fabDisabledTextColor)
                {
                    this.OnPropertyChanged(FabDisabledTextColorPropertyName, oldValue, value);
                }
            }
        }
        /// <summary>
        /// Fab disabled elevation; any int passes through unchecked.
        /// </summary>
        public int FabDisabledElevation
        {
            get
            {
                return this._fabDisabledElevation;
            }
            set
            {
                int oldValue = this._fabDisabledElevation;
                this._fabDisabledElevation = value;
                if (oldValue != this._fabDisabledElevation)
                {
                    this.OnPropertyChanged(FabDisabledElevationPropertyName, oldValue, value);
                }
            }
        }
        /// <summary>
        /// Its backing field is named _hoverFabBackgroundColor, with the words in a different order
        /// from the property name. Search for that spelling when tracing the field.
        /// </summary>
        public Brush FabHoverBackgroundColor
        {
            get
            {
                return this._hoverFabBackgroundColor;
            }
            set
            {
                Brush oldValue = this._hoverFabBackgroundColor;
                this._hoverFabBackgroundColor = value;
                if (oldValue != this._hoverFabBackgroundColor)
                {
                    this.OnPropertyChanged(FabHoverBackgroundColorPropertyName, oldValue, value);
                }
            }
        }
        /// <summary>
        /// Fab border brush; a new reference triggers a notification.
        /// </summary>
        public Brush FabBorderColor
        {
            get
            {
                return this._fabBorderColor;
            }
            set
            {
                Brush oldValue = this._fabBorderColor;
                this._fabBorderColor = value;
                if (oldValue != this._fabBorderColor)
                {
                    this.OnPropertyChanged(FabBorderColorPropertyName, oldValue, value);
                }
            }
        }
        /// <summary>
        /// Fab resting elevation; an unchanged int is not reported.
        /// </summary>
        public int FabRestingElevation
        {
            get
            {
                return this._fabRestingElevation;
            }
            set
            {
                int oldValue = this._fabRestingElevation;
                this._fabRestingElevation = value;
                if (oldValue != this._fabRestingElevation)
                {
                    this.OnPropertyChanged(FabRestingElevationPropertyName, oldValue, value);
                }
            }
        }
        /// <summary>
        /// Fab hover elevation. Example: 8 over 8 is silent, and 12 over 8 reports (8, 12).
        /// </summary>
        public int FabHoverElevation
        {
            get
            {
                return this._fabHoverElevation;
            }
            set
            {
                int oldValue = this._fabHoverElevation;
                this._fabHoverElevation = value;
                if (oldValue != this._fabHoverElevation)
                {
                    this.OnPropertyChanged(FabHoverElevationPropertyName, oldValue, value);
                }
            }
        }
        /// <summary>
        /// Fab focus elevation, stored without bounds.
        /// </summary>
        public int FabFocusElevation
        {
            get
            {
                return this._fabFocusElevation;
            }
            set
            {
                int oldValue = this._fabFocusElevation;
                this._fabFocusElevation = value;
                if (oldValue != this._fabFocusElevation)
                {
                    this.OnPropertyChanged(FabFocusElevationPropertyName, oldValue, value);
                }
            }
        }
        /// <summary>
        /// Fab border width; the double comparison treats NaN as always changed.
        /// </summary>
        public double FabBorderWidth
        {
            get
            {
                return this._fabBorderWidth;
            }
            set
            {
                double oldValue = this._fabBorderWidth;
                this._fabBorderWidth = value;
                if (oldValue != this._fabBorderWidth)
                {
                    this.OnPropertyChanged(FabBorderWidthPropertyName, oldValue, value);
                }
            }
        }
        /// <summary>
        /// No guard: an equal CornerRadius is still reported, with matching old and new values.
        /// </summary>
        public CornerRadius FabCornerRadius
        {
            get
            {
                return this._fabCornerRadius;
            }
            set
            {
                CornerRadius oldValue = this._fabCornerRadius;
                this._fabCornerRadius = value;
                this.OnPropertyChanged(FabCornerRadiusPropertyName, oldValue, value);
            }
        }
        /// <summary>
        /// Fab ripple brush; the reference check decides whether a notification is raised.
        /// </summary>
        public Brush FabRippleColor
        {
            get
            {
                return this._fabRippleColor;
            }
            set
            {
                Brush oldValue = this._fabRippleColor;
                this._fabRippleColor = value;
                if (oldValue != this._fabRippleColor)
                {
                    this.OnPropertyChanged(FabRippleColorPropertyName, oldValue, value);
                }
            }
        }
        /// <summary>
        /// Fab text brush, reported under its name constant.
        /// </summary>
        public Brush FabTextColor
        {
            get
            {
                return this._fabTextColor;
            }
            set
            {
                Brush oldValue = this._fabTextColor;
                this._fabTextColor = value;
                if (oldValue != this._fabTextColor)
                {
                    this.OnPropertyChanged(FabTextColorPropertyName, oldValue, value);
                }
            }
        }
        /// <summary>
        /// Fab hover text brush, stored by reference.
        /// </summary>
        public Brush FabHoverTextColor
        {
            get
            {
                return this._fabHoverTextColor;
            }
            set
            {
                Brush oldValue = this._fabHoverTextColor;
                this._fabHoverTextColor = value;
                if (oldValue != this._fabHoverTextColor)
                {
                    this.OnPropertyChanged(FabHoverTextColorPropertyName, oldValue, value);
                }
            }
        }
        /// <summary>
        /// Fab focus background brush; reassigning the same brush is skipped.
        /// </summary>
        public Brush FabFocusBackgroundColor
        {
            get
            {
                return this._fabFocusBackgroundColor;
            }
            set
            {
                Brush oldValue = this._fabFocusBackgroundColor;
                this._fabFocusBackgroundColor = value;
                if (oldValue != this._fabFocusBackgroundColor)
                {
                    this.OnPropertyChanged(FabFocusBackgroundColorPropertyName, oldValue, value);
                }
            }
        }
        /// <summary>
        /// Fab focus text brush, with the usual read, write and compare order.
        /// </summary>
        public Brush FabFocusTextColor
        {
            get
            {
                return this._fabFocusTextColor;
            }
            set
            {
                Brush oldValue = this._fabFocusTextColor;
                this._fabFocusTextColor = value;
                if (oldValue != this._fabFocusTextColor)
                {
                    this.OnPropertyChanged(FabFocusTextColorPropertyName, oldValue, value);
                }
            }
        }
        #endregion
        #region Icon Properties
        /// <summary>
        /// Icon group: the same patterns as the fab and outlined groups, with its own fields and
        /// name constants.
        /// </summary>
        public Brush IconBackgroundColor
        {
            get
            {
                return this._iconBackgroundColor;
            }
            set
            {
                Brush oldValue = this._iconBackgroundColor;
                this._iconBackgroundColor = value;
                if (oldValue != this._iconBackgroundColor)
                {
                    this.OnPropertyChanged(IconBackgroundColorPropertyName, oldValue, value);
                }
            }
        }
        /// <summary>
        /// Icon disabled background brush; null is accepted and reported as a change.
        /// </summary>
        public Brush IconDisabledBackgroundColor
        {
            get
            {
                return this._iconDisabledBackgroundColor;
            }
            set
            {
                Brush oldValue = this._iconDisabledBackgroundColor;
                this._iconDisabledBackgroundColor = value;
                if (oldValue != this._iconDisabledBackgroundColor)
                {
                    this.OnPropertyChanged(IconDisabledBackgroundColorPropertyName, oldValue, value);
                }
            }
        }
        /// <summary>
        /// Icon disabled border brush, stored by reference.
        /// </summary>
        public Brush IconDisabledBorderColor
        {
            get
            {
                return this._iconDisabledBorderColor;
            }
            set
            {
                Brush oldValue = this._iconDisabledBorderColor;
                this._iconDisabledBorderColor = value;
                if (oldValue != this._iconDisabledBorderColor)
                {
                    this.OnPropertyChanged(IconDisabledBorderColorPropertyName, oldValue, value);
                }
            }
        }
        /// <summary>
        /// Icon disabled text brush, independent of every other disabled text brush.
        /// </summary>
        public Brush IconDisabledTextColor
        {
            get
            {
                return this._iconDisabledTextColor;
            }
            set
            {
                Brush oldValue = this._iconDisabledTextColor;
                this._iconDisabledTextColor = value;
                if (oldValue != this._iconDisabledTextColor)
                {
                    this.OnPropertyChanged(IconDisabledTextColorPropertyName, oldValue, value);
                }
            }
        }
        /// <summary>
        /// Icon disabled elevation; any int, checked only for equality.
        /// </summary>
        public int IconDisabledElevation
        {
            get
            {
                return this._iconDisabledElevation;
            }
            set
            {
                int oldValue = this._iconDisabledElevation;
                this._iconDisabledElevation = value;
                if (oldValue != this._iconDisabledElevation)
                {
                    this.OnPropertyChanged(IconDisabledElevationPropertyName, oldValue, value);
                }
            }
        }
        /// <summary>
        /// Icon hover background brush with a reference comparison.
        /// </summary>
        public Brush IconHoverBackgroundColor
        {
            get
            {
                return this._iconHoverBackgroundColor;
            }
            set
            {
                Brush oldValue = this._iconHoverBackgroundColor;
                this._iconHoverBackgroundColor = value;
                if (oldValue != this._iconHoverBackgroundColor)
                {
                    this.OnPropertyChanged(IconHoverBackgroundColorPropertyName, oldValue, value);
                }
            }
        }
        /// <summary>
        /// Icon border brush; a distinct instance always notifies.
        /// </summary>
        public Brush IconBorderColor
        {
            get
            {
                return this._iconBorderColor;
            }
            set
            {
                Brush oldValue = this._iconBorderColor;
                this._iconBorderColor = value;
                if (oldValue != this._iconBorderColor)
                {
                    this.OnPropertyChanged(IconBorderColorPropertyName, oldValue, value);
                }
            }
        }
        /// <summary>
        /// Icon resting elevation; reassigning the same int is silent.
        /// </summary>
        public int IconRestingElevation
        {
            get
            {
                return this._iconRestingElevation;
            }
            set
            {
                int oldValue = this._iconRestingElevation;
                this._iconRestingElevation = value;
                if (oldValue != this._iconRestingElevation)
                {
                    this.OnPropertyChanged(IconRestingElevationPropertyName, oldValue, value);
                }
            }
        }
        /// <summary>
        /// Icon hover elevation, not tied to the resting value.
        /// </summary>
        public int IconHoverElevation
        {
            get
            {
                return this._iconHoverElevation;
            }
            set
            {
                int oldValue = this._iconHoverElevation;
                this._iconHoverElevation = value;
                if (oldValue != this._iconHoverElevation)
                {
                    this.OnPropertyChanged(IconHoverElevationPropertyName, oldValue, value);
                }
            }
        }
        /// <summary>
        /// Icon focus elevation, stored as given.
        /// </summary>
        public int IconFocusElevation
        {
            get
            {
                return this._iconFocusElevation;
            }
            set
            {
                int oldValue = this._iconFocusElevation;
                this._iconFocusElevation = value;
                if (oldValue != this._iconFocusElevation)
                {
                    this.OnPropertyChanged(IconFocusElevationPropertyName, oldValue, value);
                }
            }
        }
        /// <summary>
        /// Icon border width; NaN over NaN notifies, while 0.0 over -0.0 does not.
        /// </summary>
        public double IconBorderWidth
        {
            get
            {
                return this._iconBorderWidth;
            }
            set
            {
                double oldValue = this._iconBorderWidth;
                this._iconBorderWidth = value;
                if (oldValue != this._iconBorderWidth)
                {
                    this.OnPropertyChanged(IconBorderWidthPropertyName, oldValue, value);
                }
            }
        }
        /// <summary>
        /// No equality check, so every assignment raises a notification, even an unchanged one.
        /// </summary>
        public CornerRadius IconCornerRadius
        {
            get
            {
                return this._iconCornerRadius;
            }
            set
            {
                CornerRadius oldValue = this._iconCornerRadius;
                this._iconCornerRadius = value;
                this.OnPropertyChanged(IconCornerRadiusPropertyName, oldValue, value);
            }
        }
        /// <summary>
        /// Icon ripple brush; only a new reference is reported.
        /// </summary>
        public Brush IconRippleColor
        {
            get
            {
                return this._iconRippleColor;
            }
            set
            {
                Brush oldValue = this._iconRippleColor;
                this._iconRippleColor = value;
                if (oldValue != this._iconRippleColor)
                {
                    this.OnPropertyChanged(IconRippleColorPropertyName, oldValue, value);
                }
            }
        }
        /// <summary>
        /// Icon text brush under its name constant.
        /// </summary>
        public Brush IconTextColor
        {
            get
            {
                return this._iconTextColor;
            }
            set
            {
                Brush oldValue = this._iconTextColor;
                this._iconTextColor = value;
                if (oldValue != this._iconTextColor)
                {
                    this.OnPropertyChanged(IconTextColorPropertyName, oldValue, value);
                }
            }
        }
        /// <summary>
        /// Icon hover text brush, stored by reference.
        /// </summary>
        public Brush IconHoverTextColor
        {
            get
            {
                return this._iconHoverTextColor;
            }
            set
            {
                Brush oldValue = this._iconHoverTextColor;
                this._iconHoverTextColor = value;
                if (oldValue != this._iconHoverTextColor)
                {
                    this.OnPropertyChanged(IconHoverTextColorPropertyName, oldValue, value);
                }
            }
        }
        /// <summary>
        /// Icon focus background brush, with the same sequence as the rest of the icon group.
        /// </summary>
        public Brush IconFocusBackgroundColor
        {
            get
            {
                return this._iconFocusBackgroundColor;
            }
            set
            {
                Brush oldValue = this._iconFocusBackgroundColor;
                this._iconFocusBackgroundColor = value;
                if (oldValue != this._iconFocusBackgroundColor)
                {
                    this.OnPropertyChanged(IconFocusBackgroundColorPropertyName, oldValue, value);
                }
            }
        }
        /// <summary>
        /// Icon focus text brush; the last of the brush setters, following the identical pattern.
        /// </summary>
        public Brush IconFocusTextColor
        {
            get
            {
                return this._iconFocusTextColor;
            }
            set
            {
                Brush oldValue = this._iconFocusTextColor;
                this._iconFocusTextColor = value;
                if (oldValue != this._iconFocusTextColor)
                {
                    this.OnPropertyChanged(IconFocusTextColorPropertyName, oldValue, value);
                }
            }
        }
        #endregion
        
        /// <summary>
        /// The attribute records false as metadata. A bool field also starts as false in C#, so
        /// before the first assignment the getter returns false.
        /// </summary>
        [WidgetDefaultBoolean(false)]
        public bool FillAvailableSpace
        {
            get
            {
                return this._fillAvailableSpace;
            }
            set
            {
                bool oldValue = this._fillAvailableSpace;
                // Booleans compare by value, so only a real flip between true and false reaches
                // OnPropertyChanged.
                this._fillAvailableSpace = value;
                if (oldValue != this._fillAvailableSpace)
                {
                    // The field is passed rather than value. After the assignment both hold the
                    // same bool, so listeners get the same pair either way.
                    this.OnPropertyChanged(FillAvailableSpacePropertyName, oldValue, this._fillAvailableSpace);
                }
            }
        }
    }
}
