/*
 * Models a ripple and hover effect for a control and drives a RippleView created in the
 * constructor. User-set RippleColor and HoverColor feed the derived ActualRippleColor and
 * ActualHoverColor, falling back to shared default brushes when null. Changes to the derived hover
 * color refresh the view. OnEnter and OnLeave apply or remove the hover color according to
 * IsDisabled and IsHoverEnabled. StartRipple sizes a circle from the target bounds, plays a
 * two-frame key-frame animation lasting RippleDuration, and removes the element once the animation
 * finishes. Export captures the effective colors and flags for a visual model.
 */
using System;
using System.Linq;
using System.Collections.Generic;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Media;
using System.ComponentModel;
using System.Runtime;
using System.Runtime.CompilerServices;
using Infragistics;

namespace Infragistics.Controls.Inputs.Implementation
{
	/// <summary>
	/// Represents the model of a ripple and hover effect.
	/// </summary>
	[UwpWidget("XamRipple")]
	[WpfWidget("XamRipple")]
	[Widget("Ripple")]
	[WidgetElement]
	[WidgetDependencyProperty]
	[XamWrapper()]
	[MainWidget("Ripple")]
	[TSWidget("XRipple")]
	[JsonAPIWidget("Ripple")]
	[TSClientName("XRipple", AllowObfuscation = true)]
	[BlazorIgnore]
	internal class Ripple : System.Runtime.CompilerServices.IWidgetInternalObject, System.ComponentModel.INotifyPropertyChanged
	{
		#region Members

		internal XamRipple ExternalObject;

		private object _eventSource;
		/// <summary>
		/// Shared static brushes, black with alpha 40 for hover and alpha 189 for the ripple. They
		/// are used both as starting values and as fallbacks when the user color is null.
		/// </summary>
		internal static Brush DefaultHoverColor = BrushUtil.FromArgb(40, 0, 0, 0);
		internal static Brush DefaultRippleColor = BrushUtil.FromArgb(189, 0, 0, 0);

		private Brush _actualHoverColor = DefaultHoverColor;
		/// <summary>
		/// Tracks animations still playing; each StartRipple appends one and removes its own node
		/// when it finishes, so several ripples can overlap.
		/// </summary>
		LinkedList<IKeyFrameAnimation> _animationQueue = new LinkedList<IKeyFrameAnimation>();

		private Brush _actualRippleColor = DefaultRippleColor;
		/// <summary>
		/// Default value passed as the animation Duration in RippleAnimationTiming.
		/// </summary>
		private double _rippleDuration = 600;

		#endregion

		#region Overrides

		#region CreateExternalObject

		internal virtual Infragistics.Controls.Inputs.XamRipple CreateExternalObject()
		{
			XamRipple ret = new XamRipple(this);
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

		#endregion //CreateExternalObject

		#endregion //Overrides

		#region Constructor

		/// <summary>
		/// Initializes a new instance of the <see cref="Ripple"/> class.
		/// </summary>
		public Ripple()
		{
			// The view gets its Model before OnInit runs, so it can reach the model during
			// initialization; View must be set here because the members below call it without a
			// null check.
			RippleView view = new RippleView();
			view.Model = this;
			this.View = view;
			this.View.OnInit();
		}

		#endregion //Constructor

		#region View

		/// <summary>
		/// Gets or sets the associated <see cref="View"/>.
		/// </summary>
		protected internal IRippleView View
		{
			get;
			set;
		}
		#endregion //View

		#region Methods

		#region OnPropertyChanged

		protected void OnPropertyChanged(string propertyName, object oldValue, object newValue)
		{
			// PropertyChanged listeners are notified before PropertyUpdatedOverride runs. So when
			// RippleColor changes, listeners see that change before ActualRippleColor is
			// recalculated and raises its own notification.
			if (PropertyChanged != null)
			{
				PropertyChanged(this, new PropertyChangedEventArgs(propertyName));
			}
			this.PropertyUpdatedOverride(propertyName, oldValue, newValue);
		}

		#endregion

		#region PropertyUpdatedOverride

		protected virtual void PropertyUpdatedOverride(string propertyName, object oldValue, object newValue)
		{
			if (propertyName == RippleColorPropertyName)
			{
				// Example: setting RippleColor to null makes ActualRippleColor the default brush;
				// if it already was the default, its setter sees no change and UpdateRippleElement
				// is not reached.
				this.ActualRippleColor = (this.RippleColor != null) ? this.RippleColor : Ripple.DefaultRippleColor;
			}
			else if (propertyName == HoverColorPropertyName)
			{
				this.ActualHoverColor = (this.HoverColor != null) ? this.HoverColor : Ripple.DefaultHoverColor;
			}
			else if (propertyName == EventSourcePropertyName)
			{
				// A source set before the view is ready is not passed on here; OnViewReady later
				// calls OnEventSourceChanged unconditionally.
				if (this.View.Ready())
				{
					this.View.OnEventSourceChanged();
				}
			}
			else if (propertyName == ActualRippleColorPropertyName)
			{
				this.UpdateRippleElement();
			}
			else if (propertyName == ActualHoverColorPropertyName)
			{
				this.UpdateHoverElement();
			}
		}
		#endregion

		#region UpdateHoverElement
		private void UpdateHoverElement()
		{
			// Disabled takes precedence over the hover color: the view's hover color is removed
			// instead of updated.
			if (this.IsDisabled)
			{
				this.View.RemoveHoverColor();
			}
			else
			{
				this.View.UpdateHoverElement();
			}
		}
		#endregion

		#region UpdateRippleElement
		private void UpdateRippleElement()
		{

		}
		#endregion

		#region IsHovered
		/// <summary>
		/// Plain flag with no change notification, set by OnEnter and OnLeave.
		/// </summary>
		internal bool IsHovered { get; set; }
		#endregion

		#region OnEnter
		internal void OnEnter()
		{
			this.IsHovered = true;

			// IsHovered is set even when disabled; if the ripple is not disabled and hover is not
			// enabled, the view is left unchanged.
			if (this.IsDisabled)
			{
				this.View.RemoveHoverColor();
			}
			else if (this.IsHoverEnabled)
			{
				this.View.SetHoverColor();
			}
		}
		#endregion

		#region OnLeave
		internal void OnLeave()
		{
			this.IsHovered = false;

			// Leaving removes the hover color if hover is enabled or the ripple is disabled; with
			// both false the view is left untouched.
			if (this.IsHoverEnabled || this.IsDisabled)
			{
				this.View.RemoveHoverColor();
			}
		}
		#endregion




		#region EventSource

		internal const string EventSourcePropertyName = "EventSource";

		/// <summary>
		/// Gets or sets the <see cref="Ripple.EventSource"/> for the current control.
		/// </summary>
		public object EventSource
		{
			get
			{
				return this._eventSource;
			}
			set
			{
				var oldValue = this._eventSource;
				this._eventSource = value;
				// Compared by reference because the field is typed object, so a different but
				// equal source still counts as a change.
				if (oldValue != this._eventSource)
				{
					this.OnPropertyChanged(EventSourcePropertyName, oldValue, value);
				}
			}
		}
		#endregion
		#region RippleColor

		internal const string RippleColorPropertyName = "RippleColor";

		private Brush _rippleColor;

		/// <summary>
		/// Gets or sets the <see cref="Ripple.RippleColor"/> for the current control.
		/// </summary>		
		public Brush RippleColor
		{
			get
			{
				return this._rippleColor;
			}
			set
			{
				var oldValue = this._rippleColor;
				this._rippleColor = value;
				// Setting the same brush again reports nothing and leaves ActualRippleColor as it
				// is.
				if (oldValue != this._rippleColor)
				{
					this.OnPropertyChanged(RippleColorPropertyName, oldValue, value);
				}
			}
		}
		#endregion
		#region HoverColor

		internal const string HoverColorPropertyName = "HoverColor";

		private Brush _hoverColor;

		/// <summary>
		/// Gets or sets the hover color to be applied.
		/// </summary>
		public Brush HoverColor
		{
			get
			{
				return this._hoverColor;
			}
			set
			{
				var oldValue = this._hoverColor;
				this._hoverColor = value;
				if (oldValue != this._hoverColor)
				{
					this.OnPropertyChanged(HoverColorPropertyName, oldValue, value);
				}
			}
		}
		#endregion
		#region ActualHoverColor

		internal const string ActualHoverColorPropertyName = "ActualHoverColor";

		/// <summary>
		/// Gets or sets the <see cref="Ripple.ActualHoverColor"/> for the current control.
		/// </summary>
		public Brush ActualHoverColor
		{
			get
			{
				return this._actualHoverColor;
			}
			// Only this class sets it, from HoverColor or the default, so it never stays null
			// after a HoverColor change.
			internal set
			{
				var oldValue = this._actualHoverColor;
				this._actualHoverColor = value;
				if (oldValue != this._actualHoverColor)
				{
					this.OnPropertyChanged(ActualHoverColorPropertyName, oldValue, value);
				}
			}
		}
		#endregion

		#region StartRipple
		internal void StartRipple(double x, double y, double width, double height)
		{
			// A disabled ripple creates no element and no animation.
			if (this.IsDisabled)
				return;

			// The radius is half the larger side, and the circle is centered on the point.
			// Example: width 100, height 40, x 30 and y 10 give radius 50, left -20 and top -40.
			double radius = Math.Max(width, height) / 2.0;
			double left = x - radius;
			double top = y - radius;

			// Centered mode ignores x and y and places the element at 0, 0 with the same radius.
			if (IsCentered)
			{
				left = 0;
				top = 0;
			}

			var ele = this.View.CreateRippleElement(left, top, radius);
			var anim = CreateRippleAnimation(ele);
			this._animationQueue.AddLast(anim);
			// The node is captured now because later ripples append after it; removing this exact
			// node leaves the others in the queue.
			var node = this._animationQueue.Last;

			anim.Play();
			// The continuation is scheduled on the current synchronization context, so StartRipple
			// must run on a thread that has one, since FromCurrentSynchronizationContext throws
			// otherwise. The continuation commits the final styles, dequeues this animation and
			// removes its element.
			anim.Finished.ContinueWith((t) =>
			{
				anim.CommitStyles();
				this._animationQueue.Remove(node);
				this.View.RemoveRippleElement(ele);
			}, System.Threading.Tasks.TaskScheduler.FromCurrentSynchronizationContext());
		}
		#endregion

		#region CreateRippleAnimation

		private IKeyFrameAnimation CreateRippleAnimation(object ele)
		{
			// Timing is read once per ripple, so a RippleDuration change only affects ripples
			// started afterwards.
			var timing = RippleAnimationTiming;
			// Two frames, from opacity 0.5 at scale 0.3 to opacity 0 at scale 2, so the circle
			// grows past its size while fading out.
			var anim = KeyFrameAnimationFactory.Instance.CreateAnimation(
				this.View.CreateRippleEffect(ele, timing)
					.AddFrame(new AnimationKeyFrameProperty(UIElementPropertyId.Opacity, 0.500),
							  new AnimationKeyFrameProperty(UIElementPropertyId.Render_Transform, new ScaleTransform() { ScaleX = 0.3, ScaleY = 0.3 }))
					.AddFrame(new AnimationKeyFrameProperty(UIElementPropertyId.Opacity, 0.000),
							  new AnimationKeyFrameProperty(UIElementPropertyId.Render_Transform, new ScaleTransform() { ScaleX = 2.000, ScaleY = 2.000 })));
			return anim;
		}
		#endregion // CreateRippleAnimation

		#endregion // Methods

		#region Internal functionality

	


		#region ActualRippleColor

		internal const string ActualRippleColorPropertyName = "ActualRippleColor";

		/// <summary>
		/// Gets or sets the <see cref="Ripple.ActualRippleColor"/> for the current control.
		/// </summary>
		public Brush ActualRippleColor
		{
			get
			{
				return this._actualRippleColor;
			}
			// Private setter: only PropertyUpdatedOverride sets it, from RippleColor or the
			// default.
			private set
			{
				var oldValue = this._actualRippleColor;
				this._actualRippleColor = value;
				if (oldValue != this._actualRippleColor)
				{
					this.OnPropertyChanged(ActualRippleColorPropertyName, oldValue, value);
				}
			}
		}
		#endregion

		#region RippleDuration

		internal const string RippleDurationPropertyName = "RippleDuration";

		/// <summary>
		/// Gets or sets the <see cref="Ripple.RippleDuration"/> for the current control.
		/// </summary>
		public double RippleDuration
		{
			get
			{
				return this._rippleDuration;
			}
			set
			{
				var oldValue = this._rippleDuration;
				this._rippleDuration = value;
				if (oldValue != this._rippleDuration)
				{
					// No handler in PropertyUpdatedOverride reacts to this name;
					// RippleAnimationTiming picks up the new value on the next ripple.
					this.OnPropertyChanged(RippleDurationPropertyName, oldValue, value);
				}
			}
		}
		#endregion
		#region IsDisabled

		internal const string IsDisabledPropertyName = "IsDisabled";

		private bool _isDisabled;
		/// <summary>
		/// Gets or sets whether the ripple is disabled.
		/// </summary>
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
					// Changing this only reports the change; the view's hover state follows on the
					// next OnEnter, OnLeave or hover color change.
					this.OnPropertyChanged(IsDisabledPropertyName, oldValue, value);
				}
			}
		}
		#endregion
		#region IsCentered

		internal const string IsCenteredPropertyName = "IsCentered";

		private bool _isCentered;
		/// <summary>
		/// Gets or sets whether to display centered ripple.
		/// </summary>
		public bool IsCentered
		{
			get
			{
				return this._isCentered;
			}
			set
			{
				var oldValue = this._isCentered;
				this._isCentered = value;
				if (oldValue != this._isCentered)
				{
					this.OnPropertyChanged(IsCenteredPropertyName, oldValue, value);
				}
			}
		}
		#endregion
		#region IsHoverEnabled

		internal const string IsHoverEnabledPropertyName = "IsHoverEnabled";

		private bool _isHoverEnabled;
		/// <summary>
		/// Gets or sets whether to display hover color.
		/// </summary>
		public bool IsHoverEnabled
		{
			get
			{
				return this._isHoverEnabled;
			}
			set
			{
				var oldValue = this._isHoverEnabled;
				this._isHoverEnabled = value;
				if (oldValue != this._isHoverEnabled)
				{
					this.OnPropertyChanged(IsHoverEnabledPropertyName, oldValue, value);
				}
			}
		}
		#endregion


		#region OnViewReady

		internal void OnViewReady()
		{
			// When the view reports readiness, this passes on whatever EventSource was set before
			// then.
			this.View.OnEventSourceChanged();
		}
		#endregion

		#region RippleAnimationTiming
		private AnimationKeyFrameEffectTiming RippleAnimationTiming
		{
			get
			{
				// A new timing object each time, using the current RippleDuration with linear-in
				// easing.
				var timing = new AnimationKeyFrameEffectTiming()
				{
					Duration = this.RippleDuration,
					Easing = KeyFrameEffectEasing.LinearIn
				};

				return timing;
			}
		}
		#endregion // RippleAnimationTiming

		#region PropertyChanged

		public event System.ComponentModel.PropertyChangedEventHandler PropertyChanged;

		#endregion // PropertyChanged

		#endregion //Internal functionality

		#region OnDetachedFromUI
        [DontObfuscate]
        public void OnDetachedFromUI()
		{
			this.View.OnDetachedFromUI();
		}
		#endregion
		#region OnAttachedToUI
        [DontObfuscate]
        public void OnAttachedToUI()
		{
			this.View.OnAttachedToUI();
		}
		#endregion
		#region IsValid
		/// <summary>
		/// Returns whether the associated view is ready.
		/// </summary>
		protected virtual bool IsValid()
		{
			return this.View.Ready();
		}
		#endregion
        #region ExportVisualModel
        /// <summary>
        /// Creates and returns the ripple in object form tailored for exporting.
        /// </summary>
        [JAVASuppressWidgetMember()]
        public Infragistics.Controls.Inputs.ExportData.RippleVisualModelExport ExportVisualModel()
		{
			return this.Export();
		}
        /// <summary>
        /// Creates and returns the ripple in serialized form tailored for exporting.
        /// </summary>		
        public string ExportSerializedVisualModel()
		{
			return this.Export().Serialize();
		}
        internal Infragistics.Controls.Inputs.ExportData.RippleVisualModelExport Export()
		{
			// Exports the effective colors converted by AppearanceHelper rather than the user-set
			// RippleColor and HoverColor, so null user colors show up as the defaults.
			return new Infragistics.Controls.Inputs.ExportData.RippleVisualModelExport()
                {                    
                    ActualHoverColor = AppearanceHelper.FromBrushExtended(this.ActualHoverColor),
                    ActualRippleColor = AppearanceHelper.FromBrushExtended(this.ActualRippleColor),
                    RippleDuration = this.RippleDuration,
                    IsDisabled = this.IsDisabled,
                    IsCentered = this.IsCentered,
                    IsHoverEnabled = this.IsHoverEnabled
                };
        }        
		#endregion

        #region ProvideContainer

        /// <summary>
        /// Called when the container for the ripple is provided.
        /// </summary>	
        /// <param name="container"></param>        
        public void ProvideContainer(object container)
        {
            // The container is handed to the view unchanged.
            this.View.OnContainerProvided(container);
        }
        #endregion
    }

}
