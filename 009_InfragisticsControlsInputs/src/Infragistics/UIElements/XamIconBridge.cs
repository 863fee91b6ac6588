using System;

#if WINDOWS_FORMS
using Infragistics.Win;
namespace Infragistics.UIElements
#else
using Infragistics;
using Infragistics.Controls;
using Infragistics.Scripts;
using Infragistics.Windows;
using System.Windows;

namespace Infragistics.Controls.Inputs
#endif
{
	internal class XamIconBridge : Infragistics.Controls.NativeUIElementBridge
	{
		private string _collectionName = "default";
		private string _iconName;

		public override object GetValue(object target, NativeUIBuiltInProperties property)
		{
			switch (property)
			{
				case NativeUIBuiltInProperties.Collection:
					return _collectionName;

				case NativeUIBuiltInProperties.Icon:
					return _iconName;
				case NativeUIBuiltInProperties.ViewBoxLeft:
					return ((XamIcon)target).ViewBoxLeft;
				case NativeUIBuiltInProperties.ViewBoxTop:
					return ((XamIcon)target).ViewBoxTop;
				case NativeUIBuiltInProperties.ViewBoxWidth:
					return ((XamIcon)target).ViewBoxWidth;
				case NativeUIBuiltInProperties.ViewBoxHeight:
					return ((XamIcon)target).ViewBoxHeight;
				case NativeUIBuiltInProperties.Width:
					return ((XamIcon)target).Width;
				case NativeUIBuiltInProperties.Height:
					return ((XamIcon)target).Height;
				case NativeUIBuiltInProperties.FillColors:
					return ((XamIcon)target).FillColors;
				case NativeUIBuiltInProperties.StrokeColors:
					return ((XamIcon)target).StrokeColors;
				case NativeUIBuiltInProperties.StrokeWidth:
					return ((XamIcon)target).StrokeWidth;
			}

			return base.GetValue(target, property);
		}

		public override void SetValue(object target, NativeUIBuiltInProperties property, object value)
		{
			switch (property)
			{
				case NativeUIBuiltInProperties.Collection:
					_collectionName = (string)value;
					UpdateIcon(target as XamIcon, value);
					return;
				case NativeUIBuiltInProperties.Icon:
					_iconName = (string)value;
					UpdateIcon(target as XamIcon, value);
					return;
				case NativeUIBuiltInProperties.ViewBoxLeft:
					((XamIcon)target).ViewBoxLeft = (double)value;
					break;
				case NativeUIBuiltInProperties.ViewBoxTop:
					((XamIcon)target).ViewBoxTop = (double)value;
					break;
				case NativeUIBuiltInProperties.ViewBoxWidth:
					((XamIcon)target).ViewBoxWidth = (double)value;
					break;
				case NativeUIBuiltInProperties.ViewBoxHeight:
					((XamIcon)target).ViewBoxHeight = (double)value;
					break;
				case NativeUIBuiltInProperties.Width:
					((XamIcon)target).Width = (double)value;
					break;
				case NativeUIBuiltInProperties.Height:
					((XamIcon)target).Height = (double)value;
					break;
				case NativeUIBuiltInProperties.FillColors:
					((XamIcon)target).FillColors = (Infragistics.BrushCollection)value;
					break;
				case NativeUIBuiltInProperties.StrokeColors:
					((XamIcon)target).StrokeColors = (Infragistics.BrushCollection)value;
					break;
				case NativeUIBuiltInProperties.StrokeWidth:
					((XamIcon)target).StrokeWidth = (double)value;
					break;
			}

			base.SetValue(target, property, value);
		}

		private void UpdateIcon(XamIcon icon, object value)
		{
			icon.SVG = null;
			icon.SVGPath = null;
			icon.SVGPaths = null;
			icon.DataURL = null;
			icon.Source = null;

			string svgPathString = SvgIconRegistry.Instance.GetSvgPathString(_collectionName, _iconName);
			if (svgPathString != null)
			{
				if (svgPathString.StartsWith("<svg"))
				{
					icon.SVG = svgPathString;
				}
				else
				{
					icon.SVGPath = svgPathString;
				}

				return;
			}

			string[] svgPathsString = SvgIconRegistry.Instance.GetSvgPathsString(_collectionName, _iconName);
			if (svgPathsString != null)
			{
				icon.SVGPaths = svgPathsString;
				return;
			}

			string s = SvgIconRegistry.Instance.GetDataURLString(_collectionName, _iconName);
			if (s != null)
			{
				icon.DataURL = s;
				return;
			}

			object source = SvgIconRegistry.Instance.GetIconSource(_collectionName, _iconName);
			if (source != null)
			{
				icon.Source = source;
				return;
			}
		}

		public override object ExportVisualData(object target)
		{
			Infragistics.Controls.Inputs.ExportData.IconVisualModelExport data = ((XamIcon)target).ExportVisualModel();

			Rect boundingRect = GetBoundingRect(target);
			data.Left = boundingRect.Left;
			data.Top = boundingRect.Top;
			data.Width = boundingRect.Width;
			data.Height = boundingRect.Height;

			return data;
		}
	}
}
