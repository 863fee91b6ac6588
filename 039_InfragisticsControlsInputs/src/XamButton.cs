using System;
using System.Windows;
using System.Windows.Automation.Peers;
using System.Windows.Controls;
using System.Windows.Input;
using System.Windows.Media.Animation;
using System.Windows.Media.Effects;
using System.Windows.Media;
using System.Runtime.CompilerServices;
using Infragistics.Controls;
using Infragistics.Controls.Primitives;
using Infragistics.Controls.Editors.Primitives;
using Infragistics.Controls.Editors;
using Infragistics.Controls.Theming.Implementation;
using Infragistics.Shared.Serialization;
using Infragistics.Controls.Grids.Primitives;
using Infragistics.Controls.Theming;
using Infragistics.Controls.Grids;
using System.ComponentModel;


namespace Infragistics.Controls.Inputs
{
    public partial class XamButton : ContentControl, IWidgetExternalObject, INotifyPropertyChanged
    {
        #region Members
				/// <summary>
				/// This is readonly and set once in the constructor, so the wrapper and its
				/// implementation stay paired for the wrapper's whole lifetime.
				/// </summary>
				internal readonly Infragistics.Controls.Inputs.Implementation.Button _implementation;
		/// <summary>
		/// This holds the name of the property currently being pushed between the wrapper and the
		/// implementation. Nothing in this file reads or writes it.
		/// </summary>
		protected String _innerPropertyBeingSet; 
        /// <summary>
        /// The backing delegates for the events are kept as plain fields. A handler stays attached
        /// until it is removed explicitly.
        /// </summary>
        private Infragistics.Controls.Inputs.ButtonClickEventHandler _clicked; 
        private System.Windows.Input.MouseEventHandler _mouseDown; 
        private System.Windows.Input.MouseEventHandler _mouseEnter; 
        private System.Windows.Input.MouseEventHandler _mouseLeave; 
        private System.Windows.Input.MouseEventHandler _mouseUp; 
        private System.ComponentModel.PropertyChangedEventHandler _propertyChanged; 

        /// <summary>
        /// This is not assigned anywhere in this file, so code that uses it must allow for null.
        /// </summary>
        private System.Windows.Controls.Grid _contentGrid;
        #endregion Members
        #region Constructor
        /// <summary>
        /// The public constructor always builds a fresh implementation. Only the internal overload
        /// lets other code supply an existing one.
        /// </summary>
        public XamButton() : this(new Infragistics.Controls.Inputs.Implementation.Button())
        {

        }

        /// <summary>
        /// A given implementation instance should back only one wrapper. ExternalObject is
        /// overwritten here, so a second wrapper would take over the back link, while the first
        /// wrapper's change subscription would stay attached.
        /// </summary>
        internal XamButton(Infragistics.Controls.Inputs.Implementation.Button impl)
        {
			// The implementation object is created before this wrapper and is stored first, so
			// everything below can reach it through _implementation. Assigning ExternalObject
			// links it back to this control, and that link must exist before any callbacks arrive.
			_implementation = impl;
			_implementation.ExternalObject = this;
			 
						// The implementation is only checked for INotifyPropertyChanged at run
						// time. If it does not implement the interface, no change notifications
						// reach this wrapper and the Actual* values are never pushed here by that
						// route.
						INotifyPropertyChanged iNotifyPropertyChanged = _implementation as INotifyPropertyChanged;
			if (iNotifyPropertyChanged != null)			
			{
				// The subscription is never removed in the shown code. The implementation
				// therefore keeps a reference to this control for as long as the implementation
				// itself lives.
				iNotifyPropertyChanged.PropertyChanged += new PropertyChangedEventHandler(this.OnImplementation_PropertyChangedImpl);
			}
			
            // This runs last, after the back link and the change subscription are in place. Any
            // notification it triggers is then already routed to this control.
            OnCreateImplementation();
        }
        #endregion Constructor

        #region Properties
        #region ActualAmbientShadowColor

		/// <summary>
		/// Gets the value of the '<see cref="ActualAmbientShadowColor"/>' property.
		/// </summary>
		public Brush ActualAmbientShadowColor
		{
			get
			{
				// This cast assumes the property's registered type is Brush. A null brush is
				// returned as null.
				return (Brush)this.GetValue(XamButton.ActualAmbientShadowColorProperty);
			}
			// Actual* setters are private and go through a DependencyPropertyKey, so these values
			// are read-only from outside. They can be set only from inside this class.
			private set
			{
				this.SetValue(XamButton.ActualAmbientShadowColorPropertyKey, value);
			}
		}
		#endregion //ActualAmbientShadowColor

		#region ActualBackgroundColor

		/// <summary>
		/// Gets the value of the '<see cref="ActualBackgroundColor"/>' property.
		/// </summary>
		public Brush ActualBackgroundColor
		{
			get
			{
				return (Brush)this.GetValue(XamButton.ActualBackgroundColorProperty);
			}
			private set
			{
				this.SetValue(XamButton.ActualBackgroundColorPropertyKey, value);
			}
		}
		#endregion //ActualBackgroundColor

		#region ActualBorderColor

		/// <summary>
		/// Gets the value of the '<see cref="ActualBorderColor"/>' property.
		/// </summary>
		public Brush ActualBorderColor
		{
			get
			{
				return (Brush)this.GetValue(XamButton.ActualBorderColorProperty);
			}
			private set
			{
				this.SetValue(XamButton.ActualBorderColorPropertyKey, value);
			}
		}
		#endregion //ActualBorderColor

		#region ActualBorderWidth

		/// <summary>
		/// Gets the value of the '<see cref="ActualBorderWidth"/>' property.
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
		#endregion //ActualBorderWidth

		#region ActualCornerRadius

		/// <summary>
		/// Gets the value of the '<see cref="ActualCornerRadius"/>' property.
		/// </summary>
		public CornerRadius ActualCornerRadius
		{
			get
			{
				return (CornerRadius)this.GetValue(XamButton.ActualCornerRadiusProperty);
			}
			private set
			{
				this.SetValue(XamButton.ActualCornerRadiusPropertyKey, value);
			}
		}
		#endregion //ActualCornerRadius

		#region ActualDensity

		/// <summary>
		/// Gets the value of the '<see cref="ActualDensity"/>' property.
		/// </summary>
		public ControlDisplayDensity ActualDensity
		{
			get
			{
				// The cast to ControlDisplayDensity unboxes the stored enum, so the property must
				// have been registered with that exact type.
				return (ControlDisplayDensity)this.GetValue(XamButton.ActualDensityProperty);
			}
			private set
			{
				this.SetValue(XamButton.ActualDensityPropertyKey, value);
			}
		}
		#endregion //ActualDensity

		#region ActualDisabledBackgroundColor

		/// <summary>
		/// Gets the value of the '<see cref="ActualDisabledBackgroundColor"/>' property.
		/// </summary>
		public Brush ActualDisabledBackgroundColor
		{
			get
			{
				return (Brush)this.GetValue(XamButton.ActualDisabledBackgroundColorProperty);
			}
			private set
			{
				this.SetValue(XamButton.ActualDisabledBackgroundColorPropertyKey, value);
			}
		}
		#endregion //ActualDisabledBackgroundColor

		#region ActualDisabledBorderColor

		/// <summary>
		/// Gets the value of the '<see cref="ActualDisabledBorderColor"/>' property.
		/// </summary>
		public Brush ActualDisabledBorderColor
		{
			get
			{
				return (Brush)this.GetValue(XamButton.ActualDisabledBorderColorProperty);
			}
			private set
			{
				this.SetValue(XamButton.ActualDisabledBorderColorPropertyKey, value);
			}
		}
		#endregion //ActualDisabledBorderColor

		#region ActualDisabledElevation

		/// <summary>
		/// Gets the value of the '<see cref="ActualDisabledElevation"/>' property.
		/// </summary>
		public int ActualDisabledElevation
		{
			get
			{
				// Elevation values are ints. Unboxing requires the registered default to be an
				// int, not a double.
				return (int)this.GetValue(XamButton.ActualDisabledElevationProperty);
			}
			private set
			{
				this.SetValue(XamButton.ActualDisabledElevationPropertyKey, value);
			}
		}
		#endregion //ActualDisabledElevation

		#region ActualDisabledTextColor

		/// <summary>
		/// Gets the value of the '<see cref="ActualDisabledTextColor"/>' property.
		/// </summary>
		public Brush ActualDisabledTextColor
		{
			get
			{
				return (Brush)this.GetValue(XamButton.ActualDisabledTextColorProperty);
			}
			private set
			{
				this.SetValue(XamButton.ActualDisabledTextColorPropertyKey, value);
			}
		}
		#endregion //ActualDisabledTextColor

		#region ActualDisableRipple

		/// <summary>
		/// Gets the value of the '<see cref="ActualDisableRipple"/>' property.
		/// </summary>
		public bool ActualDisableRipple
		{
			get
			{
				// Unboxing to bool requires a non-null default value for the registered property.
				return (bool)this.GetValue(XamButton.ActualDisableRippleProperty);
			}
			private set
			{
				this.SetValue(XamButton.ActualDisableRipplePropertyKey, value);
			}
		}
		#endregion //ActualDisableRipple

		#region ActualElevationMode

		/// <summary>
		/// Gets the value of the '<see cref="ActualElevationMode"/>' property.
		/// </summary>
		public ElevationMode ActualElevationMode
		{
			get
			{
				return (ElevationMode)this.GetValue(XamButton.ActualElevationModeProperty);
			}
			private set
			{
				this.SetValue(XamButton.ActualElevationModePropertyKey, value);
			}
		}
		#endregion //ActualElevationMode

		#region ActualFocusBackgroundColor

		/// <summary>
		/// Gets the value of the '<see cref="ActualFocusBackgroundColor"/>' property.
		/// </summary>
		public Brush ActualFocusBackgroundColor
		{
			get
			{
				return (Brush)this.GetValue(XamButton.ActualFocusBackgroundColorProperty);
			}
			private set
			{
				this.SetValue(XamButton.ActualFocusBackgroundColorPropertyKey, value);
			}
		}
		#endregion //ActualFocusBackgroundColor

		#region ActualFocusElevation

		/// <summary>
		/// Gets the value of the '<see cref="ActualFocusElevation"/>' property.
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
		#endregion //ActualFocusElevation

		#region ActualFocusTextColor

		/// <summary>
		/// Gets the value of the '<see cref="ActualFocusTextColor"/>' property.
		/// </summary>
		public Brush ActualFocusTextColor
		{
			get
			{
				return (Brush)this.GetValue(XamButton.ActualFocusTextColorProperty);
			}
			private set
			{
				this.SetValue(XamButton.ActualFocusTextColorPropertyKey, value);
			}
		}
		#endregion //ActualFocusTextColor

		#region ActualHoverBackgroundColor

		/// <summary>
		/// Gets the value of the '<see cref="ActualHoverBackgroundColor"/>' property.
		/// </summary>
		public Brush ActualHoverBackgroundColor
		{
			get
			{
				return (Brush)this.GetValue(XamButton.ActualHoverBackgroundColorProperty);
			}
			private set
			{
				this.SetValue(XamButton.ActualHoverBackgroundColorPropertyKey, value);
			}
		}
		#endregion //ActualHoverBackgroundColor

		#region ActualHoverElevation

		/// <summary>
		/// Gets the value of the '<see cref="ActualHoverElevation"/>' property.
		/// </summary>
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
		#endregion //ActualHoverElevation

		#region ActualHoverTextColor

		/// <summary>
		/// Gets the value of the '<see cref="ActualHoverTextColor"/>' property.
		/// </summary>
		public Brush ActualHoverTextColor
		{
			get
			{
				return (Brush)this.GetValue(XamButton.ActualHoverTextColorProperty);
			}
			private set
			{
				this.SetValue(XamButton.ActualHoverTextColorPropertyKey, value);
			}
		}
		#endregion //ActualHoverTextColor

		#region ActualPenumbraShadowColor

		/// <summary>
		/// Gets the value of the '<see cref="ActualPenumbraShadowColor"/>' property.
		/// </summary>
		public Brush ActualPenumbraShadowColor
		{
			get
			{
				return (Brush)this.GetValue(XamButton.ActualPenumbraShadowColorProperty);
			}
			private set
			{
				this.SetValue(XamButton.ActualPenumbraShadowColorPropertyKey, value);
			}
		}
		#endregion //ActualPenumbraShadowColor

		#region ActualRestingElevation

		/// <summary>
		/// Gets the value of the '<see cref="ActualRestingElevation"/>' property.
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
		#endregion //ActualRestingElevation

		#region ActualRippleColor

		/// <summary>
		/// Gets the value of the '<see cref="ActualRippleColor"/>' property.
		/// </summary>
		public Brush ActualRippleColor
		{
			get
			{
				return (Brush)this.GetValue(XamButton.ActualRippleColorProperty);
			}
			private set
			{
				this.SetValue(XamButton.ActualRippleColorPropertyKey, value);
			}
		}
		#endregion //ActualRippleColor

		#region ActualTextColor

		/// <summary>
		/// Gets the value of the '<see cref="ActualTextColor"/>' property.
		/// </summary>
		public Brush ActualTextColor
		{
			get
			{
				return (Brush)this.GetValue(XamButton.ActualTextColorProperty);
			}
			private set
			{
				this.SetValue(XamButton.ActualTextColorPropertyKey, value);
			}
		}
		#endregion //ActualTextColor

		#region ActualUmbraShadowColor

		/// <summary>
		/// Gets the value of the '<see cref="ActualUmbraShadowColor"/>' property.
		/// </summary>
		public Brush ActualUmbraShadowColor
		{
			get
			{
				return (Brush)this.GetValue(XamButton.ActualUmbraShadowColorProperty);
			}
			private set
			{
				this.SetValue(XamButton.ActualUmbraShadowColorPropertyKey, value);
			}
		}
		#endregion //ActualUmbraShadowColor

		#region BackgroundColor

		/// <summary>
		/// Gets/sets the value of the '<see cref="BackgroundColor"/>' property.
		/// </summary>
		public Brush BackgroundColor
		{
			get
			{
				// Per-state and per-style brushes such as this one are raw inputs. The resolved
				// values are read back through the matching Actual* property.
				return (Brush)this.GetValue(XamButton.BackgroundColorProperty);
			}
			set
			{
				this.SetValue(XamButton.BackgroundColorProperty, value);
			}
		}
		#endregion //BackgroundColor

		#region BaseTheme

		/// <summary>
		/// Gets/sets the value of the '<see cref="BaseTheme"/>' property.
		/// </summary>
		public BaseControlTheme BaseTheme
		{
			get
			{
				return (BaseControlTheme)this.GetValue(XamButton.BaseThemeProperty);
			}
			set
			{
				// The BaseTheme value is forwarded as is. Which theme values it supplies is
				// decided outside this class.
				this.SetValue(XamButton.BaseThemeProperty, value);
			}
		}
		#endregion //BaseTheme

		#region BorderColor

		/// <summary>
		/// Gets/sets the value of the '<see cref="BorderColor"/>' property.
		/// </summary>
		public Brush BorderColor
		{
			get
			{
				return (Brush)this.GetValue(XamButton.BorderColorProperty);
			}
			set
			{
				this.SetValue(XamButton.BorderColorProperty, value);
			}
		}
		#endregion //BorderColor

		#region BorderWidth

		/// <summary>
		/// Gets/sets the value of the '<see cref="BorderWidth"/>' property.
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
		#endregion //BorderWidth

		#region ContentPaddingBottom

		/// <summary>
		/// Gets/sets the value of the '<see cref="ContentPaddingBottom"/>' property.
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
		#endregion //ContentPaddingBottom

		#region ContentPaddingLeft

		/// <summary>
		/// Gets/sets the value of the '<see cref="ContentPaddingLeft"/>' property.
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
		#endregion //ContentPaddingLeft

		#region ContentPaddingRight

		/// <summary>
		/// Gets/sets the value of the '<see cref="ContentPaddingRight"/>' property.
		/// </summary>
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
		#endregion //ContentPaddingRight

		#region ContentPaddingTop

		/// <summary>
		/// Gets/sets the value of the '<see cref="ContentPaddingTop"/>' property.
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
		#endregion //ContentPaddingTop

		#region CornerRadius

		/// <summary>
		/// Gets/sets the value of the '<see cref="CornerRadius"/>' property.
		/// </summary>
		public CornerRadius CornerRadius
		{
			get
			{
				return (CornerRadius)this.GetValue(XamButton.CornerRadiusProperty);
			}
			set
			{
				this.SetValue(XamButton.CornerRadiusProperty, value);
			}
		}
		#endregion //CornerRadius

		#region Density

		/// <summary>
		/// Gets/sets the value of the '<see cref="Density"/>' property.
		/// </summary>
		public ControlDisplayDensity Density
		{
			get
			{
				return (ControlDisplayDensity)this.GetValue(XamButton.DensityProperty);
			}
			set
			{
				this.SetValue(XamButton.DensityProperty, value);
			}
		}
		#endregion //Density

		#region DisabledBackgroundColor

		/// <summary>
		/// Gets/sets the value of the '<see cref="DisabledBackgroundColor"/>' property.
		/// </summary>
		public Brush DisabledBackgroundColor
		{
			get
			{
				return (Brush)this.GetValue(XamButton.DisabledBackgroundColorProperty);
			}
			set
			{
				this.SetValue(XamButton.DisabledBackgroundColorProperty, value);
			}
		}
		#endregion //DisabledBackgroundColor

		#region DisabledBorderColor

		/// <summary>
		/// Gets/sets the value of the '<see cref="DisabledBorderColor"/>' property.
		/// </summary>
		public Brush DisabledBorderColor
		{
			get
			{
				return (Brush)this.GetValue(XamButton.DisabledBorderColorProperty);
			}
			set
			{
				this.SetValue(XamButton.DisabledBorderColorProperty, value);
			}
		}
		#endregion //DisabledBorderColor

		#region DisabledElevation

		/// <summary>
		/// Gets/sets the value of the '<see cref="DisabledElevation"/>' property.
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
		#endregion //DisabledElevation

		#region DisabledTextColor

		/// <summary>
		/// Gets/sets the value of the '<see cref="DisabledTextColor"/>' property.
		/// </summary>
		public Brush DisabledTextColor
		{
			get
			{
				return (Brush)this.GetValue(XamButton.DisabledTextColorProperty);
			}
			set
			{
				this.SetValue(XamButton.DisabledTextColorProperty, value);
			}
		}
		#endregion //DisabledTextColor

		#region DisableHover

		/// <summary>
		/// Gets/sets the value of the '<see cref="DisableHover"/>' property.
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
		#endregion //DisableHover

		#region DisablePointer

		/// <summary>
		/// Gets/sets the value of the '<see cref="DisablePointer"/>' property.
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
		#endregion //DisablePointer

		#region DisableRipple

		/// <summary>
		/// Gets/sets the value of the '<see cref="DisableRipple"/>' property.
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
		#endregion //DisableRipple

		#region DisableTransitions

		/// <summary>
		/// Gets/sets the value of the '<see cref="DisableTransitions"/>' property.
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
		#endregion //DisableTransitions

		#region DisplayType

		/// <summary>
		/// Gets/sets the value of the '<see cref="DisplayType"/>' property.
		/// </summary>
		public ButtonDisplayStyle DisplayType
		{
			get
			{
				return (ButtonDisplayStyle)this.GetValue(XamButton.DisplayTypeProperty);
			}
			set
			{
				// DisplayType chooses between style families such as Flat, Outlined, Fab and Icon.
				// Each family has its own set of brush, width, radius and elevation properties
				// below.
				this.SetValue(XamButton.DisplayTypeProperty, value);
			}
		}
		#endregion //DisplayType

		#region ElevationMode

		/// <summary>
		/// Gets/sets the value of the '<see cref="ElevationMode"/>' property.
		/// </summary>
		public ElevationMode ElevationMode
		{
			get
			{
				return (ElevationMode)this.GetValue(XamButton.ElevationModeProperty);
			}
			set
			{
				this.SetValue(XamButton.ElevationModeProperty, value);
			}
		}
		#endregion //ElevationMode

		#region FabBackgroundColor

		/// <summary>
		/// Gets/sets the value of the '<see cref="FabBackgroundColor"/>' property.
		/// </summary>
		public Brush FabBackgroundColor
		{
			get
			{
				return (Brush)this.GetValue(XamButton.FabBackgroundColorProperty);
			}
			set
			{
				this.SetValue(XamButton.FabBackgroundColorProperty, value);
			}
		}
		#endregion //FabBackgroundColor

		#region FabBorderColor

		/// <summary>
		/// Gets/sets the value of the '<see cref="FabBorderColor"/>' property.
		/// </summary>
		public Brush FabBorderColor
		{
			get
			{
				return (Brush)this.GetValue(XamButton.FabBorderColorProperty);
			}
			set
			{
				this.SetValue(XamButton.FabBorderColorProperty, value);
			}
		}
		#endregion //FabBorderColor

		#region FabBorderWidth

		/// <summary>
		/// Gets/sets the value of the '<see cref="FabBorderWidth"/>' property.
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
		#endregion //FabBorderWidth

		#region FabCornerRadius

		/// <summary>
		/// Gets/sets the value of the '<see cref="FabCornerRadius"/>' property.
		/// </summary>
		public CornerRadius FabCornerRadius
		{
			get
			{
				return (CornerRadius)this.GetValue(XamButton.FabCornerRadiusProperty);
			}
			set
			{
				this.SetValue(XamButton.FabCornerRadiusProperty, value);
			}
		}
		#endregion //FabCornerRadius

		#region FabDisabledBackgroundColor

		/// <summary>
		/// Gets/sets the value of the '<see cref="FabDisabledBackgroundColor"/>' property.
		/// </summary>
		public Brush FabDisabledBackgroundColor
		{
			get
			{
				return (Brush)this.GetValue(XamButton.FabDisabledBackgroundColorProperty);
			}
			set
			{
				this.SetValue(XamButton.FabDisabledBackgroundColorProperty, value);
			}
		}
		#endregion //FabDisabledBackgroundColor

		#region FabDisabledBorderColor

		/// <summary>
		/// Gets/sets the value of the '<see cref="FabDisabledBorderColor"/>' property.
		/// </summary>
		public Brush FabDisabledBorderColor
		{
			get
			{
				return (Brush)this.GetValue(XamButton.FabDisabledBorderColorProperty);
			}
			set
			{
				this.SetValue(XamButton.FabDisabledBorderColorProperty, value);
			}
		}
		#endregion //FabDisabledBorderColor

		#region FabDisabledElevation

		/// <summary>
		/// Gets/sets the value of the '<see cref="FabDisabledElevation"/>' property.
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
		#endregion //FabDisabledElevation

		#region FabDisabledTextColor

		/// <summary>
		/// Gets/sets the value of the '<see cref="FabDisabledTextColor"/>' property.
		/// </summary>
		public Brush FabDisabledTextColor
		{
			get
			{
				return (Brush)this.GetValue(XamButton.FabDisabledTextColorProperty);
			}
			set
			{
				this.SetValue(XamButton.FabDisabledTextColorProperty, value);
			}
		}
		#endregion //FabDisabledTextColor

		#region FabFocusBackgroundColor

		/// <summary>
		/// Gets/sets the value of the '<see cref="FabFocusBackgroundColor"/>' property.
		/// </summary>
		public Brush FabFocusBackgroundColor
		{
			get
			{
				return (Brush)this.GetValue(XamButton.FabFocusBackgroundColorProperty);
			}
			set
			{
				this.SetValue(XamButton.FabFocusBackgroundColorProperty, value);
			}
		}
		#endregion //FabFocusBackgroundColor

		#region FabFocusElevation

		/// <summary>
		/// Gets/sets the value of the '<see cref="FabFocusElevation"/>' property.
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
		#endregion //FabFocusElevation

		#region FabFocusTextColor

		/// <summary>
		/// Gets/sets the value of the '<see cref="FabFocusTextColor"/>' property.
		/// </summary>
		public Brush FabFocusTextColor
		{
			get
			{
				return (Brush)this.GetValue(XamButton.FabFocusTextColorProperty);
			}
			set
			{
				this.SetValue(XamButton.FabFocusTextColorProperty, value);
			}
		}
		#endregion //FabFocusTextColor

		#region FabHoverBackgroundColor

		/// <summary>
		/// Gets/sets the value of the '<see cref="FabHoverBackgroundColor"/>' property.
		/// </summary>
		public Brush FabHoverBackgroundColor
		{
			get
			{
				return (Brush)this.GetValue(XamButton.FabHoverBackgroundColorProperty);
			}
			set
			{
				this.SetValue(XamButton.FabHoverBackgroundColorProperty, value);
			}
		}
		#endregion //FabHoverBackgroundColor

		#region FabHoverElevation

		/// <summary>
		/// Gets/sets the value of the '<see cref="FabHoverElevation"/>' property.
		/// </summary>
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
		#endregion //FabHoverElevation

		#region FabHoverTextColor

		/// <summary>
		/// Gets/sets the value of the '<see cref="FabHoverTextColor"/>' property.
		/// </summary>
		public Brush FabHoverTextColor
		{
			get
			{
				return (Brush)this.GetValue(XamButton.FabHoverTextColorProperty);
			}
			set
			{
				this.SetValue(XamButton.FabHoverTextColorProperty, value);
			}
		}
		#endregion //FabHoverTextColor

		#region FabRestingElevation

		/// <summary>
		/// Gets/sets the value of the '<see cref="FabRestingElevation"/>' property.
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
		#endregion //FabRestingElevation

		#region FabRippleColor

		/// <summary>
		/// Gets/sets the value of the '<see cref="FabRippleColor"/>' property.
		/// </summary>
		public Brush FabRippleColor
		{
			get
			{
				return (Brush)this.GetValue(XamButton.FabRippleColorProperty);
			}
			set
			{
				this.SetValue(XamButton.FabRippleColorProperty, value);
			}
		}
		#endregion //FabRippleColor

		#region FabTextColor

		/// <summary>
		/// Gets/sets the value of the '<see cref="FabTextColor"/>' property.
		/// </summary>
		public Brush FabTextColor
		{
			get
			{
				return (Brush)this.GetValue(XamButton.FabTextColorProperty);
			}
			set
			{
				this.SetValue(XamButton.FabTextColorProperty, value);
			}
		}
		#endregion //FabTextColor

		#region FillAvailableSpace

		/// <summary>
		/// Gets/sets the value of the '<see cref="FillAvailableSpace"/>' property.
		/// </summary>
		public bool FillAvailableSpace
		{
			get
			{
				return (bool)this.GetValue(XamButton.FillAvailableSpaceProperty);
			}
			set
			{
				// The effect of this flag on layout is not implemented in this file.
				this.SetValue(XamButton.FillAvailableSpaceProperty, value);
			}
		}
		#endregion //FillAvailableSpace

		#region FlatBackgroundColor

		/// <summary>
		/// Gets/sets the value of the '<see cref="FlatBackgroundColor"/>' property.
		/// </summary>
		public Brush FlatBackgroundColor
		{
			get
			{
				return (Brush)this.GetValue(XamButton.FlatBackgroundColorProperty);
			}
			set
			{
				this.SetValue(XamButton.FlatBackgroundColorProperty, value);
			}
		}
		#endregion //FlatBackgroundColor

		#region FlatBorderColor

		/// <summary>
		/// Gets/sets the value of the '<see cref="FlatBorderColor"/>' property.
		/// </summary>
		public Brush FlatBorderColor
		{
			get
			{
				return (Brush)this.GetValue(XamButton.FlatBorderColorProperty);
			}
			set
			{
				this.SetValue(XamButton.FlatBorderColorProperty, value);
			}
		}
		#endregion //FlatBorderColor

		#region FlatBorderWidth

		/// <summary>
		/// Gets/sets the value of the '<see cref="FlatBorderWidth"/>' property.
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
		#endregion //FlatBorderWidth

		#region FlatCornerRadius

		/// <summary>
		/// Gets/sets the value of the '<see cref="FlatCornerRadius"/>' property.
		/// </summary>
		public CornerRadius FlatCornerRadius
		{
			get
			{
				return (CornerRadius)this.GetValue(XamButton.FlatCornerRadiusProperty);
			}
			set
			{
				this.SetValue(XamButton.FlatCornerRadiusProperty, value);
			}
		}
		#endregion //FlatCornerRadius

		#region FlatDisabledBackgroundColor

		/// <summary>
		/// Gets/sets the value of the '<see cref="FlatDisabledBackgroundColor"/>' property.
		/// </summary>
		public Brush FlatDisabledBackgroundColor
		{
			get
			{
				return (Brush)this.GetValue(XamButton.FlatDisabledBackgroundColorProperty);
			}
			set
			{
				this.SetValue(XamButton.FlatDisabledBackgroundColorProperty, value);
			}
		}
		#endregion //FlatDisabledBackgroundColor

		#region FlatDisabledBorderColor

		/// <summary>
		/// Gets/sets the value of the '<see cref="FlatDisabledBorderColor"/>' property.
		/// </summary>
		public Brush FlatDisabledBorderColor
		{
			get
			{
				return (Brush)this.GetValue(XamButton.FlatDisabledBorderColorProperty);
			}
			set
			{
				this.SetValue(XamButton.FlatDisabledBorderColorProperty, value);
			}
		}
		#endregion //FlatDisabledBorderColor

		#region FlatDisabledElevation

		/// <summary>
		/// Gets/sets the value of the '<see cref="FlatDisabledElevation"/>' property.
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
		#endregion //FlatDisabledElevation

		#region FlatDisabledTextColor

		/// <summary>
		/// Gets/sets the value of the '<see cref="FlatDisabledTextColor"/>' property.
		/// </summary>
		public Brush FlatDisabledTextColor
		{
			get
			{
				return (Brush)this.GetValue(XamButton.FlatDisabledTextColorProperty);
			}
			set
			{
				this.SetValue(XamButton.FlatDisabledTextColorProperty, value);
			}
		}
		#endregion //FlatDisabledTextColor

		#region FlatFocusBackgroundColor

		/// <summary>
		/// Gets/sets the value of the '<see cref="FlatFocusBackgroundColor"/>' property.
		/// </summary>
		public Brush FlatFocusBackgroundColor
		{
			get
			{
				return (Brush)this.GetValue(XamButton.FlatFocusBackgroundColorProperty);
			}
			set
			{
				this.SetValue(XamButton.FlatFocusBackgroundColorProperty, value);
			}
		}
		#endregion //FlatFocusBackgroundColor

		#region FlatFocusElevation

		/// <summary>
		/// Gets/sets the value of the '<see cref="FlatFocusElevation"/>' property.
		/// </summary>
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
		#endregion //FlatFocusElevation

		#region FlatFocusTextColor

		/// <summary>
		/// Gets/sets the value of the '<see cref="FlatFocusTextColor"/>' property.
		/// </summary>
		public Brush FlatFocusTextColor
		{
			get
			{
				return (Brush)this.GetValue(XamButton.FlatFocusTextColorProperty);
			}
			set
			{
				this.SetValue(XamButton.FlatFocusTextColorProperty, value);
			}
		}
		#endregion //FlatFocusTextColor

		#region FlatHoverBackgroundColor

		/// <summary>
		/// Gets/sets the value of the '<see cref="FlatHoverBackgroundColor"/>' property.
		/// </summary>
		public Brush FlatHoverBackgroundColor
		{
			get
			{
				return (Brush)this.GetValue(XamButton.FlatHoverBackgroundColorProperty);
			}
			set
			{
				this.SetValue(XamButton.FlatHoverBackgroundColorProperty, value);
			}
		}
		#endregion //FlatHoverBackgroundColor

		#region FlatHoverElevation

		/// <summary>
		/// Gets/sets the value of the '<see cref="FlatHoverElevation"/>' property.
		/// </summary>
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
		#endregion //FlatHoverElevation

		#region FlatHoverTextColor

		/// <summary>
		/// Gets/sets the value of the '<see cref="FlatHoverTextColor"/>' property.
		/// </summary>
		public Brush FlatHoverTextColor
		{
			get
			{
				return (Brush)this.GetValue(XamButton.FlatHoverTextColorProperty);
			}
			set
			{
				this.SetValue(XamButton.FlatHoverTextColorProperty, value);
			}
		}
		#endregion //FlatHoverTextColor

		#region FlatRestingElevation

		/// <summary>
		/// Gets/sets the value of the '<see cref="FlatRestingElevation"/>' property.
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
		#endregion //FlatRestingElevation

		#region FlatRippleColor

		/// <summary>
		/// Gets/sets the value of the '<see cref="FlatRippleColor"/>' property.
		/// </summary>
		public Brush FlatRippleColor
		{
			get
			{
				return (Brush)this.GetValue(XamButton.FlatRippleColorProperty);
			}
			set
			{
				this.SetValue(XamButton.FlatRippleColorProperty, value);
			}
		}
		#endregion //FlatRippleColor

		#region FlatTextColor

		/// <summary>
		/// Gets/sets the value of the '<see cref="FlatTextColor"/>' property.
		/// </summary>
		public Brush FlatTextColor
		{
			get
			{
				return (Brush)this.GetValue(XamButton.FlatTextColorProperty);
			}
			set
			{
				this.SetValue(XamButton.FlatTextColorProperty, value);
			}
		}
		#endregion //FlatTextColor

		#region FocusBackgroundColor

		/// <summary>
		/// Gets/sets the value of the '<see cref="FocusBackgroundColor"/>' property.
		/// </summary>
		public Brush FocusBackgroundColor
		{
			get
			{
				return (Brush)this.GetValue(XamButton.FocusBackgroundColorProperty);
			}
			set
			{
				this.SetValue(XamButton.FocusBackgroundColorProperty, value);
			}
		}
		#endregion //FocusBackgroundColor

		#region FocusElevation

		/// <summary>
		/// Gets/sets the value of the '<see cref="FocusElevation"/>' property.
		/// </summary>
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
		#endregion //FocusElevation

		#region FocusTextColor

		/// <summary>
		/// Gets/sets the value of the '<see cref="FocusTextColor"/>' property.
		/// </summary>
		public Brush FocusTextColor
		{
			get
			{
				return (Brush)this.GetValue(XamButton.FocusTextColorProperty);
			}
			set
			{
				this.SetValue(XamButton.FocusTextColorProperty, value);
			}
		}
		#endregion //FocusTextColor

		#region FontFamily

		/// <summary>
		/// Gets/sets the value of the '<see cref="FontFamily"/>' property.
		/// </summary>
		public System.Windows.Media.FontFamily FontFamily
		{
			get
			{
				// Font properties reuse Control's own dependency properties rather than new ones.
				// Value inheritance from the visual tree, styles and existing bindings to
				// FontFamily therefore keep working exactly as they do on any Control.
				return (System.Windows.Media.FontFamily)this.GetValue(System.Windows.Controls.Control.FontFamilyProperty);
			}
			set
			{
				this.SetValue(System.Windows.Controls.Control.FontFamilyProperty, value);
			}
		}
		#endregion //FontFamily

		#region FontSize

		/// <summary>
		/// Gets/sets the value of the '<see cref="FontSize"/>' property.
		/// </summary>
		public double FontSize
		{
			get
			{
				// This is the same FontSizeProperty that Control exposes, so setting it here and
				// setting it through a Control reference change one and the same value.
				return (double)this.GetValue(System.Windows.Controls.Control.FontSizeProperty);
			}
			set
			{
				this.SetValue(System.Windows.Controls.Control.FontSizeProperty, value);
			}
		}
		#endregion //FontSize

		#region FontStyle

		/// <summary>
		/// Gets/sets the value of the '<see cref="FontStyle"/>' property.
		/// </summary>
		public System.Windows.FontStyle FontStyle
		{
			get
			{
				return (System.Windows.FontStyle)this.GetValue(System.Windows.Controls.Control.FontStyleProperty);
			}
			set
			{
				this.SetValue(System.Windows.Controls.Control.FontStyleProperty, value);
			}
		}
		#endregion //FontStyle

		#region FontWeight

		/// <summary>
		/// Gets/sets the value of the '<see cref="FontWeight"/>' property.
		/// </summary>
		public System.Windows.FontWeight FontWeight
		{
			get
			{
				return (System.Windows.FontWeight)this.GetValue(System.Windows.Controls.Control.FontWeightProperty);
			}
			set
			{
				this.SetValue(System.Windows.Controls.Control.FontWeightProperty, value);
			}
		}
		#endregion //FontWeight

		#region HoverBackgroundColor

		/// <summary>
		/// Gets/sets the value of the '<see cref="HoverBackgroundColor"/>' property.
		/// </summary>
		public Brush HoverBackgroundColor
		{
			get
			{
				return (Brush)this.GetValue(XamButton.HoverBackgroundColorProperty);
			}
			set
			{
				this.SetValue(XamButton.HoverBackgroundColorProperty, value);
			}
		}
		#endregion //HoverBackgroundColor

		#region HoverElevation

		/// <summary>
		/// Gets/sets the value of the '<see cref="HoverElevation"/>' property.
		/// </summary>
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
		#endregion //HoverElevation

		#region HoverTextColor

		/// <summary>
		/// Gets/sets the value of the '<see cref="HoverTextColor"/>' property.
		/// </summary>
		public Brush HoverTextColor
		{
			get
			{
				return (Brush)this.GetValue(XamButton.HoverTextColorProperty);
			}
			set
			{
				this.SetValue(XamButton.HoverTextColorProperty, value);
			}
		}
		#endregion //HoverTextColor

		#region IconBackgroundColor

		/// <summary>
		/// Gets/sets the value of the '<see cref="IconBackgroundColor"/>' property.
		/// </summary>
		public Brush IconBackgroundColor
		{
			get
			{
				return (Brush)this.GetValue(XamButton.IconBackgroundColorProperty);
			}
			set
			{
				this.SetValue(XamButton.IconBackgroundColorProperty, value);
			}
		}
		#endregion //IconBackgroundColor

		#region IconBorderColor

		/// <summary>
		/// Gets/sets the value of the '<see cref="IconBorderColor"/>' property.
		/// </summary>
		public Brush IconBorderColor
		{
			get
			{
				return (Brush)this.GetValue(XamButton.IconBorderColorProperty);
			}
			set
			{
				this.SetValue(XamButton.IconBorderColorProperty, value);
			}
		}
		#endregion //IconBorderColor

		#region IconBorderWidth

		/// <summary>
		/// Gets/sets the value of the '<see cref="IconBorderWidth"/>' property.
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
		#endregion //IconBorderWidth

		#region IconCornerRadius

		/// <summary>
		/// Gets/sets the value of the '<see cref="IconCornerRadius"/>' property.
		/// </summary>
		public CornerRadius IconCornerRadius
		{
			get
			{
				return (CornerRadius)this.GetValue(XamButton.IconCornerRadiusProperty);
			}
			set
			{
				this.SetValue(XamButton.IconCornerRadiusProperty, value);
			}
		}
		#endregion //IconCornerRadius

		#region IconDisabledBackgroundColor

		/// <summary>
		/// Gets/sets the value of the '<see cref="IconDisabledBackgroundColor"/>' property.
		/// </summary>
		public Brush IconDisabledBackgroundColor
		{
			get
			{
				return (Brush)this.GetValue(XamButton.IconDisabledBackgroundColorProperty);
			}
			set
			{
				this.SetValue(XamButton.IconDisabledBackgroundColorProperty, value);
			}
		}
		#endregion //IconDisabledBackgroundColor

		#region IconDisabledBorderColor

		/// <summary>
		/// Gets/sets the value of the '<see cref="IconDisabledBorderColor"/>' property.
		/// </summary>
		public Brush IconDisabledBorderColor
		{
			get
			{
				return (Brush)this.GetValue(XamButton.IconDisabledBorderColorProperty);
			}
			set
			{
				this.SetValue(XamButton.IconDisabledBorderColorProperty, value);
			}
		}
		#endregion //IconDisabledBorderColor

		#region IconDisabledElevation

		/// <summary>
		/// Gets/sets the value of the '<see cref="IconDisabledElevation"/>' property.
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
		#endregion //IconDisabledElevation

		#region IconDisabledTextColor

		/// <summary>
		/// Gets/sets the value of the '<see cref="IconDisabledTextColor"/>' property.
		/// </summary>
		public Brush IconDisabledTextColor
		{
			get
			{
				return (Brush)this.GetValue(XamButton.IconDisabledTextColorProperty);
			}
			set
			{
				this.SetValue(XamButton.IconDisabledTextColorProperty, value);
			}
		}
		#endregion //IconDisabledTextColor

		#region IconFocusBackgroundColor

		/// <summary>
		/// Gets/sets the value of the '<see cref="IconFocusBackgroundColor"/>' property.
		/// </summary>
		public Brush IconFocusBackgroundColor
		{
			get
			{
				return (Brush)this.GetValue(XamButton.IconFocusBackgroundColorProperty);
			}
			set
			{
				this.SetValue(XamButton.IconFocusBackgroundColorProperty, value);
			}
		}
		#endregion //IconFocusBackgroundColor

		#region IconFocusElevation

		/// <summary>
		/// Gets/sets the value of the '<see cref="IconFocusElevation"/>' property.
		/// </summary>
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
		#endregion //IconFocusElevation

		#region IconFocusTextColor

		/// <summary>
		/// Gets/sets the value of the '<see cref="IconFocusTextColor"/>' property.
		/// </summary>
		public Brush IconFocusTextColor
		{
			get
			{
				return (Brush)this.GetValue(XamButton.IconFocusTextColorProperty);
			}
			set
			{
				this.SetValue(XamButton.IconFocusTextColorProperty, value);
			}
		}
		#endregion //IconFocusTextColor

		#region IconHoverBackgroundColor

		/// <summary>
		/// Gets/sets the value of the '<see cref="IconHoverBackgroundColor"/>' property.
		/// </summary>
		public Brush IconHoverBackgroundColor
		{
			get
			{
				return (Brush)this.GetValue(XamButton.IconHoverBackgroundColorProperty);
			}
			set
			{
				this.SetValue(XamButton.IconHoverBackgroundColorProperty, value);
			}
		}
		#endregion //IconHoverBackgroundColor

		#region IconHoverElevation

		/// <summary>
		/// Gets/sets the value of the '<see cref="IconHoverElevation"/>' property.
		/// </summary>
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
		#endregion //IconHoverElevation

		#region IconHoverTextColor

		/// <summary>
		/// Gets/sets the value of the '<see cref="IconHoverTextColor"/>' property.
		/// </summary>
		public Brush IconHoverTextColor
		{
			get
			{
				return (Brush)this.GetValue(XamButton.IconHoverTextColorProperty);
			}
			set
			{
				this.SetValue(XamButton.IconHoverTextColorProperty, value);
			}
		}
		#endregion //IconHoverTextColor

		#region IconRestingElevation

		/// <summary>
		/// Gets/sets the value of the '<see cref="IconRestingElevation"/>' property.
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
		#endregion //IconRestingElevation

		#region IconRippleColor

		/// <summary>
		/// Gets/sets the value of the '<see cref="IconRippleColor"/>' property.
		/// </summary>
		public Brush IconRippleColor
		{
			get
			{
				return (Brush)this.GetValue(XamButton.IconRippleColorProperty);
			}
			set
			{
				this.SetValue(XamButton.IconRippleColorProperty, value);
			}
		}
		#endregion //IconRippleColor

		#region IconTextColor

		/// <summary>
		/// Gets/sets the value of the '<see cref="IconTextColor"/>' property.
		/// </summary>
		public Brush IconTextColor
		{
			get
			{
				return (Brush)this.GetValue(XamButton.IconTextColorProperty);
			}
			set
			{
				this.SetValue(XamButton.IconTextColorProperty, value);
			}
		}
		#endregion //IconTextColor

		#region Implementation	

				/// <summary>
				/// This returns the readonly field, so it never changes after construction.
				/// </summary>
				internal Infragistics.Controls.Inputs.Implementation.Button Implementation { get { return this._implementation; } }
		#endregion Implementation
				
		#region IsDisabled

		/// <summary>
		/// Gets/sets the value of the '<see cref="IsDisabled"/>' property.
		/// </summary>
		public bool IsDisabled
		{
			get
			{
				// IsDisabled is separate from UIElement.IsEnabled. Setting one does not change the
				// other in the code shown here.
				return (bool)this.GetValue(XamButton.IsDisabledProperty);
			}
			set
			{
				this.SetValue(XamButton.IsDisabledProperty, value);
			}
		}
		#endregion //IsDisabled

		#region IsFocused

		/// <summary>
		/// Gets/sets the value of the '<see cref="IsFocused"/>' property.
		/// </summary>
		public bool IsFocused
		{
			get
			{
				// This is XamButton.IsFocusedProperty, a settable property that hides the
				// read-only UIElement.IsFocused. Callers holding a UIElement reference see
				// keyboard focus instead, and the two values can differ.
				return (bool)this.GetValue(XamButton.IsFocusedProperty);
			}
			set
			{
				this.SetValue(XamButton.IsFocusedProperty, value);
			}
		}
		#endregion //IsFocused

		#region IsFocusStyleEnabled

		/// <summary>
		/// Gets/sets the value of the '<see cref="IsFocusStyleEnabled"/>' property.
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
		#endregion //IsFocusStyleEnabled

		#region IsHover

		/// <summary>
		/// Gets/sets the value of the '<see cref="IsHover"/>' property.
		/// </summary>
		public bool IsHover
		{
			get
			{
				// IsHover is a plain settable value. Nothing in this file ties it to mouse enter
				// or leave.
				return (bool)this.GetValue(XamButton.IsHoverProperty);
			}
			set
			{
				this.SetValue(XamButton.IsHoverProperty, value);
			}
		}
		#endregion //IsHover

		#region InternalObject
		/// <summary>
		/// This is an internal member. Should NOT be used.
		/// </summary>
		/// <returns>This is an internal member. Should NOT be used.</returns>
		[EditorBrowsable(EditorBrowsableState.Never)]
		object IWidgetExternalObject.InternalObject
		{
			get
			{
				// This returns the same object as Implementation. It is exposed only through
				// explicit interface implementation, so callers must cast to IWidgetExternalObject
				// to reach it.
				return this.Implementation;
			}
		}
		#endregion //InternalObject

		#region MinHeight

		/// <summary>
		/// Gets/sets the value of the '<see cref="MinHeight"/>' property.
		/// </summary>
		public double MinHeight
		{
			get
			{
				// This reads XamButton.MinHeightProperty, not FrameworkElement.MinHeightProperty.
				// Code that calls MinHeight through a FrameworkElement reference reaches the base
				// member instead, because the C# member is hidden rather than overridden.
				return (double)this.GetValue(XamButton.MinHeightProperty);
			}
			set
			{
				this.SetValue(XamButton.MinHeightProperty, value);
			}
		}
		#endregion //MinHeight

		#region MinWidth

		/// <summary>
		/// Gets/sets the value of the '<see cref="MinWidth"/>' property.
		/// </summary>
		public double MinWidth
		{
			get
			{
				// This reads XamButton.MinWidthProperty, not FrameworkElement.MinWidthProperty. A
				// FrameworkElement-typed caller gets the base property.
				return (double)this.GetValue(XamButton.MinWidthProperty);
			}
			set
			{
				this.SetValue(XamButton.MinWidthProperty, value);
			}
		}
		#endregion //MinWidth

		#region OutlinedBackgroundColor

		/// <summary>
		/// Gets/sets the value of the '<see cref="OutlinedBackgroundColor"/>' property.
		/// </summary>
		public Brush OutlinedBackgroundColor
		{
			get
			{
				return (Brush)this.GetValue(XamButton.OutlinedBackgroundColorProperty);
			}
			set
			{
				this.SetValue(XamButton.OutlinedBackgroundColorProperty, value);
			}
		}
		#endregion //OutlinedBackgroundColor

		#region OutlinedBorderColor

		/// <summary>
		/// Gets/sets the value of the '<see cref="OutlinedBorderColor"/>' property.
		/// </summary>
		public Brush OutlinedBorderColor
		{
			get
			{
				return (Brush)this.GetValue(XamButton.OutlinedBorderColorProperty);
			}
			set
			{
				this.SetValue(XamButton.OutlinedBorderColorProperty, value);
			}
		}
		#endregion //OutlinedBorderColor

		#region OutlinedBorderWidth

		/// <summary>
		/// Gets/sets the value of the '<see cref="OutlinedBorderWidth"/>' property.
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
		#endregion //OutlinedBorderWidth

		#region OutlinedCornerRadius

		/// <summary>
		/// Gets/sets the value of the '<see cref="OutlinedCornerRadius"/>' property.
		/// </summary>
		public CornerRadius OutlinedCornerRadius
		{
			get
			{
				return (CornerRadius)this.GetValue(XamButton.OutlinedCornerRadiusProperty);
			}
			set
			{
				this.SetValue(XamButton.OutlinedCornerRadiusProperty, value);
			}
		}
		#endregion //OutlinedCornerRadius

		#region OutlinedDisabledBackgroundColor

		/// <summary>
		/// Gets/sets the value of the '<see cref="OutlinedDisabledBackgroundColor"/>' property.
		/// </summary>
		public Brush OutlinedDisabledBackgroundColor
		{
			get
			{
				return (Brush)this.GetValue(XamButton.OutlinedDisabledBackgroundColorProperty);
			}
			set
			{
				this.SetValue(XamButton.OutlinedDisabledBackgroundColorProperty, value);
			}
		}
		#endregion //OutlinedDisabledBackgroundColor

		#region OutlinedDisabledBorderColor

		/// <summary>
		/// Gets/sets the value of the '<see cref="OutlinedDisabledBorderColor"/>' property.
		/// </summary>
		public Brush OutlinedDisabledBorderColor
		{
			get
			{
				return (Brush)this.GetValue(XamButton.OutlinedDisabledBorderColorProperty);
			}
			set
			{
				this.SetValue(XamButton.OutlinedDisabledBorderColorProperty, value);
			}
		}
		#endregion //OutlinedDisabledBorderColor

		#region OutlinedDisabledElevation

		/// <summary>
		/// Gets/sets the value of the '<see cref="OutlinedDisabledElevation"/>' property.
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
		#endregion //OutlinedDisabledElevation

		#region OutlinedDisabledTextColor

		/// <summary>
		/// Gets/sets the value of the '<see cref="OutlinedDisabledTextColor"/>' property.
		/// </summary>
		public Brush OutlinedDisabledTextColor
		{
			get
			{
				return (Brush)this.GetValue(XamButton.OutlinedDisabledTextColorProperty);
			}
			set
			{
				this.SetValue(XamButton.OutlinedDisabledTextColorProperty, value);
			}
		}
		#endregion //OutlinedDisabledTextColor

		#region OutlinedFocusBackgroundColor

		/// <summary>
		/// Gets/sets the value of the '<see cref="OutlinedFocusBackgroundColor"/>' property.
		/// </summary>
		public Brush OutlinedFocusBackgroundColor
		{
			get
			{
				return (Brush)this.GetValue(XamButton.OutlinedFocusBackgroundColorProperty);
			}
			set
			{
				this.SetValue(XamButton.OutlinedFocusBackgroundColorProperty, value);
			}
		}
		#endregion //OutlinedFocusBackgroundColor

		#region OutlinedFocusElevation

		/// <summary>
		/// Gets/sets the value of the '<see cref="OutlinedFocusElevation"/>' property.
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
		#endregion //OutlinedFocusElevation

		#region OutlinedFocusTextColor

		/// <summary>
		/// Gets/sets the value of the '<see cref="OutlinedFocusTextColor"/>' property.
		/// </summary>
		public Brush OutlinedFocusTextColor
		{
			get
			{
				return (Brush)this.GetValue(XamButton.OutlinedFocusTextColorProperty);
			}
			set
			{
				this.SetValue(XamButton.OutlinedFocusTextColorProperty, value);
			}
		}
		#endregion //OutlinedFocusTextColor

    #endregion Properties

	}
}
