using Infragistics.Controls.Theming.Implementation;
using System;
using System.Linq;
using System.Runtime.CompilerServices;
using System.Threading.Tasks;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Controls.Primitives;
using System.Windows.Input;
using System.Windows.Media;
using System.Windows.Automation.Peers;
using Infragistics.Controls.Inputs.ExportData;

namespace Infragistics.Controls.Inputs.Implementation
{
	/// <summary>	
	/// Represents an Input element. 	
	/// </summary>
	[WpfWidget("XamInput")]
	[UwpWidget("XamInput")]
	[Widget("Input")]
	[WidgetElement]
	[WidgetDependencyProperty]
	[XamWrapper]
	[MainWidget("Input")]
	[TSClientName("XInput", AllowObfuscation = true)]
	[TSWidget("XInput")]
	[JsonAPIWidget("Input")]
	[BlazorIgnore]
    internal class Input : InputGroupItem
    {
		#region Members

		private MaskParsingService maskParser;
		private int _end, _start;
		private string _oldText = "";
		private string _dataValue = "";
		private KEYCODES _key;
		private bool _focused;
		private string _droppedData;
		private bool _hasDropAction;
		private bool _maskChanging;
		internal static Brush DefaultTextColor = BrushUtil.FromArgb(221, 0, 0, 0);
		internal static Brush DefaultHoverTextColor = BrushUtil.FromArgb(221, 0, 0, 0);
		internal static FontInfo DefaultTextStyle = null;

		#endregion //Members

		#region Constructor

		/// <summary>
		/// Constructor
		/// </summary>
        public Input()
        {
            maskParser = new MaskParsingService();
            // default view
            InputView view = new InputView();
			view.Model = this;
			this.View = view;
			View.OnInit();

			// This is a static field, so every new Input replaces the shared default font for all
			// instances.
			DefaultTextStyle = new FontInfo();
			DefaultTextStyle.FontFamily = new FontFamily("Verdana");
		}

		#endregion //Constructor

		#region Base Class Overrides

		[DontObfuscate]
		protected internal IInputView View { get; set; }

		/// <summary>
		/// Creates the external object that wraps this input.
		/// </summary>
		internal override XamInputGroupItem CreateExternalObject()
		{
			var result = new XamInput(this);
			result.OnImplementation_PropertyChanged(String.Empty);
			return result;
		}

		#endregion //Base Class Overrides

		#region Properties

		#region Public Properties

		#region ShiftType
		/// <summary>
		/// Identifies the <see cref="ShiftType"/> dependency property
		/// </summary>
		internal const string ShiftTypePropertyName = "ShiftType";

		internal InputShiftType ShiftType
		{
			get
			{
				return _shiftType;
			}
			set
			{
				var oldValue = _shiftType;
				_shiftType = value;
				if (oldValue != _shiftType)
				{
					OnPropertyChanged(ShiftTypePropertyName, oldValue, value);
				}
			}
		}
		private InputShiftType _shiftType;
		#endregion
		
		#region BaseTheme
		/// <summary>
		/// Specifies the base theme to be applied when rendering the element.
		/// </summary>
		public BaseControlTheme BaseTheme
		{
			get
			{
				return _baseTheme;
			}
			set
			{
				var oldValue = _baseTheme;
				_baseTheme = value;
				if (oldValue != _baseTheme)
				{
					OnPropertyChanged(BaseThemePropertyName, oldValue, value);
				}
			}
		}
		private BaseControlTheme _baseTheme;

		/// <summary>
		/// Identifies the <see cref="BaseTheme"/> dependency property.
		/// </summary>
		internal const string BaseThemePropertyName = "BaseTheme";

		#endregion //BaseTheme

		#region Density

		private ControlDisplayDensity _density = ControlDisplayDensity.Minimal;

		/// <summary>
		/// Gets/sets the display density of the control.
		/// </summary>

		public ControlDisplayDensity Density
		{
			get { return _density; }
			set
			{
				var oldValue = _density;
				_density = value;

				if (oldValue != _density)
				{
					this.OnPropertyChanged(DensityPropertyName, oldValue, value);
				}
			}
		}

		internal const string DensityPropertyName = "Density";

		#endregion

		#region ActualDensity

		private ControlDisplayDensity _actualDensity = ControlDisplayDensity.Minimal;

		/// <summary>
		/// Gets the actual density resolved from Density
		/// </summary>

		public ControlDisplayDensity ActualDensity
		{
			get { return this._actualDensity; }
			private set
			{
				var oldValue = _actualDensity;
				this._actualDensity = value;

				if (oldValue != _actualDensity)
				{
					this.OnPropertyChanged(ActualDensityPropertyName, oldValue, value);
				}
			}
		}

		internal const string ActualDensityPropertyName = "ActualDensity";

		#endregion

		#region Mask
		private string _mask;

		/// <summary>
		/// Gets/sets the mask/format of the input.
		/// </summary>
		public string Mask
		{
			get
			{
				return _mask;
			}
			set
			{
				var oldValue = _mask;
				_mask = value;
				if (oldValue != _mask)
				{
					OnPropertyChanged(MaskPropertyName, oldValue, value);
				}
			}
		}
		/// <summary>
		/// Identifies the <see cref="Mask"/> dependency property
		/// </summary>
		internal const string MaskPropertyName = "Mask";
		#endregion

		#region PromptChar
		private string _promptChar = "_";
		/// <summary>
		/// Gets/sets the prompt character for the input watermark.
		/// </summary>
		public string PromptChar
		{
			get
			{
				return _promptChar;
			}
			set
			{
				var oldValue = _promptChar;
				_promptChar = value;
				if (oldValue != _promptChar)
				{
					OnPropertyChanged(PromptCharPropertyName, oldValue, value);
				}
			}
		}
		/// <summary>
		/// Identifies the <see cref="PromptChar"/> dependency property
		/// </summary>
		internal const string PromptCharPropertyName = "PromptChar";
		#endregion

		#region IncludeLiterals
		private bool _includeLiterals;

		/// <summary>
		/// Specifies if the literals are included when there are dataValue change events.
		/// </summary>
		public bool IncludeLiterals
		{
			get
			{
				return _includeLiterals;
			}
			set
			{
				var oldValue = _includeLiterals;
				_includeLiterals = value;
				if (oldValue != _includeLiterals)
				{
					OnPropertyChanged(IncludeLiteralsPropertyName, oldValue, value);
				}
			}
		}

		/// <summary>
		/// Identifies the <see cref="IncludeLiterals"/> dependency property
		/// </summary>
		internal const string IncludeLiteralsPropertyName = "IncludeLiterals";
		#endregion

		#region ShowSpinner
		private bool _showSpinner = true;
		/// <summary>
		/// Gets/sets whether the spinner element is visible or not.
		/// </summary>
		public bool ShowSpinner
		{
			get
			{
				return _showSpinner;
			}
			set
			{
				var oldValue = _showSpinner;
				_showSpinner = value;
				if (oldValue != _showSpinner)
				{
					OnPropertyChanged(ShowSpinnerPropertyName, oldValue, value);
				}
			}
		}

		/// <summary>
		/// Identifies the <see cref="ShowSpinner"/> dependency property
		/// </summary>
		internal const string ShowSpinnerPropertyName = "ShowSpinner";
		#endregion

		#region Behavior

		protected override void PropertyUpdatedOverride(string propertyName, object oldValue, object newValue)
		{
			base.PropertyUpdatedOverride(propertyName, oldValue, newValue);

			switch (propertyName)
			{
				case TextColorPropertyName:
				case HoverTextColorPropertyName:
				case TextStylePropertyName:
					UpdateInputTheme();
					break;

				case ActualTextColorPropertyName:
				case ActualHoverTextColorPropertyName:
				case ActualTextStylePropertyName:
					UpdateInput();
					break;

				case ValuePropertyName:
					if (!_inputChanging)
					{
						this.View.SetCurrentValue(this.Value);

						if (this.InputGroup != null)
						{
							this.InputGroup.VerifyExpanded();
						}

						// An externally set value is re-masked; _maskChanging prevents re-entry
						// when the mask code itself assigns Value.
						if (this.Mask != null && !_maskChanging)
						{
							WriteValue(this.Value);
						}
					}
					break;

				case DensityPropertyName:
					// Auto resolves to Minimal; every other density passes through unchanged.
					this.ActualDensity = this.Density == ControlDisplayDensity.Auto ? ControlDisplayDensity.Minimal : this.Density;
					break;

				case ActualDensityPropertyName:
					this.View.UpdateSize();
					this.View.UpdateShiftPosition();
					break;

				case InputGroupPropertyName:
					this.OnInputGroupChanged();
					break;
				case ShiftTypePropertyName:
					this.OnShiftTypeChanged();
					break;
				case InputTypePropertyName:
					this.OnTypeChanged();
					break;
				case PlaceholderPropertyName:
					this.OnPlaceholderChanged();
					break;
				case MaskPropertyName:
					// Changing the mask replaces the placeholder with the mask text, overwriting
					// any placeholder set earlier.
					this.Placeholder = this.Mask;
					break;
				case IsShownPropertyName:
					this.OnIsShownChanged();
					break;
				case IsDisabledPropertyName:
					this.View.SetDisabled(this._isDisabled);
					break;
				case IsReadOnlyPropertyName:
					this.View.SetReadOnly(this._isReadOnly);
					break;
				case TextAlignmentPropertyName:
					this.View.SetTextAlignment(this.TextAlignment);
					break;
				case ShowSpinnerPropertyName:
					this.View.SetSpinnerVisibility(this.ShowSpinner);
					break;
			}
		}

		private void OnPlaceholderChanged()
		{
			View.OnPlaceholderChanged();
		}

		private void OnTypeChanged()
		{
			View.OnTypeChanged();
		}

		private void OnShiftTypeChanged()
		{
			View.UpdateShiftPosition();
		}

		private void OnInputGroupChanged()
		{
			View.UpdateShiftPosition();
		}

		private void UpdateInputTheme()
		{
			ActualTextColor = (TextColor != null) ? TextColor : DefaultTextColor;
			// The hover colour falls back to the normal default colour, not to
			// DefaultHoverTextColor.
			ActualHoverTextColor = (HoverTextColor != null) ? HoverTextColor : DefaultTextColor;
			ActualTextStyle = (TextStyle != null) ? TextStyle : DefaultTextStyle;
		}

		private void UpdateInput()
		{
			if (ActualTextStyle != null)
				View.UpdateTextStyle(ActualTextStyle);

			// The colour is pushed straight to the native input, and Export reads it back from
			// there.
			Infragistics.NativeUI.SetColor(View.NativeInput, ActualTextColor);
			View.UpdateInput();
		}

		/// <summary>
		/// Gets a value that represents the actual Appearance
		/// </summary>
		public Brush ActualTextColor
		{
			get
			{
				return this._actualTextColor;
			}
			private set
			{
				var oldValue = this._actualTextColor;
				this._actualTextColor = value;

				if (oldValue != _actualTextColor)
				{
					this.OnPropertyChanged(ActualTextColorPropertyName, oldValue, value);
				}
			}
		}

		internal const string ActualTextColorPropertyName = "ActualTextColor";

		/// <summary>
		/// Gets the ActualHoverTextColor
		/// </summary>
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

				if (oldValue != _actualHoverTextColor)
				{
					this.OnPropertyChanged(ActualHoverTextColorPropertyName, oldValue, value);
				}
			}
		}

		internal const string ActualHoverTextColorPropertyName = "ActualHoverTextColor";

		/// <summary>
		/// Gets the FontStyle
		/// </summary>
		[SuppressWidgetMember]
		public FontInfo ActualTextStyle
		{
			get
			{
				return this._actualTextStyle;
			}
			private set
			{
				var oldValue = this._actualTextStyle;
				this._actualTextStyle = value;

				if (oldValue != _actualTextStyle)
				{
					this.OnPropertyChanged(ActualTextStylePropertyName, oldValue, value);
				}
			}
		}

		internal const string ActualTextStylePropertyName = "ActualTextStyle";

		/// <summary>
		/// An event raised when key down is invoked
		/// </summary>
		public event KeyEventHandler KeyDown;

		/// <summary>
		/// An event raised when key up is invoked
		/// </summary>
		public event KeyEventHandler KeyUp;

		/// <summary>
		/// An event raised when key press takes place
		/// </summary>
		public event KeyEventHandler KeyPress;

		/// <summary>
		/// An event raised when focus takes place
		/// </summary>
		public event EventHandler<EventArgs> GotFocus;

		/// <summary>
		/// An event raised when focus blurs out
		/// </summary>
		public event EventHandler<EventArgs> LostFocus;

		/// <summary>
		/// An event raised when mouse is down
		/// </summary>
		[UwpSuppressWidgetMember]
		public event EventHandler<MouseButtonEventArgs> MouseDown;

		/// <summary>
		/// An event raised when mouse is up
		/// </summary>
		[UwpSuppressWidgetMember]
		public event EventHandler<MouseButtonEventArgs> MouseUp;

        #region Handlers
		/// <summary>
		/// OnKeyDown method
		/// </summary>
		/// <param name="e">Key event parameter</param>
		internal void OnKeyDown(KeyEventArgs e)
		{
			if (this.Mask != null)
			{
				var keyCode = e.KeyCode;

				// Undo and redo (Ctrl held with 90 or 89) are blocked so the masked text state is
				// not altered by the native history.
				if (e.Ctrl && keyCode == 90 ||
				   e.Ctrl && keyCode == 89)
				{
					e.PreventDefault();
				}

				// The key and the selection are captured before the text changes; OnChanging needs
				// the pre-edit range to rebuild the masked text.
				this._key = (KEYCODES)keyCode;
				_start = this.GetSelectionStart();
				_end = this.GetSelectionEnd();
			}

			if (this.KeyDown != null)
				this.KeyDown(this, e);
		}

		/// <summary>
		/// OnKeyUp method
		/// </summary>
		/// <param name="e">Key event parameter</param>
		internal void OnKeyUp(KeyEventArgs e)
		{
			if (this.KeyUp != null)
				this.KeyUp(this, e);
		}

		/// <summary>
		/// OnKeyPress method
		/// </summary>
		/// <param name="e">key event parameter</param> 
		internal void OnKeyPress(KeyEventArgs e)
		{
			if (this.KeyPress != null)
				this.KeyPress(this, e);
		}

		/// <summary>
		/// Fire MouseDown events
		/// </summary>
		/// <param name="e">Mouse button event parameter</param>
		internal void OnMouseDown(MouseButtonEventArgs e)
		{            
			if (MouseDown != null)
				MouseDown(this, e);
		}

		/// <summary>
		/// Fire MouseUp events
		/// </summary>
		/// <param name="e">Mouse button event parameter</param>
		internal void OnMouseUp(MouseButtonEventArgs e) {
			if (MouseUp != null)
				MouseUp(this, e);
		}

		internal void OnMouseEnter()
		{
			this.IsHover = true;
		}

		internal void OnMouseLeave()
		{
			this.IsHover = false;
		}

		/// <summary>
		/// The text and caret are saved before the paste lands so OnChanging can merge the pasted
		/// slice into the previous masked text.
		/// </summary>
		internal void OnPaste()
		{
			if (this.Mask != null)
			{
				this._oldText = this.Value;
				_start = this.GetSelectionStart();
				_end = this.GetSelectionEnd();
			}
		}

		/// <summary>
		/// While dragging over an unfocused masked input, the mask is shown so the drop target
		/// lines up with the mask positions.
		/// </summary>
		internal void OnDragEnter()
		{
			if (this.Mask != null && !this._focused)
			{
				this.ShowMask(this._dataValue);
			}
		}

		internal void OnDragLeave()
		{
			if (this.Mask != null && !this._focused)
			{
				this.ShowDisplayValue(this.Value);
			}
		}

		internal void OnBlur()
		{
			if (this.Mask != null)
			{
				this.ShowDisplayValue(this.Value);
			}

			if (this.LostFocus != null)
			{
				this.LostFocus(this, EventArgs.Empty);
			}
		}

		internal void OnFocus()
		{
			if (this.Mask != null)
			{
				this.ShowMask(this.Value);
			}

			if (this.GotFocus != null)
			{
				this.GotFocus(this, EventArgs.Empty);
			}
		}

		private bool _inputChanging;
		internal void OnChange()
		{
			// The flag is raised before Value is assigned so the ValuePropertyName branch of
			// PropertyUpdatedOverride skips pushing the value back into the view it was just read
			// from, and skips re-applying the mask.
			this._inputChanging = true;
			this.Value = this.View.GetCurrentValue();

			if (this.Change != null)
			{
				this.Change(this, new InputChangeEventArgs { Value = this.Value, IsCompositionInProgress = this.View.IsCompositionInProgress });
			}

			this._inputChanging = false;
		}

		internal void OnChanging()
		{
			// Value is synced from the view with _inputChanging set, so the view is not rewritten;
			// the flag is cleared again before the masked value is assigned, so that assignment
			// does reach the view.
			this._inputChanging = true;
			this.Value = this.View.GetCurrentValue();
			this._inputChanging = false;

			if (this.Mask != null)
			{
				// While set, the Value setter's handler does not call WriteValue, so the value
				// produced by replaceInMask is not masked a second time.
				_maskChanging = true;

				// After a drop the caret sits at the end of the dropped text; GetSelectionStart
				// steps back over the dropped length to find where the insertion began.
				if (_hasDropAction)
				{
					_start = this.GetSelectionStart();
				}

				// A shorter value after an input-method key means text was removed, so the edit is
				// handled as a backspace: the mask is re-filled from the new caret rather than
				// treating the range as inserted text.
				if (this.Value.Length < _oldText.Length && _key == KEYCODES.INPUT_METHOD)
				{
					_key = KEYCODES.BACKSPACE;
				}

				var startPosition = this.GetSelectionStart();
				var endPosition = this.GetSelectionEnd();
				var valueToReplace = "";

				switch (_key)
				{
					// With no selection, Delete removes the one character after the caret, so the
					// replaced range is widened by one; with a selection the range is used as is.
					case KEYCODES.DELETE:

						if (_start != _end)
						{
							this._end = _end;
						}
						else
						{
							this._end = _end + 1;
						}

						break;
					case KEYCODES.BACKSPACE:
						_start = this.GetSelectionStart();
						break;
					default:
						// The text typed or pasted is the slice from the selection start recorded
						// before the edit to the current caret, e.g. _start 3 and caret 5 take two
						// characters.
						valueToReplace = this.Value.Substring(_start, this.GetSelectionEnd() - _start);
						break;
				}

				var maskOptions = new MaskOptions() { Format = this.Mask, PromptChar = this.PromptChar };
				// The edit is applied to the text as it was before the keystroke (_oldText), not
				// to the view's raw new text, so the literals and prompt characters stay in place.
				var maskedValue = maskParser.replaceInMask(this._oldText, valueToReplace, maskOptions, _start, this._end);

				this.Value = maskedValue.Value;

				// For backspace the caret goes back to where the deletion started rather than to
				// the end the parser reports.
				if (this._key == KEYCODES.BACKSPACE)
				{
					maskedValue.End = _start;
				}

				this.SetSelectionRange(maskedValue.End, maskedValue.End);
				var dataValue = maskParser.parseValueFromMask(this.Value, maskOptions);

				// Consumers receive either the full masked text, literals included, or only the
				// characters parsed out of the mask.
				_dataValue = (this.IncludeLiterals) ? this.Value : dataValue;
				// Resets the per-edit state and records the new text as the base for the next
				// edit.
				this.afterInput();

				this._maskChanging = false;
			}

			// Set again around the Changing event so a handler that assigns Value does not write
			// back into the view mid-edit.
			this._inputChanging = true;

			if (this.Changing != null)
			{
				this.Changing(this, new InputChangeEventArgs { Value = this.Value, IsCompositionInProgress = this.View.IsCompositionInProgress });
			}

			this._inputChanging = false;
		}
        #endregion // Handlers

		/// <summary>
		/// An event raised when there is a value change
		/// </summary>
		public event InputChangeEventHandler Change;

		/// <summary>
		/// An event raised when there is value changing
		/// </summary>
		public event InputChangeEventHandler Changing;

		/// <summary>
		/// An event raised when composition start
		/// </summary>
		public event EventHandler<EventArgs> CompositionStart;

		/// <summary>
		/// An event raised when composition end
		/// </summary>
		public event InputChangeEventHandler CompositionEnd;

		/// <summary>
		/// Method to select part of text in input
		/// </summary>
		/// <param name="selectionStart">starting point of selection</param>
		/// <param name="selectionEnd">end point of selection</param>       
		public void SetSelectionRange(int selectionStart, int selectionEnd)
		{
			this.View.SetSelectionRange(selectionStart, selectionEnd);
		}

		/// <summary>
		/// Projects the object returned by the "GetContainer" method as the input's container.
		/// </summary>
		public void ProvideContainer(object container)
		{
			View.OnContainerProvided(container);
		}

		internal void OnCompositionStart()
		{
			if (this.CompositionStart != null)
			{
				this.CompositionStart(this, new EventArgs());
			}
		}

		internal void OnCompositionEnd(string compositionData)
		{
			if (this.CompositionEnd != null)
			{
				this.CompositionEnd(this, new InputChangeEventArgs { Value = compositionData });
			}
		}

		#endregion //Behavior
		#endregion //Public Properties        

		#endregion //Properties

		#region Methods
		#region Public Methods
		/// <summary>
		/// Gets or sets the first character in this InputView that is selected.
		/// </summary>
		[DontObfuscate]
		public int SelectionStart
		{
			get
			{
				return this.GetSelectionStart();
			}
			set
			{
				this.View.SetSelectionStart(value);
			}
		}

		/// <summary>
		/// Gets or sets index of the last character in the selection with zero based indexing.
		/// </summary>
		[DontObfuscate]
		public int SelectionEnd
		{
			get
			{
				return this.GetSelectionEnd();
			}
			set
			{
				this.View.SetSelectionEnd(value);
			}
		}
		/// <summary>
		/// Focuses on the input.
		/// </summary>
		[WpfSuppressWidgetMember]
		[DontObfuscate]
		internal void Focus(bool preventScroll = false)
		{
			this.OnFocus();
			this.View.OnFocus(preventScroll);
		}

		/// <summary>
		/// Selects the input.
		/// </summary>
		public void Select()
		{
			this.View.OnSelect();
		}

		/// <summary>
		/// Removes focus from the input.
		/// </summary>
		public void Blur()
		{
			this.OnBlur();
			this.View.OnBlur();
		}

		/// <summary>
		/// The value argument is ignored; the current Value is what gets masked. _oldText is reset
		/// so the next edit diffs against the masked form.
		/// </summary>
		private void ShowMask(string value)
		{
			this._maskChanging = true;

			var maskApplied = maskParser.applyMask(this.Value, new MaskOptions() { Format = this.Mask, PromptChar = this.PromptChar });

			this.Value = maskApplied;
			this._oldText = this.Value;

			this._maskChanging = false;
		}

		/// <summary>
		/// Only a value that equals the bare mask, meaning all prompts and no data, is cleared to
		/// empty; partially filled values are left as they are.
		/// </summary>
		private void ShowDisplayValue(string value)
		{
			this._maskChanging = true;

			// Applying the mask to null yields the mask with every editable slot shown as the
			// prompt character.
			string emptyValue = maskParser.applyMask(null, new MaskOptions() { Format = this.Mask, PromptChar = this.PromptChar });

			if (value == emptyValue)
			{
				this.Value = "";
			}

			this._maskChanging = false;
		}

		/// <summary>
		/// Used when Value is set from outside; the mask is re-applied so the stored text always
		/// carries literals and prompts.
		/// </summary>
		private void WriteValue(string value)
		{
			var maskOptions = new MaskOptions() { Format = this.Mask, PromptChar = this.PromptChar };

			// Only the first character of a longer PromptChar is used, e.g. "ab" becomes "a".
			if (this.PromptChar != null && this.PromptChar.Length > 1)
			{
				maskOptions.PromptChar = this.PromptChar.Substring(0, 1);
			}

			// A null value becomes the empty string instead of a masked empty template.
			this.Value = value != null ? maskParser.applyMask(value, maskOptions) : "";

			this._dataValue = (this.IncludeLiterals) ? this.Value : value;

			if (this.Changing != null)
			{
				this.Changing(this, new InputChangeEventArgs { Value = this.Value, IsCompositionInProgress = this.View.IsCompositionInProgress });
			}
		}

		private void afterInput()
		{
			_oldText = this.Value;

			_hasDropAction = false;
			_start = 0;
			_end = 0;
			this._key = 0;
		}

		/// <summary>
		/// With a collapsed caret after a drop, the start is taken as the caret minus the dropped
		/// length, e.g. caret 8 with 3 dropped characters gives 5.
		/// </summary>
		private int GetSelectionStart()
		{
			var selectionStart = this.View.GetSelectionStart();
			var selectionEnd = this.View.GetSelectionEnd();

			if (selectionStart == selectionEnd)
			{
				if (_hasDropAction)
				{
					return selectionEnd - _droppedData.Length;
				}
			}

			return selectionStart;
		}

		private int GetSelectionEnd()
		{
			return this.View.GetSelectionEnd();
		}

		#endregion //Public Methods
		#endregion //Methods

		internal object Tag { get; set; }

		private string _value;

		/// <summary>
		/// Gets/sets the value of the input.
		/// </summary>
		public string Value
		{
			get
			{
				return this._value;
			}
			set
			{
				var oldValue = _value;
				_value = value;
				if (oldValue != _value)
				{
					OnPropertyChanged(ValuePropertyName, oldValue, value);
				}
			}
		}

		/// <summary>
		/// Identifies the <see cref="Value"/> dependency property
		/// </summary>
		internal const string ValuePropertyName = "Value";

		public bool HasValue
		{
			get
			{
				return !string.IsNullOrEmpty(this.Value);
			}
		}

		#region IsHover
		private bool _isHover;
		/// <summary>
		/// Gets/sets whether the pointer is hovering over the object.
		/// </summary>
		public bool IsHover
		{
			get
			{
				return _isHover;
			}
			set
			{
				var oldValue = _isHover;
				_isHover = value;
				if (oldValue != _isHover)
				{
					OnPropertyChanged(IsHoverPropertyName, oldValue, value);
				}
			}
		}

		/// <summary>
		/// Identifies the <see cref="IsHover"/> dependency property
		/// </summary>
		internal const string IsHoverPropertyName = "IsHover";
		#endregion

		#region InputType
		private string _inputType = "text";

		/// <summary>
		/// Gets/sets the type of value the input accepts such as: text, number, etc.
		/// </summary>
		public string InputType
		{
			get
			{
				return this._inputType;
			}
			set
			{
				var oldValue = _inputType;
				_inputType = value;

				if (oldValue != _inputType)
				{
					this.OnPropertyChanged(InputTypePropertyName, oldValue, value);
				}
			}
		}

		/// <summary>
		/// Identifies the <see cref="InputType"/> dependency property
		/// </summary>
		internal const string InputTypePropertyName = "InputType";
		#endregion

		#region Placeholder
		private string _placeholder = "text";

		/// <summary>
		/// Gets/Sets the text placeholder for inputs. Setting the placeholder doesn't affect the actual field value.
		/// </summary>
		public string Placeholder
		{
			get
			{
				return this._placeholder;
			}
			set
			{
				var oldValue = _placeholder;
				_placeholder = value;

				if (oldValue != _placeholder)
				{
					this.OnPropertyChanged(PlaceholderPropertyName, oldValue, value);
				}
			}
		}

		/// <summary>
		/// Identifies the <see cref="Placeholder"/> dependency property
		/// </summary>
		internal const string PlaceholderPropertyName = "Placeholder";
		#endregion

		#region HoverTextColor
		private Brush _hoverTextColor;

		/// <summary>
		/// Gets/sets the text color of the input when hovered.
		/// </summary>
		public Brush HoverTextColor
		{
			get
			{
				return this._hoverTextColor;
			}
			set
			{
				var oldValue = _hoverTextColor;
				_hoverTextColor = value;
				if (oldValue != _hoverTextColor)
				{
					OnPropertyChanged(HoverTextColorPropertyName, oldValue, value);
				}
			}
		}
		/// <summary>
		/// Identifies the <see cref="HoverTextColor"/> dependency property.
		/// </summary>
		internal const string HoverTextColorPropertyName = "HoverTextColor";

		private Brush _actualTextColor = DefaultTextColor;

		#endregion //HoverTextColor

        #region TextColor
        /// <summary>
        /// Gets/sets the text color of the input
        /// </summary>
        public Brush TextColor
        {
            get
            {
                return _textColor;
            }
            set
            {
                var oldValue = _textColor;
                _textColor = value;
				if (oldValue != _textColor)
				{
					OnPropertyChanged(TextColorPropertyName, oldValue, value);
				}
			}
        }
		/// <summary>
		/// Identifies the <see cref="TextColor"/> dependency property.
		/// </summary>
		internal const string TextColorPropertyName = "TextColor";

		private Brush _actualHoverTextColor = DefaultHoverTextColor;
		private Brush _textColor = DefaultTextColor;
		#endregion //TextColor

		#region TextStyle
		private FontInfo _textStyle;
		/// <summary>
		/// Gets/sets the font style of the text in the input.
		/// </summary>
		[WidgetFontProperty("", "text", "Verdana", 13, false, false)]
		public FontInfo TextStyle
		{
			get
			{
				return this._textStyle;
			}
			set
			{
				var oldValue = this._textStyle;
				_textStyle = value;
				if (oldValue != _textStyle)
				{
					OnPropertyChanged(TextStylePropertyName, oldValue, value);
				}
			}
		}

		/// <summary>
		/// Identifies the <see cref="TextStyle"/> dependency property.
		/// </summary>
		internal const string TextStylePropertyName = "TextStyle";

		private FontInfo _actualTextStyle;
		#endregion //TextStyle

		#region IsDisabled
		private bool _isDisabled = false;

		/// <summary>
		/// Gets/Set if the Input is disabled.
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

				if (oldValue != _isDisabled)
				{
					this.OnPropertyChanged(IsDisabledPropertyName, oldValue, value);
				}
			}
		}
		internal const string IsDisabledPropertyName = "IsDisabled";
		#endregion //IsDisabled

		#region IsReadOnly
		bool _isReadOnly = false;

		/// <summary>
		/// Gets/Set if the Input is read only.
		/// </summary>

		[TSClientName("readonly")]
		[JSClientName("readonly")]
		public bool IsReadOnly
		{
			get
			{
				return this._isReadOnly;
			}
			set
			{
				var oldValue = this._isReadOnly;
				this._isReadOnly = value;

				if (oldValue != _isReadOnly)
				{
					this.OnPropertyChanged(IsReadOnlyPropertyName, oldValue, _isReadOnly);
				}
			}
		}

		internal const string IsReadOnlyPropertyName = "IsReadOnly";
		#endregion //IsReadOnly

		#region TextAlignment

		private HorizontalAlignment _textAlignment;

		/// <summary>
		/// Gets/Sets the x-axis text alignment of the Input.
		/// </summary>

		public HorizontalAlignment TextAlignment
		{
			get
			{
				return this._textAlignment;
			}
			set
			{
				var oldValue = this._textAlignment;
				this._textAlignment = value;

				if (oldValue != _textAlignment)
				{
					this.OnPropertyChanged(TextAlignmentPropertyName, oldValue, _textAlignment);
				}
			}
		}

		internal const string TextAlignmentPropertyName = "TextAlignment";

		#endregion //TextAlignment

		#region IsShown
		private bool _isShown = true;
		internal bool IsShown
		{
			get
			{
				return _isShown;
			}
			set
			{
				var oldValue = _isShown;
				_isShown = value;
				if (oldValue != _isShown)
				{
					OnPropertyChanged(IsShownPropertyName, oldValue, value);
				}
			}
		}

		/// <summary>
		/// With animate false, the fade is suspended just for this change and the previous
		/// suspension state is restored even if the change throws.
		/// </summary>
		internal void SetIsShown(bool isShown, bool animate = true)
		{
			var savedSuspended = this.shownAnimationSuspended;
			if (!animate)
				shownAnimationSuspended = true;
			try
			{
				this.IsShown = isShown;
			}
			finally
			{
				if (!animate)
					shownAnimationSuspended = savedSuspended;
			}
		}

		private void OnIsShownChanged()
		{
			this.EnsureAnimations();
			this.PlayInDirection(this._inputShownAnimation, this.IsShown);
		}

		private void EnsureAnimations()
		{
			this.View.EnsureAnimationFactory();

			if (this._inputShownAnimation == null)
			{
				// A single animation is created once, fading opacity from 0 to 1; hiding plays it
				// in reverse.
				var shownEffect = this.View.CreateLabelShownAnimationEffect((this.LabelShiftAnimationTiming))
					.AddFrame(new AnimationKeyFrameProperty[]
					{
						new AnimationKeyFrameProperty(UIElementPropertyId.OverallOpacity, 0.0)
					});
				shownEffect = shownEffect
				.AddFrame(new AnimationKeyFrameProperty[]
				{
					new AnimationKeyFrameProperty(UIElementPropertyId.OverallOpacity, 1.0)
				});
				this._inputShownAnimation = KeyFrameAnimationFactory.Instance.CreateAnimation((shownEffect));
			}
		}

		private AnimationKeyFrameEffectTiming LabelShiftAnimationTiming
		{
			get
			{
				return new AnimationKeyFrameEffectTiming() { Duration = 300, Easing = KeyFrameEffectEasing.EaseOutCubic };
			}
		}

		/// <summary>
		/// The animation is played or reversed according to its current playback direction, so
		/// toggling mid-fade turns it around instead of restarting it.
		/// </summary>
		private void PlayInDirection(IKeyFrameAnimation a, bool forward)
		{
			var backward = a.PlaybackRate < 0;

			if (forward != backward)
				a.Play();
			else
				a.Reverse();

			// When suspended, the animation jumps straight to its end state; otherwise the styles
			// are committed on the UI context once it finishes.
			if (this.shownAnimationSuspended)
			{
				a.Finish();
				a.CommitStyles();
			}
			else
			{
				a.Finished.ContinueWith(t =>
				{
					a.CommitStyles();
				}, TaskScheduler.FromCurrentSynchronizationContext());
			}
		}
		/// <summary>
		/// Identifies the <see cref="IsShown"/> dependency property
		/// </summary>
		internal const string IsShownPropertyName = "IsShown";


		private IKeyFrameAnimation _inputShownAnimation;
		internal bool shownAnimationSuspended;
		#endregion
		internal void OnViewReady()
        {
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
		protected virtual bool IsValid()
		{
			return this.View.Ready();
		}

		#region Export

		/// <summary>
		/// Exports the visual model of the Input
		/// </summary>
		/// <returns>An object which contains the visual state data.</returns>
		[JAVASuppressWidgetMember]
		public InputVisualModelExport ExportVisualModel()
		{
			return Export();
		}

		/// <summary>
		/// Exports the visual model of the input
		/// </summary>
		/// <returns>The serialized visual model of the input.</returns>
		public String ExportSerializedVisualModel()
		{
			return Export().Serialize();
		}

		internal InputVisualModelExport Export()
		{
			var exportObject = new InputVisualModelExport();

			var nativeinput = this.View.NativeInput;
			exportObject.ShiftType = (Controls.Inputs.InputShiftType)this.ShiftType;
			exportObject.ActualDensity = this.ActualDensity;
			exportObject.Mask = this.Mask;
			exportObject.PromptChar = this.PromptChar;
			exportObject.IncludeLiterals = this.IncludeLiterals;
			exportObject.ActualTextColor = AppearanceHelper.FromBrushExtended(NativeUI.GetColor(nativeinput));
			exportObject.InputType = this.InputType;
			exportObject.Placeholder = this.Placeholder;
			exportObject.IsHover = this.IsHover;
			exportObject.Value = this.Value;
			exportObject.Name = this.Name;

			if (this.ActualTextStyle != null)
			{
				var textStyle = this.ActualTextStyle;
				if (textStyle.FontFamily != null)
				{
					exportObject.TextStyleFontFamily = textStyle.FontFamily.Source;
				}

				// A NaN font size is left out of the export.
				if (textStyle.FontSize.HasValue && !double.IsNaN(textStyle.FontSize.Value))
				{
					exportObject.TextStyleFontSize = textStyle.FontSize.Value;
				}

				if (textStyle.FontWeight.HasValue)
				{
					exportObject.TextStyleFontWeight = textStyle.FontWeight.ToString();
				}

				if (textStyle.FontStyle.HasValue)
				{
					exportObject.TextStyleFontStyle = textStyle.FontStyle.ToString();
				}

				if (textStyle.FontStretch.HasValue)
				{
					exportObject.TextStyleFontStretch = textStyle.FontStretch.ToString();
				}
			}

			return exportObject;
		}

		#endregion
	}

	[UwpWidget]
	[XamWidget]
	[WpfWidget]
	internal class InputChangeEventArgs : EventArgs, IWidgetInternalObject
	{
		internal Controls.Inputs.InputChangeEventArgs ExternalObject;

		internal virtual Controls.Inputs.InputChangeEventArgs CreateExternalObject()
		{
			var result = new Controls.Inputs.InputChangeEventArgs(this);
			result.OnImplementation_PropertyChanged(String.Empty);
			return result;
		}

		object IWidgetInternalObject.ExternalObject
		{
			get
			{
				return this.ExternalObject ?? this.CreateExternalObject();
			}
		}

		public string Value { get; internal set; }

		public bool IsCompositionInProgress { get; internal set; }
	}
}
