/*
 * Adapts a XamInputGroup to the native UI bridge by sending each built-in property or event to the
 * part that owns it. That part is the group, its first item Inputs[0] (used as the XamInput), a
 * label item, or a suffix holding an XamIcon. GetTargetForBuildInProperty picks the part and
 * creates the label or suffix on first use. GetValue and SetValue then cast their target to the
 * matching type, so they depend on getting the object it returned. Native events go through
 * private relay methods that wrap the arguments and call the stored handler, passing the
 * registering component as sender.
 */
using Infragistics.Controls.Inputs.ExportData;
using Infragistics.Controls.LegacyEditors;
using System.Linq;
using System.Windows;
using System.Windows.Input;
using Infragistics.Controls.Theming.Implementation;
using System.Windows.Media;
using Infragistics.Controls.Theming;

namespace Infragistics.Controls.Inputs
{
    class XamInputGroupBridge : NativeUIElementBridge, INativeUIInputBridge
    {

		///<inheritDoc/>
		public override object GetTargetForBuildInEvent(object ele, NativeUIBuiltInEvents property)
		{
			// Clicked gets the group so AddHandler can reach the suffix icon. Every other event
			// goes to the first item, which requires Inputs to be non-empty.
			if (property == NativeUIBuiltInEvents.Clicked)
			{
				return ele;
			}
			return ((XamInputGroup)ele).Inputs[0];
		}
		///<inheritDoc/>
		public override object GetTargetForBuildInProperty(object ele, NativeUIBuiltInProperties property)
		{
			// Unlisted properties, such as Density, InputDisplayType, BaseTheme and Disabled, go
			// to the base bridge. GetValue and SetValue handle them by casting the target to
			// XamInputGroup.
			switch (property)
			{
				// EnsureLabel runs first, so ReturnLabel cannot come back null.
				case NativeUIBuiltInProperties.InputLabel:
					EnsureLabel(ele);
					return ReturnLabel(ele);
				case NativeUIBuiltInProperties.InputSuffixIcon:
				case NativeUIBuiltInProperties.InputSuffixIconColors:
				case NativeUIBuiltInProperties.InputSuffixIconSubpaths:
					EnsureSuffix(ele);
					return ReturnSuffix(ele);
				case NativeUIBuiltInProperties.Value:
				case NativeUIBuiltInProperties.InputType:
				case NativeUIBuiltInProperties.InputTextAlign:
				case NativeUIBuiltInProperties.InputShowSpinner:
				case NativeUIBuiltInProperties.InputTextColor:
				case NativeUIBuiltInProperties.InputSelectionStart:
				case NativeUIBuiltInProperties.InputSelectionEnd:
					return ((XamInputGroup)ele).Inputs[0];
				case NativeUIBuiltInProperties.InputBoxBackground:
				case NativeUIBuiltInProperties.InputIsExpanded:
					return ele;
			}
			return base.GetTargetForBuildInProperty(ele, property);
		}

		/// <summary>
		/// Scans Inputs in order and returns the first XamLabel, or null when there is none;
		/// EnsureLabel relies on that null.
		/// </summary>
		private XamLabel ReturnLabel(object ele)
		{
			for (int i = 0; i < ((XamInputGroup)ele).Inputs.Count; i++)
			{
				XamInputGroupItem item = ((XamInputGroup)ele).Inputs[i];
				if (item is XamLabel)
					return (XamLabel)item;
			}
			return null;
		}

		/// <summary>
		/// A label is appended to the end of Inputs only when none exists, so repeated calls never
		/// add a second one.
		/// </summary>
		private void EnsureLabel(object ele)
		{
			if (ReturnLabel(ele) == null)
			{
				((XamInputGroup)ele).Inputs.Add(new XamLabel());
			}
		}

		private XamSuffix ReturnSuffix(object ele)
		{
			for (int i = 0; i < ((XamInputGroup)ele).Inputs.Count; i++)
			{
				XamInputGroupItem item = ((XamInputGroup)ele).Inputs[i];
				if (item is XamSuffix)
					return (XamSuffix)item;
			}
			return null;
		}

		/// <summary>
		/// The new suffix always gets an XamIcon as Content, because GetValue, SetValue and the
		/// click wiring all cast Content to XamIcon. A suffix added elsewhere with other content
		/// would make those casts throw.
		/// </summary>
		private void EnsureSuffix(object ele)
		{
			if (ReturnSuffix(ele) == null)
			{
				((XamInputGroup)ele).Inputs.Add(new XamSuffix() { Content = new XamIcon() });
			}
		}
		/// <summary>
		/// Only one handler is kept per event kind. Adding a second one overwrites the stored
		/// delegate, and the native event stays subscribed once.
		/// </summary>
		NativeUIInputChangingEventHandler _changingHandler;
		/// <summary>
		/// Each Target field holds the component given at registration and is passed as sender when
		/// the matching stored handler runs.
		/// </summary>
		object _changingHandlerTarget;
		NativeUIInputChangingEventHandler _compositionEndHandler;
		object _compositionEndHandlerTarget;
		NativeUIClickedEventHandler _suffixClickedHandler;
		object _suffixClickedHandlerTarget;

		NativeUIKeyEventHandler _keyDownHandler;
		object _keyDownHandlerTarget;
		NativeUIMouseDownEventHandler _mouseDownHandler;
		object _mouseDownHandlerTarget;
		/// <inheritdoc />
		public override void AddHandler(object target, NativeUIComponent component, NativeUIBuiltInEvents ev, object handler)
		{
			// Native events are hooked to the relay methods below, not to the caller's delegate.
			// The handler is cast to the delegate type for its event kind, so a mismatched
			// delegate throws InvalidCastException.
			switch (ev)
			{
				case NativeUIBuiltInEvents.InputTextChanging:
					((XamInput)target).Changing -= XamInput_Changing;
					((XamInput)target).Changing += XamInput_Changing;
					_changingHandler = (NativeUIInputChangingEventHandler)handler;
					_changingHandlerTarget = component;
					break;
				case NativeUIBuiltInEvents.InputCompositionEnd:
					((XamInput)target).CompositionEnd -= XamInput_CompositionEnd;
					((XamInput)target).CompositionEnd += XamInput_CompositionEnd;
					_compositionEndHandler = (NativeUIInputChangingEventHandler)handler;
					_compositionEndHandlerTarget = component;
					break;
				case NativeUIBuiltInEvents.Clicked:
					// The target here is the group, as returned by GetTargetForBuildInEvent. The
					// suffix and its icon are created if missing so the preview mouse event has
					// something to attach to.
					EnsureSuffix(target);
					((XamIcon)ReturnSuffix(target).Content).PreviewMouseLeftButtonDown -= XamIcon_Click;
					((XamIcon)ReturnSuffix(target).Content).PreviewMouseLeftButtonDown += XamIcon_Click;
					_suffixClickedHandler = (NativeUIClickedEventHandler)handler;
					_suffixClickedHandlerTarget = component;
					break;
				case NativeUIBuiltInEvents.KeyDown:
					((XamInput)target).KeyDown -= XamInput_KeyDown;
					((XamInput)target).KeyDown += XamInput_KeyDown;
					_keyDownHandler = (NativeUIKeyEventHandler)handler;
					_keyDownHandlerTarget = component;
					break;
				case NativeUIBuiltInEvents.MouseDown:
					((XamInput)target).MouseDown -= XamInput_MouseDown;
					((XamInput)target).MouseDown += XamInput_MouseDown;
					_mouseDownHandler = (NativeUIMouseDownEventHandler)handler;
					_mouseDownHandlerTarget = component;
					break;
				// Events this bridge does not relay go to the base bridge, and no handler fields
				// change.
				default:
					base.AddHandler(target, component, ev, handler);
					return;
			}
		}

		void XamInput_MouseDown(object sender, MouseButtonEventArgs e)
        {
			if (_mouseDownHandler != null)
            {
				// Only OriginalSource is copied into the native arguments.
				NativeUIMouseEventArgs args = new NativeUIMouseEventArgs();
				args.OriginalSource = e.OriginalSource;

				_mouseDownHandler(_mouseDownHandlerTarget, args);
			}
		}

		void XamInput_KeyDown(object sender, KeyEventArgs args)
		{
			if (_keyDownHandler != null)
			{
				var newArgs = new NativeUIKeyEventArgs();
				newArgs.KeyCode = args.KeyCode;
				newArgs.DefaultPrevented = args.DefaultPrevented;
				newArgs.Ctrl = args.Ctrl;
				newArgs.Shift = args.Shift;
				newArgs.Alt = args.Alt;
				newArgs.OriginalEvent = args.OriginalEvent;
				// The flags are read back after the handler returns, so a StopPropagation or
				// PreventDefault request made by the handler is applied to the original key event.
				_keyDownHandler(_keyDownHandlerTarget, newArgs);
				if (newArgs.StopPropagation)
					args.StopPropagation();
				if (newArgs.PreventDefault)
					args.PreventDefault();
			}
		}

		void XamIcon_Click(object sender, MouseButtonEventArgs e)
		{
			if (_suffixClickedHandler != null)
			{
				NativeUIClickedEventArgs args = new NativeUIClickedEventArgs();
				_suffixClickedHandler(_suffixClickedHandlerTarget, args);
				// Handled is only ever set, never cleared, on the mouse event.
				if (args.Handled)
				{
					e.Handled = true;
				}
			}
		}

		/// <summary>
		/// Changing and CompositionEnd copy the same two fields into the same argument type, but
		/// each calls its own stored handler.
		/// </summary>
		void XamInput_Changing(object sender, InputChangeEventArgs args)
		{
			if (_changingHandler != null)
			{
				NativeUIInputChangingEventArgs newArgs = new NativeUIInputChangingEventArgs();
				newArgs.IsCompositionInProgress = args.IsCompositionInProgress;
				newArgs.Value = args.Value;
				_changingHandler(_changingHandlerTarget, newArgs);
			}
		}

		void XamInput_CompositionEnd(object sender, InputChangeEventArgs args)
		{
			if (_compositionEndHandler != null)
			{
				NativeUIInputChangingEventArgs newArgs = new NativeUIInputChangingEventArgs();
				newArgs.IsCompositionInProgress = args.IsCompositionInProgress;
				newArgs.Value = args.Value;
				_compositionEndHandler(_compositionEndHandlerTarget, newArgs);
			}
		}

		/// <inheritdoc />
		public override object GetValue(object target, NativeUIBuiltInProperties property)
		{
			// Unlike GetTargetForBuildInProperty, this method returns null for unlisted properties
			// instead of asking the base bridge.
			switch (property)
			{
				case NativeUIBuiltInProperties.InputBoxBackground:
					return ((XamInputGroup)target).BackgroundColor;
				case NativeUIBuiltInProperties.InputIsExpanded:
					return ((XamInputGroup)target).IsExpanded;
				case NativeUIBuiltInProperties.Value:
					return ((XamInput)target).Value;
				case NativeUIBuiltInProperties.Density:
					ControlDisplayDensity nativeDensity = ((XamInputGroup)target).Density;
					// Cosy is returned when the control's density matches none of the five cases.
					NativeUIDisplayDensity densityValue = NativeUIDisplayDensity.Cosy;
					switch (nativeDensity)
					{
						case ControlDisplayDensity.Compact:
							densityValue = NativeUIDisplayDensity.Compact;
							break;

						case ControlDisplayDensity.Cosy:
							densityValue = NativeUIDisplayDensity.Cosy;
							break;

						case ControlDisplayDensity.XCompact:
							densityValue = NativeUIDisplayDensity.XCompact;
							break;

						case ControlDisplayDensity.XCosy:
							densityValue = NativeUIDisplayDensity.XCosy;
							break;

						case ControlDisplayDensity.XXCompact:
							densityValue = NativeUIDisplayDensity.XXCompact;
							break;
					}
					return densityValue;
				case NativeUIBuiltInProperties.InputDisplayType:
					InputGroupDisplayType nativeDisplayType = ((XamInputGroup)target).DisplayType;
					// Border is returned for any display type not matched below.
					NativeUIInputDisplayType displayTypeValue = NativeUIInputDisplayType.Border;
					switch (nativeDisplayType)
					{
						case InputGroupDisplayType.Line:
							displayTypeValue = NativeUIInputDisplayType.Line;
							break;

						case InputGroupDisplayType.Box:
							displayTypeValue = NativeUIInputDisplayType.Box;
							break;

						case InputGroupDisplayType.Border:
							displayTypeValue = NativeUIInputDisplayType.Border;
							break;
					}
					return displayTypeValue;
				case NativeUIBuiltInProperties.BaseTheme:
					return ((XamInputGroup)target).BaseTheme;
				case NativeUIBuiltInProperties.InputType:
					return ((XamInput)target).InputType;
				case NativeUIBuiltInProperties.InputSelectionStart:
					return ((XamInput)target).SelectionStart;
				case NativeUIBuiltInProperties.InputSelectionEnd:
					return ((XamInput)target).SelectionEnd;
				case NativeUIBuiltInProperties.InputTextAlign:
					{
						switch (((XamInput)target).TextAlignment)
						{

							case System.Windows.HorizontalAlignment.Left:
								return NativeUIComponentHorizontalAlignment.Left;
							case System.Windows.HorizontalAlignment.Center:
								return NativeUIComponentHorizontalAlignment.Center;
							case System.Windows.HorizontalAlignment.Right:
								return NativeUIComponentHorizontalAlignment.Right;
							case System.Windows.HorizontalAlignment.Stretch:
								return NativeUIComponentHorizontalAlignment.Stretch;
						}
						// An alignment outside the four cases breaks out, and the method returns
						// null.
						break;
					}
				case NativeUIBuiltInProperties.InputShowSpinner:
					return ((XamInput)target).ShowSpinner;
				case NativeUIBuiltInProperties.Disabled:
					return ((XamInputGroup)target).IsDisabled;
				case NativeUIBuiltInProperties.InputTextColor:
					return ((XamInput)target).TextColor;
				case NativeUIBuiltInProperties.InputLabel:
					return ((XamLabel)target).Text;
				// The suffix icon is exchanged as its SVGPath string. The colors and subpaths
				// properties are exchanged as the icon's Fill and Stroke brushes.
				case NativeUIBuiltInProperties.InputSuffixIcon:
					return ((XamIcon)((XamSuffix)target).Content).SVGPath;
				case NativeUIBuiltInProperties.InputSuffixIconColors:
					return ((XamIcon)((XamSuffix)target).Content).Fill;
				case NativeUIBuiltInProperties.InputSuffixIconSubpaths:
					return ((XamIcon)((XamSuffix)target).Content).Stroke;
			}
			return null;
		}

		/// <inheritdoc />
		public override void RemoveHandler(object target, NativeUIComponent component, NativeUIBuiltInEvents ev, object handler)
		{
			// The handler argument is not compared, so whatever handler is stored for this event
			// kind is cleared and the relay is unsubscribed.
			switch (ev)
			{
				case NativeUIBuiltInEvents.InputTextChanging:
					((XamInput)target).Changing -= XamInput_Changing;
					this._changingHandler = null;
					this._changingHandlerTarget = null;
					break;
				case NativeUIBuiltInEvents.InputCompositionEnd:
					((XamInput)target).CompositionEnd -= XamInput_CompositionEnd;
					this._compositionEndHandler = null;
					this._compositionEndHandlerTarget = null;
					break;
				case NativeUIBuiltInEvents.Clicked:
					// EnsureSuffix keeps ReturnSuffix from being null, so removing a click handler
					// from a group without a suffix adds one.
					EnsureSuffix(target);
					((XamIcon)ReturnSuffix(target).Content).PreviewMouseLeftButtonDown -= XamIcon_Click;
					this._suffixClickedHandler = null;
					this._suffixClickedHandlerTarget = null;
					break;
				case NativeUIBuiltInEvents.KeyDown:
					((XamInput)target).KeyDown -= XamInput_KeyDown;
					this._keyDownHandler = null;
					this._keyDownHandlerTarget = null;
					break;
				case NativeUIBuiltInEvents.MouseDown:
					((XamInput)target).MouseDown -= XamInput_MouseDown;
					this._mouseDownHandler = null;
					this._mouseDownHandlerTarget = null;
					break;
				default:
					base.RemoveHandler(target, component, ev, handler);
					return;
			}
		}

		/// <inheritdoc />
		public override void SetValue(object target, NativeUIBuiltInProperties property, object value)
		{
			// Unlisted properties are ignored here, and the base bridge is not called.
			switch (property)
			{
				case NativeUIBuiltInProperties.InputIsExpanded:
					((XamInputGroup)target).IsExpanded = (bool)value;
					break;
				case NativeUIBuiltInProperties.InputBoxBackground:
					((XamInputGroup)target).BackgroundColor = (Brush)value;
					break;
				case NativeUIBuiltInProperties.InputLabel:
					((XamLabel)target).Text = (string)value;
					break;
				case NativeUIBuiltInProperties.InputSuffixIcon:
					((XamIcon)((XamSuffix)target).Content).SVGPath = (string)value;
					break;
				case NativeUIBuiltInProperties.InputSuffixIconColors:
					((XamIcon)((XamSuffix)target).Content).Fill = (Brush)value;
					break;
				case NativeUIBuiltInProperties.InputSuffixIconSubpaths:
					((XamIcon)((XamSuffix)target).Content).Stroke = (Brush)value;
					break;
				case NativeUIBuiltInProperties.InputSelectionStart:
					((XamInput)target).SelectionStart = (int)value;
					break;
				case NativeUIBuiltInProperties.InputSelectionEnd:
					((XamInput)target).SelectionEnd = (int)value;
					break;
				case NativeUIBuiltInProperties.Value:
					((XamInput)target).Value = (string)value;
					break;
				case NativeUIBuiltInProperties.Density:
					// Compact is used when the incoming value matches no case, while GetValue
					// falls back to Cosy.
					ControlDisplayDensity densityValue = ControlDisplayDensity.Compact;
					switch ((NativeUIDisplayDensity)value)
					{
						case NativeUIDisplayDensity.Compact:
							densityValue = ControlDisplayDensity.Compact;
							break;

						case NativeUIDisplayDensity.Cosy:
							densityValue = ControlDisplayDensity.Cosy;
							break;

						case NativeUIDisplayDensity.XCompact:
							densityValue = ControlDisplayDensity.XCompact;
							break;

						case NativeUIDisplayDensity.XCosy:
							densityValue = ControlDisplayDensity.XCosy;
							break;

						case NativeUIDisplayDensity.XXCompact:
							densityValue = ControlDisplayDensity.XXCompact;
							break;
					}
					((XamInputGroup)target).Density = densityValue;
					break;
				case NativeUIBuiltInProperties.InputDisplayType:
					NativeUIInputDisplayType newDisplayType = (NativeUIInputDisplayType)value;
					InputGroupDisplayType displayTypeValue = InputGroupDisplayType.Border;
					switch (newDisplayType)
					{
						case NativeUIInputDisplayType.Line:
							displayTypeValue = InputGroupDisplayType.Line;
							break;

						case NativeUIInputDisplayType.Border:
							displayTypeValue = InputGroupDisplayType.Border;
							break;

						case NativeUIInputDisplayType.Box:
							displayTypeValue = InputGroupDisplayType.Box;
							break;
					}
					((XamInputGroup)target).DisplayType = displayTypeValue;
					break;
				case NativeUIBuiltInProperties.BaseTheme:
					((XamInputGroup)target).BaseTheme = (BaseControlTheme)value;
					break;
				case NativeUIBuiltInProperties.InputType:
					// Only Text and Number are mapped, to "text" and "number"; any other input
					// type leaves InputType unchanged.
					switch ((NativeUIInputType)value)
					{
						case NativeUIInputType.Text:
							((XamInput)target).InputType = "text";
							break;

						case NativeUIInputType.Number:
							((XamInput)target).InputType = "number";
							break;
					}
					break;
				case NativeUIBuiltInProperties.InputTextAlign:
					{
						// An alignment outside the four cases leaves TextAlignment unchanged.
						switch ((NativeUIComponentHorizontalAlignment)value)
						{
							case NativeUIComponentHorizontalAlignment.Left:
								((XamInput)target).TextAlignment = System.Windows.HorizontalAlignment.Left;
								break;
							case NativeUIComponentHorizontalAlignment.Center:
								((XamInput)target).TextAlignment = System.Windows.HorizontalAlignment.Center;
								break;
							case NativeUIComponentHorizontalAlignment.Right:
								((XamInput)target).TextAlignment = System.Windows.HorizontalAlignment.Right;
								break;
							case NativeUIComponentHorizontalAlignment.Stretch:
								((XamInput)target).TextAlignment = System.Windows.HorizontalAlignment.Stretch;
								break;
						}
						break;
					}
				case NativeUIBuiltInProperties.InputShowSpinner:
					((XamInput)target).ShowSpinner = (bool)value;
					break;
				// Disabled is applied to both the group and its first item, which must be a
				// XamInput or the cast throws.
				case NativeUIBuiltInProperties.Disabled:
					XamInputGroup inputGroup = (XamInputGroup)target;
					XamInput input = ((XamInput)inputGroup.Inputs[0]);
					inputGroup.IsDisabled = (bool)value;
					input.IsDisabled = (bool)value;
					break;
				case NativeUIBuiltInProperties.InputTextColor:
					((XamInput)target).TextColor = (Brush)value;
					break;
			}
		}
		/// <inheritdoc />
		public override void Focus(object nativeElement)
		{
			// Focus goes to the first item's implementation, not to the group itself.
			XamInput mainInput = ((XamInput)((XamInputGroup)nativeElement).Inputs[0]);
			mainInput.Implementation.Focus(false);
		}

		/// <summary>
		/// Select, ResetIsExpanded and SetSelectionRange take the group as target. ResetIsExpanded
		/// works on the group's implementation; the other two act on the first item.
		/// </summary>
		public void Select(object target)
		{
			((XamInput)((XamInputGroup)target).Inputs[0]).Select();
		}

		public void ResetIsExpanded(object target)
        {
			((XamInputGroup)target).Implementation.ResetIsExpanded();
		}

		public void SetSelectionRange(object target, int selectionStart, int selectionEnd)
		{
			((XamInput)((XamInputGroup)target).Inputs[0]).SetSelectionRange(selectionStart, selectionEnd);
		}

		/// <summary>
		/// Returns null unless the target is a group whose first item is a XamInput. The model
		/// comes from that input, but its position and size are replaced with the bounding
		/// rectangle of the whole group.
		/// </summary>
		public override object ExportVisualData(object target)
		{
			if (!(target is XamInputGroup))
			{
				return null;
			}
			XamInputGroup inputGroup = (XamInputGroup)target;
			if (inputGroup.Inputs == null || inputGroup.Inputs.Count == 0 || !(inputGroup.Inputs[0] is XamInput))
			{
				return null;
			}
			InputVisualModelExport visualData = ((XamInput)inputGroup.Inputs[0]).ExportVisualModel();
			Rect bRect = GetBoundingRect(target);
			visualData.Left = bRect.Left;
			visualData.Top = bRect.Top;
			visualData.Width = bRect.Width;
			visualData.Height = bRect.Height;
			return visualData;
		}
	}
}
