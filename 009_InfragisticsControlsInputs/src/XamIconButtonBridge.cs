#if WINDOWS_FORMS
using Infragistics.Win;
using Infragistics.UIElements;
#else
using Infragistics;
using Infragistics.Controls;
using Infragistics.Scripts;
using Infragistics.Windows;

namespace Infragistics.Controls.Inputs
#endif
{
	#region XamIconButtonBridge

	internal class XamIconButtonBridge : XamButtonBridge
	{
		private XamIconBridge _iconBridge = new XamIconBridge();

		public override object GetTargetForBuildInProperty(object ele, NativeUIBuiltInProperties property)
		{
			switch (property)
			{
				case NativeUIBuiltInProperties.Collection:
				case NativeUIBuiltInProperties.Icon:
				case NativeUIBuiltInProperties.ViewBoxLeft:
				case NativeUIBuiltInProperties.ViewBoxTop:
				case NativeUIBuiltInProperties.ViewBoxWidth:
				case NativeUIBuiltInProperties.ViewBoxHeight:
				case NativeUIBuiltInProperties.Width:
				case NativeUIBuiltInProperties.Height:
					return ((XamButton)ele).Content;
				default:
					return base.GetTargetForBuildInProperty(ele, property);
			}
		}

		public override object GetTargetForProperty(UIElementPropertyId property, object target)
		{
			switch (property)
			{
				case UIElementPropertyId.Collection:
				case UIElementPropertyId.Icon:
				case UIElementPropertyId.FillColors:
					return ((XamButton)target).Content;
				default:
					return base.GetTargetForProperty(property, target);
			}
		}

		public override object GetValue(object target, NativeUIBuiltInProperties property)
		{
			switch (property)
			{
				case NativeUIBuiltInProperties.Collection:
				case NativeUIBuiltInProperties.Icon:
				case NativeUIBuiltInProperties.ViewBoxLeft:
				case NativeUIBuiltInProperties.ViewBoxTop:
				case NativeUIBuiltInProperties.ViewBoxWidth:
				case NativeUIBuiltInProperties.ViewBoxHeight:
				case NativeUIBuiltInProperties.Width:
				case NativeUIBuiltInProperties.Height:
					return _iconBridge.GetValue(target, property);
				default:
					return base.GetValue(target, property);
			}
		}

		public override void SetValue(object target, NativeUIBuiltInProperties property, object value)
		{
			switch (property)
			{
				case NativeUIBuiltInProperties.Collection:
				case NativeUIBuiltInProperties.Icon:
				case NativeUIBuiltInProperties.ViewBoxLeft:
				case NativeUIBuiltInProperties.ViewBoxTop:
				case NativeUIBuiltInProperties.ViewBoxWidth:
				case NativeUIBuiltInProperties.ViewBoxHeight:
				case NativeUIBuiltInProperties.Width:
				case NativeUIBuiltInProperties.Height:
					_iconBridge.SetValue(target, property, value); break;
			}

			base.SetValue(target, property, value);
		}
	}

	#endregion XamIconButtonBridge
}
