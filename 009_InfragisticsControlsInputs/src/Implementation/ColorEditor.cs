/*
 * Implements a color-picking input: a text input with an SVG suffix icon that opens a popup
 * hosting a color editor panel, and the chosen brush is kept in Value. Each property setter stores
 * its field and, on a real change, raises PropertyChanged and then goes through
 * PropertyUpdatedOverride, which pushes the change to the native input or the editor panel if they
 * exist. CreatePopUp creates the native popup, input, grid and content asynchronously, so until
 * its callback runs those parts are null and most updates only touch fields. Focus, suffix clicks,
 * window mouse-downs and the panel's Closed event drive Open and Close, coordinated by a one-shot
 * _ignoreOpenClose flag. A color picked in the panel flows back into Value and into the input's
 * background color.
 */
namespace Infragistics.Controls.Inputs.Implementation
{
    using Infragistics;
    using Infragistics.Controls;
    using Infragistics.Controls.Inputs;
    using Infragistics.Controls.Inputs.ExportData;
    using System;
    using System.ComponentModel;
    using System.Runtime.CompilerServices;
    using System.Windows;
    using System.Windows.Media;

    [WpfWidget("XamColorEditor"), UwpWidget("XamColorEditor"), Widget("ColorEditor"), WidgetElement, WidgetDependencyProperty, XamWrapper, JsonAPIWidget("ColorEditor"), MainWidget("ColorEditor")]
    internal class ColorEditor : IWidgetInternalObject, INotifyPropertyChanged
    {
        internal XamColorEditor ExternalObject;
        /// <summary>
        /// SVG path data for the input's suffix icon, assigned in CreatePopUp.
        /// </summary>
        private static readonly string paintBrushPath = "M13.093 6.743a1.074 1.074 0 011.306.251l.237.237-6.4 6.4-.242-.231a1.074 1.074 0 01-.251-1.306c.446-.693 1.553-2.516.515-3.554-1.584-1.585-2.225-.94-3.809-2.528S2.714 3 3.354 2.354s2.073-.489 3.658 1.095.943 2.225 2.527 3.809c1.038 1.042 2.861-.069 3.554-.515zm6.93 5.874L15.31 7.9 8.9 14.31l4.433 4.433c-.039.159-.084.327-.137.508 0 0-.8 2.749.8 2.749s.8-2.749.8-2.749a10.75 10.75 0 01-.272-1.14L16.2 16.44a8.944 8.944 0 00-2.072-3.314s.555-.545 3.323 2.063l.811-.811-1.54-2.5 2.5 1.539z";
        private const double DEFAULT_FONT_SIZE = 16d;
        internal const string DEFAULT_FONT_NAME = "Verdana";
        /// <summary>
        /// _popup, _input and _editor are assigned only inside the CreatePopUp callback, so members
        /// that can run earlier check them for null.
        /// </summary>
        private NativeUIPopup _popup;
        private NativeUIInput _input;
        private ColorEditorPanel _editor;
        /// <summary>
        /// One-shot flag. While it is set, the next ToggleOpen, or a Focus call while the popup is
        /// hidden, clears it instead of opening or closing the popup. Close and FocusOut also clear
        /// it.
        /// </summary>
        private bool _ignoreOpenClose;
        private bool _verifyingValue;
        /// <summary>
        /// Read by Focus: while it is set and text input is allowed, gaining focus does not open
        /// the popup.
        /// </summary>
        private bool _tabbingOut;
        /// <summary>
        /// True while Editor_SelectedValueChanged writes Value, so PropertyUpdatedOverride does not
        /// push the same brush back into the editor panel.
        /// </summary>
        private bool _internallySetValue;
        private Infragistics.SRProvider _sr;

        internal const string ValuePropertyName = "Value";
        /// <summary>
        /// Previous brush, handed to ValueChanging as OldValue; it starts fully transparent (alpha
        /// 0).
        /// </summary>
        private Brush _oldValue = BrushUtil.FromArgb(0, 0, 0, 0);
        private Brush _value = BrushUtil.FromArgb(0xff, 0, 0, 0xff);

        internal const string LabelPropertyName = "Label";
        private string _label = "";

        internal const string LabelTextColorPropertyName = "LabelTextColor";
        private Brush _labelTextColor = BrushUtil.FromArgb(0xff, 0x18, 0x1d, 0x1f);

        private static FontInfo DefaultLabelTextStyle = null;
        internal const string LabelTextStylePropertyName = "LabelTextStyle";
        private FontInfo _LabelTextStyle;

        internal const string DensityPropertyName = "Density";
        private Infragistics.Controls.Theming.Implementation.ControlDisplayDensity _density = Infragistics.Controls.Theming.Implementation.ControlDisplayDensity.Compact;

        internal const string BaseThemePropertyName = "BaseTheme";
        private Infragistics.Controls.Theming.Implementation.BaseControlTheme _baseTheme = Infragistics.Controls.Theming.Implementation.BaseControlTheme.DenaliLight;

        internal const string TextStylePropertyName = "TextStyle";
        private FontInfo _textStyle;

        internal const string TextColorPropertyName = "TextColor";
        private Brush _textColor = BrushUtil.FromArgb(0xff, 0x18, 0x1d, 0x1f);

        internal const string IconColorPropertyName = "IconColor";
        private Brush _iconColor = BrushUtil.FromArgb(0xff, 0xa3, 0xac, 0xb8);

        internal const string ShowClearButtonPropertyName = "ShowClearButton";
        private bool _showClearButton = true;

        internal const string AllowTextInputPropertyName = "AllowTextInput";
        private bool _allowTextInput = true;

        internal const string OpenOnFocusPropertyName = "OpenOnFocus";
        private bool _openOnFocus = true;

        internal const string IsDisabledPropertyName = "IsDisabled";
        private bool _isDisabled;

        internal const string TabIndexPropertyName = "TabIndex";
        private int _tabIndex;
        /// <summary>
        /// Set while the clear icon is pressed; Focus returns early while it is set, so pressing
        /// clear does not open the popup.
        /// </summary>
        private bool _mouseDownClearIcon;

        /// <summary>
        /// Builds a fresh public wrapper around this instance on each call and notifies it once
        /// before returning it.
        /// </summary>
        internal virtual XamColorEditor CreateExternalObject()
        {
            XamColorEditor externalObject = new XamColorEditor(this);
            externalObject.OnImplementation_PropertyChanged(string.Empty);
            return externalObject;
        }

        /// <summary>
        /// Returns the stored wrapper when set, otherwise a new one from CreateExternalObject.
        /// </summary>
        object IWidgetInternalObject.ExternalObject =>
            (this.ExternalObject ?? this.CreateExternalObject());

        internal ColorEditorView View { get; set; }

        public event PropertyChangedEventHandler PropertyChanged;

        public ColorEditor()
        {
            // Registers both native UI factories first, then builds the view, links it back to
            // this model and runs its initialization.
            NativeUICoreFactory.Register();
            NativeUIInputsFactory.Register();
            ColorEditorView view = new ColorEditorView();
            view.Model = this;
            this.View = view;
            this.View.OnInit();
        }

        [DontObfuscate, SuppressWidgetMember]
        public void OnAttachedToUI()
        {
            this.View.OnAttachedToUI();
        }

        [DontObfuscate, SuppressWidgetMember]
        public void OnDetachedFromUI()
        {
            this.View.OnDetachedFromUI();
        }

        [WidgetHighFrequencyEvent]
        public event ColorEditorPanelSelectedValueChanged ValueChanged;

        [WidgetHighFrequencyEvent]
        public event ColorEditorPanelSelectedValueChanged ValueChanging;
        /// <summary>
        /// Raises only ValueChanging; the public ValueChanged event is raised from the editor
        /// panel's ValueChanged handler instead. It is called from PropertyUpdatedOverride after
        /// _value already holds the new brush.
        /// </summary>
        internal void OnSelectedValueChanged(Brush oldValue, Brush newValue)
        {
            if (this.ValueChanging != null)
            {
                ColorEditorPanelSelectedValueChangedEventArgs args = new ColorEditorPanelSelectedValueChangedEventArgs
                {
                    OldValue = oldValue,
                    NewValue = newValue
                };
                this.ValueChanging(this, args);
            }
        }

        [DontObfuscate, SuppressWidgetMember]
        public void NotifySizeChanged()
        {
        }

        [DontObfuscate, SuppressWidgetMember]
        public void ProvideContainer(object container)
        {
            this.View.OnContainerProvided(container);
        }

        /// <summary>
        /// Created on first access and bound to the ColorEditor bundle; later reads return the same
        /// instance.
        /// </summary>
        private SRProvider SRProvider
        {
            get
            {
                if (_sr == null)
                {
                    _sr = new SRProvider();
                    _sr.SetBundleId("ColorEditor");
                }
                return _sr;
            }
        }

        /// <summary>
        /// Close and Focus use it to defer work through ExecuteDelayed, so it must be set before
        /// either of them runs a deferred step.
        /// </summary>
        internal IExecutionContext ExecutionContext { get; set; }

        /// <summary>
        /// The setter records the current brush in _oldValue before assigning, even when the value
        /// is unchanged, and notifies only if the new brush differs by !=. Example: going from blue
        /// to red sets _oldValue to blue, stores red and runs the Value branch of
        /// PropertyUpdatedOverride.
        /// </summary>
        [DontObfuscate, TSTwoWayProperty(true, "ValueChanged", "NewValue", true, false)]
        public Brush Value
        {
            get { return _value; }
            set
            {
                var oldValue = _value;
                _oldValue = oldValue;
                _value = value;
                if (oldValue != _value)
                {
                    this.OnPropertyChanged(ValuePropertyName, oldValue, _value);
                }
            }
        }

        /// <summary>
        /// When the input exists, the label is copied to its Label; before CreatePopUp runs it is
        /// only stored, and the callback applies it.
        /// </summary>
        [WidgetDefaultString("null")]
        public string Label
        {
            get { return _label; }
            set
            {
                var oldValue = _label;
                _label = value;
                if (oldValue != _label)
                {
                    this.OnPropertyChanged(LabelPropertyName, oldValue, _label);
                }
            }
        }

        public Brush LabelTextColor
        {
            get { return _labelTextColor; }
            set
            {
                Brush old = _labelTextColor;
                _labelTextColor = value;
                if (old != _labelTextColor)
                {
                    this.OnPropertyChanged(LabelTextColorPropertyName, old, value);
                }
            }
        }

        [WidgetFontProperty("Label", "", "Verdana", DEFAULT_FONT_SIZE)]
        [WpfSuppressWidgetMember]
        public FontInfo LabelTextStyle
        {
            get { return _LabelTextStyle; }
            set
            {
                var oldValue = _LabelTextStyle;
                _LabelTextStyle = value;
                if (oldValue != _LabelTextStyle)
                {
                    this.OnPropertyChanged(LabelTextStylePropertyName, oldValue, _LabelTextStyle);
                }
            }
        }

        [WidgetDefaultString("Cosy")]
        public Infragistics.Controls.Theming.Implementation.ControlDisplayDensity Density
        {
            get { return _density; }
            set
            {
                var oldValue = _density;
                _density = value;
                if (oldValue != _density)
                {
                    this.OnPropertyChanged(DensityPropertyName, oldValue, _density);
                }
            }
        }

        [WidgetDefaultString("DenaliLight")]
        public Infragistics.Controls.Theming.Implementation.BaseControlTheme BaseTheme
        {
            get { return _baseTheme; }
            set
            {
                var oldValue = _baseTheme;
                _baseTheme = value;
                if (oldValue != _baseTheme)
                {
                    this.OnPropertyChanged(BaseThemePropertyName, oldValue, _baseTheme);
                }
            }
        }

        /// <summary>
        /// UpdateStyle applies this to the input's FontInfo; a null style is stored but never
        /// pushed.
        /// </summary>
        [WidgetFontProperty("Text", "text", "Verdana", DEFAULT_FONT_SIZE)]
        [WpfSuppressWidgetMember]
        public FontInfo TextStyle
        {
            get { return _textStyle; }
            set
            {
                var oldValue = _textStyle;
                _textStyle = value;
                if (oldValue != _textStyle)
                {
                    this.OnPropertyChanged(TextStylePropertyName, oldValue, _textStyle);
                }
            }
        }

        public Brush TextColor
        {
            get { return _textColor; }
            set
            {
                Brush old = _textColor;
                _textColor = value;
                if (old != _textColor)
                {
                    this.OnPropertyChanged(TextColorPropertyName, old, _textColor);
                }
            }
        }

        public Brush IconColor
        {
            get { return _iconColor; }
            set
            {
                Brush old = _iconColor;
                _iconColor = value;
                if (old != _iconColor)
                {
                    this.OnPropertyChanged(IconColorPropertyName, old, _iconColor);
                }
            }
        }

        public bool ShowClearButton
        {
            get { return _showClearButton; }
            set
            {
                bool oldValue = _showClearButton;
                _showClearButton = value;
                if (oldValue != _showClearButton)
                {
                    this.OnPropertyChanged(ShowClearButtonPropertyName, oldValue, _showClearButton);
                }
            }
        }

        /// <summary>
        /// Together with IsDisabled, this decides whether the native input is disabled; see
        /// ResolveInputDisabled.
        /// </summary>
        public bool AllowTextInput
        {
            get { return _allowTextInput; }
            set
            {
                bool oldValue = _allowTextInput;
                _allowTextInput = value;
                if (oldValue != _allowTextInput)
                {
                    this.OnPropertyChanged(AllowTextInputPropertyName, oldValue, _allowTextInput);
                }
            }
        }

        /// <summary>
        /// When true, Focus opens the popup, subject to the clear-icon, one-shot and tabbing flags
        /// it checks.
        /// </summary>
        public bool OpenOnFocus
        {
            get { return _openOnFocus; }
            set
            {
                bool oldValue = _openOnFocus;
                _openOnFocus = value;
                if (oldValue != _openOnFocus)
                {
                    this.OnPropertyChanged(OpenOnFocusPropertyName, oldValue, _openOnFocus);
                }
            }
        }

        public bool IsDisabled
        {
            get { return _isDisabled; }
            set
            {
                var oldValue = _isDisabled;
                _isDisabled = value;
                if (oldValue != _isDisabled)
                {
                    this.OnPropertyChanged(IsDisabledPropertyName, oldValue, _isDisabled);
                }
            }
        }

        /// <summary>
        /// Stored and announced through PropertyChanged; PropertyUpdatedOverride has no branch for
        /// it.
        /// </summary>
        internal int TabIndex
        {
            get { return _tabIndex; }
            set
            {
                var oldValue = _tabIndex;
                _tabIndex = value;
                if (oldValue != _tabIndex)
                {
                    this.OnPropertyChanged(TabIndexPropertyName, oldValue, _tabIndex);
                }
            }
        }

        /// <summary>
        /// Raises PropertyChanged with only the name, then lets PropertyUpdatedOverride apply the
        /// old and new values to the native parts. Setters call this only after their field already
        /// holds the new value.
        /// </summary>
        protected void OnPropertyChanged(string propertyName, object oldValue, object newValue)
        {
            if (this.PropertyChanged != null)
                this.PropertyChanged(this, new PropertyChangedEventArgs(propertyName));

            this.PropertyUpdatedOverride(propertyName, oldValue, newValue);
        }

        /// <summary>
        /// Routes each property name to its effect on the native input, the editor panel or the
        /// theme. Names without a branch, such as ShowClearButton or TabIndex, have no effect here.
        /// </summary>
        protected virtual void PropertyUpdatedOverride(string propertyName, object oldValue, object newValue)
        {

            if (propertyName == ValuePropertyName)
            {
                // _oldValue still holds the brush the setter saved, so ValueChanging gets the real
                // previous brush; it is then advanced to the new one for the next change.
                OnSelectedValueChanged(_oldValue, Value);
                _oldValue = Value;
                // Skipped when the change came from the panel itself, which would otherwise be
                // handed back the brush it just reported.
                if (_editor != null && _internallySetValue == false)
                {
                    _editor.Value = Value;
                }
            }


            else if (propertyName == LabelPropertyName)
            {
                if (_input != null)
                {
                    _input.Label = this.Label;
                }
            }

            else if (propertyName == LabelTextColorPropertyName || propertyName == LabelTextStylePropertyName || propertyName == TextColorPropertyName || propertyName == IconColorPropertyName)
            {
                // Four appearance properties share this one refresh.
                UpdateThemeColors();
            }

            else if (propertyName == TextStylePropertyName)
            {
                UpdateStyle();
            }
            else if (propertyName == DensityPropertyName)
            {
                SetDensity();
            }


            else if (propertyName == BaseThemePropertyName)
            {
                SetTheme();
            }

            else if (propertyName == AllowTextInputPropertyName)
            {
                // AllowTextInput and IsDisabled both recompute the same combined disabled state of
                // the input.
                if (_input != null)
                {
                    _input.IsDisabled = ResolveInputDisabled();
                }
            }
            else if (propertyName == IsDisabledPropertyName)
            {
                if (_input != null)
                {
                    _input.IsDisabled = ResolveInputDisabled();
                }
            }
        }

        /// <summary>
        /// The input is disabled when the control is disabled or typing is not allowed. For
        /// example, IsDisabled false with AllowTextInput false still returns true.
        /// </summary>
        private bool ResolveInputDisabled()
        {
            return IsDisabled || !AllowTextInput;
        }

        /// <summary>
        /// Copies only TextColor to the input, and does nothing until the input exists.
        /// </summary>
        private void UpdateThemeColors()
        {
            if (_input != null)
            {
                _input.TextColor = this.TextColor;
            }
        }

        /// <summary>
        /// Needs both a non-null style and an existing input. CreatePopUp calls this again once the
        /// input exists, so a style set earlier still gets applied.
        /// </summary>
        private void UpdateStyle()
        {
            if (_textStyle != null && _input != null)
            {
                _input.FontInfo = _textStyle;
            }
        }

        /// <summary>
        /// Ignored while the control is disabled. Otherwise it empties the input text, sets Value
        /// to a fully transparent brush through the usual change path, clears the editor panel and
        /// drops the clear-icon press flag.
        /// </summary>
        internal void ClearInputValue()
        {
            if (this.IsDisabled == true)
            {
                return;
            }
            if (_input != null)
            {
                _input.Value = "";
            }
            Value = BrushUtil.FromArgb(0, 0, 0, 0);
            _editor.ClearValue();
            _mouseDownClearIcon = false;
            return;
        }

        /// <summary>
        /// Marks the clear icon as pressed so that Focus returns early while the press lasts.
        /// </summary>
        internal void OnMouseDownClearIcon()
        {
            _mouseDownClearIcon = true;
            return;
        }
        /// <summary>
        /// Leaving the icon cancels the press, so focus can open the popup again.
        /// </summary>
        internal void OnMouseLeaveClearIcon()
        {
            _mouseDownClearIcon = false;
            return;
        }

        /// <summary>
        /// Subscribes window resize and mouse-down listeners scoped to the view's container;
        /// OnDetached removes the same two events.
        /// </summary>
        internal void OnAttached()
        {
            NativeUIWindow.AddEventListener(NativeUIBuiltInEvents.WindowSizeChanged, new Action<object>(this.OnWindowSizeChanged), this.View.Container);
            NativeUIWindow.AddEventListener(NativeUIBuiltInEvents.WindowMouseDown, new Action<object>(this.OnWindowMouseDown), this.View.Container);
        }

        internal void OnDetached()
        {
            NativeUIWindow.RemoveEventListener(NativeUIBuiltInEvents.WindowSizeChanged, new Action<object>(this.OnWindowSizeChanged));
            NativeUIWindow.RemoveEventListener(NativeUIBuiltInEvents.WindowMouseDown, new Action<object>(this.OnWindowMouseDown));
        }

        /// <summary>
        /// Closes a shown popup when the click lands outside both the popup and the input. The
        /// _input check also means the CreatePopUp callback has run, so _popup is set.
        /// </summary>
        private void OnWindowMouseDown(object args)
        {
            NativeUIMouseEventArgs localArgs = (NativeUIMouseEventArgs)args;
            if (_input != null)
            {
                if (this._popup.IsShown && !this._popup.Contains(localArgs.OriginalSource))
                {
                    if (!this._input.Contains(localArgs.OriginalSource))
                    {
                        this.Close();
                    }
                }
            }
        }

        /// <summary>
        /// Passes the input's current bounds to the popup as its new exclusion rectangle, so the
        /// popup follows the input after a resize.
        /// </summary>
        private void OnWindowSizeChanged(object obj)
        {
            if (_input != null)
            {
                Rect rect = _input.GetBoundingRect();
                this._popup.NotifyExclusionRectChanged(rect);
            }
        }

        /// <summary>
        /// Requests four native components asynchronously. The callback casts them in the same
        /// order as the type array (popup, input, grid, content), nests grid in popup and content
        /// in grid with the editor panel inside content, and attaches input and popup as root
        /// children.
        /// </summary>
        internal void CreatePopUp()
        {
            NativeUIComponent.CreateComponents(this.View.GetUIContext(), new NativeUIComponentBuiltInType[] { NativeUIComponentBuiltInType.Popup, NativeUIComponentBuiltInType.Input, NativeUIComponentBuiltInType.Grid, NativeUIComponentBuiltInType.Content }, new NativeUIElementFactoryFlavor[] { NativeUIElementFactoryFlavor.NativeElement, NativeUIElementFactoryFlavor.NativeElement, NativeUIElementFactoryFlavor.NativeElement, NativeUIElementFactoryFlavor.NativeElement }, objs =>
            {
                NativeUIPopup popup = (NativeUIPopup)objs[0];
                NativeUIInput input = (NativeUIInput)objs[1];
                NativeUIGrid grid = (NativeUIGrid)objs[2];
                NativeUIContent content = (NativeUIContent)objs[3];
                object p = View.GetEditorPanel();

                View.AttachEditorPanel(content, p);
                popup.AddChild(grid);
                grid.AddChild(content);
                View.AttachRootChild(input);
                View.AttachRootChild(popup);

                // Popup appearance: white background, a 150 animation duration, rounded corners
                // and elevation, with hit testing turned off while it animates.
                popup.Background = BrushUtil.FromArgb(0xff, 0xff, 0xff, 0xff);
                popup.AnimationDuration = 150;
                popup.CornerRadius = 8;
                popup.Elevation = 4;
                popup.DisableHitTestDuringAnimation = true;
                // Property values set before the components existed were only stored, so they are
                // pushed into the new input here.
                _input = input;
                _input.BaseTheme = BaseTheme;
                _input.DesiredDisplayDensity = Density;
                _input.Label = this.Label;
                UpdateStyle();
                _input.SuffixIconSVGPath = paintBrushPath;
                _input.SuffixIconFill = BrushUtil.FromArgb(0xff, 0xff, 0xff, 0xff);
                _input.SuffixIconOutline = BrushUtil.FromArgb(0xff, 0x0, 0x0, 0x0);
                // Suffix clicks toggle the popup, while focus events drive auto-open and the reset
                // of the one-shot flag.
                _input.SuffixClicked = new NativeUIClickedEventHandler(Suffix_Clicked);
                _input.GotFocus = new NativeUIFocusEventHandler(OnGotFocus);
                _input.LostFocus = new NativeUIFocusEventHandler(OnLostFocus);
                _input.InputBackgroundColor = BrushUtil.FromArgb(0xff, 0x0, 0x0, 0xff);
                _popup = popup;
                _editor = View.GetInternalEditorPanel(p);
                // The panel starts from the current Value, and its Closed and ValueChanged events
                // feed back into this control.
                _editor.Value = Value;
                _editor.Closed += new ColorEditorPanelClosedEventHandler(_editor_Closed);
                _editor.ValueChanged += new ColorEditorPanelSelectedValueChanged(_editor_ValueChanged);
                // The popup grid shares the input's lost-focus handler, so focus leaving the popup
                // content is handled the same way.
                grid.LostFocus = new NativeUIFocusEventHandler(OnLostFocus);
                // Second ValueChanged subscriber: copies the panel's brush into Value and tints
                // the input background.
                _editor.ValueChanged += new ColorEditorPanelSelectedValueChanged(Editor_SelectedValueChanged);
            });
        }


        /// <summary>
        /// Re-raises the panel's ValueChanged as this control's public ValueChanged, passing the
        /// same args object.
        /// </summary>
        private void _editor_ValueChanged(object sender, ColorEditorPanelSelectedValueChangedEventArgs args)
        {


            if (this.ValueChanged != null)
            {
                this.ValueChanged(this, args);
            }

        }

        private void _editor_Closed(object sender, ColorEditorPanelClosedEventArgs args)
        {
            this.Editor_Close(sender);
        }

        /// <summary>
        /// Calls FocusOut only when focus moves outside both the popup and the input, and not onto
        /// the input's native element.
        /// </summary>
        private void OnLostFocus(object sender, NativeUIFocusEventArgs args)
        {
            if (!this._popup.Contains(args.Target) && !_input.Contains(args.Target))
            {
                if (_input.NativeElement != args.Target)
                {
                    FocusOut();
                }
            }
        }

        /// <summary>
        /// Input focus goes through the common Focus path, which may open the popup.
        /// </summary>
        private void OnGotFocus(object sender, NativeUIFocusEventArgs args)
        {
            Focus(false);
        }

        private void Suffix_Clicked(object sender, NativeUIClickedEventArgs args)
        {
            ToggleOpen();
        }

        /// <summary>
        /// _internallySetValue is raised around the assignment so the Value branch does not push
        /// the brush back into the panel; afterwards the input background takes the new brush.
        /// </summary>
        private void Editor_SelectedValueChanged(object sender, ColorEditorPanelSelectedValueChangedEventArgs args)
        {
            _internallySetValue = true;
            Value = args.NewValue;
            _internallySetValue = false;
            OnValueChanged(args.OldValue, args.NewValue);
        }

        private void OnValueChanged(Brush oldValue, Brush newValue)
        {
            if (_input != null)
            {
                _input.InputBackgroundColor = newValue;
            }
        }

        /// <summary>
        /// Closes only when the popup is shown; a Closed event for a hidden popup does nothing.
        /// </summary>
        private void Editor_Close(object sender)
        {
            if (this._popup.IsShown)
            {
                _ignoreOpenClose = true;
                Close();
            }
        }

        /// <summary>
        /// If the one-shot flag is set, this call only consumes it and leaves the popup as it is;
        /// otherwise it closes a shown popup or opens a hidden one.
        /// </summary>
        internal void ToggleOpen()
        {
            if (!_ignoreOpenClose)
            {
                if (this._popup.IsShown)
                {
                    this.Close();
                }
                else
                {
                    this.Open();
                }
            }
            else
            {
                _ignoreOpenClose = false;
            }
        }

        /// <summary>
        /// Does nothing when disabled or before the popup exists. The popup opens below unless one
        /// 240 high would overflow the valid area and there is room above.
        /// </summary>
        internal void Open()
        {
            if (this.IsDisabled == true) return;
            if (this._popup != null)
            {
                Rect exclusionRect = View.GetExclusionRect(false);

                Size validAreaSize = View.GetValidAreaSize();
                double validAreaHeight = validAreaSize.Height;
                int popUpHeight = 240;
                double popUpBottom = exclusionRect.Bottom + popUpHeight;
                // Example: an input spanning 470 to 500 in a valid height of 600 gives a bottom of
                // 740, which exceeds 600, and a top of 230, which is not below 0, so the popup
                // opens above. With a top of 100 the result would be -140, so it opens below
                // anyway. A NaN height always means below.
                if (!double.IsNaN(validAreaHeight) && validAreaHeight < popUpBottom)
                {
                    double popUpTop = exclusionRect.Top - popUpHeight;
                    if (popUpTop < 0)
                    {
                        ShowPopup(NativeUIPopupDirection.Below, NativeUIPopupAlignment.Start);
                    }
                    else
                    {
                        ShowPopup(NativeUIPopupDirection.Above, NativeUIPopupAlignment.Start);
                    }
                }
                else
                {
                    ShowPopup(NativeUIPopupDirection.Below, NativeUIPopupAlignment.Start);
                }
            }
        }

        /// <summary>
        /// Recomputes the exclusion rectangle with true, whereas Open's fit test used false, and
        /// shows the popup against it.
        /// </summary>
        private void ShowPopup(NativeUIPopupDirection direction, NativeUIPopupAlignment alignment)
        {
            Rect exclusionRect = View.GetExclusionRect(true);
            _popup.ShowRelativeToExclusionRect(exclusionRect, direction, alignment);
        }

        /// <summary>
        /// The popup closes in a zero-delay deferred call, while the panel reset and the flag
        /// clearing happen at once. ExecutionContext must be set once the popup exists.
        /// </summary>
        internal void Close()
        {
            if (this._popup != null)
            {
                this.ExecutionContext.ExecuteDelayed(new ExecutionContextExecuteCallback(() => { this._popup.Close(); return; }), 0);
            }

            if (this._editor != null)
            {
                this._editor.Reset();
            }
            _ignoreOpenClose = false;
        }


        /// <summary>
        /// Focuses the input without scrolling. Then, if the popup is hidden and OpenOnFocus is
        /// true, it either opens the popup or consumes the one-shot flag.
        /// </summary>
        [DontObfuscate]
        internal void Focus(bool preventScroll = false)
        {
            if (_input != null)
            {
                _input.FocusWithScrollPrevented();
            }

            if (this._popup != null && this._popup.IsShown == false)
            {
                if (this.OpenOnFocus)
                {
                    if (!_ignoreOpenClose)
                    {
                        // A press on the clear icon suppresses opening.
                        if (_mouseDownClearIcon) return;
                        // With typing disallowed, focus opens the popup; with typing allowed, it
                        // opens unless _tabbingOut is set. After opening, the flag is set so the
                        // following ToggleOpen does not close the popup, and the panel gets focus
                        // in a deferred call.
                        if (this.AllowTextInput == false)
                        {
                            Open();
                            _ignoreOpenClose = true;
                            this.ExecutionContext.ExecuteDelayed(new ExecutionContextExecuteCallback(() => { FocusEditor(); return; }), 0);
                        }
                        else if (this.OpenOnFocus && !_tabbingOut)
                        {
                            Open();
                            _ignoreOpenClose = true;
                            this.ExecutionContext.ExecuteDelayed(new ExecutionContextExecuteCallback(() => { FocusEditor(); return; }), 0);
                        }
                    }
                    else
                    {
                        // The flag was already set, so this focus only consumes it.
                        _ignoreOpenClose = false;
                    }
                }
            }
        }

        /// <summary>
        /// Focus has left the control, so a pending one-shot flag must not affect the next open or
        /// toggle.
        /// </summary>
        internal void FocusOut()
        {
            _ignoreOpenClose = false;
        }

        /// <summary>
        /// Forwards to the input's Select and has no effect before the input exists.
        /// </summary>
        public void Select()
        {
            if (_input != null)
            {
                _input.Select();
            }
        }

        /// <summary>
        /// Requires CreatePopUp to have finished, because _editor is used without a null check.
        /// </summary>
        internal void FocusEditor()
        {
            _editor.Focus();
        }
        /// <summary>
        /// Raises the public GotFocus and LostFocus events, each time with a fresh, empty argument
        /// object.
        /// </summary>
        internal void OnColorEditorGotFocus()
        {
            ColorEditorGotFocusEventArgs args = new ColorEditorGotFocusEventArgs();
            this.OnGotFocus(args);
        }

        internal void OnColorEditorLostFocus()
        {
            ColorEditorLostFocusEventArgs args = new ColorEditorLostFocusEventArgs();
            this.OnLostFocus(args);
        }

        private void SetTheme()
        {
        }

        private void SetDensity()
        {

        }

        [JAVASuppressWidgetMember]
        public ColorEditorVisualModelExport ExportVisualModel()
        {
            return this.Export();
        }

        /// <summary>
        /// Serializes the same snapshot that Export builds.
        /// </summary>
        public string ExportSerializedVisualModel()
        {
            return this.Export().Serialize();
        }

        /// <summary>
        /// The snapshot holds only BaseTheme, the Value brush converted by AppearanceHelper, and
        /// IsDisabled.
        /// </summary>
        internal Infragistics.Controls.Inputs.ExportData.ColorEditorVisualModelExport Export()
        {
            return new ColorEditorVisualModelExport
            {
                BaseTheme = this.BaseTheme,
                Value = AppearanceHelper.FromBrushExtended(this.Value),
                IsDisabled = this.IsDisabled,
            };
        }

        [DontObfuscate]
        public event ColorEditorGotFocusEventHandler GotFocus;

        [DontObfuscate]
        public event ColorEditorLostFocusEventHandler LostFocus;

        internal void OnGotFocus(ColorEditorGotFocusEventArgs e)
        {
            if (this.GotFocus != null)
                this.GotFocus(this, e);
        }
        internal void OnLostFocus(ColorEditorLostFocusEventArgs e)
        {
            if (this.LostFocus != null)
                this.LostFocus(this, e);
        }
    }
}
