/*
 * Draws the value callout of a slider thumb as a rectangle Path plus a TextBlock, both hidden
 * until IsVisible is turned on. The constructor sets Height and then Width, and the Width
 * assignment is the one that first builds the box geometry. Later size changes rebuild the
 * geometry through UpdateVisual, and IsVisible switches both elements together. Only the box is
 * listed in AllPaths; the text block is exposed separately.
 */
using System.Collections.Generic;
using System.Windows.Shapes;
using System.Windows.Media;
using System.Windows.Controls;
using System.Windows;

namespace Infragistics.Controls.Inputs.Implementation
{
	internal class DefaultMultiSliderTrackThumbCalloutVisual : IMultiSliderTrackThumbCalloutVisual
	{
		#region Data Members

		private double _width = -1;
		private double _height = -1;
		private bool _isVisible;

		#endregion //Data Members

		#region Construction
		public DefaultMultiSliderTrackThumbCalloutVisual()
		{
			CalloutBox = new Path();
			// Both elements start collapsed, matching the false default of _isVisible, so
			// IsVisible must change to true before anything shows.
			CalloutBox.Visibility = Visibility.Collapsed;
			CalloutText = new TextBlock();
			CalloutText.Visibility = Visibility.Collapsed;

			AllPaths = new List<Path>();
			AllPaths.Add(CalloutBox);
			// Height is assigned first while Width is still -1, so no geometry is built until
			// Width = 10 makes both sizes positive.
			Height = 22;
			Width = 10;

			CalloutBox.Stroke = GetCalloutBoxDefaultStroke();
			CalloutBox.StrokeThickness = GetCalloutBoxDefaultStrokeThickness();
			CalloutBox.Fill = GetCalloutBoxDefaultBrush();
			CalloutText.Foreground = GetCalloutTextDefaultBrush();
			CalloutText.Text = "";
		}

		public Brush GetCalloutBoxDefaultStroke()
		{
			return new SolidColorBrush() { Color = Color.FromArgb((byte)0xFF, (byte)0xB9, (byte)0xB9, (byte)0xB9) };
		}

		public double GetCalloutBoxDefaultStrokeThickness()
		{
			return 1;
		}

		public Brush GetCalloutBoxDefaultBrush()
		{
			return new SolidColorBrush() { Color = Color.FromArgb((byte)0xC8, (byte)0xFF, (byte)0xFF, (byte)0xFF) };
		}

		public Brush GetCalloutTextDefaultBrush()
		{
			return new SolidColorBrush() { Color = Color.FromArgb((byte)0xFF, (byte)0xB9, (byte)0xB9, (byte)0xB9) };
		}
		#endregion //Construction

		#region IMultiSliderTrackThumbCalloutVisual Members

		public double TranslateX
		{
			get;
			set;
		}

		public double TranslateY
		{
			get;
			set;
		}

		public double TextTranslateX
		{
			get;
			set;
		}

		public double TextTranslateY
		{
			get;
			set;
		}

		private void UpdateText()
		{
		}

		private void UpdateCalloutBox()
		{
			var path = new PathGeometry();
			var pathFigure = new PathFigure();
			var polyLineSegment = new PolyLineSegment();
			pathFigure.IsClosed = true;
			pathFigure.IsFilled = true;
			// Unlike the thumb and track shapes, this box is anchored at its top-left corner
			// rather than centered; the defaults of Width 10 and Height 22 give corners (0,0),
			// (10,0), (10,22), (0,22).
			pathFigure.StartPoint = new Point(0, 0);
			polyLineSegment.Points.Add(new Point(Width, 0));
			polyLineSegment.Points.Add(new Point(Width, Height));
			polyLineSegment.Points.Add(new Point(0, Height));
			pathFigure.Segments.Add(polyLineSegment);
			path.Figures.Add(pathFigure);

			CalloutBox.Data = path;
		}

		/// <summary>
		/// Width of the callout, not the track
		/// </summary>
		public double Width 
		{ 
			get
			{
				return _width;
			}
			set
			{
				
				var origValue = _width;
				_width = value;

				if (origValue != _width)
				{
					UpdateVisual();
				}
			}
		}

		private void UpdateVisual()
		{
			// Zero or negative sizes leave the previous geometry in place.
			if (Width > 0 && Height > 0)
			{
				UpdateText();
				UpdateCalloutBox();
			}
		}

		/// <summary>
		/// Height of the callout, not the track
		/// </summary>
		public double Height
		{ 
			get
			{
				return _height;
			}
			set
			{
				var origVal = _height;
				_height = value;

				if (_height != origVal)
				{
					UpdateVisual();
				}
			}
		}

		public bool IsVisible
		{
			get
			{
				return _isVisible;
			}
			set
			{
				var origVal = _isVisible;
				_isVisible = value;

				// Visibility is pushed to both elements only on an actual change, keeping the box
				// and the text shown or hidden together.
				if (_isVisible != origVal)
				{
					CalloutBox.Visibility = _isVisible ? Visibility.Visible : Visibility.Collapsed;
					CalloutText.Visibility = _isVisible ? Visibility.Visible : Visibility.Collapsed;
				}
			}
		}

		public Path CalloutBox
		{
			get;
			set;
		}

		public TextBlock CalloutText
		{
			get;
			set;
		}

		public IList<Path> AllPaths
		{
			get;
			set;
		}

		#endregion

	
	}
}
