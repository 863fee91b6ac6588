/*
 * Lets a button whose Content is an icon expose icon properties. The names, view box and size
 * properties are redirected to the Content and handled by a private XamIconBridge, while all other
 * properties stay with the button bridge. Since that one XamIconBridge stores the collection and
 * icon names, every button served by this bridge shares them.
 */
using Infragistics.Controls.Buttons;

namespace Infragistics.Controls.Inputs
{
    class XamIconButtonBridge : XamButtonBridge
	{
        XamIconBridge _iconBridge = new XamIconBridge();
        public override object GetTargetForBuildInProperty(object ele, NativeUIBuiltInProperties property)
		{
			switch (property)
            {
				case NativeUIBuiltInProperties.IconCollectionName:
				case NativeUIBuiltInProperties.IconName:
				case NativeUIBuiltInProperties.IconViewBoxLeft:
				case NativeUIBuiltInProperties.IconViewBoxTop:
				case NativeUIBuiltInProperties.IconViewBoxWidth:
				case NativeUIBuiltInProperties.IconViewBoxHeight:
				case NativeUIBuiltInProperties.IconWidth:
				case NativeUIBuiltInProperties.IconHeight:
					return ((XamButton)ele).Content;
				default:
					break;
				
			}
			return base.GetTargetForBuildInProperty(ele, property);
		}

		/// <summary>
		/// Only collection name, icon name and view box width are redirected for these ids; the
		/// other view box and size ids stay on the button.
		/// </summary>
		public override object GetTargetForProperty(UIElementPropertyId property, object target)
		{
			switch (property)
            {
				case UIElementPropertyId.Collection_Name:
				case UIElementPropertyId.Icon_Name:
				case UIElementPropertyId_Extension.Icon_View_Box_Width:
					return ((XamButton)target).Content;
				default:
					break;
			}

			return base.GetTargetForProperty(property, target);
		}

		/// <summary>
		/// Fill colors, stroke colors and stroke width are not listed, so they never reach the icon
		/// bridge.
		/// </summary>
		public override object GetValue(object target, NativeUIBuiltInProperties property)
		{
			switch (property)
			{
				case NativeUIBuiltInProperties.IconCollectionName:
				case NativeUIBuiltInProperties.IconName:
				case NativeUIBuiltInProperties.IconViewBoxLeft:
				case NativeUIBuiltInProperties.IconViewBoxTop:
				case NativeUIBuiltInProperties.IconViewBoxWidth:
				case NativeUIBuiltInProperties.IconViewBoxHeight:
				case NativeUIBuiltInProperties.IconWidth:
				case NativeUIBuiltInProperties.IconHeight:
					return _iconBridge.GetValue(target, property);
				default:
					break;
				
			}
			return base.GetValue(target, property);
		}

		/// <summary>
		/// base.SetValue runs for every property after the switch, including the redirected ones,
		/// so the button bridge also receives each icon value.
		/// </summary>
		public override void SetValue(object target, NativeUIBuiltInProperties property, object value)
		{
			switch (property)
			{
				case NativeUIBuiltInProperties.IconCollectionName:
				case NativeUIBuiltInProperties.IconName:
				case NativeUIBuiltInProperties.IconViewBoxLeft:
				case NativeUIBuiltInProperties.IconViewBoxTop:
				case NativeUIBuiltInProperties.IconViewBoxWidth:
				case NativeUIBuiltInProperties.IconViewBoxHeight:
				case NativeUIBuiltInProperties.IconWidth:
				case NativeUIBuiltInProperties.IconHeight:
					_iconBridge.SetValue(target, property, value);
					break;
				default:
					break;
				
			}
			base.SetValue(target, property, value);
		}
	}
}
