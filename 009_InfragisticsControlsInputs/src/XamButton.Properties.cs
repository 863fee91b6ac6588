/*
 * Gives a button control state-specific styling values: elevations, brushes, a border width and a
 * corner radius for outlined, raised and plain appearances. Each value lives in the WPF
 * dependency-property system and is read and written through GetValue and SetValue. The remaining
 * methods forward export and UI attach/detach calls to the Implementation object.
 * OnCreateImplementation sets the default style key, subscribes to SizeChanged and gives the
 * implementation a fresh Grid as its container. Change notifications raised by the implementation
 * are dropped when their name equals _innerPropertyBeingSet, and all others are passed on by name.
 */
using System;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Media;
using Infragistics.Controls.Inputs.Implementation;
namespace Infragistics.Controls.Inputs
{


    public partial class XamButton : ContentControl, global::System.ComponentModel.INotifyPropertyChanged, global::System.Runtime.CompilerServices.IWidgetExternalObject
    {
        /// <summary>
        /// Gets or sets the <see cref="OutlinedRestingElevation"/> DependencyProperty.
        /// </summary>
        public global::System.Int32 OutlinedRestingElevation
        {
            // Reads the effective value, which may come from a local set, a style, a binding or
            // the registered default, depending on WPF value precedence.
            get
            {
                // Int32 is a value type, so this cast unboxes and needs the stored object to be
                // exactly a boxed Int32. A boxed long or double here would throw
                // InvalidCastException.
                return (global::System.Int32)this.GetValue(XamButton.OutlinedRestingElevationProperty);
            }
            set
            {
                // SetValue stores a local value, which takes precedence over values supplied by
                // styles or triggers. Like every DependencyObject write, it must run on the thread
                // that owns the control.
                this.SetValue(XamButton.OutlinedRestingElevationProperty, value);
            }
        }

        /// <summary>
        /// Gets or sets the <see cref="OutlinedRippleColor"/> DependencyProperty.
        /// </summary>
        public global::System.Windows.Media.Brush OutlinedRippleColor
        {
            get
            {
                // Brush is a reference type, so a null stored value passes through this cast as
                // null rather than throwing.
                return (global::System.Windows.Media.Brush)this.GetValue(XamButton.OutlinedRippleColorProperty);
            }
            set
            {
                this.SetValue(XamButton.OutlinedRippleColorProperty, value);
            }
        }

        /// <summary>
        /// Gets or sets the <see cref="OutlinedTextColor"/> DependencyProperty.
        /// </summary>
        public global::System.Windows.Media.Brush OutlinedTextColor
        {
            get
            {
                return (global::System.Windows.Media.Brush)this.GetValue(XamButton.OutlinedTextColorProperty);
            }
            set
            {
                // Assigning null stores a local null, which still overrides any styled value. Use
                // ClearValue instead to return to the style or the default.
                this.SetValue(XamButton.OutlinedTextColorProperty, value);
            }
        }

        /// <summary>
        /// Gets or sets the <see cref="RaisedBackgroundColor"/> DependencyProperty.
        /// </summary>
        public global::System.Windows.Media.Brush RaisedBackgroundColor
        {
            get
            {
                return (global::System.Windows.Media.Brush)this.GetValue(XamButton.RaisedBackgroundColorProperty);
            }
            set
            {
                this.SetValue(XamButton.RaisedBackgroundColorProperty, value);
            }
        }

        /// <summary>
        /// Gets or sets the <see cref="RaisedBorderColor"/> DependencyProperty.
        /// </summary>
        public global::System.Windows.Media.Brush RaisedBorderColor
        {
            get
            {
                return (global::System.Windows.Media.Brush)this.GetValue(XamButton.RaisedBorderColorProperty);
            }
            set
            {
                this.SetValue(XamButton.RaisedBorderColorProperty, value);
            }
        }

        /// <summary>
        /// Gets or sets the <see cref="RaisedBorderWidth"/> DependencyProperty.
        /// </summary>
        public global::System.Double RaisedBorderWidth
        {
            get
            {
                // The cast unboxes a double. An integer literal set through code is converted by
                // the C# setter signature first, so it arrives as a double.
                return (global::System.Double)this.GetValue(XamButton.RaisedBorderWidthProperty);
            }
            set
            {
                this.SetValue(XamButton.RaisedBorderWidthProperty, value);
            }
        }

        /// <summary>
        /// Gets or sets the <see cref="RaisedCornerRadius"/> DependencyProperty.
        /// </summary>
        public global::System.Windows.CornerRadius RaisedCornerRadius
        {
            get
            {
                // CornerRadius is a struct, so the getter returns a copy. Changing its fields on
                // the returned value does not alter the control until the whole value is set
                // again.
                return (global::System.Windows.CornerRadius)this.GetValue(XamButton.RaisedCornerRadiusProperty);
            }
            set
            {
                // All four corners are replaced in one call, because the struct is stored as a
                // single boxed value.
                this.SetValue(XamButton.RaisedCornerRadiusProperty, value);
            }
        }

        /// <summary>
        /// Gets or sets the <see cref="RaisedDisabledBackgroundColor"/> DependencyProperty.
        /// </summary>
        public global::System.Windows.Media.Brush RaisedDisabledBackgroundColor
        {
            get
            {
                return (global::System.Windows.Media.Brush)this.GetValue(XamButton.RaisedDisabledBackgroundColorProperty);
            }
            set
            {
                this.SetValue(XamButton.RaisedDisabledBackgroundColorProperty, value);
            }
        }

        /// <summary>
        /// Gets or sets the <see cref="RaisedDisabledBorderColor"/> DependencyProperty.
        /// </summary>
        public global::System.Windows.Media.Brush RaisedDisabledBorderColor
        {
            get
            {
                return (global::System.Windows.Media.Brush)this.GetValue(XamButton.RaisedDisabledBorderColorProperty);
            }
            set
            {
                this.SetValue(XamButton.RaisedDisabledBorderColorProperty, value);
            }
        }

        /// <summary>
        /// Gets or sets the <see cref="RaisedDisabledElevation"/> DependencyProperty.
        /// </summary>
        public global::System.Int32 RaisedDisabledElevation
        {
            get
            {
                // The disabled state's elevation is a separate value from the resting, hover and
                // focus elevations on this class. Setting one does not change the others.
                return (global::System.Int32)this.GetValue(XamButton.RaisedDisabledElevationProperty);
            }
            set
            {
                this.SetValue(XamButton.RaisedDisabledElevationProperty, value);
            }
        }

        /// <summary>
        /// Gets or sets the <see cref="RaisedDisabledTextColor"/> DependencyProperty.
        /// </summary>
        public global::System.Windows.Media.Brush RaisedDisabledTextColor
        {
            get
            {
                return (global::System.Windows.Media.Brush)this.GetValue(XamButton.RaisedDisabledTextColorProperty);
            }
            set
            {
                this.SetValue(XamButton.RaisedDisabledTextColorProperty, value);
            }
        }

        /// <summary>
        /// Gets or sets the <see cref="RaisedFocusBackgroundColor"/> DependencyProperty.
        /// </summary>
        public global::System.Windows.Media.Brush RaisedFocusBackgroundColor
        {
            get
            {
                return (global::System.Windows.Media.Brush)this.GetValue(XamButton.RaisedFocusBackgroundColorProperty);
            }
            set
            {
                this.SetValue(XamButton.RaisedFocusBackgroundColorProperty, value);
            }
        }

        /// <summary>
        /// Gets or sets the <see cref="RaisedFocusElevation"/> DependencyProperty.
        /// </summary>
        public global::System.Int32 RaisedFocusElevation
        {
            get
            {
                // Like the other Int32 elevations, the getter returns whatever was stored, with no
                // range check in this accessor.
                return (global::System.Int32)this.GetValue(XamButton.RaisedFocusElevationProperty);
            }
            set
            {
                this.SetValue(XamButton.RaisedFocusElevationProperty, value);
            }
        }

        /// <summary>
        /// Gets or sets the <see cref="RaisedFocusTextColor"/> DependencyProperty.
        /// </summary>
        public global::System.Windows.Media.Brush RaisedFocusTextColor
        {
            get
            {
                return (global::System.Windows.Media.Brush)this.GetValue(XamButton.RaisedFocusTextColorProperty);
            }
            set
            {
                this.SetValue(XamButton.RaisedFocusTextColorProperty, value);
            }
        }

        /// <summary>
        /// Gets or sets the <see cref="RaisedHoverBackgroundColor"/> DependencyProperty.
        /// </summary>
        public global::System.Windows.Media.Brush RaisedHoverBackgroundColor
        {
            get
            {
                return (global::System.Windows.Media.Brush)this.GetValue(XamButton.RaisedHoverBackgroundColorProperty);
            }
            set
            {
                this.SetValue(XamButton.RaisedHoverBackgroundColorProperty, value);
            }
        }

        /// <summary>
        /// Gets or sets the <see cref="RaisedHoverElevation"/> DependencyProperty.
        /// </summary>
        public global::System.Int32 RaisedHoverElevation
        {
            get
            {
                // The hover elevation uses the same unboxing read as the resting and focus
                // variants.
                return (global::System.Int32)this.GetValue(XamButton.RaisedHoverElevationProperty);
            }
            set
            {
                this.SetValue(XamButton.RaisedHoverElevationProperty, value);
            }
        }

        /// <summary>
        /// Gets or sets the <see cref="RaisedHoverTextColor"/> DependencyProperty.
        /// </summary>
        public global::System.Windows.Media.Brush RaisedHoverTextColor
        {
            get
            {
                return (global::System.Windows.Media.Brush)this.GetValue(XamButton.RaisedHoverTextColorProperty);
            }
            set
            {
                this.SetValue(XamButton.RaisedHoverTextColorProperty, value);
            }
        }

        /// <summary>
        /// Gets or sets the <see cref="RaisedRestingElevation"/> DependencyProperty.
        /// </summary>
        public global::System.Int32 RaisedRestingElevation
        {
            get
            {
                // The raised resting value is distinct from the unprefixed RestingElevation and
                // the outlined variant. Each has its own dependency property.
                return (global::System.Int32)this.GetValue(XamButton.RaisedRestingElevationProperty);
            }
            set
            {
                this.SetValue(XamButton.RaisedRestingElevationProperty, value);
            }
        }

        /// <summary>
        /// Gets or sets the <see cref="RaisedRippleColor"/> DependencyProperty.
        /// </summary>
        public global::System.Windows.Media.Brush RaisedRippleColor
        {
            get
            {
                return (global::System.Windows.Media.Brush)this.GetValue(XamButton.RaisedRippleColorProperty);
            }
            set
            {
                this.SetValue(XamButton.RaisedRippleColorProperty, value);
            }
        }

        /// <summary>
        /// Gets or sets the <see cref="RaisedTextColor"/> DependencyProperty.
        /// </summary>
        public global::System.Windows.Media.Brush RaisedTextColor
        {
            get
            {
                return (global::System.Windows.Media.Brush)this.GetValue(XamButton.RaisedTextColorProperty);
            }
            set
            {
                this.SetValue(XamButton.RaisedTextColorProperty, value);
            }
        }

        /// <summary>
        /// Gets or sets the <see cref="RestingElevation"/> DependencyProperty.
        /// </summary>
        public global::System.Int32 RestingElevation
        {
            get
            {
                // The unprefixed RestingElevation has its own backing property, separate from the
                // raised and outlined ones.
                return (global::System.Int32)this.GetValue(XamButton.RestingElevationProperty);
            }
            set
            {
                this.SetValue(XamButton.RestingElevationProperty, value);
            }
        }

        /// <summary>
        /// Gets or sets the <see cref="RippleColor"/> DependencyProperty.
        /// </summary>
        public global::System.Windows.Media.Brush RippleColor
        {
            get
            {
                return (global::System.Windows.Media.Brush)this.GetValue(XamButton.RippleColorProperty);
            }
            set
            {
                // Equal-value writes are treated as no change by the property system, so setting
                // the same brush instance again raises no change callback.
                this.SetValue(XamButton.RippleColorProperty, value);
            }
        }

        /// <summary>
        /// Gets or sets the <see cref="TextColor"/> DependencyProperty.
        /// </summary>
        public global::System.Windows.Media.Brush TextColor
        {
            get
            {
                // The same null-through-cast behaviour as the other Brush getters applies to
                // TextColor.
                return (global::System.Windows.Media.Brush)this.GetValue(XamButton.TextColorProperty);
            }
            set
            {
                this.SetValue(XamButton.TextColorProperty, value);
            }
        }
        public string ExportSerializedVisualModel()
        {
            // Returns the implementation's serialized string unchanged, so the format is entirely
            // determined by Implementation.ExportSerializedVisualModel.
            return this.Implementation.ExportSerializedVisualModel();
        }
        public Infragistics.Controls.Inputs.ExportData.ButtonVisualModelExport ExportVisualModel()
        {
            // Hands back the implementation's ButtonVisualModelExport object directly, without
            // adding anything at this level.
            return this.Implementation.ExportVisualModel();
        }
        public void OnAttachedToUI()
        {
            // A pure forward: whatever the implementation does on attachment happens only when the
            // caller invokes this method.
            this.Implementation.OnAttachedToUI();
        }
        private void OnCreateImplementation()
        {
            // With this key, WPF resolves the theme style registered for XamButton instead of the
            // inherited ContentControl style.
            DefaultStyleKey = typeof(XamButton);
            // From here on, every size change of the control invokes XamButton_SizeChanged.
            this.SizeChanged += XamButton_SizeChanged;
            // A new Grid is created on each call, and the same instance is kept in _contentGrid
            // and given to the implementation. Both then refer to one container.
            _contentGrid = new Grid();
            Implementation.ProvideContainer(_contentGrid);
        }
        public void OnDetachedFromUI()
        {
            // Counterpart of OnAttachedToUI, forwarded in the same way to the implementation.
            this.Implementation.OnDetachedFromUI();
        }

        /// <summary>
        /// Bridges the implementation's INotifyPropertyChanged-style event to this control's own
        /// handling.
        /// </summary>
        private void OnImplementation_PropertyChangedImpl(object sender, global::System.ComponentModel.PropertyChangedEventArgs e)
        {
            // The null check is evaluated first, so the name comparison runs only while a property
            // name is recorded. String == compares by value with ordinal case sensitivity, so
            // "TextColor" matches only "TextColor".
            if( this._innerPropertyBeingSet != null && e.PropertyName == this._innerPropertyBeingSet )
            {
                // Returning here swallows the notification for the recorded name. Notifications
                // for every other property name still reach OnImplementation_PropertyChanged.
                return;
            }
            // Only the property name is forwarded. The sender and the event-args object are not
            // passed on.
            this.OnImplementation_PropertyChanged(e.PropertyName);
        }
    }
}
