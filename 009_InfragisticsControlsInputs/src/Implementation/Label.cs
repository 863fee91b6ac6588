/*
 * Implements a text label that can float above an input and change colour when highlighted. It
 * keeps its state in change-notifying properties and hands all drawing to a view object created in
 * the constructor. Each property setter here raises a change only when the new value differs, and
 * PropertyUpdatedOverride routes each change by name. Colour and style inputs are resolved against
 * theme defaults into Actual* values, density changes resize the view, and IsShifted or
 * IsHighlighted changes play keyframe animations forwards or backwards. The two animations are
 * built lazily from the current size, density, shift type and colours, so a change to those inputs
 * discards them or marks them dirty for a rebuild.
 */
using System;
using System.Linq;
using System.Windows.Media;
using System.Runtime.CompilerServices;
using I_KeyFrame = Infragistics.KeyFrameAnimationFactory;
using I_ValueAnimation = Infragistics.IKeyFrameAnimation;
using K_AnimEffect = Infragistics.AnimationKeyFrameEffectTiming;
using I_AnimProp = Infragistics.AnimationKeyFrameProperty;
using I_AnimEasing = Infragistics.KeyFrameEffectEasing;
using I_TaskSchedulerStatic = System.Threading.Tasks.TaskScheduler;
using I_AnimPlayState = Infragistics.KeyFrameAnimationPlayState;

using System.Threading.Tasks;
namespace Infragistics.Controls.Inputs.Implementation
{
	/// <summary>
	/// Base class for a label which has a provision to float up and show the bottom border theme when a control is focused.
	/// </summary>
	[WpfWidget("XamLabel")]
	[UwpWidget("XamLabel")]
	[Widget("Label"), WidgetElement, WidgetDependencyProperty, XamWrapper, MainWidget("Label"), TSWidget("XLabel"), JsonAPIWidget("Label")]
	[TSClientName("XLabel", AllowObfuscation = true)]
	[BlazorIgnore]
	internal class Label : InputGroupItem
	{
        #region Constructors
        /// <summary>
        /// Creates the view and sets its Model back-reference before assigning View and calling
        /// OnInit, so the view is already linked to this label when it initialises. Every later
        /// method uses View without a null check.
        /// </summary>
        public Label()
		{
            LabelView v = new LabelView();
			v.Model = this;
			this.View = v;
            this.View.OnInit();
		}
        #endregion Constructors

        #region BaseTheme


        #region Internal

        internal const string BaseThemePropertyName = "BaseTheme";

		/// <summary>
		/// Backing field for BaseTheme. A change runs UpdateDefaults, which rewrites the static
		/// default brushes, and then re-resolves this label's Actual* colours.
		/// </summary>
		Infragistics.Controls.Theming.Implementation.BaseControlTheme _baseTheme;


        /// <summary>
        /// When true, OnIsShiftedChanged and OnIsHighlightedChanged return before building or
        /// playing any animation. A shift change is still passed to the view first.
        /// </summary>
        internal bool DisableAnimations;

        #endregion Internal

		#region Public
		/// <summary>
		/// Gets or sets the theme for the inputs.
		/// </summary>
		public Infragistics.Controls.Theming.Implementation.BaseControlTheme BaseTheme
		{
			get
			{
                return this._baseTheme;
			}
			set
			{
                // The old value is captured before assignment so the notification can carry both
                // values. Assigning the theme already held raises nothing.
                var oldValue = _baseTheme;
                _baseTheme = value;
                if (oldValue !=  _baseTheme)
                {
                    this.OnPropertyChanged(Label.BaseThemePropertyName, oldValue, value);
                }
				
			}
		}
		#endregion //Public


        #region Protected/Internal
        /// <summary>
        /// Receives every visual update from the label. It is assigned once, in the constructor.
        /// </summary>
        [DontObfuscate]
        protected internal ILabelView View { get; set; }

        #endregion //Protected/Internal
        #endregion BaseTheme


        #region Animations
        /// <summary>
        /// Built lazily by EnsureAnimations and set back to null whenever it must be rebuilt, so
        /// null means "build on next use".
        /// </summary>
        I_ValueAnimation _labelShiftAnimation;
        I_ValueAnimation _labelHighlightAnimation;
        /// <summary>
        /// Set when an input the animation captured at build time changes while it is still
        /// playing. LabelShiftAnimationContinueWith then discards the animation once it ends rather
        /// than mid-play.
        /// </summary>
        bool _labelShiftAnimationDirty;
        bool _labelHighlightAnimationDirty;

        /// <summary>
        /// Returns a new timing object on each read, with a duration of 300 and sine-in easing.
        /// Both animations use it, so the shift and the colour change run in step.
        /// </summary>
        K_AnimEffect LabelShiftAnimationTiming
        {
            get
            {
                return new K_AnimEffect
                {
                    Duration = 300,
                    Easing = I_AnimEasing.InSine
                };
            }
        }

        /// <summary>
        /// Makes sure the view has its animation factory, then builds whichever animation is null.
        /// Positions, scale, background and colours are baked in at build time, so later changes
        /// only show once the animation is discarded and rebuilt.
        /// </summary>
        void EnsureAnimations()
        {
            
            this.View.EnsureAnimationFactory();

            if (this._labelShiftAnimation == null)
            {
                // The start frame places the label at the view's rest position at full scale.
                var tfStartFrame = new System.Windows.Media.TransformGroup();
                tfStartFrame.Children.Add(new System.Windows.Media.TranslateTransform() { Y = this.View.GetRestPosition() });
                tfStartFrame.Children.Add(new System.Windows.Media.ScaleTransform() { ScaleX = 1, ScaleY = 1 });


                // Correct the ratio of shifting
                
                double marginTop = -(View.GetCurrentHeight() * 1.3);
                // The density picks the factor applied to the current height. For a height of 20:
                // Minimal or any unlisted density gives -26, Compact gives -21, Cozy gives -20.2
                // and Comfortable gives -21.
                if (this.ActualDensity == Theming.Implementation.ControlDisplayDensity.Compact)
                {
                    marginTop = -(View.GetCurrentHeight() * 1.05);
                }

                if (this.ActualDensity == Theming.Implementation.ControlDisplayDensity.Cozy)
                {
                    marginTop = -(View.GetCurrentHeight() * 1.01);
                }
                if (this.ActualDensity == Theming.Implementation.ControlDisplayDensity.Comfortable)
                {
                    marginTop = -(View.GetCurrentHeight() * 1.05);
                }

                var tfToFrame = new System.Windows.Media.TransformGroup();
				// Only the Border shift type uses the density-based offset. Any other type moves
				// up by 0.65 of the height, for example -13 for a height of 20.
				tfToFrame.Children.Add(new System.Windows.Media.TranslateTransform() { Y = (this.ShiftType == LabelShiftType.Border ? marginTop : -(View.GetCurrentHeight() * .65)) });
                // The shifted label is drawn at three quarters of its rest size.
                tfToFrame.Children.Add(new System.Windows.Media.ScaleTransform() { ScaleX = .75, ScaleY = .75 });

                // Both frames also animate the background alpha. It starts at 0 and ends at 0xFF
                // for Border, or stays at 0 for other shift types, so only a Border shift gets an
                // opaque backing behind the text.
                this._labelShiftAnimation = I_KeyFrame.Instance.CreateAnimation(this.View.CreateLabelShiftAnimationEffect(this.LabelShiftAnimationTiming)
                        .AddFrame(new[]{
                            new I_AnimProp(UIElementPropertyId.Transform, tfStartFrame),
                                new I_AnimProp(UIElementPropertyId.Background, BrushUtil.FromArgb(0,  0xFF, 0xFF, 0xFF))
                        })
                        .AddFrame(new[]{
                            new I_AnimProp(UIElementPropertyId.Transform, tfToFrame),
                                new I_AnimProp(UIElementPropertyId.Background,
                                    BrushUtil.FromArgb( this.ShiftType == LabelShiftType.Border ? (byte)0xFF: (byte)0, 0xFF, 0xFF, 0xFF))
                        })
                );
            }

            if (this._labelHighlightAnimation == null)
            {
                // Fades the foreground from ActualTextColor to ActualHighlightTextColor as they
                // are at build time. For a later colour change to take effect, this animation has
                // to be discarded, which PropertyUpdatedOverride arranges.
                this._labelHighlightAnimation = I_KeyFrame.Instance.CreateAnimation(this.View.CreateLabelColorAnimationEffect(this.LabelShiftAnimationTiming)
                    .AddFrame(new[]{
                            new I_AnimProp(UIElementPropertyId.Foreground, this.ActualTextColor)
                    })
                    .AddFrame(new[]{
                            new I_AnimProp(UIElementPropertyId.Foreground, this.ActualHighlightTextColor)
                    })
                );
            }
        }

		/// <summary>
		/// The sign of direction is the target and the sign of PlaybackRate is the current way of
		/// play. If they disagree, Reverse turns the animation around; otherwise Play runs it in
		/// its current way. For example, unshifting gives direction -1, so a positive rate leads to
		/// Reverse. A rate of zero always falls through to Play.
		/// </summary>
		private void PlayInDirection(I_ValueAnimation a, double direction)
		{
			if ((direction > 0 && a.PlaybackRate < 0) || (direction < 0 && a.PlaybackRate > 0))
			{
				a.Reverse();

				// While SetIsShifted suppresses animation, this jumps to the end and commits at
				// once, so the final state appears with no visible motion. The flag is checked for
				// both animations, not only the shift.
				if (shiftedAnimationSuspended)
				{
					a.Finish();
					LabelShiftAnimationContinueWith(a);
				}
				else
				{
					// Otherwise the commit waits for Finished. The continuation is scheduled on
					// the caller's synchronization context, so it runs on the thread that started
					// the animation. FromCurrentSynchronizationContext throws if the calling
					// thread has no context.
					a.Finished.ContinueWith(t =>
					{
						this.LabelShiftAnimationContinueWith(a);
					}, I_TaskSchedulerStatic.FromCurrentSynchronizationContext());
				}
			}
			else
			{
				a.Play();

				if (shiftedAnimationSuspended)
				{
					a.Finish();
					LabelShiftAnimationContinueWith(a);
				}
				else
				{
					a.Finished.ContinueWith(t =>
					{
						this.LabelShiftAnimationContinueWith(a);
					}, I_TaskSchedulerStatic.FromCurrentSynchronizationContext());
				}
			}
		}

		/// <summary>
		/// CommitStyles writes the final frame values onto the element so they stay after the
		/// animation ends. A dirty animation is then dropped so the next EnsureAnimations rebuilds
		/// it from current values.
		/// </summary>
		private void LabelShiftAnimationContinueWith(Infragistics.IKeyFrameAnimation a)
		{
			a.CommitStyles();

			if (a == this._labelShiftAnimation && this._labelShiftAnimationDirty)
			{
				this._labelShiftAnimation = null;

				// When the dirty mark came from a size change, the shift is replayed at once with
				// a freshly built animation so the label lands at the offset for the new size. The
				// flag is cleared first, so the replay's own completion does not start another
				// replay.
				if (this._dirtyFromSizeChange)
				{
					this._dirtyFromSizeChange = false;
					OnIsShiftedChanged();
				}
			}

			if (a == this._labelHighlightAnimation && this._labelHighlightAnimationDirty)
			{
				this._labelHighlightAnimation = null;
			}
		}
		/// <summary>
		/// Set by DirtyShiftAnimation when the shift animation cannot simply be discarded and must
		/// be replayed once it ends.
		/// </summary>
		bool _dirtyFromSizeChange;

        /// <summary>
        /// Routes each property change by name after the base class has handled it.
        /// </summary>
        protected override void PropertyUpdatedOverride(string propertyName, object oldValue, object newValue)
        {
            base.PropertyUpdatedOverride(propertyName, oldValue, newValue);

            switch(propertyName)
            {
                case Label.BaseThemePropertyName:
                    // The defaults must be updated before UpdateLabelTheme, because that method
                    // reads them.
                    this.UpdateDefaults(this.BaseTheme);
                    this.UpdateLabelTheme();
                    break;
                case Label.TextColorPropertyName:
                case Label.HoverTextColorPropertyName:
                case Label.TextStylePropertyName:
                case Label.HighlightTextColorPropertyName:
                case Label.HoverHighlightTextColorPropertyName:
                    // Only the requested values changed, so the Actual* values are re-resolved.
                    // Their setters then raise the Actual* names handled below.
                    this.UpdateLabelTheme();
                    break;

                case Label.ActualTextColorPropertyName:
                case Label.ActualHoverTextColorPropertyName:
                case Label.ActualTextStylePropertyName:
                case Label.ActualHighlightTextColorPropertyName:
                case Label.ActualHoverHighlightTextColorPropertyName:

                    //This is necessary for situations when the label style comes late but is specified up front
                    //the shift animation needs to end up with the correct colored text for the label.
                    if (this._labelShiftAnimation != null)
                    {
                        if (this._labelShiftAnimation.PlayState == I_AnimPlayState.Finished)
                        {
                            this._labelShiftAnimation = null;
                        }
                        else
                        {
                            this._labelShiftAnimationDirty = true;
                        }
                    }

                    if (this._labelHighlightAnimation != null)
                    {
                        if (this._labelHighlightAnimation.PlayState == I_AnimPlayState.Finished)
                        {
                            this._labelHighlightAnimation = null;
                        }
                        else
                        {
                            this._labelHighlightAnimationDirty = true;
                        }
                    }

                    // Pushes the resolved text style and text colour to the view.
                    this.UpdateLabel();
                    break;

                case Label.TextPropertyName:
                    this.View.UpdateLabelText();
                    break;
                case Label.DensityPropertyName:
                    // Auto resolves to Minimal; any other density is used as it is.
                    this.ActualDensity = this.Density == Theming.Implementation.ControlDisplayDensity.Auto ? Theming.Implementation.ControlDisplayDensity.Minimal : this.Density;
                    break;
                case Label.ActualDensityPropertyName:
                    // The view is resized and the shift position refreshed, since the floated
                    // offset is derived from the label's height and density.
                    this.View.UpdateSize();
                    this.View.UpdateShiftPosition();
                    break;
                case Label.InputGroupPropertyName:
                    this.View.UpdateShiftPosition();
                    break;

                case Label.IsHighlightedPropertyName:
                    this.OnIsHighlightedChanged();
                    break;

                case Label.IsShiftedPropertyName:
                    this.OnIsShiftedChanged();
                    break;
                case Label.ShiftTypePropertyName:
                    // The shift animation's end offset and background depend on ShiftType, so it
                    // gets the same discard-or-dirty handling before the view repositions.
                    if (this._labelShiftAnimation != null)
                    {
                        if (this._labelShiftAnimation.PlayState == I_AnimPlayState.Finished)
                        {
                            this._labelShiftAnimation = null;
                        }
                        else
                        {
                            this._labelShiftAnimationDirty = true;
                        }
                    }
                    this.OnShiftTypeChanged();
                    break;
            }
        }

        void OnShiftTypeChanged()
        {
            this.View.UpdateShiftPosition();
        }


        /// <summary>
        /// The view is told first, even with animations disabled. The shift then plays forwards
        /// when IsShifted is true and backwards when it is false.
        /// </summary>
        internal void OnIsShiftedChanged()
        {
            this.View.OnIsShiftedChanged();

            if(DisableAnimations)
            {
                return;
            }
            
            EnsureAnimations();

            var direction = 1;
            if (!this.IsShifted)
                direction = -1;

            this.PlayInDirection(this._labelShiftAnimation, direction);
        }
        private void OnIsHighlightedChanged()
        {
            // There is no view call here, so with DisableAnimations set this method changes
            // nothing on screen.
            if (DisableAnimations)
            {
                return;
            }

            EnsureAnimations();

            // Plays forwards towards the highlight colour when highlighted and backwards to the
            // normal text colour otherwise.
            var direction = 1;
            if (!this.IsHighlighted)
                direction = -1;

            this.PlayInDirection(this._labelHighlightAnimation, direction);
        }

        /// <summary>
        /// Acts only if the shift animation already exists. A finished one is discarded and, if the
        /// label is shifted, rebuilt and played now at the new size. A running one is marked dirty,
        /// played on, then replayed by the completion handler.
        /// </summary>
        [DontObfuscate]
        internal void OnSizeReady()
        {
            //There is a weird occurence in certain controls (closed editors) where the size gets set after the animation
            //is created in place at which point the animation's state is already committed and it can no longer be played again
            if (this._labelShiftAnimation != null)
            {
                DirtyShiftAnimation();
                if (this.IsShifted)
                {
                    this.View.UpdateShiftPosition();
                    this.OnIsShiftedChanged();
                }
            }
        }

        /// <summary>
        /// A finished animation is simply dropped, so the next EnsureAnimations measures again.
        /// Otherwise, including when the animation is null, both flags are set so the completion
        /// handler drops it and replays the shift.
        /// </summary>
        internal void DirtyShiftAnimation()
        {
            if (this._labelShiftAnimation != null && this._labelShiftAnimation.PlayState == I_AnimPlayState.Finished)
            {
                this._labelShiftAnimation = null;
                return;
            }

            this._dirtyFromSizeChange = true;
            this._labelShiftAnimationDirty = true;
        }

        /// <summary>
        /// Each Actual value is the explicit value if one was set, or else the static default.
        /// ActualTextStyle stays null unless TextStyle is set, because DefaultTextStyle is null.
        /// </summary>
        private void UpdateLabelTheme()
        {
            this.ActualTextColor = this.TextColor != null ? this.TextColor : Label.DefaultTextColor;
            this.ActualHoverTextColor = this.HoverTextColor != null ? this.HoverTextColor : Label.DefaultTextColor;
            this.ActualHighlightTextColor = this.HighlightTextColor != null ? this.HighlightTextColor : Label.DefaultHighlightTextColor;
            this.ActualTextStyle = this.TextStyle != null  ? this.TextStyle : Label.DefaultTextStyle;
        }

        /// <summary>
        /// A null style falls back to the view's default style. Only the normal text colour is sent
        /// here; the highlight colour reaches the view through the highlight animation.
        /// </summary>
        internal void UpdateLabel()
        {
            if (this.ActualTextStyle != null)
                View.UpdateTextStyle(this.ActualTextStyle);
            else
                View.UpdateTextStyle(View.GetDefaultTextStyle());

            View.UpdateLabelColor(this.ActualTextColor);
        }

        /// <summary>
        /// Assigns the static Default* fields, so a theme set on one label changes the defaults
        /// every Label resolves against the next time its UpdateLabelTheme runs. ResolveBrush
        /// chooses between the two brushes given for the theme.
        /// </summary>
        private void UpdateDefaults(Infragistics.Controls.Theming.Implementation.BaseControlTheme theme)
        {
            DefaultTextColor = ThemeResolver.ResolveBrush(theme, Label.DefaultMaterialLightTextColor, Label.DefaultDenaliLightTextColor);
            DefaultHighlightTextColor = ThemeResolver.ResolveBrush(theme, Label.DefaultMaterialLightHighlightTextColor, Label.DefaultDenaliLightHighlightTextColor);
            DefaultHoverTextColor = ThemeResolver.ResolveBrush(theme, Label.DefaultMaterialLightHoverTextColor, Label.DefaultDenaliLightHoverTextColor);
            DefaultHoverHighlightTextColor = ThemeResolver.ResolveBrush(theme, Label.DefaultMaterialLightHoverHighlightTextColor, Label.DefaultDenaliLightHoverHighlightTextColor);
        }
        
        #endregion // Animations

        #region Properties

        #region Public

        #region Density

        #region Internal

        internal const string DensityPropertyName = "Density";

        Infragistics.Controls.Theming.Implementation.ControlDisplayDensity _density;

        #endregion Internal

        #region Public
        /// <summary>
        /// Gets or sets the display density of the label.
        /// </summary>
        public Infragistics.Controls.Theming.Implementation.ControlDisplayDensity Density
        {
            get
            {
                return this._density;
            }
            set
            {
                var oldValue = this._density;
                this._density = value;
                if (oldValue != this._density)
                {
                    this.OnPropertyChanged(Label.DensityPropertyName, oldValue, value);
                }
            }
        }
        #endregion Public

        #endregion Density

        #region ActualDensity

        #region Internal

        internal const string ActualDensityPropertyName = "ActualDensity";
        /// <summary>
        /// Starts at Minimal, the same value that Auto resolves to.
        /// </summary>
        Infragistics.Controls.Theming.Implementation.ControlDisplayDensity _actualDensity = Controls.Theming.Implementation.ControlDisplayDensity.Minimal;

        #endregion Internal

        #region Public
        /// <summary>
        /// Gets the display density actually applied to the label.
        /// </summary>
        public Infragistics.Controls.Theming.Implementation.ControlDisplayDensity ActualDensity
        {
            get
            {
                return this._actualDensity;
            }
            // The private setter is written only by the Density case in PropertyUpdatedOverride.
            private set
            {
                var oldValue = this._actualDensity;
                this._actualDensity = value;
                if (oldValue != this._actualDensity)
                {
                    this.OnPropertyChanged(Label.ActualDensityPropertyName, oldValue, value);
                }
            }
        }
        #endregion Public

        #endregion ActualDensity

        #region ActualColors

        #region Properties
        #region ActualTextColor
        #region Internal

        internal const string ActualTextColorPropertyName = "ActualTextColor";
        internal const string ActualHighlightTextColorPropertyName = "ActualHighlightTextColor";
        internal const string ActualHoverHighlightTextColorPropertyName = "ActualHoverHighlightTextColor";
        internal const string ActualHoverTextColorPropertyName = "ActualHoverTextColor";


        /// <summary>
        /// These initial colours are resolved against the static _initialTheme when the label is
        /// created, so it has themed colours before any theme is set. Static fields are initialised
        /// before any instance, so _initialTheme is ready here.
        /// </summary>
        Brush _actualTextColor = ThemeResolver.ResolveBrush(Label._initialTheme, Label.DefaultMaterialLightTextColor, Label.DefaultDenaliLightTextColor);
        Brush _actualHighlightTextColor = ThemeResolver.ResolveBrush(Label._initialTheme, Label.DefaultMaterialLightHighlightTextColor, Label.DefaultDenaliLightHighlightTextColor);
        Brush _actualHoverHighlightTextColor = ThemeResolver.ResolveBrush(Label._initialTheme, Label.DefaultMaterialLightHoverHighlightTextColor, Label.DefaultDenaliLightHoverHighlightTextColor);
        Brush _actualHoverTextColor = ThemeResolver.ResolveBrush(Label._initialTheme, Label.DefaultMaterialLightHoverTextColor, Label.DefaultDenaliLightHoverTextColor);
        #endregion
        #region Public

        public Brush ActualTextColor
        {
            get
            {
                return this._actualTextColor;
            }
            // Written only by UpdateLabelTheme. A change raises a name that
            // PropertyUpdatedOverride uses to invalidate animations and refresh the view.
            private set
            {
                var oldValue = this._actualTextColor;
                this._actualTextColor = value;
                if (oldValue != this._actualTextColor)
                {
                    this.OnPropertyChanged(Label.ActualTextColorPropertyName, oldValue, value);
                }
            }
        }
        public Brush ActualHighlightTextColor
        {
            get
            {
                return this._actualHighlightTextColor;
            }
            private set
            {
                var oldValue = this._actualHighlightTextColor;
                this._actualHighlightTextColor = value;
                if (oldValue != this._actualHighlightTextColor)
                {
                    this.OnPropertyChanged(Label.ActualHighlightTextColorPropertyName, oldValue, value);
                }
            }
        }
        public Brush ActualHoverHighlightTextColor
        {
            get
            {
                return this._actualHoverHighlightTextColor;
            }
            private set
            {
                var oldValue = this._actualHoverHighlightTextColor;
                this._actualHoverHighlightTextColor = value;
                if (oldValue != this._actualHoverHighlightTextColor)
                {
                    this.OnPropertyChanged(Label.ActualHoverHighlightTextColorPropertyName, oldValue, value);
                }
            }
        }
        public Brush ActualHoverTextColor
        {
            get
            {
                return this._actualHoverTextColor;
            }
            private set
            {
                var oldValue = this._actualHoverTextColor;
                this._actualHoverTextColor = value;
                if (oldValue != this._actualHoverTextColor)
                {
                    this.OnPropertyChanged(Label.ActualHoverTextColorPropertyName, oldValue, value);
                }
            }
        }
        #endregion
        #endregion
        #endregion ActualTextColor

        #region ActualTextStyle
        #region Internal

        internal const string ActualTextStylePropertyName = "ActualTextStyle";

        /// <summary>
        /// Null until TextStyle is set. UpdateLabel and Export both check for null.
        /// </summary>
        Infragistics.FontInfo _actualTextStyle;

        #endregion Internal

        #region Public
        /// <summary>
        /// Gets the text style actually applied to the label.
        /// </summary>
        [SuppressWidgetMember]
        public Infragistics.FontInfo ActualTextStyle
        {
            get 
            {
                return this._actualTextStyle;
            }
            private set
            {
                var oldValue = this._actualTextStyle;
                this._actualTextStyle = value;
                if (oldValue != this._actualTextStyle)
                {
                    this.OnPropertyChanged(Label.ActualTextStylePropertyName, oldValue, value);
                }
            }
        }

        #endregion Public
        #endregion ActualTextStyle
        #endregion ActualColors

        #region TextColor

        #region Internal

        internal const string TextColorPropertyName = "TextColor";
        internal const string HighlightTextColorPropertyName = "HighlightTextColor";
        internal const string HoverHighlightTextColorPropertyName = "HoverHighlightTextColor";

        /// <summary>
        /// These requested colours start unset, so the theme defaults apply until a colour is
        /// set explicitly.
        /// </summary>
        Brush _textColor = null;
        Brush _highlightTextColor = null;
        Brush _hoverHighlightTextColor = null;

        #endregion Internal

        #region Public

        /// <summary>
        /// Null means the theme default is used, as resolved by UpdateLabelTheme.
        /// </summary>
        public Brush TextColor
        {
            get
            {
                return this._textColor;
            }
            set
            {
                var oldValue = this._textColor;
                this._textColor = value;
                if (oldValue != this._textColor)
                {
                    this.OnPropertyChanged(Label.TextColorPropertyName, oldValue, value);
                }
            }
        }

        public Brush HighlightTextColor
        {
            get
            {
                return this._highlightTextColor;
            }
            set
            {
                var oldValue = this._highlightTextColor;
                this._highlightTextColor = value;
                if (oldValue != this._highlightTextColor)
                {
                    this.OnPropertyChanged(Label.HighlightTextColorPropertyName, oldValue, value);
                }
            }
        }
        public Brush HoverHighlightTextColor
        {
            get
            {
                return this._hoverHighlightTextColor;
            }
            set
            {
                var oldValue = this._hoverHighlightTextColor;
                this._hoverHighlightTextColor = value;
                if (oldValue != this._hoverHighlightTextColor)
                {
                    this.OnPropertyChanged(Label.HoverHighlightTextColorPropertyName, oldValue, value);
                }
            }
        }
        #endregion Public

        #endregion TextColor
		
		#region ShiftType

        #region Internal

        internal const string ShiftTypePropertyName = "ShiftType";

		/// <summary>
		/// Chooses between the Border offset and background and the plain shift built in
		/// EnsureAnimations.
		/// </summary>
		LabelShiftType _shiftType;
		
        #endregion Internal

		#region Public
        /// <summary>
		/// Gets or sets the shift type applied to the label when it is shifted.
        /// </summary>
        internal LabelShiftType ShiftType
        {
                get
                {
					return this._shiftType;
                }
                set
                {
					LabelShiftType oldValue = this._shiftType;
					this._shiftType = value;
                    
					if ( oldValue != this._shiftType)
                    {
						this.OnPropertyChanged(Label.ShiftTypePropertyName, oldValue, value);
                    }
                }
        }
		#endregion //Public
		#endregion //ShiftType

		#region IsShifted

        #region Internal

        internal const string IsShiftedPropertyName = "IsShifted";

		Boolean _isShifted;
		
        #endregion Internal

		#region Public
        /// <summary>
		/// Gets or sets flag if the label should be rendered in its shifted state.
        /// </summary>
        internal Boolean IsShifted
        {
                get
                {
					return this._isShifted;
                }
                set
                {
					Boolean oldValue = this._isShifted;
					this._isShifted = value;
                    
					if ( oldValue != this._isShifted)
                    {
						this.OnPropertyChanged(Label.IsShiftedPropertyName, oldValue, value);
                    }
                }
        }
		/// <summary>
		/// True only while SetIsShifted runs with animate false. PlayInDirection reads it to finish
		/// animations at once.
		/// </summary>
		internal bool shiftedAnimationSuspended;
		/// <summary>
		/// Sets the shifted state, optionally applying it without playing the animation.
		/// </summary>
		/// <param name="isShifted"></param>
		/// <param name="animate"></param>
		internal void SetIsShifted(Boolean isShifted, Boolean animate = true)
		{
			//store
			Boolean suspended = this.shiftedAnimationSuspended;
			// The previous value is saved so nested calls restore it correctly, and finally
			// restores it even if the change handling throws. With animate true the flag is left
			// alone, so an outer suppression still applies. Passing the current IsShifted value
			// raises no change, so nothing plays.
			if (!animate)
				shiftedAnimationSuspended = true;
			try
			{
				//change the value
				this.IsShifted = isShifted;
			}
			finally
			{
				//And set it back.
				if (!animate)
					shiftedAnimationSuspended = suspended;
			}
		}
		#endregion //Public
		#endregion //IsShifted

        #region IsHighlighted
        #region Internal

        internal const string IsHighlightedPropertyName = "IsHighlighted";

        Boolean _isHighlighted;

        #endregion Internal

        #region Public
        /// <summary>
        /// Gets or sets flag if the label should be rendered in its highlighted state.
        /// </summary>
        internal Boolean IsHighlighted
        {
            get
            {
                return this._isHighlighted;
            }
            set
            {
                Boolean oldValue = this._isHighlighted;
                this._isHighlighted = value;

                if (oldValue != this._isHighlighted)
                {
                    this.OnPropertyChanged(Label.IsHighlightedPropertyName, oldValue, value);
                }
            }
        }
        
        internal void OnMouseEnter()
        {
            // Hover is driven by these two view callbacks and raises its change only on a real
            // transition.
            this.IsHover = true;
        }

        internal void OnMouseLeave()
        {
            this.IsHover = false;
        }
        #endregion
        #endregion
        #region TextStyle
        #region Internal

        internal const string TextStylePropertyName = "TextStyle";
        Infragistics.FontInfo _textStyle;

        #endregion Internal

        #region Public

        [WidgetFontProperty("", "text", "Verdana", 13, false, false)]
        public Infragistics.FontInfo TextStyle
        {
            get
            {
                return this._textStyle;
            }
            set
            {
                var oldValue = this._textStyle;
                this._textStyle = value;
                if (oldValue != this._textStyle)
                {
                    this.OnPropertyChanged(Label.TextStylePropertyName, oldValue, value);
                }
            }
        }


        #endregion Public
        #endregion TextStyle

        #region HoverTextColor
        #region Internal

        internal const string HoverTextColorPropertyName = "HoverTextColor";

        Brush _hoverTextColor;
		
        #endregion Internal

        #region Public
        /// <summary>
		/// Gets or sets the Brush used to fill the Text while hovered.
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
                    
					if ( oldValue != this._hoverTextColor)
                    {
						this.OnPropertyChanged(Label.HoverTextColorPropertyName, oldValue, value);
                    }
                }
        }
		#endregion //Public
		#endregion //HoverTextColor

		#region Text

        #region Internal

        internal const string TextPropertyName = "Text";

		string _text;
		
        #endregion Internal

		#region Public
        /// <summary>
		/// Gets or sets the text that will be shown in the label.
        /// </summary>
		[DontObfuscate]
        public String Text
        {
                get
                {
					return this._text;
                }
                set
                {
					String oldValue = this._text;
					this._text = value;

                    if (oldValue != this._text)
                    {
						this.OnPropertyChanged(Label.TextPropertyName, oldValue, value);
                    }
                }
        }
		#endregion //Public
		#endregion //Text

		#region IsHover

        #region Internal

        internal const string IsHoverPropertyName = "IsHover";

		Boolean _isHover;
		
        #endregion Internal

		#region Public
        /// <summary>
		/// Gets or sets flag if the label should be rendered in its hover state.
        /// </summary>
        public Boolean IsHover
        {
                get
                {
					return this._isHover;
                }
                set
                {
					Boolean oldValue = this._isHover;
					this._isHover = value;

                    if (oldValue != this._isHover)
                    {
						this.OnPropertyChanged(Label.IsHoverPropertyName, oldValue, value);
                    }
                }
        }
		#endregion //Public
		#endregion //IsHover

		#region Value

        #region Internal

        internal const string ValuePropertyName = "Value";

		Boolean _value;
		
        #endregion Internal

		#region Public
        /// <summary>
		/// Gets or sets the value flag of the label.
        /// </summary>
        public Boolean Value
        {
                get
                {
					return this._value;
                }
                set
                {
					Boolean oldValue = this._value;
					this._value = value;

                    if (oldValue != this._value)
                    {
						this.OnPropertyChanged(Label.ValuePropertyName, oldValue, value);
                    }
                }
        }
		#endregion //Public
		#endregion //Value

		#region IsDisabled

        #region Internal

        internal const string IsDisabledPropertyName = "IsDisabled";

		Boolean _isDisabled;
		
        #endregion Internal

		#region Public
        /// <summary>
		/// Gets or sets flag if the label should be rendered in its disabled state.
        /// </summary>
        [TSClientName("disabled")]
		[JSClientName("disabled")]
        public Boolean IsDisabled
        {
                get
                {
					return this._isDisabled;
                }
                set
                {
					Boolean oldValue = this._isDisabled;
					this._isDisabled = value;

                    if (oldValue != this._isDisabled)
                    {
						this.OnPropertyChanged(Label.IsDisabledPropertyName, oldValue, value);
                    }
                }
        }
		#endregion //Public
		#endregion //IsDisabled

		#endregion //Public

		#region Internal/Private

        /// <summary>
        /// Validity is delegated entirely to the view's ready check.
        /// </summary>
        protected virtual bool IsValid()
		{
            return View.Ready();
		}
        #endregion //Internal/Private

        #endregion Properties

        #region Methods

        #region Public

        /// <summary>
        /// Refreshes the displayed text once the view reports it is ready.
        /// </summary>
        internal void OnViewReady()
        {
            View.UpdateLabelText();
        }

        [DontObfuscate]
        public void OnDetachedFromUI()
        {
            this.View.OnDetachedFromUI();
        }
    
        [DontObfuscate]
        public void OnAttachedToUI()
        {
            this.View.OnAttachedToUI();
        }

		/// <summary>
		/// Wraps this label in its external XamLabel and calls its change handler with an empty
		/// property name before returning it.
		/// </summary>
		internal override XamInputGroupItem CreateExternalObject()
		{
			var xi = new XamLabel(this);
            xi.OnImplementation_PropertyChanged(string.Empty);
            return xi;
		}
		
		#endregion //Public

        #region Private

        #region Static

        /// <summary>
        /// Brush pairs, one per theme, passed to ThemeResolver.ResolveBrush. The first brush of
        /// each pair comes from the first set and the second from the other set.
        /// </summary>
        internal static System.Windows.Media.Brush DefaultMaterialLightTextColor = Infragistics.BrushUtil.FromArgb(221, 0, 0, 0);
        internal static System.Windows.Media.Brush DefaultMaterialLightHighlightTextColor = Infragistics.BrushUtil.FromArgb(255, 0, 153, 155);
        internal static System.Windows.Media.Brush DefaultMaterialLightHoverTextColor = Infragistics.BrushUtil.FromArgb(0xDD, 0, 0, 0);
        internal static System.Windows.Media.Brush DefaultMaterialLightHoverHighlightTextColor = Infragistics.BrushUtil.FromArgb(255, 0, 153, 155);

        internal static System.Windows.Media.Brush DefaultDenaliLightTextColor = Infragistics.BrushUtil.FromArgb(255, 24, 29, 31);
        internal static System.Windows.Media.Brush DefaultDenaliLightHighlightTextColor = Infragistics.BrushUtil.FromArgb(255, 33, 150, 243);
        internal static System.Windows.Media.Brush DefaultDenaliLightHoverTextColor = Infragistics.BrushUtil.FromArgb(255, 24, 29, 31);
        internal static System.Windows.Media.Brush DefaultDenaliLightHoverHighlightTextColor = Infragistics.BrushUtil.FromArgb(255, 33, 150, 243);


        /// <summary>
        /// Static initialisers run in textual order, so _initialTheme must stay above the Default*
        /// fields that read it.
        /// </summary>
        internal static Controls.Theming.Implementation.BaseControlTheme _initialTheme = Controls.Theming.Implementation.BaseControlTheme.Denali;
        internal static System.Windows.Media.Brush DefaultTextColor = ThemeResolver.ResolveBrush(Label._initialTheme, Label.DefaultMaterialLightTextColor, Label.DefaultDenaliLightTextColor);
        internal static System.Windows.Media.Brush DefaultHighlightTextColor = ThemeResolver.ResolveBrush(Label._initialTheme, Label.DefaultMaterialLightHighlightTextColor, Label.DefaultDenaliLightHighlightTextColor);
        internal static System.Windows.Media.Brush DefaultHoverTextColor = ThemeResolver.ResolveBrush(Label._initialTheme, Label.DefaultMaterialLightHoverTextColor, Label.DefaultDenaliLightHoverTextColor);
        internal static System.Windows.Media.Brush DefaultHoverHighlightTextColor = ThemeResolver.ResolveBrush(Label._initialTheme, Label.DefaultMaterialLightHoverHighlightTextColor, Label.DefaultDenaliLightHoverHighlightTextColor);

        /// <summary>
        /// Null, so ActualTextStyle has no fallback and UpdateLabel asks the view for its default
        /// style instead.
        /// </summary>
        private static FontInfo DefaultTextStyle = null;
        #endregion Static
        #endregion Private

        #region Export
        /// <summary>
        /// Returns the visual model
        /// </summary>
        /// <returns></returns>
        [JAVASuppressWidgetMember]
        public Infragistics.Controls.Inputs.ExportData.LabelVisualModelExport ExportVisualModel()
        {
            return this.Export();
        }

        /// <summary>
        /// Serializes the visual model to a string
        /// </summary>
        /// <returns></returns>
        public string ExportSerializedVisualModel()
        {
            return this.Export().Serialize();
        }
        /// <summary>
        /// Builds a snapshot of the label's state for the visual-model export.
        /// </summary>
        internal Infragistics.Controls.Inputs.ExportData.LabelVisualModelExport Export()
        {
            Infragistics.Controls.Inputs.ExportData.LabelVisualModelExport retval = new ExportData.LabelVisualModelExport();

            var nativeObj = this.View.NativeLabel;

            retval.BaseTheme = this.BaseTheme;
            retval.Density = this.Density;
            retval.ActualDensity = this.ActualDensity;
            // The text colour is read from the native element rather than from ActualTextColor, so
            // it reflects what is currently drawn, including a highlight colour committed by the
            // animation.
            retval.ActualTextColor = AppearanceHelper.FromBrushExtended(Infragistics.NativeUI.GetColor(nativeObj));
            // Casts the internal shift type to the export enum by its underlying value.
            retval.ShiftType = (Infragistics.Controls.Inputs.LabelShiftType)this.ShiftType;
            retval.IsShifted = this.IsShifted;
            retval.IsHighlighted = this.IsHighlighted;
            retval.Text = this.Text;
            retval.IsHover = this.IsHover;
            retval.Value = this.Value;
            retval.IsDisabled = this.IsDisabled;
            retval.Name = this.Name;
            if (this.ActualTextStyle != null)
            {
                FontInfo fontInfo = this.ActualTextStyle;
                if (fontInfo.FontFamily != null) retval.TextStyleFontFamily = fontInfo.FontFamily.Source;
                // The font size is nullable and may be NaN. Both cases leave TextStyleFontSize
                // unset, as do the other null font parts.
                if (fontInfo.FontSize != null && !Double.IsNaN(fontInfo.FontSize.Value)) retval.TextStyleFontSize = fontInfo.FontSize.Value;
                if (fontInfo.FontWeight != null) retval.TextStyleFontWeight = fontInfo.FontWeight.ToString();
                if (fontInfo.FontStyle != null) retval.TextStyleFontStyle = fontInfo.FontStyle.ToString();
                if (fontInfo.FontStretch != null) retval.TextStyleFontStretch = fontInfo.FontStretch.ToString();

            }

            return retval;

        }
        #endregion

        /// <summary>
        /// Passes the host container straight to the view.
        /// </summary>
        public void ProvideContainer(object container)
        {
            this.View.OnContainerProvided(container);
        }
        #endregion //Methods
    }
}
