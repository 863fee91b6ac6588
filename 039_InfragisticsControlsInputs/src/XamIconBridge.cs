/*
 * Connects an XamIcon to the native UI property system, with GetValue and SetValue translating
 * built-in icon properties and ExportVisualData reporting the icon's visual model. The collection
 * and icon names are kept in two fields of the bridge, not on the icon, so every icon served by
 * one bridge instance shares them. Setting either name clears the icon's image sources and asks
 * SvgIconRegistry for a replacement.
 */
using Infragistics.Controls.Inputs.ExportData;
using Infragistics.Controls.Theming.Implementation;
using System;
using System.Windows;

namespace Infragistics.Controls.Inputs
{
	class XamIconBridge : NativeUIElementBridge
	{
        /// <summary>
        /// Both name properties come from the bridge's fields. The other listed properties are read
        /// from the target, which must be an XamIcon or the cast throws.
        /// </summary>
        public override object GetValue(object target, NativeUIBuiltInProperties property)
		{
			switch (property)
			{
				case NativeUIBuiltInProperties.IconCollectionName:
					return _collectionName;
				case NativeUIBuiltInProperties.IconName:
					return _iconName;
				case NativeUIBuiltInProperties.IconViewBoxLeft:
					return ((XamIcon)target).ViewBoxLeft;
				case NativeUIBuiltInProperties.IconViewBoxTop:
					return ((XamIcon)target).ViewBoxTop;
				case NativeUIBuiltInProperties.IconViewBoxWidth:
					return ((XamIcon)target).ViewBoxWidth;
				case NativeUIBuiltInProperties.IconViewBoxHeight:
					return ((XamIcon)target).ViewBoxHeight;
				case NativeUIBuiltInProperties.IconWidth:
					return ((XamIcon)target).Width;
				case NativeUIBuiltInProperties.IconHeight:
					return ((XamIcon)target).Height;
				case NativeUIBuiltInProperties.IconFillColors:
					return ((XamIcon)target).FillColors;
				case NativeUIBuiltInProperties.IconStrokeColors:
					return ((XamIcon)target).StrokeColors;
				case NativeUIBuiltInProperties.IconStrokeWidth:
					return ((XamIcon)target).StrokeWidth;
			}
			return base.GetValue(target, property);
		}

		string _collectionName = "default";
		string _iconName = null;
		/// <summary>
		/// Clearing all five sources first leaves at most one kind of image on the icon. The
		/// registry is then tried in a fixed order: a single path string, an array of paths, a data
		/// URL, then a source object. If all four return null, the icon has no source.
		/// </summary>
		void UpdateIcon(XamIcon icon, object value)
		{
			icon.SVG = null;
			icon.SVGPath = null;
			icon.SVGPaths = null;
			icon.DataURL = null;
			icon.Source = null;

			string iconPath = SvgIconRegistry.Instance.GetSvgPathString(this._collectionName, this._iconName);
			if (iconPath != null)
			{
				// This is a case-sensitive prefix test. A string starting with "<svg" is taken as
				// a whole SVG document and goes to SVG; any other string, such as path data, goes
				// to SVGPath.
				if (iconPath.StartsWith("<svg"))
				{
					icon.SVG = iconPath;
				}
				else
				{
					icon.SVGPath = iconPath;
				}
			}
			else
			{
				string[] iconPaths = SvgIconRegistry.Instance.GetSvgPathsString(this._collectionName, this._iconName);
				if (iconPaths != null)
				{
					icon.SVGPaths = iconPaths;
				}
				else
				{
					string dataUrl = SvgIconRegistry.Instance.GetDataURLString(this._collectionName, this._iconName);
					if (dataUrl != null)
					{
						icon.DataURL = dataUrl;
					}
					else
					{
						object iconSource = SvgIconRegistry.Instance.GetIconSource(this._collectionName, this._iconName);
						if (iconSource != null)
						{
							icon.Source = iconSource;
						}
					}
				}
			}
		}

		public override void SetValue(object target, NativeUIBuiltInProperties property, object value)
		{
			switch (property)
			{
				// The name cases return early, so base.SetValue is skipped. The new name is stored
				// before UpdateIcon, so the lookup pairs it with the other stored name.
				case NativeUIBuiltInProperties.IconCollectionName:
					this._collectionName = (string)value;
					UpdateIcon(target as XamIcon, value);
					return;
				case NativeUIBuiltInProperties.IconName:
					this._iconName = (string)value;
					UpdateIcon(target as XamIcon, value);
					return;
				// The value must be a boxed double, because unboxing a boxed int throws
				// InvalidCastException. These cases break, so the base bridge also gets the value.
				case NativeUIBuiltInProperties.IconViewBoxLeft:
					((XamIcon)target).ViewBoxLeft = (double)value;
					break;
				case NativeUIBuiltInProperties.IconViewBoxTop:
					((XamIcon)target).ViewBoxTop = (double)value;
					break;
				case NativeUIBuiltInProperties.IconViewBoxWidth:
					((XamIcon)target).ViewBoxWidth = (double)value;
					break;
				case NativeUIBuiltInProperties.IconViewBoxHeight:
					((XamIcon)target).ViewBoxHeight = (double)value;
					break;
				case NativeUIBuiltInProperties.IconWidth:
					((XamIcon)target).Width = (double)value;
					break;
				case NativeUIBuiltInProperties.IconHeight:
					((XamIcon)target).Height = (double)value;
					break;
				case NativeUIBuiltInProperties.IconFillColors:
					((XamIcon)target).FillColors = (BrushCollection)value;
					break;
				case NativeUIBuiltInProperties.IconStrokeColors:
					((XamIcon)target).StrokeColors = (BrushCollection)value;
					break;
				case NativeUIBuiltInProperties.IconStrokeWidth:
					((XamIcon)target).StrokeWidth = (double)value;
					break;
			}
			base.SetValue(target, property, value);
		}

		/// <summary>
		/// Position and size in the icon's model are replaced by the base bridge's bounding
		/// rectangle.
		/// </summary>
		public override object ExportVisualData(object target)
		{
			IconVisualModelExport export = ((XamIcon)target).ExportVisualModel();

			Rect bRect = GetBoundingRect(target);
			export.Left = bRect.Left;
			export.Top = bRect.Top;
			export.Width = bRect.Width;
			export.Height = bRect.Height;

			return export;
		}
	}
}
