/*
 * Model for a single text input. It owns an InputView, and the view renders and reports user
 * actions back through the On* methods. Every property setter calls OnPropertyChanged only when
 * the value differs. PropertyUpdatedOverride then routes each change to the view or to derived
 * properties: text color and style feed the Actual* values, and those are pushed to the native
 * element. When Mask is set, OnKeyDown, OnPaste and drag events record the key and selection
 * before an edit. OnChanging then rebuilds the masked text from the old text with
 * MaskParsingService, and focus and blur switch between the mask and the display value.
 */
using Infragistics.Controls.Inputs.ExportData;
using System;
using System.Windows.Media;
using Infragistics.Controls.Menus.Primitives;
using Infragistics.Shared;
using Infragistics.Controls.Interactions.Primitives;
using Infragistics.Collections;
using System.Runtime.CompilerServices;
using Infragistics.Controls.Menus;
using System.Linq;
using System.Windows;
using Infragistics.Controls.Charts;
using Infragistics.Controls.Maps;
using Infragistics.Controls.Charts.Util;
using Infragistics.Controls.Charts.Primitives;
using Infragistics.Controls.Core;
using Infragistics.Controls.GridControl;

namespace Infragistics.Controls.Inputs.Implementation
{
	/// <summary>
	/// Widget model that exposes value, theming, mask and show/hide animation state. Its public
	/// surface is wrapped by XamInput through CreateExternalObject.
	/// </summary>
	[Widget("Input"), 
	WidgetElement, 
	WidgetDependencyProperty, 
	WpfWidget("XamInput"), 
	XamWrapper, 
	MainWidget("Input"),
	TSClientName("XInput", AllowObfuscation = true),
	TSWidget("XInput"),
	UwpWidget("XamInput"),
	JsonAPIWidget("Input")]
	[BlazorIgnore]
	internal class Input:InputGroupItem
	{
		// mask
		#region Private Fields
		private MaskParsingService maskParser;
		/// <summary>
		/// Masked text as it was before the current edit. OnChanging replaces the range
		/// _start.._end inside it, so it must be refreshed after every masked edit (afterInput) and
		/// before a paste.
		/// </summary>
		private string _oldText = "";
		/// <summary>
		/// Selection end captured before an edit (OnKeyDown/OnPaste). Delete with no selection
		/// extends it by one.
		/// </summary>
		private int _end  = 0;
		/// <summary>
		/// Value reported as data: the masked text when IncludeLiterals is true, otherwise the
		/// unmasked value.
		/// </summary>
		private string _dataValue = "";
		/// <summary>
		/// Selection start captured before an edit. Adjusted for dropped text and reset to 0 by
		/// afterInput.
		/// </summary>
		private int _start  = 0;
		/// <summary>
		/// Key recorded by OnKeyDown while a mask is set. It chooses the BACKSPACE, DELETE or
		/// insert branch in OnChanging and is reset to default(KEYCODES) after each edit.
		/// </summary>
		private KEYCODES _key;
		private bool _focused = false;
		/// <summary>
		/// Text of a pending drop. GetSelectionStart subtracts its length, so it must be non-null
		/// whenever _hasDropAction is true.
		/// </summary>
		private string _droppedData = null;
		private bool _hasDropAction = false;
		/// <summary>
		/// True while mask code itself writes Value. This stops the Value change handler from
		/// calling WriteValue again.
		/// </summary>
		private bool _maskChanging = false;
		#endregion // Private Fields

		/// <summary>
		/// The view is given this model before it is assigned and initialised, so OnInit can
		/// already reach the model.
		/// </summary>
		public Input()
		{
			// mask
			maskParser = new Implementation.MaskParsingService();

			var view = new Implementation.InputView();
			view.Model = this;
			View = view;
			View.OnInit();

			//Theming
			DefaultTextStyle = new FontInfo { FontFamily = new System.Windows.Media.FontFamily("Verdana") };
		}

		/// <summary>
		/// Builds the public wrapper around this model and notifies it with an empty property name
		/// before returning it.
		/// </summary>
		internal override XamInputGroupItem CreateExternalObject()
		{
			var newExternalObject = new XamInput(this);
			newExternalObject.OnImplementation_PropertyChanged(string.Empty);
			return newExternalObject;
		}

		#region Properties
		
		#region View
		[DontObfuscate]
		protected internal IInputView View { get; set; }
		#endregion // View

		

		#region ShiftType
		internal const string ShiftTypePropertyName = "ShiftType";
		
		InputShiftType _shiftType;
		internal InputShiftType ShiftType 
		{ 
			get 
			{
				return this._shiftType;
			}
			set
			{
				var oldValue = this._shiftType;
				this._shiftType 	= value;
				bool _unused = this._shiftType 	!= oldValue;
				// A same-value assignment raises no notification, so PropertyUpdatedOverride is
				// not reached.
				if ( _unused ) { OnPropertyChanged("ShiftType", oldValue, value);}
			}
		}		
		#endregion
		
		#region BaseTheme
		internal const string BaseThemePropertyName = "BaseTheme";
		
		Infragistics.Controls.Theming.Implementation.BaseControlTheme _baseTheme;
		public Infragistics.Controls.Theming.Implementation.BaseControlTheme BaseTheme 
		{ 
			get 
			{
				return this._baseTheme;
			}
			set
			{
				var oldValue = this._baseTheme;
				this._baseTheme 	= value;
				bool _unused = this._baseTheme 	!= oldValue;
				if ( _unused ) { OnPropertyChanged("BaseTheme", oldValue, value);}
			}
		}		
		#endregion
		
		#region Density
		internal const string DensityPropertyName = "Density";
		
		/// <summary>
		/// Density and ActualDensity both start at Minimal. Setting Density to Auto from the
		/// default therefore leaves ActualDensity unchanged, and no resize happens.
		/// </summary>
		Infragistics.Controls.Theming.Implementation.ControlDisplayDensity _density = Infragistics.Controls.Theming.Implementation.ControlDisplayDensity.Minimal;
		public Infragistics.Controls.Theming.Implementation.ControlDisplayDensity Density 
		{ 
			get 
			{
				return this._density;
			}
			set
			{
				var oldValue = this._density;
				this._density 	= value;
				bool _unused = this._density 	!= oldValue;
				if ( _unused ) { OnPropertyChanged("Density", oldValue, value);}
			}
		}		
		#endregion
		
		#region ActualDensity
		internal const string ActualDensityPropertyName = "ActualDensity";
		
		Infragistics.Controls.Theming.Implementation.ControlDisplayDensity _actualDensity = Infragistics.Controls.Theming.Implementation.ControlDisplayDensity.Minimal;
		public Infragistics.Controls.Theming.Implementation.ControlDisplayDensity ActualDensity 
		{ 
			get 
			{
				return this._actualDensity;
			}
			// Only PropertyUpdatedOverride writes this, deriving it from Density.
			private set
			{
				var oldValue = this._actualDensity;
				this._actualDensity 	= value;
				bool _unused = this._actualDensity 	!= oldValue;
				if ( _unused ) { OnPropertyChanged("ActualDensity", oldValue, value);}
			}
		}		
		#endregion
		
		#region Mask
		internal const string MaskPropertyName = "Mask";
		
		string _mask = null;
		public string Mask 
		{ 
			get 
			{
				return this._mask;
			}
			set
			{
				var oldValue = this._mask;
				
				this._mask 	= value;
				
				bool _unused = true;
				_unused = this._mask 	!= oldValue;
				
				// A change reaches PropertyUpdatedOverride, which copies the mask into
				// Placeholder. Setting Mask to null makes Placeholder null too.
				if ( _unused ) { OnPropertyChanged("Mask", oldValue, value);}
			}
		}		
		#endregion
		
		#region PromptChar
		internal const string PromptCharPropertyName = "PromptChar";
		
		/// <summary>
		/// Only the first character is used when WriteValue builds mask options. For example, "ab"
		/// is passed on as "a".
		/// </summary>
		string _promptChar = "_";
		public string PromptChar 
		{ 
			get 
			{
				return this._promptChar;
			}
			set
			{
				var oldValue = this._promptChar;
				
				this._promptChar 	= value;
				
				bool _unused = true;
				_unused = this._promptChar 	!= oldValue;
				
				if ( _unused ) { OnPropertyChanged("PromptChar", oldValue, value);}
			}
		}		
		#endregion
		
		#region IncludeLiterals
		internal const string IncludeLiteralsPropertyName = "IncludeLiterals";
		
		bool _includeLiterals;
		/// <summary>
		/// Chooses what _dataValue holds: the full masked text when true, or only the parsed data
		/// when false.
		/// </summary>
		public bool IncludeLiterals 
		{ 
			get 
			{
				return this._includeLiterals;
			}
			set
			{
				var oldValue = this._includeLiterals;
				
				this._includeLiterals 	= value;
				
				bool _unused = true;
				_unused = this._includeLiterals 	!= oldValue;
				
				if ( _unused ) { OnPropertyChanged("IncludeLiterals", oldValue, value);}
			}
		}		
		#endregion
		
		#region ShowSpinner
		internal const string ShowSpinnerPropertyName = "ShowSpinner";
		
		bool _showSpinner = true;
		public bool ShowSpinner 
		{ 
			get 
			{
				return this._showSpinner;
			}
			set
			{
				var oldValue = this._showSpinner;

				this._showSpinner = value;
				
				bool _unused = true;
				_unused = this._showSpinner 	!= oldValue;
				
				if ( _unused ) { OnPropertyChanged("ShowSpinner", oldValue, value);}
			}
		}		
		#endregion

		/// <summary>
		/// Central reaction to every property change raised through OnPropertyChanged. The base
		/// class handles it first, then a single case runs for the changed name. Several cases set
		/// other properties, which re-enter this method with their own names.
		/// </summary>
		protected override void PropertyUpdatedOverride(string propertyName, object oldValue, object newValue)
		{
			base.PropertyUpdatedOverride(propertyName, oldValue, newValue);

			switch (propertyName)
			{
				case ShiftTypePropertyName:
					OnShiftTypeChanged();
					break;
				// Color and style inputs are turned into the Actual* values by UpdateInputTheme.
				// Their change notifications then land on the case below, which pushes them to the
				// view.
				case TextColorPropertyName:
				case TextStylePropertyName:
				case HoverTextColorPropertyName:
					UpdateInputTheme();
					break;
				case ActualTextStylePropertyName:
				case ActualTextColorPropertyName:
				case ActualHoverTextColorPropertyName:
					UpdateInput();
					break;
				// _inputChanging is true only while a value read from the view is being stored.
				// This avoids writing it straight back to the view. Values set from code are
				// pushed to the view, re-check the group's expanded state and, with a mask, are
				// reformatted.
				case ValuePropertyName:
					if (!_inputChanging)
					{
						View.SetCurrentValue(Value);
						if (this.InputGroup != null)
                        {
							this.InputGroup.VerifyExpanded();
						}

						if (Mask != null && !_maskChanging)
						{
							// WriteValue sets Value again, re-entering this case. The nesting ends
							// once applyMask returns the text it was given, because the setter
							// then raises nothing.
							WriteValue(Value);
						}
					}
					break;
				case DensityPropertyName:
					// Example: Density = Auto gives ActualDensity = Minimal, and any other density
					// is copied as is.
					this.ActualDensity = Density == Theming.Implementation.ControlDisplayDensity.Auto ? // map Auto to Minimal
						Theming.Implementation.ControlDisplayDensity.Minimal : Density;
					break;
				case ActualDensityPropertyName:
					View.UpdateSize();
					View.UpdateShiftPosition();
					break;
				case InputGroupPropertyName:
					OnInputGroupChanged();
					break;
				case InputTypePropertyName:
					OnTypeChanged();
					break;
				case MaskPropertyName:
					// The mask text doubles as the placeholder shown to the user.
					Placeholder = this.Mask;
                    break;
				case PlaceholderPropertyName:
					OnPlaceholderChanged();
					break;
				case IsShownPropertyName:
					OnIsShownChanged();
                    break;
				case IsDisabledPropertyName:
					View.SetDisabled(_isDisabled);
					break;
				case IsReadOnlyPropertyName:
					View.SetReadOnly(_isReadOnly);
					break;
				case TextAlignmentPropertyName:
					View.SetTextAlignment(TextAlignment);
					break;
				case ShowSpinnerPropertyName:
					View.SetSpinnerVisibility(ShowSpinner);
					break;
				default:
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

		/// <summary>
		/// Each Actual* value falls back to a static default when its source is null. Hover color
		/// falls back to DefaultTextColor as well.
		/// </summary>
		private void UpdateInputTheme()
		{
			ActualTextColor = TextColor != null ? TextColor : Input.DefaultTextColor;
			ActualHoverTextColor = HoverTextColor != null ? HoverTextColor : Input.DefaultTextColor;
            ActualTextStyle = TextStyle != null ? TextStyle : DefaultTextStyle;
		}

		/// <summary>
		/// Applies the effective style and color to the native element, then lets the view refresh.
		/// A null ActualTextStyle leaves the view's current font untouched.
		/// </summary>
		private void UpdateInput()
		{
			if (ActualTextStyle != null)
			{
				View.UpdateTextStyle(ActualTextStyle);
			}

			NativeUI.SetColor(View.NativeInput, ActualTextColor);
			View.UpdateInput();
		}

		#endregion // Properties

		#region Theming
		#region ActualTextColor
		/// <summary>
		/// Starts at the static default, so UpdateInputTheme changes nothing when TextColor is
		/// still that same brush.
		/// </summary>
		private Brush _actualTextColor = DefaultTextColor;

		/// <summary>
		/// Identifies the <see cref="ActualTextColor"/> property.
		/// </summary>
		internal const string ActualTextColorPropertyName = "ActualTextColor";

		public Brush ActualTextColor
		{
			get
			{
				return _actualTextColor;
			}
			private set
			{
				var oldValue = this._actualTextColor;
				this._actualTextColor = value;

				if (oldValue != this._actualTextColor)
					OnPropertyChanged(ActualTextColorPropertyName, oldValue, value);
			}
		}
		#endregion //ActualTextColor

		#region ActualHoverTextColor
		private Brush _actualHoverTextColor = DefaultHoverTextColor;

		/// <summary>
		/// Identifies the <see cref="ActualHoverTextColor"/> property.
		/// </summary>
		internal const string ActualHoverTextColorPropertyName = "ActualHoverTextColor";

		public Brush ActualHoverTextColor
		{
			get
			{
				return _actualHoverTextColor;
			}
			private set
			{
				var oldValue = this._actualHoverTextColor;
				this._actualHoverTextColor = value;

				if (oldValue != this._actualHoverTextColor)
					OnPropertyChanged(ActualHoverTextColorPropertyName, oldValue, value);
			}
		}
		#endregion //ActualHoverTextColor

		#region ActualTextStyle
		private FontInfo _actualTextStyle;

		/// <summary>
		/// Identifies the <see cref="ActualTextStyle"/> property.
		/// </summary>
		internal const string ActualTextStylePropertyName = "ActualTextStyle";

		[SuppressWidgetMember]
		public FontInfo ActualTextStyle
		{
			get
			{
				return _actualTextStyle;
			}
			private set
			{
				var oldValue = this._actualTextStyle;
				this._actualTextStyle = value;

				if (oldValue != this._actualTextStyle)
					OnPropertyChanged(ActualTextStylePropertyName, oldValue, value);
			}
		}
		#endregion //ActualTextStyle

		#region TextColor
		/// <summary>
		/// Initialised to the same brush as ActualTextColor, so until it is reassigned no theme
		/// update is triggered.
		/// </summary>
		private Brush _textColor = DefaultTextColor;

		/// <summary>
		/// Identifies the TextColor property on the XamInput.
		/// </summary>
		internal const string TextColorPropertyName = "TextColor";

		public Brush TextColor
		{
			get { return _textColor; }
			set
			{
				var oldValue = this._textColor;
				this._textColor = value;

				if (oldValue != this._textColor)
					OnPropertyChanged(TextColorPropertyName, oldValue, value);
			}
		}
		#endregion //TextColor

		#region TextStyle
		private FontInfo _textStyle;

		/// <summary>
		/// Identifies the TextStyle property on the XamInput.
		/// </summary>
		internal const string TextStylePropertyName = "TextStyle";

		[WidgetFontProperty("", "text", "Verdana", 13, false, false)]
		public FontInfo TextStyle
		{
			get { return _textStyle; }
			set
			{
				var oldValue = this._textStyle;
				this._textStyle = value;

				if (oldValue != this._textStyle)
					OnPropertyChanged(TextStylePropertyName, oldValue, value);
			}
		}
		#endregion //TextStyle
		#endregion

		#region Type

		private string _inputType = "text";

		/// <summary>
		/// Identifies the InputType property on the XamInput.
		/// </summary>
		internal const string InputTypePropertyName = "InputType";

		public string InputType
		{
			get { return _inputType; }
			set
			{
				var oldValue = this._inputType;
				this._inputType = value;

				if (oldValue != this._inputType)
					OnPropertyChanged(InputTypePropertyName, oldValue, value);
			}
		}

		#endregion

		#region Placeholder

		/// <summary>
		/// Replaced by the mask text whenever Mask changes.
		/// </summary>
		string _placeholder = "text";

		/// <summary>
		/// Identifies the Placeholder property on the XamInput.
		/// </summary>
		internal const string PlaceholderPropertyName = "Placeholder";

		public string Placeholder 
		{
			get { return _placeholder; }
			set
			{
				var oldValue = this._placeholder;
				this._placeholder = value;

				if (oldValue != this._placeholder)
					OnPropertyChanged(PlaceholderPropertyName, oldValue, value);
			}
		}

		#endregion

		#region HoverTextColor

		private Brush _hoverTextColor;

		/// <summary>
		/// Identifies the HoverTextColor property on the XamInput.
		/// </summary>
		internal const string HoverTextColorPropertyName = "HoverTextColor";

		public Brush HoverTextColor
		{
			get { return _hoverTextColor; }
			set
			{
				var oldValue = this._hoverTextColor;
				this._hoverTextColor = value;

				if (oldValue != this._hoverTextColor)
					OnPropertyChanged(HoverTextColorPropertyName, oldValue, value);
			}
		}

		#endregion

		#region IsHover

		private bool _isHover = false;

		/// <summary>
		/// Identifies the IsHover property on the XamInput.
		/// </summary>
		internal const string IsHoverPropertyName = "IsHover";

		public bool IsHover
		{
			get { return _isHover; }
			set
			{
				var oldValue = this._isHover;
				this._isHover = value;

				if (oldValue != this._isHover)
					OnPropertyChanged(IsHoverPropertyName, oldValue, value);
			}
		}

		#endregion

		/// <summary>Gets/Sets arbitrary data associated with the <see cref="Input"/> control.</summary>
		internal object Tag { get; set; }

		#region Value

		private string _value = null;
		private bool _inputChanging = false;

		/// <summary>
		/// Identifies the Value property on the XamInput.
		/// </summary>
		internal const string ValuePropertyName = "Value";

		/// <summary>
		/// Writes from code and writes from the view both pass through here. The _inputChanging and
		/// _maskChanging flags let PropertyUpdatedOverride tell them apart.
		/// </summary>
		public string Value
		{
			get { return _value; }
			set
			{
				var oldValue = this._value;
				this._value = value;

				if (oldValue != this._value)
					OnPropertyChanged(ValuePropertyName, oldValue, value);
			}
		}

		#endregion
		/// <summary>
		/// Returns true if the control has a value.
		/// </summary>
		public bool HasValue { get { return !String.IsNullOrEmpty(this.Value); } }
		#region IsDisabled

		private bool _isDisabled = false;

		/// <summary>
		/// Identifies the IsDisabled property on the XamInput.
		/// </summary>
		internal const string IsDisabledPropertyName = "IsDisabled";

		[JSClientName("disabled")]
		[TSClientName("disabled")]
		public bool IsDisabled
		{
			get { return _isDisabled; }
			set
			{
				var oldValue = this._isDisabled;
				this._isDisabled = value;

				if (oldValue != this._isDisabled)
					OnPropertyChanged(IsDisabledPropertyName, oldValue, value);
			}
		}

		#endregion

		#region IsReadOnly

		private bool _isReadOnly = false;

		/// <summary>
		/// Identifies the IsReadOnly property on the XamInput.
		/// </summary>
		internal const string IsReadOnlyPropertyName = "IsReadOnly";

		[JSClientName("readonly")]
		[TSClientName("readonly")]
		public bool IsReadOnly
		{
			get { return _isReadOnly; }
			set
			{
				var oldValue = this._isReadOnly;
				this._isReadOnly = value;

				if (oldValue != this._isReadOnly)
					OnPropertyChanged(IsReadOnlyPropertyName, oldValue, this._isReadOnly);
			}
		}

		#endregion

		#region TextAlignment

		HorizontalAlignment _textAlignment = HorizontalAlignment.Left;

		/// <summary>
		/// Identifies the TextAlignment property on the XamInput.
		/// </summary>
		internal const string TextAlignmentPropertyName = "TextAlignment";

		public HorizontalAlignment TextAlignment
		{
			get { return _textAlignment; }
			set
			{
				var oldValue = this._textAlignment;
				this._textAlignment = value;

				if (oldValue != this._textAlignment)
					OnPropertyChanged(TextAlignmentPropertyName, oldValue, this._textAlignment);
			}
		}

		#endregion

		#region Events

		#region View Ready

		internal void OnViewReady()
		{
		}

		#endregion

		#region Detached

		[DontObfuscate]
		public void OnDetachedFromUI()
		{
            View.OnDetachedFromUI();
		}

		[DontObfuscate]
		public void OnAttachedToUI()
		{
            View.OnAttachedToUI();
		}

		/// <summary>
		/// Validity is delegated entirely to whether the view reports itself ready.
		/// </summary>
		virtual protected bool IsValid()
		{
			return View.Ready();
		}

		[JAVASuppressWidgetMember]
		public InputVisualModelExport ExportVisualModel()
		{
			return this.Export();
		}

		public string ExportSerializedVisualModel()
		{
			return this.Export().Serialize();
		}

		/// <summary>
		/// Builds a snapshot of the visual state. The text color is read back from the native
		/// element rather than from ActualTextColor, so it reflects what is actually applied. Font
		/// parts are copied only when present, and a NaN font size is left out.
		/// </summary>
		internal InputVisualModelExport Export()
		{
			var visualModel = new InputVisualModelExport();
			var input = View.NativeInput;

			// The internal shift type is cast to the public enum.
			visualModel.ShiftType = (Inputs.InputShiftType)ShiftType;
			visualModel.ActualDensity = ActualDensity;
			visualModel.Mask = Mask;
			visualModel.PromptChar = PromptChar;
			visualModel.IncludeLiterals = IncludeLiterals;
			visualModel.ActualTextColor = AppearanceHelper.FromBrushExtended(NativeUI.GetColor(input));
			visualModel.InputType = InputType;
			visualModel.Placeholder = Placeholder;
			visualModel.IsHover = IsHover;
			visualModel.Value = Value;
			visualModel.Name = Name;
			var fontInfo = ActualTextStyle;
			if (fontInfo != null)
			{
                if (fontInfo.FontFamily != null)
                {
                    visualModel.TextStyleFontFamily = fontInfo.FontFamily.Source;
                }

				if (fontInfo.FontSize.HasValue)
					if (!double.IsNaN(fontInfo.FontSize.Value))
						visualModel.TextStyleFontSize = fontInfo.FontSize.Value;

				if (fontInfo.FontWeight.HasValue)
					visualModel.TextStyleFontWeight = fontInfo.FontWeight.ToString();

				if (fontInfo.FontStyle.HasValue)
					visualModel.TextStyleFontStyle = fontInfo.FontStyle.ToString();

				if (fontInfo.FontStretch.HasValue)
					visualModel.TextStyleFontStretch = fontInfo.FontStretch.ToString();
			}

			return visualModel;
		}

		#endregion

		public event InputChangeEventHandler Change;

		public event InputChangeEventHandler Changing;

		public event EventHandler<System.EventArgs> CompositionStart;

		public event InputChangeEventHandler CompositionEnd;

		public void SetSelectionRange(int selectionStart, int selectionEnd)
        {
            View.SetSelectionRange(selectionStart, selectionEnd);
		}

		public void ProvideContainer(object container)
		{
            View.OnContainerProvided(container);
		}

		/// <summary>
		/// The model reacts first (mask display value, LostFocus event), and then the view loses
		/// focus.
		/// </summary>
		public void Blur()
		{
			OnBlur();
            View.OnBlur();
		}
		
		/// <summary>
		/// Same order as Blur: the mask is shown and GotFocus is raised before the view takes
		/// focus.
		/// </summary>
		[WpfSuppressWidgetMember, DontObfuscate]
		internal void Focus(bool preventScroll = false)
		{
			OnFocus();
            View.OnFocus(preventScroll);
		}

		public void Select()
		{
			View.OnSelect();
		}

		public event KeyEventHandler KeyDown;
		public event KeyEventHandler KeyUp;
		public event KeyEventHandler KeyPress;
		[UwpSuppressWidgetMember]
		public event EventHandler<System.Windows.Input.MouseButtonEventArgs> MouseDown;
		[UwpSuppressWidgetMember]
		public event EventHandler<System.Windows.Input.MouseButtonEventArgs> MouseUp;
		public event EventHandler<System.EventArgs> GotFocus;
		public event EventHandler<System.EventArgs> LostFocus;

		#region Mask

		/// <summary>
		/// Applies the mask to the current Value (not the argument) and records the result as the
		/// base text for the next edit. _maskChanging keeps the Value handler from running
		/// WriteValue on top of it.
		/// </summary>
		private void ShowMask(string value)
		{
			_maskChanging = true;
			var options = new MaskOptions();
			options.Format = Mask;
			options.PromptChar = PromptChar;
			Value = maskParser.applyMask(Value, options); //applyMask

			_oldText = Value;
			_maskChanging = false;
		}

		/// <summary>
		/// Clears Value when it equals the mask's rendering with no input, so an untouched field
		/// shows empty once focus is lost. Any typed content is kept.
		/// </summary>
		private void ShowDisplayValue(string value)
		{
			_maskChanging = true;
			var options = new MaskOptions();
			options.Format = Mask;
			options.PromptChar = PromptChar;
			if (value == maskParser.applyMask(null, options))//applyMask
			{
				Value = "";
			}
			_maskChanging = false;
		}

		/// <summary>
		/// Formats a value set from code into the mask. A null value becomes the empty string.
		/// _dataValue keeps the masked text when IncludeLiterals is set, otherwise the raw
		/// argument. Changing is then raised.
		/// </summary>
		private void WriteValue(string value)
		{
			var options = new MaskOptions();
			options.Format = Mask;
			options.PromptChar = PromptChar;
			if (PromptChar != null && PromptChar.Length > 1)
			{
				options.PromptChar = PromptChar.Substring(0, 1);
			}
			Value = value != null ? maskParser.applyMask(value, options) : "";
			_dataValue = IncludeLiterals ? Value : value;

			if (this.Changing != null)
				this.Changing(this, new InputChangeEventArgs() { Value = this.Value, IsCompositionInProgress = View.IsCompositionInProgress} );
		}

        /// <summary>
        /// Resets per-edit state so the next keystroke starts from the current text with no drop
        /// and no recorded key.
        /// </summary>
        private void afterInput()
		{
			_oldText = Value;
			_hasDropAction = false;
			_start = 0;
			_end = 0;
			_key = default(KEYCODES);
		}
		#endregion // Mask

		#region Event Implmenetation
		#region OnChange
		/// <summary>
		/// Commits the view's value and raises Change. _inputChanging is held only while the value
		/// is stored and the event is raised, so the handler does not push the value back to the
		/// view.
		/// </summary>
		internal void OnChange()
		{
			_inputChanging = true;
			Value = View.GetCurrentValue();

			if (this.Change != null)
			{
				this.Change(this, new InputChangeEventArgs() { Value = this.Value, IsCompositionInProgress = View.IsCompositionInProgress });
			}
			_inputChanging = false;
		}
		#endregion //OnChange

		#region OnChanging
		/// <summary>
		/// Runs on every edit. The view's text is stored first. With a mask, that text is replaced
		/// by a rebuild of the pre-edit text from the recorded key and selection. Changing is
		/// raised last in both cases.
		/// </summary>
		internal void OnChanging()
		{
			_inputChanging = true;
			Value = View.GetCurrentValue();

            _inputChanging = false;

            if (this.Mask != null)
			{
				_maskChanging = true;
				if (_hasDropAction)
				{
					_start = this.GetSelectionStart();
				}

				// A shorter text after an input-method key is handled as a backspace.
				if (Value.Length < _oldText.Length && _key == KEYCODES.INPUT_METHOD)
				{
					_key = KEYCODES.BACKSPACE;
				}

				GetSelectionStart();
				GetSelectionEnd();

				var text = "";

				switch (_key)
				{
					// Backspace: the new start is the caret after deletion and the end stays at
					// the old selection end. Empty text is then replaced over that range.
					case KEYCODES.BACKSPACE:
						_start = this.GetSelectionStart();
						break;
					case KEYCODES.DELETE:
						// Delete with no selection removes one character after the caret. Example:
						// _start = 3, _end = 3 gives _end = 4.
						this._end = this._start != this._end ? this._end : ++this._end;
						break;
					default:
						// Inserted text runs from the old selection start to the current caret.
						// Example: caret at 2, type "5", caret moves to 3, so text =
						// Value.Substring(2, 1) = "5".
						text = Value.Substring(_start, GetSelectionEnd() - _start);
						break;
				}

				var options = new MaskOptions();
				options.Format = Mask;
				options.PromptChar = PromptChar;

				var rv = this.maskParser.replaceInMask(this._oldText, text, options, _start, _end);

				// With _maskChanging set, the handler sends this text to the view but does not
				// reformat it through WriteValue.
				Value = rv.Value;

				if (_key == KEYCODES.BACKSPACE)
				{
					// After a backspace the caret goes to where deletion started rather than to
					// the end returned by the parser.
					rv.End = _start;
				}

				SetSelectionRange(rv.End, rv.End);

				var data = this.maskParser.parseValueFromMask(Value, options);
				_dataValue = IncludeLiterals ? Value : data;

				afterInput();

				_maskChanging = false;
			}

			_inputChanging = true;

			if (this.Changing != null)
			{
				this.Changing(this, new InputChangeEventArgs() { Value = this.Value, IsCompositionInProgress = View.IsCompositionInProgress });
			}
			_inputChanging = false;
        }
		#endregion //OnChanging

		#region OnCompositionStart
		internal void OnCompositionStart()
		{
			if (this.CompositionStart != null)
			{
				this.CompositionStart(this, new EventArgs());
			}
		}
		#endregion //OnCompositionStart

		#region OnCompositionEnd
		internal void OnCompositionEnd(string compositionData)
		{
			if (this.CompositionEnd != null)
			{
				this.CompositionEnd(this, new InputChangeEventArgs() { Value = compositionData });
			}
		}
		#endregion //OnCompositionEnd

		#region OnMouseEnter
		internal void OnMouseEnter()
		{
			IsHover = true;
		}
		#endregion //OnMouseEnter

		#region OnMouseLeave
		internal void OnMouseLeave()
		{
			IsHover = false;
		}
		#endregion //OnMouseLeave

		#region OnKeyDown
		/// <summary>
		/// With a mask, the key and selection are captured before the edit happens. OnChanging
		/// needs them afterwards to know what was replaced.
		/// </summary>
		internal void OnKeyDown(KeyEventArgs e)
		{
			if (Mask != null)
			{
				this._key = (KEYCODES)e.KeyCode;
				this._start = GetSelectionStart();
				this._end = GetSelectionEnd();
			}

			if (KeyDown != null)
				this.KeyDown(this, e);
		}
		#endregion //OnKeyDown

		#region OnKeyUp
		internal void OnKeyUp(KeyEventArgs e)
		{
			if (this.KeyUp != null)
				this.KeyUp(this, e);
		}
		#endregion //OnKeyUp

		#region OnKeyPress
		internal void OnKeyPress(KeyEventArgs e)
		{
			if (this.KeyPress != null)
				this.KeyPress(this, e);
		}
		#endregion //OnKeyPress

		#region OnMouseDown
		internal void OnMouseDown(System.Windows.Input.MouseButtonEventArgs e)
		{
			if (this.MouseDown != null)
				this.MouseDown(this, e);
		}
		#endregion //OnMouseDown

		#region OnMouseUp
		internal void OnMouseUp(System.Windows.Input.MouseButtonEventArgs e)
		{
			if (this.MouseUp != null)
				this.MouseUp(this, e);
		}
		#endregion //OnMouseUp

		#region OnBlur
		internal void OnBlur()
		{
			if (Mask != null)
			{
				ShowDisplayValue(Value);
			}

			if (LostFocus != null)
				LostFocus(this, System.EventArgs.Empty);
		}
		#endregion //OnBlur

		#region OnFocus
		internal void OnFocus()
		{
			if (Mask != null)
			{
				ShowMask(Value);
			}

			if (GotFocus != null)
				GotFocus(this, System.EventArgs.Empty);
        }
		#endregion // OnFocus

		#region OnPaste
		/// <summary>
		/// Snapshots the text and selection before the paste so OnChanging can replace that range
		/// with the pasted content.
		/// </summary>
		internal void OnPaste()
		{
			if (Mask != null)
			{
				_oldText = Value;
				_start = GetSelectionStart();
				_end = GetSelectionEnd();
			}
		}
		#endregion //OnPaste

		#region OnDragEnter
		internal void OnDragEnter()
		{
			if (Mask != null && !_focused)
			{
				ShowMask(_dataValue);
			}
		}
		#endregion //OnDragEnter

		#region OnDragLeave
		internal void OnDragLeave()
		{
			if (Mask != null && !_focused)
			{
				ShowDisplayValue(Value);
			}
		}
		#endregion //OnDragLeave

		#endregion

		#region Internals
		/// <summary>
		/// Selection start as the edit logic needs it. After a drop the caret is collapsed at the
		/// end of the dropped text, so the start is moved back by its length. Example: caret at 7
		/// after dropping "abc" gives 4.
		/// </summary>
		private int GetSelectionStart()
		{
			int start = View.GetSelectionStart();
			int end = View.GetSelectionEnd();
			if (start == end && _hasDropAction)
				return end - _droppedData.Length;
			return start;
		}

		private int GetSelectionEnd()
		{
			return View.GetSelectionEnd();
		}

		#endregion
		#endregion // Events

		#region Methods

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


		#region IsShown

		private bool _isShown = true;

		/// <summary>
		/// Identifies the <see cref="IsShown"/> property.
		/// </summary>
		internal const string IsShownPropertyName = "IsShown";

		internal bool IsShown
		{
			get
			{
				return this._isShown;
			}
			set
			{
				var oldValue = this._isShown;
				this._isShown = value;

				if (oldValue != this._isShown)
					OnPropertyChanged(IsShownPropertyName, oldValue, value);
			}
		}

		/// <summary>
		/// Sets the IsShown property with optional animation suspension.
		/// </summary>
		internal void SetIsShown(bool isShown, bool animate = true)
		{
			// The previous flag is restored in finally, so a throwing change handler cannot leave
			// animations suspended. When animate is true the flag is never touched.
			var shownAnimationSuspendedCache = this.shownAnimationSuspended;
			if (animate == false)
				shownAnimationSuspended = true;
			try
			{
				this.IsShown = isShown;
			}
			finally
			{
				if (!animate)
				{
					shownAnimationSuspended = shownAnimationSuspendedCache;
				}
			}
			
		}

		/// <summary>
		/// Creates the animation on first use, then plays it forward when shown and backward when
		/// hidden.
		/// </summary>
		private void OnIsShownChanged()
		{
			EnsureAnimations();

			this.PlayInDirection(this._inputShownAnimation, this.IsShown);
		}

		#endregion // IsShown

		/// <summary>
		/// While true, PlayInDirection jumps each animation straight to its end state instead of
		/// running it.
		/// </summary>
		internal bool shownAnimationSuspended;

		#region Lazy-animations
		
		IKeyFrameAnimation _inputShownAnimation = null;

		/// <summary>
		/// The animation is built once and reused. The view must prepare its factory before the
		/// effect is created. Keyframes animate Width from 0.0 to 1.0.
		/// </summary>
		private void EnsureAnimations()
		{
			View.EnsureAnimationFactory();

			if (_inputShownAnimation == null)
				_inputShownAnimation = KeyFrameAnimationFactory.Instance.CreateAnimation(View.CreateLabelShownAnimationEffect(LabelShiftAnimationTiming)
					.AddFrame(
						new AnimationKeyFrameProperty(UIElementPropertyId.Width, 0.0))
					.AddFrame(
						new AnimationKeyFrameProperty(UIElementPropertyId.Width, 1.0)));
		}
		#endregion // Lazy-animations

		#region Animation library

		/// <summary>
		/// A new timing object is built on each read: 300 duration units with ease-out-quad easing.
		/// </summary>
		AnimationKeyFrameEffectTiming LabelShiftAnimationTiming { get {
			return new AnimationKeyFrameEffectTiming
			{
				Duration = 300,
				Easing = KeyFrameEffectEasing.EaseOutQuad,
			};
		} }

		private void PlayInDirection(IKeyFrameAnimation a, bool forward)
		{
			// play it forward
			var isReversed = a.PlaybackRate < 0;
			// Play keeps the current direction and Reverse flips it. For example, forward = true
			// on a reversed animation calls Reverse, and forward = false on a reversed one calls
			// Play.
			if (forward != isReversed)
				a.Play();
			else
				a.Reverse();

			if (this.shownAnimationSuspended)
			{
				a.Finish();
				a.CommitStyles();
				// Don't wait for it to complete
				return;
			}

			// Styles are committed once the animation finishes, on the caller's synchronization
			// context. FromCurrentSynchronizationContext throws if no context is current.
			a.Finished.ContinueWith(t => a.CommitStyles(), System.Threading.Tasks.TaskScheduler.FromCurrentSynchronizationContext());
		}
		#endregion // Animation library

		#endregion // Methods

		#region Statics
		/// <summary>
		/// Both defaults are built from the same ARGB value, so text and hover colors match unless
		/// they are set explicitly.
		/// </summary>
		internal static Brush DefaultTextColor = global::Infragistics.BrushUtil.FromArgb(0xDD, 0x00, 0x00, 0x00);
		internal static Brush DefaultHoverTextColor = global::Infragistics.BrushUtil.FromArgb(0xDD, 0x00, 0x00, 0x00);
		internal static FontInfo DefaultTextStyle = null;
		#endregion // Statics
	}
}
