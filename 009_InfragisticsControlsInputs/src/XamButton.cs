/*
 * Wraps an Infragistics.Controls.Inputs.Implementation.Button in a WPF ContentControl and exposes
 * the button's styling and state as dependency properties on the wrapper. Construction either
 * makes a new Button or takes one from the caller, links it back to the wrapper through
 * ExternalObject, subscribes to its PropertyChanged, and only then calls OnCreateImplementation.
 * The one implementation object is shared: the readonly field, the internal Implementation
 * property and IWidgetExternalObject.InternalObject all hand out the same instance. Each property
 * reads and writes the WPF property store through GetValue and SetValue. The Actual* properties
 * can be read by outside code but written only inside the class, through their property keys.
 */
using Infragistics.Controls.Inputs.Implementation;
using System.Windows;
using System.Windows.Controls;
using System.ComponentModel;
using System.Windows.Media;
using System.Windows.Media.Animation;
using System.Windows.Media.Effects;
using Infragistics.Controls.Theming.Implementation;
using Infragistics.Utilities;
using System.Windows.Input;
using Infragistics.Controls.Theming;
using System.Windows.Automation;
using Infragistics.Windows.Helpers;
using System.Runtime.CompilerServices;
using System.Windows.Automation.Peers;
using System.Windows.Controls.Primitives;
using Infragistics;

namespace Infragistics.Controls.Inputs
{
    /// <summary>
    /// An ingredient to allow incorporation of an Ignite UI for WPF Button component in XAML.
    /// </summary>
    public partial class XamButton : ContentControl, INotifyPropertyChanged, IWidgetExternalObject
    {
        #region Ignite UI Widget Infrastructure
        /// <summary>
        /// Readonly, so it is assigned exactly once, in the internal constructor. Implementation
        /// and IWidgetExternalObject.InternalObject both return this same object, so a change one
        /// caller makes to it is seen by every other caller.
        /// </summary>
        internal readonly Infragistics.Controls.Inputs.Implementation.Button _implementation;

        #region Constructor
        /// <summary>
        /// Initializes a new instance of the <see cref="XamButton"/> class.
        /// </summary>
        public XamButton()
            : this(new Infragistics.Controls.Inputs.Implementation.Button())
        {

        }

        /// <summary>
        /// Every XamButton is built here: the public constructor passes a new Button, while
        /// internal callers may pass one they already hold. The ContentControl base constructor has
        /// finished before this body starts. A null impl gets past the assignment but throws
        /// NullReferenceException at the ExternalObject line, so callers must supply a real object.
        /// </summary>
        internal XamButton(Infragistics.Controls.Inputs.Implementation.Button impl)
        {
            // Stored first so that every later step, including OnCreateImplementation, finds the
            // implementation in place through _implementation or Implementation.
            this._implementation = impl;

            // Gives the implementation a path back to its wrapper, the reverse of InternalObject.
            // If two wrappers are built around the same Button, the second assignment wins:
            // ExternalObject ends up pointing at the second wrapper, while both wrappers stay
            // subscribed to its PropertyChanged below.
            this._implementation.ExternalObject = this;

            // The as cast yields null instead of throwing when the implementation does not
            // implement INotifyPropertyChanged. Such a Button is still accepted, but the wrapper
            // then receives no change notifications from it.
            INotifyPropertyChanged thisAsPropertyChanged = this._implementation as INotifyPropertyChanged;
            // Without this guard, the += below would throw NullReferenceException for an
            // implementation that lacks the interface.
            if (null != thisAsPropertyChanged)
            {
                // From here on, each PropertyChanged the implementation raises runs
                // OnImplementation_PropertyChangedImpl on this wrapper. The delegate holds a
                // reference to the wrapper, so the wrapper stays reachable for as long as the
                // implementation is reachable and the handler stays attached.
                thisAsPropertyChanged.PropertyChanged += new PropertyChangedEventHandler(this.OnImplementation_PropertyChangedImpl);
            }

            // Runs last, after the back-reference and the subscription exist. A PropertyChanged
            // that the implementation raises during this call is therefore already routed to the
            // wrapper's handler.
            this.OnCreateImplementation();
        }
        #endregion Constructor

        #region Internal Properties
        /// <summary>
        /// Typed internal access to the wrapped Button. It has no setter and reads the readonly
        /// field, so it returns the same instance for the wrapper's whole lifetime.
        /// </summary>
        internal Infragistics.Controls.Inputs.Implementation.Button Implementation
        {
            get
            {
                return this._implementation;
            }
        }
        #endregion Internal Properties

        #region Private Fields
        /// <summary>
        /// Starts as null, so any code that reads it has to allow for null until a Grid has been
        /// stored in it.
        /// </summary>
        private Grid _contentGrid;
        /// <summary>
        /// Protected, so derived classes can read and write it directly. Like any string field, it
        /// starts as null.
        /// </summary>
        protected string _innerPropertyBeingSet;
        #endregion Private Fields


        #region IWidgetExternalObject Members
        /// <summary>
        /// Explicit interface implementation, reachable only through a reference typed as
        /// IWidgetExternalObject and not through a XamButton reference. It returns the
        /// implementation typed as object, so a caller must cast it back to use it as a Button.
        /// </summary>
        object IWidgetExternalObject.InternalObject
        {
            get
            {
                return this.Implementation;
            }
        }
        #endregion IWidgetExternalObject Members

        #endregion Ignite UI Widget Infrastructure




        #region Events

       #region PropertyChanged
                /// <summary>
                /// Delegate storage for property-change subscribers. It is null while nothing is
                /// attached. Delegates are immutable, so += and -= store a new combined delegate
                /// instead of changing the old one.
                /// </summary>
                private PropertyChangedEventHandler _propertyChanged;

        #endregion // PropertyChanged

       #region Clicked
                /// <summary>
                /// Holds handlers of type ButtonClickEventHandler. Like the other delegate fields
                /// in this region it starts as null, so code that invokes it has to check for null
                /// first.
                /// </summary>
                private ButtonClickEventHandler _clicked;

        #endregion // Clicked

       #region MouseDown
                /// <summary>
                /// The four mouse fields share System.Windows.Input.MouseEventHandler, so one
                /// handler method with that signature can be attached to any of them. They are
                /// ordinary private fields, kept apart from the routed-event handler lists that
                /// UIElement keeps for its own mouse events.
                /// </summary>
                private System.Windows.Input.MouseEventHandler _mouseDown;

        #endregion // MouseDown

       #region MouseEnter
                /// <summary>
                /// When several handlers are combined here, the resulting delegate calls them in
                /// the order they were added.
                /// </summary>
                private System.Windows.Input.MouseEventHandler _mouseEnter;

        #endregion // MouseEnter

       #region MouseLeave
                /// <summary>
                /// Independent of _mouseEnter: a handler added to one of the two fields is not
                /// added to the other.
                /// </summary>
                private System.Windows.Input.MouseEventHandler _mouseLeave;

        #endregion // MouseLeave

       #region MouseUp
                private System.Windows.Input.MouseEventHandler _mouseUp;

        #endregion // MouseUp

        #endregion // Events


        #region Properties

        /// <summary>
        /// Read through the public ActualAmbientShadowColorProperty field but written through
        /// ActualAmbientShadowColorPropertyKey. That is WPF's read-only dependency property
        /// pattern: only a holder of the key can set the value, so outside code can read or bind
        /// from it but cannot assign it.
        /// </summary>
        public System.Windows.Media.Brush ActualAmbientShadowColor
        {
            get 
            {
                // GetValue returns object. A null stored value comes back as null from this
                // reference cast, while a stored object of any non-Brush type would throw
                // InvalidCastException here.
                return (System.Windows.Media.Brush)this.GetValue(XamButton.ActualAmbientShadowColorProperty);
            }
            // Private, so only code inside XamButton can assign this value.
            private set
            {
                // Writing through the key is the only way to set a read-only dependency property.
                // Calling SetValue with ActualAmbientShadowColorProperty instead would throw
                // InvalidOperationException.
                this.SetValue(XamButton.ActualAmbientShadowColorPropertyKey, value);
            }
        }

        /// <summary>
        /// Read-only counterpart of the writable BackgroundColor, with its own stored value. The
        /// BackgroundColor setter writes only BackgroundColorProperty, so this value changes only
        /// when code in this class writes through ActualBackgroundColorPropertyKey.
        /// </summary>
        public System.Windows.Media.Brush ActualBackgroundColor
        {
            get 
            {
                return (System.Windows.Media.Brush)this.GetValue(XamButton.ActualBackgroundColorProperty);
            }
            private set
            {
                this.SetValue(XamButton.ActualBackgroundColorPropertyKey, value);
            }
        }

        /// <summary>
        /// Follows the same read-only pattern as ActualBackgroundColor and is paired with the
        /// writable BorderColor.
        /// </summary>
        public System.Windows.Media.Brush ActualBorderColor
        {
            get 
            {
                return (System.Windows.Media.Brush)this.GetValue(XamButton.ActualBorderColorProperty);
            }
            private set
            {
                this.SetValue(XamButton.ActualBorderColorPropertyKey, value);
            }
        }

        /// <summary>
        /// The getter unboxes the stored object, which works only for a boxed double. A boxed int
        /// such as 1 would throw InvalidCastException where 1.0 succeeds, and a null stored value
        /// would throw NullReferenceException.
        /// </summary>
        public double ActualBorderWidth
        {
            get 
            {
                return (double)this.GetValue(XamButton.ActualBorderWidthProperty);
            }
            private set
            {
                this.SetValue(XamButton.ActualBorderWidthPropertyKey, value);
            }
        }

        /// <summary>
        /// CornerRadius is a struct, so the getter returns a copy. Changing TopLeft on the returned
        /// value leaves the stored radius as it was.
        /// </summary>
        public System.Windows.CornerRadius ActualCornerRadius
        {
            get 
            {
                return (System.Windows.CornerRadius)this.GetValue(XamButton.ActualCornerRadiusProperty);
            }
            private set
            {
                this.SetValue(XamButton.ActualCornerRadiusPropertyKey, value);
            }
        }

        /// <summary>
        /// The result is a value type, so this getter cannot return null. The stored object has to
        /// unbox to ControlDisplayDensity, or the cast throws.
        /// </summary>
        public Infragistics.Controls.Theming.Implementation.ControlDisplayDensity ActualDensity
        {
            get 
            {
                return (Infragistics.Controls.Theming.Implementation.ControlDisplayDensity)this.GetValue(XamButton.ActualDensityProperty);
            }
            private set
            {
                this.SetValue(XamButton.ActualDensityPropertyKey, value);
            }
        }

        /// <summary>
        /// Paired with the writable DisabledBackgroundColor. Like the other Actual brushes it can
        /// come back null, because the reference cast passes null through.
        /// </summary>
        public System.Windows.Media.Brush ActualDisabledBackgroundColor
        {
            get 
            {
                return (System.Windows.Media.Brush)this.GetValue(XamButton.ActualDisabledBackgroundColorProperty);
            }
            private set
            {
                this.SetValue(XamButton.ActualDisabledBackgroundColorPropertyKey, value);
            }
        }

        /// <summary>
        /// Read-only disabled-state border brush, set only through
        /// ActualDisabledBorderColorPropertyKey.
        /// </summary>
        public System.Windows.Media.Brush ActualDisabledBorderColor
        {
            get 
            {
                return (System.Windows.Media.Brush)this.GetValue(XamButton.ActualDisabledBorderColorProperty);
            }
            private set
            {
                this.SetValue(XamButton.ActualDisabledBorderColorPropertyKey, value);
            }
        }

        /// <summary>
        /// Disabled-state elevation as an int, the read-only partner of the writable
        /// DisabledElevation.
        /// </summary>
        public int ActualDisabledElevation
        {
            get 
            {
                return (int)this.GetValue(XamButton.ActualDisabledElevationProperty);
            }
            private set
            {
                this.SetValue(XamButton.ActualDisabledElevationPropertyKey, value);
            }
        }

        /// <summary>
        /// Read-only disabled-state text brush, paired with the writable DisabledTextColor.
        /// </summary>
        public System.Windows.Media.Brush ActualDisabledTextColor
        {
            get 
            {
                return (System.Windows.Media.Brush)this.GetValue(XamButton.ActualDisabledTextColorProperty);
            }
            private set
            {
                this.SetValue(XamButton.ActualDisabledTextColorPropertyKey, value);
            }
        }

        /// <summary>
        /// Unboxed to bool, so the getter returns true or false and never null. DisableRipple is
        /// the writable property with the same name minus the Actual prefix, and it keeps its own
        /// stored value.
        /// </summary>
        public bool ActualDisableRipple
        {
            get 
            {
                return (bool)this.GetValue(XamButton.ActualDisableRippleProperty);
            }
            private set
            {
                this.SetValue(XamButton.ActualDisableRipplePropertyKey, value);
            }
        }

        /// <summary>
        /// Read-only ElevationMode, typed with the theming implementation enum just like the
        /// writable ElevationMode.
        /// </summary>
        public Infragistics.Controls.Theming.Implementation.ElevationMode ActualElevationMode
        {
            get 
            {
                return (Infragistics.Controls.Theming.Implementation.ElevationMode)this.GetValue(XamButton.ActualElevationModeProperty);
            }
            private set
            {
                this.SetValue(XamButton.ActualElevationModePropertyKey, value);
            }
        }

        /// <summary>
        /// The focus state comes as a read-only trio (ActualFocusBackgroundColor,
        /// ActualFocusElevation, ActualFocusTextColor), matching the writable FocusBackgroundColor,
        /// FocusElevation and FocusTextColor.
        /// </summary>
        public System.Windows.Media.Brush ActualFocusBackgroundColor
        {
            get 
            {
                return (System.Windows.Media.Brush)this.GetValue(XamButton.ActualFocusBackgroundColorProperty);
            }
            private set
            {
                this.SetValue(XamButton.ActualFocusBackgroundColorPropertyKey, value);
            }
        }

        /// <summary>
        /// Int elevation for the focus state. The getter throws if the stored object is not a boxed
        /// int.
        /// </summary>
        public int ActualFocusElevation
        {
            get 
            {
                return (int)this.GetValue(XamButton.ActualFocusElevationProperty);
            }
            private set
            {
                this.SetValue(XamButton.ActualFocusElevationPropertyKey, value);
            }
        }

        public System.Windows.Media.Brush ActualFocusTextColor
        {
            get 
            {
                return (System.Windows.Media.Brush)this.GetValue(XamButton.ActualFocusTextColorProperty);
            }
            private set
            {
                this.SetValue(XamButton.ActualFocusTextColorPropertyKey, value);
            }
        }

        /// <summary>
        /// The hover state forms a matching read-only trio (background, elevation, text), paired
        /// with the writable HoverBackgroundColor, HoverElevation and HoverTextColor.
        /// </summary>
        public System.Windows.Media.Brush ActualHoverBackgroundColor
        {
            get 
            {
                return (System.Windows.Media.Brush)this.GetValue(XamButton.ActualHoverBackgroundColorProperty);
            }
            private set
            {
                this.SetValue(XamButton.ActualHoverBackgroundColorPropertyKey, value);
            }
        }

        public int ActualHoverElevation
        {
            get 
            {
                return (int)this.GetValue(XamButton.ActualHoverElevationProperty);
            }
            private set
            {
                this.SetValue(XamButton.ActualHoverElevationPropertyKey, value);
            }
        }

        public System.Windows.Media.Brush ActualHoverTextColor
        {
            get 
            {
                return (System.Windows.Media.Brush)this.GetValue(XamButton.ActualHoverTextColorProperty);
            }
            private set
            {
                this.SetValue(XamButton.ActualHoverTextColorPropertyKey, value);
            }
        }

        /// <summary>
        /// Read-only shadow brush, grouped with ActualAmbientShadowColor and
        /// ActualUmbraShadowColor. All three are set only through their property keys.
        /// </summary>
        public System.Windows.Media.Brush ActualPenumbraShadowColor
        {
            get 
            {
                return (System.Windows.Media.Brush)this.GetValue(XamButton.ActualPenumbraShadowColorProperty);
            }
            private set
            {
                this.SetValue(XamButton.ActualPenumbraShadowColorPropertyKey, value);
            }
        }

        /// <summary>
        /// Read-only resting-state elevation. It shares the int unboxing rule of the other
        /// elevation properties.
        /// </summary>
        public int ActualRestingElevation
        {
            get 
            {
                return (int)this.GetValue(XamButton.ActualRestingElevationProperty);
            }
            private set
            {
                this.SetValue(XamButton.ActualRestingElevationPropertyKey, value);
            }
        }

        /// <summary>
        /// Stored separately from ActualDisableRipple, so this brush can hold a value while that
        /// flag is true.
        /// </summary>
        public System.Windows.Media.Brush ActualRippleColor
        {
            get 
            {
                return (System.Windows.Media.Brush)this.GetValue(XamButton.ActualRippleColorProperty);
            }
            private set
            {
                this.SetValue(XamButton.ActualRippleColorPropertyKey, value);
            }
        }

        /// <summary>
        /// Read-only text brush, paired with the writable unprefixed text colors of the focus,
        /// hover and disabled states.
        /// </summary>
        public System.Windows.Media.Brush ActualTextColor
        {
            get 
            {
                return (System.Windows.Media.Brush)this.GetValue(XamButton.ActualTextColorProperty);
            }
            private set
            {
                this.SetValue(XamButton.ActualTextColorPropertyKey, value);
            }
        }

        /// <summary>
        /// Third of the read-only shadow brushes. It is stored independently of the ambient and
        /// penumbra brushes.
        /// </summary>
        public System.Windows.Media.Brush ActualUmbraShadowColor
        {
            get 
            {
                return (System.Windows.Media.Brush)this.GetValue(XamButton.ActualUmbraShadowColorProperty);
            }
            private set
            {
                this.SetValue(XamButton.ActualUmbraShadowColorPropertyKey, value);
            }
        }

        /// <summary>
        /// Writable properties from here on set a local value through their public dependency
        /// property. In WPF precedence a local value overrides style and default values until
        /// ClearValue removes it. XAML and bindings call SetValue directly rather than this setter,
        /// so logic added to a setter would not run for them.
        /// </summary>
        public System.Windows.Media.Brush BackgroundColor
        {
            get 
            {
                return (System.Windows.Media.Brush)this.GetValue(XamButton.BackgroundColorProperty);
            }
            set
            {
                this.SetValue(XamButton.BackgroundColorProperty, value);
            }
        }

        /// <summary>
        /// A reference-typed theme object. The cast passes a stored null through, so readers must
        /// allow for a null theme.
        /// </summary>
        public Infragistics.Controls.Theming.Implementation.BaseControlTheme BaseTheme
        {
            get 
            {
                return (Infragistics.Controls.Theming.Implementation.BaseControlTheme)this.GetValue(XamButton.BaseThemeProperty);
            }
            set
            {
                this.SetValue(XamButton.BaseThemeProperty, value);
            }
        }

        /// <summary>
        /// Writable border brush. Its read-only partner is ActualBorderColor.
        /// </summary>
        public System.Windows.Media.Brush BorderColor
        {
            get 
            {
                return (System.Windows.Media.Brush)this.GetValue(XamButton.BorderColorProperty);
            }
            set
            {
                this.SetValue(XamButton.BorderColorProperty, value);
            }
        }

        /// <summary>
        /// Assigning an int literal is accepted because C# converts it to double before SetValue
        /// boxes it. BorderWidth = 2 therefore stores a boxed 2.0, which the getter can unbox.
        /// </summary>
        public double BorderWidth
        {
            get 
            {
                return (double)this.GetValue(XamButton.BorderWidthProperty);
            }
            set
            {
                this.SetValue(XamButton.BorderWidthProperty, value);
            }
        }

        /// <summary>
        /// The four content padding sides are separate doubles rather than one Thickness. Changing
        /// one side leaves the other three as they were, so setting all four to 8 takes four
        /// assignments.
        /// </summary>
        public double ContentPaddingBottom
        {
            get 
            {
                return (double)this.GetValue(XamButton.ContentPaddingBottomProperty);
            }
            set
            {
                this.SetValue(XamButton.ContentPaddingBottomProperty, value);
            }
        }

        /// <summary>
        /// Left side of the content padding. It is written independently of ContentPaddingRight.
        /// </summary>
        public double ContentPaddingLeft
        {
            get 
            {
                return (double)this.GetValue(XamButton.ContentPaddingLeftProperty);
            }
            set
            {
                this.SetValue(XamButton.ContentPaddingLeftProperty, value);
            }
        }

        public double ContentPaddingRight
        {
            get 
            {
                return (double)this.GetValue(XamButton.ContentPaddingRightProperty);
            }
            set
            {
                this.SetValue(XamButton.ContentPaddingRightProperty, value);
            }
        }

        /// <summary>
        /// Top side of the content padding. It is stored apart from the bottom, left and right
        /// values.
        /// </summary>
        public double ContentPaddingTop
        {
            get 
            {
                return (double)this.GetValue(XamButton.ContentPaddingTopProperty);
            }
            set
            {
                this.SetValue(XamButton.ContentPaddingTopProperty, value);
            }
        }

        /// <summary>
        /// The property and its type share the name CornerRadius, which is why the type is written
        /// out as System.Windows.CornerRadius. To change one corner, build a new value and assign
        /// the whole struct.
        /// </summary>
        public System.Windows.CornerRadius CornerRadius
        {
            get 
            {
                return (System.Windows.CornerRadius)this.GetValue(XamButton.CornerRadiusProperty);
            }
            set
            {
                this.SetValue(XamButton.CornerRadiusProperty, value);
            }
        }

        /// <summary>
        /// Writable density, typed with the same ControlDisplayDensity enum as ActualDensity.
        /// </summary>
        public Infragistics.Controls.Theming.Implementation.ControlDisplayDensity Density
        {
            get 
            {
                return (Infragistics.Controls.Theming.Implementation.ControlDisplayDensity)this.GetValue(XamButton.DensityProperty);
            }
            set
            {
                this.SetValue(XamButton.DensityProperty, value);
            }
        }

        /// <summary>
        /// Disabled-state background brush with no prefix. The Fab, Flat, Icon and Outlined
        /// prefixes each have their own version.
        /// </summary>
        public System.Windows.Media.Brush DisabledBackgroundColor
        {
            get 
            {
                return (System.Windows.Media.Brush)this.GetValue(XamButton.DisabledBackgroundColorProperty);
            }
            set
            {
                this.SetValue(XamButton.DisabledBackgroundColorProperty, value);
            }
        }

        public System.Windows.Media.Brush DisabledBorderColor
        {
            get 
            {
                return (System.Windows.Media.Brush)this.GetValue(XamButton.DisabledBorderColorProperty);
            }
            set
            {
                this.SetValue(XamButton.DisabledBorderColorProperty, value);
            }
        }

        /// <summary>
        /// Writable disabled elevation. It shares the int unboxing rule of every elevation getter
        /// in this class.
        /// </summary>
        public int DisabledElevation
        {
            get 
            {
                return (int)this.GetValue(XamButton.DisabledElevationProperty);
            }
            set
            {
                this.SetValue(XamButton.DisabledElevationProperty, value);
            }
        }

        public System.Windows.Media.Brush DisabledTextColor
        {
            get 
            {
                return (System.Windows.Media.Brush)this.GetValue(XamButton.DisabledTextColorProperty);
            }
            set
            {
                this.SetValue(XamButton.DisabledTextColorProperty, value);
            }
        }

        /// <summary>
        /// A bool stored apart from IsHover: these accessors set only DisableHoverProperty and
        /// leave IsHover untouched.
        /// </summary>
        public bool DisableHover
        {
            get 
            {
                return (bool)this.GetValue(XamButton.DisableHoverProperty);
            }
            set
            {
                this.SetValue(XamButton.DisableHoverProperty, value);
            }
        }

        /// <summary>
        /// Bool flag. The getter cannot return null, because the result is unboxed to bool.
        /// </summary>
        public bool DisablePointer
        {
            get 
            {
                return (bool)this.GetValue(XamButton.DisablePointerProperty);
            }
            set
            {
                this.SetValue(XamButton.DisablePointerProperty, value);
            }
        }

        /// <summary>
        /// Writable counterpart of ActualDisableRipple. The two are separate stored values.
        /// </summary>
        public bool DisableRipple
        {
            get 
            {
                return (bool)this.GetValue(XamButton.DisableRippleProperty);
            }
            set
            {
                this.SetValue(XamButton.DisableRippleProperty, value);
            }
        }

        /// <summary>
        /// Bool flag stored on its own, independent of DisableHover, DisablePointer and
        /// DisableRipple.
        /// </summary>
        public bool DisableTransitions
        {
            get 
            {
                return (bool)this.GetValue(XamButton.DisableTransitionsProperty);
            }
            set
            {
                this.SetValue(XamButton.DisableTransitionsProperty, value);
            }
        }

        /// <summary>
        /// Typed with ButtonDisplayStyle from this namespace, unlike Density and ElevationMode,
        /// whose enums come from the theming implementation namespace.
        /// </summary>
        public Infragistics.Controls.Inputs.ButtonDisplayStyle DisplayType
        {
            get 
            {
                return (Infragistics.Controls.Inputs.ButtonDisplayStyle)this.GetValue(XamButton.DisplayTypeProperty);
            }
            set
            {
                this.SetValue(XamButton.DisplayTypeProperty, value);
            }
        }

        /// <summary>
        /// Writable ElevationMode. ActualElevationMode holds a separate read-only value of the same
        /// enum.
        /// </summary>
        public Infragistics.Controls.Theming.Implementation.ElevationMode ElevationMode
        {
            get 
            {
                return (Infragistics.Controls.Theming.Implementation.ElevationMode)this.GetValue(XamButton.ElevationModeProperty);
            }
            set
            {
                this.SetValue(XamButton.ElevationModeProperty, value);
            }
        }

        /// <summary>
        /// The Fab, Flat and Icon prefixes each carry the same seventeen properties: background,
        /// border color, border width, corner radius, ripple and text, plus disabled, focus and
        /// hover brushes and elevations and a resting elevation.
        /// </summary>
        public System.Windows.Media.Brush FabBackgroundColor
        {
            get 
            {
                return (System.Windows.Media.Brush)this.GetValue(XamButton.FabBackgroundColorProperty);
            }
            set
            {
                this.SetValue(XamButton.FabBackgroundColorProperty, value);
            }
        }

        public System.Windows.Media.Brush FabBorderColor
        {
            get 
            {
                return (System.Windows.Media.Brush)this.GetValue(XamButton.FabBorderColorProperty);
            }
            set
            {
                this.SetValue(XamButton.FabBorderColorProperty, value);
            }
        }

        /// <summary>
        /// A double like BorderWidth, but stored separately, so changing BorderWidth leaves this
        /// value as it was.
        /// </summary>
        public double FabBorderWidth
        {
            get 
            {
                return (double)this.GetValue(XamButton.FabBorderWidthProperty);
            }
            set
            {
                this.SetValue(XamButton.FabBorderWidthProperty, value);
            }
        }

        /// <summary>
        /// Its own stored struct, apart from CornerRadius and the other prefixed radii. Assign a
        /// new value to change any corner.
        /// </summary>
        public System.Windows.CornerRadius FabCornerRadius
        {
            get 
            {
                return (System.Windows.CornerRadius)this.GetValue(XamButton.FabCornerRadiusProperty);
            }
            set
            {
                this.SetValue(XamButton.FabCornerRadiusProperty, value);
            }
        }

        public System.Windows.Media.Brush FabDisabledBackgroundColor
        {
            get 
            {
                return (System.Windows.Media.Brush)this.GetValue(XamButton.FabDisabledBackgroundColorProperty);
            }
            set
            {
                this.SetValue(XamButton.FabDisabledBackgroundColorProperty, value);
            }
        }

        public System.Windows.Media.Brush FabDisabledBorderColor
        {
            get 
            {
                return (System.Windows.Media.Brush)this.GetValue(XamButton.FabDisabledBorderColorProperty);
            }
            set
            {
                this.SetValue(XamButton.FabDisabledBorderColorProperty, value);
            }
        }

        /// <summary>
        /// Fab disabled-state elevation, stored as an int.
        /// </summary>
        public int FabDisabledElevation
        {
            get 
            {
                return (int)this.GetValue(XamButton.FabDisabledElevationProperty);
            }
            set
            {
                this.SetValue(XamButton.FabDisabledElevationProperty, value);
            }
        }

        public System.Windows.Media.Brush FabDisabledTextColor
        {
            get 
            {
                return (System.Windows.Media.Brush)this.GetValue(XamButton.FabDisabledTextColorProperty);
            }
            set
            {
                this.SetValue(XamButton.FabDisabledTextColorProperty, value);
            }
        }

        public System.Windows.Media.Brush FabFocusBackgroundColor
        {
            get 
            {
                return (System.Windows.Media.Brush)this.GetValue(XamButton.FabFocusBackgroundColorProperty);
            }
            set
            {
                this.SetValue(XamButton.FabFocusBackgroundColorProperty, value);
            }
        }

        /// <summary>
        /// Fab focus elevation. A null or non-int stored value would make this getter throw.
        /// </summary>
        public int FabFocusElevation
        {
            get 
            {
                return (int)this.GetValue(XamButton.FabFocusElevationProperty);
            }
            set
            {
                this.SetValue(XamButton.FabFocusElevationProperty, value);
            }
        }

        public System.Windows.Media.Brush FabFocusTextColor
        {
            get 
            {
                return (System.Windows.Media.Brush)this.GetValue(XamButton.FabFocusTextColorProperty);
            }
            set
            {
                this.SetValue(XamButton.FabFocusTextColorProperty, value);
            }
        }

        public System.Windows.Media.Brush FabHoverBackgroundColor
        {
            get 
            {
                return (System.Windows.Media.Brush)this.GetValue(XamButton.FabHoverBackgroundColorProperty);
            }
            set
            {
                this.SetValue(XamButton.FabHoverBackgroundColorProperty, value);
            }
        }

        public int FabHoverElevation
        {
            get 
            {
                return (int)this.GetValue(XamButton.FabHoverElevationProperty);
            }
            set
            {
                this.SetValue(XamButton.FabHoverElevationProperty, value);
            }
        }

        public System.Windows.Media.Brush FabHoverTextColor
        {
            get 
            {
                return (System.Windows.Media.Brush)this.GetValue(XamButton.FabHoverTextColorProperty);
            }
            set
            {
                this.SetValue(XamButton.FabHoverTextColorProperty, value);
            }
        }

        /// <summary>
        /// Fab resting elevation, stored apart from the Fab hover, focus and disabled elevations.
        /// </summary>
        public int FabRestingElevation
        {
            get 
            {
                return (int)this.GetValue(XamButton.FabRestingElevationProperty);
            }
            set
            {
                this.SetValue(XamButton.FabRestingElevationProperty, value);
            }
        }

        /// <summary>
        /// Fab ripple brush. A stored null comes back as null.
        /// </summary>
        public System.Windows.Media.Brush FabRippleColor
        {
            get 
            {
                return (System.Windows.Media.Brush)this.GetValue(XamButton.FabRippleColorProperty);
            }
            set
            {
                this.SetValue(XamButton.FabRippleColorProperty, value);
            }
        }

        /// <summary>
        /// Fab text brush, kept separate from the Fab focus, hover and disabled text brushes.
        /// </summary>
        public System.Windows.Media.Brush FabTextColor
        {
            get 
            {
                return (System.Windows.Media.Brush)this.GetValue(XamButton.FabTextColorProperty);
            }
            set
            {
                this.SetValue(XamButton.FabTextColorProperty, value);
            }
        }

        /// <summary>
        /// Bool flag. Because the getter unboxes to bool, it always returns true or false.
        /// </summary>
        public bool FillAvailableSpace
        {
            get 
            {
                return (bool)this.GetValue(XamButton.FillAvailableSpaceProperty);
            }
            set
            {
                this.SetValue(XamButton.FillAvailableSpaceProperty, value);
            }
        }

        /// <summary>
        /// Start of the Flat-prefixed set, which mirrors the Fab set one for one.
        /// </summary>
        public System.Windows.Media.Brush FlatBackgroundColor
        {
            get 
            {
                return (System.Windows.Media.Brush)this.GetValue(XamButton.FlatBackgroundColorProperty);
            }
            set
            {
                this.SetValue(XamButton.FlatBackgroundColorProperty, value);
            }
        }

        public System.Windows.Media.Brush FlatBorderColor
        {
            get 
            {
                return (System.Windows.Media.Brush)this.GetValue(XamButton.FlatBorderColorProperty);
            }
            set
            {
                this.SetValue(XamButton.FlatBorderColorProperty, value);
            }
        }

        /// <summary>
        /// Flat border width, a double stored independently of BorderWidth and FabBorderWidth.
        /// </summary>
        public double FlatBorderWidth
        {
            get 
            {
                return (double)this.GetValue(XamButton.FlatBorderWidthProperty);
            }
            set
            {
                this.SetValue(XamButton.FlatBorderWidthProperty, value);
            }
        }

        /// <summary>
        /// Flat corner radius, returned as a copy like every CornerRadius getter here.
        /// </summary>
        public System.Windows.CornerRadius FlatCornerRadius
        {
            get 
            {
                return (System.Windows.CornerRadius)this.GetValue(XamButton.FlatCornerRadiusProperty);
            }
            set
            {
                this.SetValue(XamButton.FlatCornerRadiusProperty, value);
            }
        }

        public System.Windows.Media.Brush FlatDisabledBackgroundColor
        {
            get 
            {
                return (System.Windows.Media.Brush)this.GetValue(XamButton.FlatDisabledBackgroundColorProperty);
            }
            set
            {
                this.SetValue(XamButton.FlatDisabledBackgroundColorProperty, value);
            }
        }

        public System.Windows.Media.Brush FlatDisabledBorderColor
        {
            get 
            {
                return (System.Windows.Media.Brush)this.GetValue(XamButton.FlatDisabledBorderColorProperty);
            }
            set
            {
                this.SetValue(XamButton.FlatDisabledBorderColorProperty, value);
            }
        }

        /// <summary>
        /// Flat disabled-state elevation, stored as an int.
        /// </summary>
        public int FlatDisabledElevation
        {
            get 
            {
                return (int)this.GetValue(XamButton.FlatDisabledElevationProperty);
            }
            set
            {
                this.SetValue(XamButton.FlatDisabledElevationProperty, value);
            }
        }

        public System.Windows.Media.Brush FlatDisabledTextColor
        {
            get 
            {
                return (System.Windows.Media.Brush)this.GetValue(XamButton.FlatDisabledTextColorProperty);
            }
            set
            {
                this.SetValue(XamButton.FlatDisabledTextColorProperty, value);
            }
        }

        public System.Windows.Media.Brush FlatFocusBackgroundColor
        {
            get 
            {
                return (System.Windows.Media.Brush)this.GetValue(XamButton.FlatFocusBackgroundColorProperty);
            }
            set
            {
                this.SetValue(XamButton.FlatFocusBackgroundColorProperty, value);
            }
        }

        public int FlatFocusElevation
        {
            get 
            {
                return (int)this.GetValue(XamButton.FlatFocusElevationProperty);
            }
            set
            {
                this.SetValue(XamButton.FlatFocusElevationProperty, value);
            }
        }

        public System.Windows.Media.Brush FlatFocusTextColor
        {
            get 
            {
                return (System.Windows.Media.Brush)this.GetValue(XamButton.FlatFocusTextColorProperty);
            }
            set
            {
                this.SetValue(XamButton.FlatFocusTextColorProperty, value);
            }
        }

        public System.Windows.Media.Brush FlatHoverBackgroundColor
        {
            get 
            {
                return (System.Windows.Media.Brush)this.GetValue(XamButton.FlatHoverBackgroundColorProperty);
            }
            set
            {
                this.SetValue(XamButton.FlatHoverBackgroundColorProperty, value);
            }
        }

        public int FlatHoverElevation
        {
            get 
            {
                return (int)this.GetValue(XamButton.FlatHoverElevationProperty);
            }
            set
            {
                this.SetValue(XamButton.FlatHoverElevationProperty, value);
            }
        }

        public System.Windows.Media.Brush FlatHoverTextColor
        {
            get 
            {
                return (System.Windows.Media.Brush)this.GetValue(XamButton.FlatHoverTextColorProperty);
            }
            set
            {
                this.SetValue(XamButton.FlatHoverTextColorProperty, value);
            }
        }

        /// <summary>
        /// Flat resting elevation, stored apart from the other Flat elevations.
        /// </summary>
        public int FlatRestingElevation
        {
            get 
            {
                return (int)this.GetValue(XamButton.FlatRestingElevationProperty);
            }
            set
            {
                this.SetValue(XamButton.FlatRestingElevationProperty, value);
            }
        }

        /// <summary>
        /// Flat ripple brush, stored separately from FabRippleColor and IconRippleColor.
        /// </summary>
        public System.Windows.Media.Brush FlatRippleColor
        {
            get 
            {
                return (System.Windows.Media.Brush)this.GetValue(XamButton.FlatRippleColorProperty);
            }
            set
            {
                this.SetValue(XamButton.FlatRippleColorProperty, value);
            }
        }

        public System.Windows.Media.Brush FlatTextColor
        {
            get 
            {
                return (System.Windows.Media.Brush)this.GetValue(XamButton.FlatTextColorProperty);
            }
            set
            {
                this.SetValue(XamButton.FlatTextColorProperty, value);
            }
        }

        /// <summary>
        /// Unprefixed focus trio (FocusBackgroundColor, FocusElevation, FocusTextColor), each with
        /// a read-only Actual partner.
        /// </summary>
        public System.Windows.Media.Brush FocusBackgroundColor
        {
            get 
            {
                return (System.Windows.Media.Brush)this.GetValue(XamButton.FocusBackgroundColorProperty);
            }
            set
            {
                this.SetValue(XamButton.FocusBackgroundColorProperty, value);
            }
        }

        public int FocusElevation
        {
            get 
            {
                return (int)this.GetValue(XamButton.FocusElevationProperty);
            }
            set
            {
                this.SetValue(XamButton.FocusElevationProperty, value);
            }
        }

        public System.Windows.Media.Brush FocusTextColor
        {
            get 
            {
                return (System.Windows.Media.Brush)this.GetValue(XamButton.FocusTextColorProperty);
            }
            set
            {
                this.SetValue(XamButton.FocusTextColorProperty, value);
            }
        }

        /// <summary>
        /// Hides Control.FontFamily: a call made through a Control or ContentControl reference runs
        /// the inherited property, and only code typed as XamButton reaches this one.
        /// </summary>
        public System.Windows.Media.FontFamily FontFamily
        {
            get 
            {
                return (System.Windows.Media.FontFamily)this.GetValue(XamButton.FontFamilyProperty);
            }
            set
            {
                this.SetValue(XamButton.FontFamilyProperty, value);
            }
        }

        /// <summary>
        /// Also hides the inherited FontSize, so the member a call runs depends on the static type
        /// of the reference. The value is stored as a double, so assigning 14 stores 14.0.
        /// </summary>
        public double FontSize
        {
            get 
            {
                return (double)this.GetValue(XamButton.FontSizeProperty);
            }
            set
            {
                this.SetValue(XamButton.FontSizeProperty, value);
            }
        }

        /// <summary>
        /// FontStyle is a struct, normally taken from FontStyles such as FontStyles.Italic. It
        /// hides the inherited Control.FontStyle in the same way as FontFamily.
        /// </summary>
        public System.Windows.FontStyle FontStyle
        {
            get 
            {
                return (System.Windows.FontStyle)this.GetValue(XamButton.FontStyleProperty);
            }
            set
            {
                this.SetValue(XamButton.FontStyleProperty, value);
            }
        }

        /// <summary>
        /// FontWeight is a struct, normally taken from FontWeights such as FontWeights.Bold. It
        /// hides the inherited Control.FontWeight.
        /// </summary>
        public System.Windows.FontWeight FontWeight
        {
            get 
            {
                return (System.Windows.FontWeight)this.GetValue(XamButton.FontWeightProperty);
            }
            set
            {
                this.SetValue(XamButton.FontWeightProperty, value);
            }
        }

        /// <summary>
        /// Unprefixed hover trio (background, elevation, text), paired with the read-only
        /// ActualHover properties.
        /// </summary>
        public System.Windows.Media.Brush HoverBackgroundColor
        {
            get 
            {
                return (System.Windows.Media.Brush)this.GetValue(XamButton.HoverBackgroundColorProperty);
            }
            set
            {
                this.SetValue(XamButton.HoverBackgroundColorProperty, value);
            }
        }

        public int HoverElevation
        {
            get 
            {
                return (int)this.GetValue(XamButton.HoverElevationProperty);
            }
            set
            {
                this.SetValue(XamButton.HoverElevationProperty, value);
            }
        }

        public System.Windows.Media.Brush HoverTextColor
        {
            get 
            {
                return (System.Windows.Media.Brush)this.GetValue(XamButton.HoverTextColorProperty);
            }
            set
            {
                this.SetValue(XamButton.HoverTextColorProperty, value);
            }
        }

        /// <summary>
        /// Start of the Icon-prefixed set, which has the same seventeen members as the Fab and Flat
        /// sets.
        /// </summary>
        public System.Windows.Media.Brush IconBackgroundColor
        {
            get 
            {
                return (System.Windows.Media.Brush)this.GetValue(XamButton.IconBackgroundColorProperty);
            }
            set
            {
                this.SetValue(XamButton.IconBackgroundColorProperty, value);
            }
        }

        public System.Windows.Media.Brush IconBorderColor
        {
            get 
            {
                return (System.Windows.Media.Brush)this.GetValue(XamButton.IconBorderColorProperty);
            }
            set
            {
                this.SetValue(XamButton.IconBorderColorProperty, value);
            }
        }

        /// <summary>
        /// Icon border width, a double stored independently of the other border widths.
        /// </summary>
        public double IconBorderWidth
        {
            get 
            {
                return (double)this.GetValue(XamButton.IconBorderWidthProperty);
            }
            set
            {
                this.SetValue(XamButton.IconBorderWidthProperty, value);
            }
        }

        /// <summary>
        /// Icon corner radius. The getter returns a copy, so assign a new struct to change it.
        /// </summary>
        public System.Windows.CornerRadius IconCornerRadius
        {
            get 
            {
                return (System.Windows.CornerRadius)this.GetValue(XamButton.IconCornerRadiusProperty);
            }
            set
            {
                this.SetValue(XamButton.IconCornerRadiusProperty, value);
            }
        }

        public System.Windows.Media.Brush IconDisabledBackgroundColor
        {
            get 
            {
                return (System.Windows.Media.Brush)this.GetValue(XamButton.IconDisabledBackgroundColorProperty);
            }
            set
            {
                this.SetValue(XamButton.IconDisabledBackgroundColorProperty, value);
            }
        }

        public System.Windows.Media.Brush IconDisabledBorderColor
        {
            get 
            {
                return (System.Windows.Media.Brush)this.GetValue(XamButton.IconDisabledBorderColorProperty);
            }
            set
            {
                this.SetValue(XamButton.IconDisabledBorderColorProperty, value);
            }
        }

        /// <summary>
        /// Icon disabled elevation, stored as an int.
        /// </summary>
        public int IconDisabledElevation
        {
            get 
            {
                return (int)this.GetValue(XamButton.IconDisabledElevationProperty);
            }
            set
            {
                this.SetValue(XamButton.IconDisabledElevationProperty, value);
            }
        }

        public System.Windows.Media.Brush IconDisabledTextColor
        {
            get 
            {
                return (System.Windows.Media.Brush)this.GetValue(XamButton.IconDisabledTextColorProperty);
            }
            set
            {
                this.SetValue(XamButton.IconDisabledTextColorProperty, value);
            }
        }

        public System.Windows.Media.Brush IconFocusBackgroundColor
        {
            get 
            {
                return (System.Windows.Media.Brush)this.GetValue(XamButton.IconFocusBackgroundColorProperty);
            }
            set
            {
                this.SetValue(XamButton.IconFocusBackgroundColorProperty, value);
            }
        }

        public int IconFocusElevation
        {
            get 
            {
                return (int)this.GetValue(XamButton.IconFocusElevationProperty);
            }
            set
            {
                this.SetValue(XamButton.IconFocusElevationProperty, value);
            }
        }

        public System.Windows.Media.Brush IconFocusTextColor
        {
            get 
            {
                return (System.Windows.Media.Brush)this.GetValue(XamButton.IconFocusTextColorProperty);
            }
            set
            {
                this.SetValue(XamButton.IconFocusTextColorProperty, value);
            }
        }

        public System.Windows.Media.Brush IconHoverBackgroundColor
        {
            get 
            {
                return (System.Windows.Media.Brush)this.GetValue(XamButton.IconHoverBackgroundColorProperty);
            }
            set
            {
                this.SetValue(XamButton.IconHoverBackgroundColorProperty, value);
            }
        }

        public int IconHoverElevation
        {
            get 
            {
                return (int)this.GetValue(XamButton.IconHoverElevationProperty);
            }
            set
            {
                this.SetValue(XamButton.IconHoverElevationProperty, value);
            }
        }

        public System.Windows.Media.Brush IconHoverTextColor
        {
            get 
            {
                return (System.Windows.Media.Brush)this.GetValue(XamButton.IconHoverTextColorProperty);
            }
            set
            {
                this.SetValue(XamButton.IconHoverTextColorProperty, value);
            }
        }

        /// <summary>
        /// Icon resting elevation, stored apart from the Icon hover, focus and disabled elevations.
        /// </summary>
        public int IconRestingElevation
        {
            get 
            {
                return (int)this.GetValue(XamButton.IconRestingElevationProperty);
            }
            set
            {
                this.SetValue(XamButton.IconRestingElevationProperty, value);
            }
        }

        /// <summary>
        /// Icon ripple brush. A stored null comes back as null.
        /// </summary>
        public System.Windows.Media.Brush IconRippleColor
        {
            get 
            {
                return (System.Windows.Media.Brush)this.GetValue(XamButton.IconRippleColorProperty);
            }
            set
            {
                this.SetValue(XamButton.IconRippleColorProperty, value);
            }
        }

        public System.Windows.Media.Brush IconTextColor
        {
            get 
            {
                return (System.Windows.Media.Brush)this.GetValue(XamButton.IconTextColorProperty);
            }
            set
            {
                this.SetValue(XamButton.IconTextColorProperty, value);
            }
        }

        /// <summary>
        /// Its own bool dependency property, read and written independently of the inherited
        /// IsEnabled: these accessors never touch IsEnabled.
        /// </summary>
        public bool IsDisabled
        {
            get 
            {
                return (bool)this.GetValue(XamButton.IsDisabledProperty);
            }
            set
            {
                this.SetValue(XamButton.IsDisabledProperty, value);
            }
        }

        /// <summary>
        /// Hides UIElement.IsFocused, which is read-only there, and adds a setter. Code holding a
        /// UIElement reference still reads the inherited keyboard-focus value, not this one.
        /// </summary>
        public bool IsFocused
        {
            get 
            {
                return (bool)this.GetValue(XamButton.IsFocusedProperty);
            }
            set
            {
                this.SetValue(XamButton.IsFocusedProperty, value);
            }
        }

        /// <summary>
        /// Bool flag, stored apart from IsFocused.
        /// </summary>
        public bool IsFocusStyleEnabled
        {
            get 
            {
                return (bool)this.GetValue(XamButton.IsFocusStyleEnabledProperty);
            }
            set
            {
                this.SetValue(XamButton.IsFocusStyleEnabledProperty, value);
            }
        }

        /// <summary>
        /// Stored apart from the inherited IsMouseOver. Its value comes only from what is written
        /// to IsHoverProperty.
        /// </summary>
        public bool IsHover
        {
            get 
            {
                return (bool)this.GetValue(XamButton.IsHoverProperty);
            }
            set
            {
                this.SetValue(XamButton.IsHoverProperty, value);
            }
        }

        /// <summary>
        /// Hides FrameworkElement.MinHeight, so a call through a FrameworkElement reference runs
        /// the inherited property instead of this one.
        /// </summary>
        public double MinHeight
        {
            get 
            {
                return (double)this.GetValue(XamButton.MinHeightProperty);
            }
            set
            {
                this.SetValue(XamButton.MinHeightProperty, value);
            }
        }

        /// <summary>
        /// Hides FrameworkElement.MinWidth in the same way as MinHeight does for the height.
        /// </summary>
        public double MinWidth
        {
            get 
            {
                return (double)this.GetValue(XamButton.MinWidthProperty);
            }
            set
            {
                this.SetValue(XamButton.MinWidthProperty, value);
            }
        }

        /// <summary>
        /// The Outlined-prefixed properties number fourteen: background, border color, border width
        /// and corner radius, plus disabled, focus and hover brushes and elevations.
        /// </summary>
        public System.Windows.Media.Brush OutlinedBackgroundColor
        {
            get 
            {
                return (System.Windows.Media.Brush)this.GetValue(XamButton.OutlinedBackgroundColorProperty);
            }
            set
            {
                this.SetValue(XamButton.OutlinedBackgroundColorProperty, value);
            }
        }

        public System.Windows.Media.Brush OutlinedBorderColor
        {
            get 
            {
                return (System.Windows.Media.Brush)this.GetValue(XamButton.OutlinedBorderColorProperty);
            }
            set
            {
                this.SetValue(XamButton.OutlinedBorderColorProperty, value);
            }
        }

        /// <summary>
        /// Outlined border width, a double stored independently of the other border widths.
        /// </summary>
        public double OutlinedBorderWidth
        {
            get 
            {
                return (double)this.GetValue(XamButton.OutlinedBorderWidthProperty);
            }
            set
            {
                this.SetValue(XamButton.OutlinedBorderWidthProperty, value);
            }
        }

        /// <summary>
        /// Outlined corner radius. Assign a whole new struct to change any corner.
        /// </summary>
        public System.Windows.CornerRadius OutlinedCornerRadius
        {
            get 
            {
                return (System.Windows.CornerRadius)this.GetValue(XamButton.OutlinedCornerRadiusProperty);
            }
            set
            {
                this.SetValue(XamButton.OutlinedCornerRadiusProperty, value);
            }
        }

        public System.Windows.Media.Brush OutlinedDisabledBackgroundColor
        {
            get 
            {
                return (System.Windows.Media.Brush)this.GetValue(XamButton.OutlinedDisabledBackgroundColorProperty);
            }
            set
            {
                this.SetValue(XamButton.OutlinedDisabledBackgroundColorProperty, value);
            }
        }

        public System.Windows.Media.Brush OutlinedDisabledBorderColor
        {
            get 
            {
                return (System.Windows.Media.Brush)this.GetValue(XamButton.OutlinedDisabledBorderColorProperty);
            }
            set
            {
                this.SetValue(XamButton.OutlinedDisabledBorderColorProperty, value);
            }
        }

        /// <summary>
        /// Outlined disabled elevation, stored as an int.
        /// </summary>
        public int OutlinedDisabledElevation
        {
            get 
            {
                return (int)this.GetValue(XamButton.OutlinedDisabledElevationProperty);
            }
            set
            {
                this.SetValue(XamButton.OutlinedDisabledElevationProperty, value);
            }
        }

        public System.Windows.Media.Brush OutlinedDisabledTextColor
        {
            get 
            {
                return (System.Windows.Media.Brush)this.GetValue(XamButton.OutlinedDisabledTextColorProperty);
            }
            set
            {
                this.SetValue(XamButton.OutlinedDisabledTextColorProperty, value);
            }
        }

        public System.Windows.Media.Brush OutlinedFocusBackgroundColor
        {
            get 
            {
                return (System.Windows.Media.Brush)this.GetValue(XamButton.OutlinedFocusBackgroundColorProperty);
            }
            set
            {
                this.SetValue(XamButton.OutlinedFocusBackgroundColorProperty, value);
            }
        }

        /// <summary>
        /// Outlined focus elevation. A null or non-int stored value would make this getter throw.
        /// </summary>
        public int OutlinedFocusElevation
        {
            get 
            {
                return (int)this.GetValue(XamButton.OutlinedFocusElevationProperty);
            }
            set
            {
                this.SetValue(XamButton.OutlinedFocusElevationProperty, value);
            }
        }

        public System.Windows.Media.Brush OutlinedFocusTextColor
        {
            get 
            {
                return (System.Windows.Media.Brush)this.GetValue(XamButton.OutlinedFocusTextColorProperty);
            }
            set
            {
                this.SetValue(XamButton.OutlinedFocusTextColorProperty, value);
            }
        }

        public System.Windows.Media.Brush OutlinedHoverBackgroundColor
        {
            get 
            {
                return (System.Windows.Media.Brush)this.GetValue(XamButton.OutlinedHoverBackgroundColorProperty);
            }
            set
            {
                this.SetValue(XamButton.OutlinedHoverBackgroundColorProperty, value);
            }
        }

        /// <summary>
        /// Outlined hover elevation, stored apart from the Outlined focus and disabled elevations.
        /// </summary>
        public int OutlinedHoverElevation
        {
            get 
            {
                return (int)this.GetValue(XamButton.OutlinedHoverElevationProperty);
            }
            set
            {
                this.SetValue(XamButton.OutlinedHoverElevationProperty, value);
            }
        }

        /// <summary>
        /// Last Outlined hover-state brush. Like every Brush getter here, it passes a stored null
        /// through unchanged.
        /// </summary>
        public System.Windows.Media.Brush OutlinedHoverTextColor
        {
            get 
            {
                return (System.Windows.Media.Brush)this.GetValue(XamButton.OutlinedHoverTextColorProperty);
            }
            set
            {
                this.SetValue(XamButton.OutlinedHoverTextColorProperty, value);
            }
        }


        #endregion // Properties
    }
}
