/*
 * Builds WPF controls for built-in NativeUI component types and hands each one to the caller
 * through a callback. A lazily created singleton is the factory instance; the first read of
 * Instance also installs a WPFWindowBridge as NativeUIWindow.Bridge. Register adds that singleton
 * through NativeUIComponent.AddFactory, optionally setting its flavor first. Each Create method
 * pairs a native element with a bridge inside a NativeUI component and calls onCreated before
 * returning. TextblockBridge connects that model to a TextBlock: it reads and writes text and
 * font, and exports a visual snapshot.
 */
using System;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Media;

using Infragistics.Windows.Primitives;
using Infragistics.Windows.Collections;
using Infragistics.Windows.Automation.Peers;
using System.Diagnostics.CodeAnalysis;

namespace Infragistics.Controls.Inputs
{
    public class NativeUIInputsFactory : INativeUIElementFactory
    {
        /// <summary>
        /// Shared by every Register call, so any flavor change applies to the one instance already
        /// handed to AddFactory.
        /// </summary>
        private static NativeUIInputsFactory _instance;

        public static NativeUIInputsFactory Instance
        {
            get
            {
                // The window bridge is assigned only together with this first creation, so reading
                // Instance (for example through Register) is what sets NativeUIWindow.Bridge.
                if (_instance == null)
                {
                    _instance = new NativeUIInputsFactory();
                    NativeUIWindow.Bridge = new WPFWindowBridge();
                }
                
                return _instance;
            }
        }

        /// <summary>
        /// Stays Bootstrap unless Register(flavor) overwrites it; the last such call wins for the
        /// shared instance.
        /// </summary>
        private NativeUIElementFactoryFlavor _flavor = NativeUIElementFactoryFlavor.Bootstrap;
        NativeUIElementFactoryFlavor INativeUIElementFactory.Flavor
        {
            get { return _flavor; }
        }

        public static void Register()
        {
            NativeUIComponent.AddFactory(Instance);
        }

        /// <summary>
        /// Sets the flavor before adding the factory, so it already reports the new value when
        /// AddFactory receives it.
        /// </summary>
        public static void Register(NativeUIElementFactoryFlavor flavor)
        {
            Instance._flavor = flavor;
            NativeUIComponent.AddFactory(Instance);
        }

        /// <summary>
        /// ColorPicker and any type not listed return false; every listed type returning true has a
        /// matching case in CreateComponent.
        /// </summary>
        bool INativeUIElementFactory.SupportsComponent(NativeUIComponentBuiltInType type)
        {
            switch (type)
            {
                case NativeUIComponentBuiltInType.Button:
                    return true;

                case NativeUIComponentBuiltInType.ButtonGroup:
                    return true;

                case NativeUIComponentBuiltInType.IconButton:
                    return true;

                case NativeUIComponentBuiltInType.Input:
                    return true;

                case NativeUIComponentBuiltInType.Label:
                    return true;

                case NativeUIComponentBuiltInType.DropDown:
                    return true;

                case NativeUIComponentBuiltInType.Slider:
                    return true;

                case NativeUIComponentBuiltInType.Checkbox:
                    return true;

                case NativeUIComponentBuiltInType.ColorPicker:
                    return false;

                case NativeUIComponentBuiltInType.Icon:
                    return true;

                case NativeUIComponentBuiltInType.ColorEditor:
                    return true;
            }

            return false;
        }

        /// <summary>
        /// Delegates to CreateComponent; since every Create method invokes onCreated before
        /// returning, the callback has already run when this method returns.
        /// </summary>
        void INativeUIElementFactory.CreateComponentSync(object context, NativeUIComponentBuiltInType type, Action<object> onCreated)
        {
            ((INativeUIElementFactory)this).CreateComponent(context, type, onCreated);
        }

        /// <summary>
        /// Types without a case, such as ColorPicker, fall through silently and onCreated is never
        /// called for them.
        /// </summary>
        void INativeUIElementFactory.CreateComponent(object context, NativeUIComponentBuiltInType type, Action<object> onCreated)
        {
            switch (type)
            {
                case NativeUIComponentBuiltInType.Button:
                    CreateButton(onCreated);
                    break;

                case NativeUIComponentBuiltInType.ButtonGroup:
                    CreateButtonGroup(onCreated);
                    break;

                case NativeUIComponentBuiltInType.IconButton:
                    CreateIconButton(onCreated);
                    break;

                case NativeUIComponentBuiltInType.Input:
                    CreateInput(onCreated);
                    break;

                case NativeUIComponentBuiltInType.Label:
                    CreateLabel(onCreated);
                    break;

                case NativeUIComponentBuiltInType.DropDown:
                    CreateDropDown(onCreated);
                    break;

                case NativeUIComponentBuiltInType.Slider:
                    CreateSlider(onCreated);
                    break;

                case NativeUIComponentBuiltInType.Checkbox:
                    CreateCheckbox(onCreated);
                    break;

                case NativeUIComponentBuiltInType.Icon:
                    CreateIcon(onCreated);
                    break;

                case NativeUIComponentBuiltInType.ColorEditor:
                    CreateColorEditor(onCreated);
                    break;
            }
        }

        /// <summary>
        /// Each Create method follows the same steps: new native element, new bridge, a component
        /// holding both, then the callback with that component.
        /// </summary>
        private void CreateCheckbox(Action<object> onCreated)
        {
            XamCheckbox dotNetElement = new XamCheckbox();

            XamCheckboxBridge bridge = new XamCheckboxBridge();

            NativeUICheckbox component = new NativeUICheckbox();
            component.NativeElement = dotNetElement;
            component.Bridge = bridge;

            onCreated(component);
        }

        private void CreateSlider(Action<object> onCreated)
        {
            XamMultiSlider dotNetElement = new XamMultiSlider();
            // Adds one thumb, so the new slider starts with a single thumb.
            dotNetElement.Thumbs.Add(new MultiSliderThumb());

            SliderBridge bridge = new SliderBridge();

            NativeUISlider component = new NativeUISlider();
            component.NativeElement = dotNetElement;
            component.Bridge = bridge;

            onCreated(component);
        }

        private void CreateDropDown(Action<object> onCreated)
        {
            // Uses the standard WPF ComboBox rather than a custom control, paired with a bridge
            // written for it.
            ComboBox dotNetElement = new ComboBox();

            ComboBoxDropdownBridge bridge = new ComboBoxDropdownBridge();

            NativeUIDropDown component = new NativeUIDropDown();
            component.NativeElement = dotNetElement;
            component.Bridge = bridge;

            onCreated(component);
        }

        private void CreateLabel(Action<object> onCreated)
        {
            TextBlock dotNetElement = new TextBlock();

            TextblockBridge bridge = new TextblockBridge();

            NativeUILabel component = new NativeUILabel();
            component.NativeElement = dotNetElement;
            component.Bridge = bridge;

            onCreated(component);
        }

        private void CreateInput(Action<object> onCreated)
        {
            // The group, not the inner XamInput, becomes the NativeElement; the group starts with
            // exactly one input.
            XamInputGroup bind = new XamInputGroup();
            bind.Inputs.Add(new XamInput());

            XamInputGroupBridge bridge = new XamInputGroupBridge();

            NativeUIInput component = new NativeUIInput();
            component.NativeElement = bind;
            component.Bridge = bridge;

            onCreated(component);
        }

        private void CreateButton(Action<object> onCreated)
        {
            XamButton dotNetElement = new XamButton();
            
            XamButtonBridge bridge = new XamButtonBridge();

            NativeUIButton component = new NativeUIButton();
            component.NativeElement = dotNetElement;
            component.Bridge = bridge;

            onCreated(component);
        }

        private void CreateButtonGroup(Action<object> onCreated)
        {
            XamButtonGroup dotNetElement = new XamButtonGroup();

            XamButtonGroupBridge bridge = new XamButtonGroupBridge();

            NativeUIButtonGroup component = new NativeUIButtonGroup();
            component.NativeElement = dotNetElement;
            component.Bridge = bridge;

            onCreated(component);
        }

        /// <summary>
        /// Composes two components: a complete icon component becomes the Content of a button
        /// component.
        /// </summary>
        private void CreateIconButton(Action<object> onCreated)
        {
            XamIcon iconElement = new XamIcon();

            NativeUIIcon iconComponent = new NativeUIIcon();
            iconComponent.Bridge = new XamIconBridge();
            iconComponent.NativeElement = iconElement;

            XamButton buttonElement = new XamButton();
            // The Icon display style makes the button present its icon content.
            buttonElement.DisplayType = ButtonDisplayStyle.Icon;

            NativeUIButton component = new NativeUIButton();
            component.Bridge = new XamButtonBridge();
            component.NativeElement = buttonElement;
            component.Content = iconComponent;

            onCreated(component);
        }

        private void CreateIcon(Action<object> onCreated)
        {
            XamIcon dotNetElement = new XamIcon();

            XamIconBridge bridge = new XamIconBridge();

            NativeUIIcon component = new NativeUIIcon();
            component.NativeElement = dotNetElement;
            component.Bridge = bridge;

            onCreated(component);
        }

        private void CreateColorEditor(Action<object> onCreated)
        {
            XamColorEditor dotNetElement = new XamColorEditor();
            
            XamColorEditorBridge bridge = new XamColorEditorBridge();

            NativeUIColorEditor component = new NativeUIColorEditor();
            component.NativeElement = dotNetElement;
            component.Bridge = bridge;
            onCreated(component);
        }
    }

    /// <summary>
    /// Maps NativeUI built-in properties onto a TextBlock; Text can be read and written, while
    /// FontInfo can only be written.
    /// </summary>
    class TextblockBridge : NativeUIElementBridge
    {
        /// <summary>
        /// TextBlock events are not wired through this bridge, so adding and removing handlers has
        /// no effect.
        /// </summary>
        public override void AddHandler(object target, NativeUIComponent component, NativeUIBuiltInEvents ev, object handler)
        {
            
        }

        public override object GetValue(object target, NativeUIBuiltInProperties property)
        {
            // Every property other than Text returns null.
            if (property == NativeUIBuiltInProperties.Text)
            {
                return ((TextBlock)target).Text;
            }
            return null;
        }

        public override void RemoveHandler(object target, NativeUIComponent component, NativeUIBuiltInEvents ev, object handler)
        {
            
        }

        public override void SetValue(object target, NativeUIBuiltInProperties property, object value)
        {
            // Properties other than Text and FontInfo are ignored; a Text value that is not a
            // string throws InvalidCastException, while null is passed through.
            switch (property)
            {
                case NativeUIBuiltInProperties.Text:
                    ((TextBlock)target).Text = (string)value;
                    break;
                case NativeUIBuiltInProperties.FontInfo:
                    FontInfo fontInfo = (FontInfo)value;
                    // A null FontInfo is skipped, leaving the TextBlock's current font unchanged.
                    if (fontInfo != null)
                    {
                        fontInfo.Apply((TextBlock)target);
                    }
                    break;
            }
        }

        /// <summary>
        /// Builds an export object from the element's bounding rectangle (taken from the base class
        /// GetBoundingRect) plus its text, color and font settings.
        /// </summary>
        public override object ExportVisualData(object target)
        {
            var textBlock = (TextBlock)target;
            Infragistics.Controls.Inputs.ExportData.TextBlockVisualModelExport textBlockVmExport = new Infragistics.Controls.Inputs.ExportData.TextBlockVisualModelExport();
            var boundingRect = GetBoundingRect(target);
            textBlockVmExport.Left = boundingRect.Left;
            textBlockVmExport.Top = boundingRect.Top;
            textBlockVmExport.Width = boundingRect.Width;
            textBlockVmExport.Height = boundingRect.Height;
            textBlockVmExport.Text = textBlock.Text;
            // Takes the color from NativeUI.GetColor for the TextBlock and converts it with
            // AppearanceHelper.FromBrushExtended.
            textBlockVmExport.ActualTextColor = Infragistics.AppearanceHelper.FromBrushExtended(Infragistics.NativeUI.GetColor(textBlock));
            // Source is the family string as given, for example "Segoe UI".
            textBlockVmExport.TextStyleFontFamily = textBlock.FontFamily.Source;
            textBlockVmExport.TextStyleFontSize = textBlock.FontSize;
            // Weight, style and stretch are stored as their names, for example "Bold", "Italic"
            // and "Normal".
            textBlockVmExport.TextStyleFontWeight = textBlock.FontWeight.ToString();
            textBlockVmExport.TextStyleFontStyle = textBlock.FontStyle.ToString();
            textBlockVmExport.TextStyleFontStretch = textBlock.FontStretch.ToString();
            return textBlockVmExport;
        }
    }
}
