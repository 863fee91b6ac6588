/*
 * Adapts a XamInputGroup to the generic native UI bridge in two steps: a request is first routed
 * to a target object, then read, written or subscribed on that target. Input properties and every
 * event except SuffixClick go to the group's first item, which later casts treat as a XamInput.
 * Label and suffix properties go to a XamLabel or XamSuffix created on demand, and group-level
 * properties go to the group itself. Subscriptions keep one wrapped handler and component per
 * event kind, and private relay methods turn the input's event args into native UI args. Focus,
 * selection and visual export also act through the first item.
 */
using System;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using Infragistics;
using System.Windows.Media;
using Infragistics.Controls;
using Infragistics.Scripts;
using Infragistics.Windows;

namespace Infragistics.Controls.Inputs
{
	internal class XamInputGroupBridge : Infragistics.Controls.NativeUIElementBridge, Infragistics.INativeUIInputBridge
	{

		/// <summary>
		/// SuffixClick resolves to the group itself because AddHandler and RemoveHandler need the
		/// group to find or create the suffix. Every other event resolves to Inputs[0], which
		/// AddHandler then casts to XamInput, so the group must already hold at least one item and
		/// its first item must be an input.
		/// </summary>
		public override object GetTargetForBuildInEvent(object ele, NativeUIBuiltInEvents property)
		{
			switch (property)
			{
				case NativeUIBuiltInEvents.SuffixClick:
					return ele;
				default:
					return ((XamInputGroup)ele).Inputs[0];
			}
		}

		/// <summary>
		/// The object returned here is the target later passed to GetValue and SetValue, so each
		/// case must match the cast used there: Label gives a XamLabel, suffix properties give a
		/// XamSuffix, input properties give Inputs[0], and the background and expandable properties
		/// give the group.
		/// </summary>
		public override object GetTargetForBuildInProperty(object ele, NativeUIBuiltInProperties property)
		{
			switch (property)
			{
				case NativeUIBuiltInProperties.Label:
					// EnsureLabel runs first so ReturnLabel cannot return null here; a group
					// without a label gains one the first time its Label property is resolved.
					EnsureLabel(ele);
					return ReturnLabel(ele);
				case NativeUIBuiltInProperties.Value:
				case NativeUIBuiltInProperties.InputType:
				case NativeUIBuiltInProperties.TextAlignment:
				case NativeUIBuiltInProperties.ShowSpinner:
				case NativeUIBuiltInProperties.InputForeground:
				case NativeUIBuiltInProperties.InputSelectionStart:
				case NativeUIBuiltInProperties.InputSelectionEnd:
					return ((XamInputGroup)ele).Inputs[0];
				case NativeUIBuiltInProperties.SuffixFillColor:
				case NativeUIBuiltInProperties.SuffixStrokeColor:
				case NativeUIBuiltInProperties.SuffixSVGPath:
					EnsureSuffix(ele);
					return ReturnSuffix(ele);
				case NativeUIBuiltInProperties.InputSuffixBackgroundColor:
				case NativeUIBuiltInProperties.InputExpandable:
					return (ele);
				// Properties not listed, such as DisplayDensity, DisplayType, Theme and
				// IsDisabled, go to the base routing, while GetValue and SetValue cast their
				// target to XamInputGroup for them.
				default:
					return base.GetTargetForBuildInProperty(ele, property);
			}
		}

		/// <summary>
		/// Linear scan that returns the first XamLabel among the items, or null if there is none.
		/// For items [XamInput, XamSuffix, XamLabel] it checks indexes 0 and 1, then returns the
		/// item at index 2.
		/// </summary>
		private XamLabel ReturnLabel(object ele)
		{
			for (int i = 0; i < ((XamInputGroup)ele).Inputs.Count; i++)
			{
				XamInputGroupItem cn = ((XamInputGroup)ele).Inputs[i];
				if (cn is XamLabel)
					return (XamLabel)cn;
			}
			return null;
		}

		/// <summary>
		/// Add appends the new label, so whatever sits at index 0 stays there, which the many
		/// Inputs[0] casts rely on. Calling it again when a label exists adds nothing.
		/// </summary>
		private void EnsureLabel(object ele)
		{
			if (this.ReturnLabel(ele) == null)
			{
				((XamInputGroup)ele).Inputs.Add(new XamLabel());
			}
		}

		private XamSuffix ReturnSuffix(object ele)
		{
			for (int i = 0; i < ((XamInputGroup)ele).Inputs.Count; i++)
			{
				XamInputGroupItem cn = ((XamInputGroup)ele).Inputs[i];
				if (cn is XamSuffix)
					return (XamSuffix)cn;
			}
			return null;
		}

		/// <summary>
		/// The new suffix gets a XamIcon as content because every suffix property and the
		/// SuffixClick subscription cast Content to XamIcon.
		/// </summary>
		private void EnsureSuffix(object ele)
		{
			if (this.ReturnSuffix(ele) == null)
			{
				((XamInputGroup)ele).Inputs.Add(new XamSuffix
				{
					Content = new XamIcon()
				});
			}
		}

		/// <summary>
		/// Each event kind has a single handler and component slot per bridge instance, so a second
		/// AddHandler for the same kind replaces the earlier pair, and the relay methods below read
		/// these slots when the control raises the event.
		/// </summary>
		private NativeUIInputChangingEventHandler _changingHandler = null;
		private object _changingHandlerTarget = null;
		private NativeUIInputChangingEventHandler _compositionEndHandler = null;
		private object _compositionEndHandlerTarget = null;
		private NativeUIClickedEventHandler _suffixClickedHandler = null;
		private object _suffixClickedHandlerTarget = null;
		private NativeUIKeyEventHandler _keyDownHandler = null;
		private object _keyDownHandlerTarget = null;
		private NativeUIMouseDownEventHandler _mouseDownHandler = null;
		private object _mouseDownHandlerTarget = null;

		public override void AddHandler(object target, NativeUIComponent component, NativeUIBuiltInEvents ev, object handler)
		{
			switch (ev)
			{
				// Removing before adding keeps the relay method subscribed once on the same input,
				// so repeated AddHandler calls do not make one input event fire the native handler
				// twice.
				case NativeUIBuiltInEvents.Changing:
					((XamInput)target).Changing -= new InputChangeEventHandler(XamInput_Changing);
					((XamInput)target).Changing += new InputChangeEventHandler(XamInput_Changing);
					_changingHandler = (NativeUIInputChangingEventHandler)handler;
					_changingHandlerTarget = component;
					break;
				case NativeUIBuiltInEvents.KeyDown:
					((XamInput)target).KeyDown -= new KeyEventHandler(XamInput_KeyDown);
					((XamInput)target).KeyDown += new KeyEventHandler(XamInput_KeyDown);
					_keyDownHandler = (NativeUIKeyEventHandler)handler;
					_keyDownHandlerTarget = component;
					break;
				case NativeUIBuiltInEvents.MouseDown:
					((XamInput)target).MouseDown -= new EventHandler<System.Windows.Input.MouseButtonEventArgs>(XamInput_MouseDown);
					((XamInput)target).MouseDown += new EventHandler<System.Windows.Input.MouseButtonEventArgs>(XamInput_MouseDown);
					_mouseDownHandler = (NativeUIMouseDownEventHandler)handler;
					_mouseDownHandlerTarget = component;
					break;
				case NativeUIBuiltInEvents.CompositionEnd:
					((XamInput)target).CompositionEnd -= new InputChangeEventHandler(XamInput_CompositionEnd);
					((XamInput)target).CompositionEnd += new InputChangeEventHandler(XamInput_CompositionEnd);
					_compositionEndHandler = (NativeUIInputChangingEventHandler)handler;
					_compositionEndHandlerTarget = component;
					break;
				// Here the target is the group, as GetTargetForBuildInEvent routes it; the suffix
				// and its icon are created if absent so there is always an icon to subscribe to.
				case NativeUIBuiltInEvents.SuffixClick:
					EnsureSuffix(target);
					((XamIcon)ReturnSuffix(target).Content).PreviewMouseLeftButtonDown -= new System.Windows.Input.MouseButtonEventHandler(XamIcon_Click);
					((XamIcon)ReturnSuffix(target).Content).PreviewMouseLeftButtonDown += new System.Windows.Input.MouseButtonEventHandler(XamIcon_Click);
					_suffixClickedHandler = (NativeUIClickedEventHandler)handler;
					_suffixClickedHandlerTarget = component;
					break;
				default:
					base.AddHandler(target, component, ev, handler);
					break;
			}
		}

		/// <summary>
		/// Only the original source is copied into the native mouse args; no position or button
		/// data is passed on.
		/// </summary>
		private void XamInput_MouseDown(object sender, System.Windows.Input.MouseButtonEventArgs e)
		{
			if (_mouseDownHandler != null)
			{
				NativeUIMouseEventArgs args = new NativeUIMouseEventArgs();
				args.OriginalSource = e.OriginalSource;
				_mouseDownHandler(_mouseDownHandlerTarget, args);
			}
		}
		/// <summary>
		/// The key state is copied into native args before the handler runs, and afterwards the
		/// handler's StopPropagation and PreventDefault requests are applied back to the input's
		/// own event args.
		/// </summary>
		private void XamInput_KeyDown(object sender, KeyEventArgs args)
		{
			if (_keyDownHandler != null)
			{
				NativeUIKeyEventArgs newArgs = new NativeUIKeyEventArgs();
				newArgs.KeyCode = args.KeyCode;
				newArgs.DefaultPrevented = args.DefaultPrevented;
				newArgs.Ctrl = args.Ctrl;
				newArgs.Shift = args.Shift;
				newArgs.Alt = args.Alt;
				newArgs.OriginalEvent = args.OriginalEvent;
				_keyDownHandler(_keyDownHandlerTarget, newArgs);
				if (newArgs.StopPropagation)
				{
					args.StopPropagation();
				}
				if (newArgs.PreventDefault)
				{
					args.PreventDefault();
				}
			}
		}

		/// <summary>
		/// A native handler that sets Handled marks the icon's mouse event handled; otherwise the
		/// event args are left unchanged.
		/// </summary>
		private void XamIcon_Click(object sender, System.Windows.Input.MouseButtonEventArgs e)
		{
			if (_suffixClickedHandler != null)
			{
				NativeUIClickedEventArgs newArgs = new NativeUIClickedEventArgs();
				_suffixClickedHandler(_suffixClickedHandlerTarget, newArgs);
				if (newArgs.Handled)
				{
					e.Handled = true;
				}
			}
		}

		/// <summary>
		/// The composition flag and current value are passed through, so the native handler can
		/// tell changes made during text composition apart from final ones.
		/// </summary>
		private void XamInput_Changing(object sender, InputChangeEventArgs args)
		{
			if (_changingHandler != null)
			{
				NativeUIInputChangingEventArgs newArgs = new NativeUIInputChangingEventArgs();
				newArgs.IsCompositionInProgress = args.IsCompositionInProgress;
				newArgs.Value = args.Value;
				_changingHandler(_changingHandlerTarget, newArgs);
			}
		}

		private void XamInput_CompositionEnd(object sender, InputChangeEventArgs args)
		{
			if (_compositionEndHandler != null)
			{
				NativeUIInputChangingEventArgs newArgs = new NativeUIInputChangingEventArgs();
				newArgs.IsCompositionInProgress = args.IsCompositionInProgress;
				newArgs.Value = args.Value;
				_compositionEndHandler(_compositionEndHandlerTarget, newArgs);
			}
		}
		/// <summary>
		/// Unlike SetValue for listed cases, this never calls the base: any property not listed
		/// here returns null.
		/// </summary>
		public override object GetValue(object target, NativeUIBuiltInProperties property)
		{

			switch (property)
			{
				case NativeUIBuiltInProperties.InputSuffixBackgroundColor:
					return ((XamInputGroup)target).BackgroundColor;
				case NativeUIBuiltInProperties.InputExpandable:
					return ((XamInputGroup)target).IsExpanded;
				case NativeUIBuiltInProperties.Value:
					return ((XamInput)target).Value;
				case NativeUIBuiltInProperties.DisplayDensity:
					// Comfortable is the result when the group's density matches none of the
					// listed cases.
					NativeUIDisplayDensity densityValue = NativeUIDisplayDensity.Comfortable;
					switch (((XamInputGroup)target).Density)
					{
						case Infragistics.Controls.Theming.Implementation.ControlDisplayDensity.Compact:
							densityValue = NativeUIDisplayDensity.Compact;
							break;
						case Infragistics.Controls.Theming.Implementation.ControlDisplayDensity.Comfortable:
							densityValue = NativeUIDisplayDensity.Comfortable;
							break;
						case Infragistics.Controls.Theming.Implementation.ControlDisplayDensity.Standard:
							densityValue = NativeUIDisplayDensity.Standard;
							break;
						case Infragistics.Controls.Theming.Implementation.ControlDisplayDensity.Cosy:
							densityValue = NativeUIDisplayDensity.Cosy;
							break;
						case Infragistics.Controls.Theming.Implementation.ControlDisplayDensity.Touch:
							densityValue = NativeUIDisplayDensity.Touch;
							break;
					}
					return densityValue;
				case NativeUIBuiltInProperties.DisplayType:
					// Border is the result when the group's display type matches none of the three
					// listed values.
					NativeUIInputDisplayType displayTypeValue = NativeUIInputDisplayType.Border;
					switch (((XamInputGroup)target).DisplayType)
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
				case NativeUIBuiltInProperties.Theme:
					return ((XamInputGroup)target).BaseTheme;
				case NativeUIBuiltInProperties.InputType:
					return ((XamInput)target).InputType;
				case NativeUIBuiltInProperties.InputSelectionStart:
					return ((XamInput)target).SelectionStart;
				case NativeUIBuiltInProperties.InputSelectionEnd:
					return ((XamInput)target).SelectionEnd;
				case NativeUIBuiltInProperties.TextAlignment:
					// An alignment outside the four listed values leaves this switch, breaks out
					// of the outer one and returns null.
					switch (((XamInput)target).TextAlignment)
					{
						case HorizontalAlignment.Left:
							return NativeUIComponentHorizontalAlignment.Left;
						case HorizontalAlignment.Right:
							return NativeUIComponentHorizontalAlignment.Right;
						case HorizontalAlignment.Center:
							return NativeUIComponentHorizontalAlignment.Center;
						case HorizontalAlignment.Stretch:
							return NativeUIComponentHorizontalAlignment.Stretch;
					}
					break;
				case NativeUIBuiltInProperties.ShowSpinner:
					return ((XamInput)target).ShowSpinner;
				case NativeUIBuiltInProperties.IsDisabled:
					return ((XamInputGroup)target).IsDisabled;
				case NativeUIBuiltInProperties.InputForeground:
					return ((XamInput)target).TextColor;
				case NativeUIBuiltInProperties.Label:
					return ((XamLabel)target).Text;
				case NativeUIBuiltInProperties.SuffixSVGPath:
					return ((XamIcon)((XamSuffix)target).Content).SVGPath;
				case NativeUIBuiltInProperties.SuffixFillColor:
					return ((XamIcon)((XamSuffix)target).Content).Fill;
				case NativeUIBuiltInProperties.SuffixStrokeColor:
					return ((XamIcon)((XamSuffix)target).Content).Stroke;
			}
			return null;
		}
		/// <summary>
		/// The stored handler and component are cleared whatever handler is passed in, since each
		/// event kind keeps only one.
		/// </summary>
		public override void RemoveHandler(object target, NativeUIComponent component, NativeUIBuiltInEvents ev, object handler)
		{
			switch (ev)
			{
				case NativeUIBuiltInEvents.Changing:
					((XamInput)target).Changing -= new InputChangeEventHandler(XamInput_Changing);
					_changingHandler = null;
					_changingHandlerTarget = null;
					break;
				case NativeUIBuiltInEvents.KeyDown:
					((XamInput)target).KeyDown -= new KeyEventHandler(XamInput_KeyDown);
					_keyDownHandler = null;
					_keyDownHandlerTarget = null;
					break;
				case NativeUIBuiltInEvents.MouseDown:
					((XamInput)target).MouseDown -= new EventHandler<System.Windows.Input.MouseButtonEventArgs>(XamInput_MouseDown);
					_mouseDownHandler = null;
					_mouseDownHandlerTarget = null;
					break;
				case NativeUIBuiltInEvents.CompositionEnd:
					((XamInput)target).CompositionEnd -= new InputChangeEventHandler(XamInput_CompositionEnd);
					_compositionEndHandler = null;
					_compositionEndHandlerTarget = null;
					break;
				case NativeUIBuiltInEvents.SuffixClick:
					// EnsureSuffix runs before unsubscribing, so removing a SuffixClick handler
					// from a group without a suffix adds a suffix with an empty icon.
					EnsureSuffix(target);
					((XamIcon)ReturnSuffix(target).Content).PreviewMouseLeftButtonDown -= new System.Windows.Input.MouseButtonEventHandler(XamIcon_Click);
					_suffixClickedHandler = null;
					_suffixClickedHandlerTarget = null;
					break;
				default:
					base.RemoveHandler(target, component, ev, handler);
					break;
			}
		}
		/// <summary>
		/// No case calls the base, so a property not listed here is silently ignored.
		/// </summary>
		public override void SetValue(object target, NativeUIBuiltInProperties property, object value)
		{
			switch (property)
			{
				case NativeUIBuiltInProperties.InputExpandable:
					((XamInputGroup)target).IsExpanded = (bool)value;
					break;
				case NativeUIBuiltInProperties.InputSuffixBackgroundColor:
					((XamInputGroup)target).BackgroundColor = (System.Windows.Media.Brush)value;
					break;
				case NativeUIBuiltInProperties.Label:
					((XamLabel)target).Text = (string)value;
					break;
				case NativeUIBuiltInProperties.SuffixSVGPath:
					((XamIcon)((XamSuffix)target).Content).SVGPath = (string)value;
					break;
				case NativeUIBuiltInProperties.SuffixFillColor:
					((XamIcon)((XamSuffix)target).Content).Fill = (System.Windows.Media.Brush)value;
					break;
				case NativeUIBuiltInProperties.SuffixStrokeColor:
					((XamIcon)((XamSuffix)target).Content).Stroke = (System.Windows.Media.Brush)value;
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
				case NativeUIBuiltInProperties.DisplayDensity:
					// Compact is the fallback when the incoming value matches no case; for
					// example, NativeUIDisplayDensity.Touch maps to ControlDisplayDensity.Touch,
					// while an unlisted value sets Compact.
					Infragistics.Controls.Theming.Implementation.ControlDisplayDensity densityValue = Infragistics.Controls.Theming.Implementation.ControlDisplayDensity.Compact;
					switch ((NativeUIDisplayDensity)value)
					{

						case NativeUIDisplayDensity.Compact:
							densityValue = Infragistics.Controls.Theming.Implementation.ControlDisplayDensity.Compact;
							break;
						case NativeUIDisplayDensity.Comfortable:
							densityValue = Infragistics.Controls.Theming.Implementation.ControlDisplayDensity.Comfortable;
							break;
						case NativeUIDisplayDensity.Cosy:
							densityValue = Infragistics.Controls.Theming.Implementation.ControlDisplayDensity.Cosy;
							break;
						case NativeUIDisplayDensity.Touch:
							densityValue = Infragistics.Controls.Theming.Implementation.ControlDisplayDensity.Touch;
							break;
						case NativeUIDisplayDensity.Standard:
							densityValue = Infragistics.Controls.Theming.Implementation.ControlDisplayDensity.Standard;
							break;
					}
					((XamInputGroup)target).Density = densityValue;
					break;
				case NativeUIBuiltInProperties.DisplayType:
					// The incoming value becomes the group's display type, falling back to Border
					// when it is not Line, Border or Box.
					var outerValue = (NativeUIInputDisplayType)value;
					var innerValue = InputGroupDisplayType.Border;
					switch (outerValue)
					{

						case NativeUIInputDisplayType.Line:
							innerValue = InputGroupDisplayType.Line;
							break;
						case NativeUIInputDisplayType.Border:
							innerValue = InputGroupDisplayType.Border;
							break;
						case NativeUIInputDisplayType.Box:
							innerValue = InputGroupDisplayType.Box;
							break;
					}
					((XamInputGroup)target).DisplayType = innerValue;
					break;
				case NativeUIBuiltInProperties.Theme:
					((XamInputGroup)target).BaseTheme = (Infragistics.Controls.Theming.Implementation.BaseControlTheme)value;
					break;
				// Only Text and Number map to the input's "text" and "number" strings; any other
				// input type leaves the current value unchanged.
				case NativeUIBuiltInProperties.InputType:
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
				case NativeUIBuiltInProperties.TextAlignment:
					switch ((NativeUIComponentHorizontalAlignment)value)
					{
						case NativeUIComponentHorizontalAlignment.Left:
							((XamInput)target).TextAlignment = HorizontalAlignment.Left;
							break;
						case NativeUIComponentHorizontalAlignment.Right:
							((XamInput)target).TextAlignment = HorizontalAlignment.Right;
							break;
						case NativeUIComponentHorizontalAlignment.Center:
							((XamInput)target).TextAlignment = HorizontalAlignment.Center;
							break;
						case NativeUIComponentHorizontalAlignment.Stretch:
							((XamInput)target).TextAlignment = HorizontalAlignment.Stretch;
							break;
					}
					break;
				case NativeUIBuiltInProperties.ShowSpinner:
					((XamInput)target).ShowSpinner = (bool)value;
					break;
				// The flag is written to both the group and its first input, while GetValue reads
				// it back from the group only.
				case NativeUIBuiltInProperties.IsDisabled:
					XamInputGroup group = (XamInputGroup)target;
					XamInput inputValue = (XamInput)group.Inputs[0];
					group.IsDisabled = (bool)value;
					inputValue.IsDisabled = (bool)value;
					break;
				case NativeUIBuiltInProperties.InputForeground:
					((XamInput)target).TextColor = (System.Windows.Media.Brush)value;
					break;
				// Accepted and ignored, so the input keeps its current maximum length.
				case NativeUIBuiltInProperties.InputMaxLength:
					break;
			}
		}
		/// <summary>
		/// Focus goes to the implementation of the first item, which must be a XamInput, not to the
		/// group.
		/// </summary>
		public override void Focus(object nativeElement)
		{
			((XamInput)((XamInputGroup)nativeElement).Inputs[0]).Implementation.Focus(false);
		}
		/// <summary>
		/// Select, ResetIsExpanded and SetSelectionRange act directly on their target without first
		/// resolving it through the routing above.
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
			(((XamInput)((XamInputGroup)target).Inputs[0])).SetSelectionRange(selectionStart, selectionEnd);
		}

		/// <summary>
		/// Returns null instead of throwing when the target is not a group, has no items, or its
		/// first item is not a XamInput.
		/// </summary>
		public override object ExportVisualData(object target)
		{
			if (!(target is XamInputGroup))
				return null;

			XamInputGroup inputGroup = (XamInputGroup)target;

			if (inputGroup.Inputs == null || inputGroup.Inputs.Count == 0 || !(inputGroup.Inputs[0] is XamInput))
				return null;

			Infragistics.Controls.Inputs.ExportData.InputVisualModelExport inputModel = ((Infragistics.Controls.Inputs.XamInput)inputGroup.Inputs[0]).ExportVisualModel();

			// The input's own export model is reused, but its bounds are replaced with those of
			// the whole group, so an exported input covers the label and suffix area too.
			Rect boundingRect = GetBoundingRect(target);
			inputModel.Left = boundingRect.Left;
			inputModel.Top = boundingRect.Top;
			inputModel.Width = boundingRect.Width;
			inputModel.Height = boundingRect.Height;

			return inputModel;
		}
	}
}
