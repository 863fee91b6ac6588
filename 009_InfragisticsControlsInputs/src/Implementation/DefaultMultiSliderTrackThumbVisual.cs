/*
 * Draws a slider thumb as a circle with two short grip lines, kept in two Path shapes whose
 * geometry is regenerated when Width, Height or Orientation changes. The constructor sets the
 * default 22 by 22 size, and the Height assignment is the one that first builds the geometry
 * because Width is already positive. Each setter rebuilds only when its value changes, through
 * UpdateVisual, which redraws both paths once both sizes are positive. All geometry is centered on
 * the origin.
 */
using System;
using System.Collections.Generic;
using System.Windows.Shapes;
using System.Windows.Media;
using System.Windows;

namespace Infragistics.Controls.Inputs.Implementation
{

	internal class DefaultMultiSliderTrackThumbVisual : IMultiSliderTrackThumbVisual
	{
		#region Member Variables

		private double _width = -1;
		private double _height = -1;
		private MultiSliderOrientation _orientation; 
		#endregion //Member Variables

		#region Construction
		public DefaultMultiSliderTrackThumbVisual()
		{
			ThumbBox = new Path();
			ThumbRidges = new Path();

			AllPaths = new List<Path>();
			AllPaths.Add(ThumbBox);
			AllPaths.Add(ThumbRidges);

			// Width is set first while Height is still -1, so the rebuild happens on the Height
			// assignment.
			Width = GetTrackThumbDefaultWidth();
			Height = GetTrackThumbDefaultHeight();

			ThumbBox.Stroke = GetThumbBoxDefaultStroke();
			ThumbBox.StrokeThickness = GetThumbBoxDefaultStrokeThickness();
			ThumbBox.Fill = GetThumbBoxDefaultBrush();
			
			ThumbRidges.Stroke = GetThumbRidgesDefaultStroke();
			ThumbRidges.StrokeThickness = 1;
		}

		public double GetTrackThumbDefaultWidth()
		{
			return 22;
		}

		public double GetTrackThumbDefaultHeight()
		{
			return 22;
		}

		public Brush GetThumbBoxDefaultStroke()
		{			
			return new SolidColorBrush() { Color = Color.FromArgb((byte)0xFF, (byte)0xB9, (byte)0xB9, (byte)0xB9) };
		}

		public double GetThumbBoxDefaultStrokeThickness()
		{
			return 1;
		}

		public Brush GetThumbBoxDefaultBrush()
		{
			return new SolidColorBrush() { Color = Color.FromArgb((byte)0xFF, (byte)0xF9, (byte)0xF9, (byte)0xF9) };
		}

		public Brush GetThumbRidgesDefaultStroke()
		{
			return new SolidColorBrush() { Color = Color.FromArgb((byte)0xFF, (byte)0x77, (byte)0x77, (byte)0x77) };
		} 
		#endregion //Construction

		#region IMultiSliderTrackThumbVisual Members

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

		private void UpdateThumbRidges()
		{
			// The grip lines have a fixed size and do not scale with Width or Height; only
			// Orientation changes their layout.
			if (this.Orientation == MultiSliderOrientation.Horizontal)
			{
				// Ridges
				var path = new PathGeometry();
				var pathFigure1 = new PathFigure();
				var lineSegment1 = new LineSegment();
				pathFigure1.IsClosed = false;
				pathFigure1.IsFilled = false;
				// Two vertical lines at x = -1.5 and 1.5, each running from y = -4 to y = 4.
				pathFigure1.StartPoint = new Point(-1.5, -4);
				lineSegment1.Point = new Point(-1.5, 4);
				pathFigure1.Segments.Add(lineSegment1);
				path.Figures.Add(pathFigure1);
				var pathFigure2 = new PathFigure();
				var lineSegment2 = new LineSegment();
				pathFigure2.IsClosed = false;
				pathFigure2.IsFilled = false;
				pathFigure2.StartPoint = new Point(1.5, -4);
				lineSegment2.Point = new Point(1.5, 4);
				pathFigure2.Segments.Add(lineSegment2);
				path.Figures.Add(pathFigure2);

				ThumbRidges.Data = path;
			}
			else
			{
				// Ridges
				var path = new PathGeometry();
				var pathFigure1 = new PathFigure();
				var lineSegment1 = new LineSegment();
				pathFigure1.IsClosed = false;
				pathFigure1.IsFilled = false;
				// Two horizontal lines at y = -1.5 and 1.5, each running from x = -4 to x = 4; any
				// non-Horizontal orientation takes this branch.
				pathFigure1.StartPoint = new Point(-4 , -1.5);
				lineSegment1.Point = new Point(4, -1.5);
				pathFigure1.Segments.Add(lineSegment1);
				path.Figures.Add(pathFigure1);
				var pathFigure2 = new PathFigure();
				var lineSegment2 = new LineSegment();
				pathFigure2.IsClosed = false;
				pathFigure2.IsFilled = false;
				pathFigure2.StartPoint = new Point(-4, 1.5);
				lineSegment2.Point = new Point(4, 1.5);
				pathFigure2.Segments.Add(lineSegment2);
				path.Figures.Add(pathFigure2);

				ThumbRidges.Data = path;
			}
		}
			

		private void UpdateThumbBox()
		{
			// Both radii use the larger half-size, so the thumb is always drawn as a circle; Width
			// 22 and Height 30 give radius 15, a circle 30 across.
			var path = new EllipseGeometry();
			
			path.RadiusX = Math.Max(Width/2, Height/2);
			path.RadiusY = Math.Max(Width / 2, Height / 2);
			path.Center = new Point(0, 0);

			ThumbBox.Data = path;
		}
		
		/// <summary>
		/// NOTE: This is only the width of the visual representation of the thumb.
		/// The semi-transparent thumb pressed indicator will be wider than this value.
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
					// A size change rebuilds the fixed-size ridges too, because UpdateVisual
					// always redraws both paths.
					UpdateVisual();
				}

			}
		}

		#region Update Visuals

		private void UpdateVisual()
		{
			// The ridges do not depend on size, but they are still not drawn until both sizes are
			// positive.
			if (Width > 0 && Height > 0)
			{
				UpdateThumbBox();
				UpdateThumbRidges();
			}
		}
		
		#endregion //Update Visuals

		public MultiSliderOrientation Orientation
		{ 
			get
			{
				return _orientation;
			}
			set
			{
				var origValue = _orientation;
				_orientation = value;

				if (_orientation != origValue)
				{
					UpdateVisual();
				}
			}
		}

		/// <summary>
		/// NOTE: This is only the height of the visual representation of the thumb.
		/// The semi-transparent thumb pressed indicator will be wider than this value.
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

		public Path ThumbBox
		{
			get;
			set;
		}

		public Path ThumbRidges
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
