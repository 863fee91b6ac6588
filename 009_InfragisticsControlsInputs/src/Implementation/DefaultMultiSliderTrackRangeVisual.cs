/*
 * Builds the centered rectangle and grip lines that draw a slider track range, as two Path shapes
 * whose geometry is regenerated from Width, Height and Orientation. The constructor creates both
 * paths, lists them in AllPaths and gives them their default brushes, but sets no size. Each
 * setter of Width, Height or Orientation stores the value and, only when it changed, calls
 * UpdateVisual. UpdateVisual rebuilds both geometries once Width and Height are both positive.
 * Geometry is centered on the origin, so positioning is left to whoever places the paths.
 */
using System.Collections.Generic;
using System.Windows.Shapes;
using System.Windows.Media;
using System.Windows;

namespace Infragistics.Controls.Inputs.Implementation
{
	/// <summary>
	/// Width and Height start at -1, so nothing is drawn until a caller sets both to positive
	/// values; the order in which they are set does not matter.
	/// </summary>
	internal class DefaultMultiSliderTrackRangeVisual : IMultiSliderTrackRangeVisual
	{

		private double _width = -1;
		private double _height = -1;
		
		private MultiSliderOrientation _orientation;
		
		#region Construction
		public DefaultMultiSliderTrackRangeVisual()
		{
			// AllPaths holds these exact instances, so assigning a new ThumbBox or ThumbRidges
			// later does not update the list.
			ThumbBox = new Path();
			ThumbRidges = new Path();

			AllPaths = new List<Path>();
			AllPaths.Add(ThumbBox);
			AllPaths.Add(ThumbRidges);

			ThumbBox.Stroke = GetThumbBoxDefaultStroke();
			ThumbBox.StrokeThickness = 1;
			ThumbBox.Fill = GetThumbBoxDefaultBrush();

			ThumbRidges.Stroke = GetThumbRidgesDefaultStroke();
			ThumbRidges.StrokeThickness = 1;
			
		}
		
		/// <summary>
		/// Each call returns a new brush instance, so paths never share a brush object.
		/// </summary>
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
		#endregion

		#region IMultiSliderTrackRangeVisual Members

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
			
			 
			// Any orientation other than Horizontal takes the vertical layout below.
			if (this.Orientation == MultiSliderOrientation.Horizontal)
			{
				// Ridges
				var path = new PathGeometry();
				var pathFigure1 = new PathFigure();
				var lineSegment1 = new LineSegment();
				pathFigure1.IsClosed = false;
				pathFigure1.IsFilled = false;
				// Three vertical lines at x = -3, 0 and 3 span half the height around the center;
				// with Height 20 each runs from y = -5 to y = 5.
				pathFigure1.StartPoint = new Point(-3, Height / -2 * 0.5);
				lineSegment1.Point = new Point(-3, Height / 2 * 0.5);
				pathFigure1.Segments.Add(lineSegment1);
				path.Figures.Add(pathFigure1);
				var pathFigure2 = new PathFigure();
				var lineSegment2 = new LineSegment();
				pathFigure2.IsClosed = false;
				pathFigure2.IsFilled = false;
				pathFigure2.StartPoint = new Point(0, Height / -2 * 0.5);
				lineSegment2.Point = new Point(0, Height / 2 * 0.5);
				pathFigure2.Segments.Add(lineSegment2);
				path.Figures.Add(pathFigure2);
				var pathFigure3 = new PathFigure();
				var lineSegment3 = new LineSegment();
				pathFigure3.IsClosed = false;
				pathFigure3.IsFilled = false;
				pathFigure3.StartPoint = new Point(3, Height / -2 * 0.5);
				lineSegment3.Point = new Point(3, Height / 2 * 0.5);
				pathFigure3.Segments.Add(lineSegment3);
				path.Figures.Add(pathFigure3);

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
				// The same three lines turned sideways: at y = -3, 0 and 3, spanning half the
				// width, so Width 20 gives x from -5 to 5.
				pathFigure1.StartPoint = new Point(Width / -2 * 0.5, -3);
				lineSegment1.Point = new Point(Width / 2 * 0.5, -3);
				pathFigure1.Segments.Add(lineSegment1);
				path.Figures.Add(pathFigure1);
				var pathFigure2 = new PathFigure();
				var lineSegment2 = new LineSegment();
				pathFigure2.IsClosed = false;
				pathFigure2.IsFilled = false;
				pathFigure2.StartPoint = new Point(Width / -2 * 0.5, 0);
				lineSegment2.Point = new Point(Width / 2 * 0.5, 0);
				pathFigure2.Segments.Add(lineSegment2);
				path.Figures.Add(pathFigure2);
				var pathFigure3 = new PathFigure();
				var lineSegment3 = new LineSegment();
				pathFigure3.IsClosed = false;
				pathFigure3.IsFilled = false;
				pathFigure3.StartPoint = new Point(Width / -2 * 0.5, 3);
				lineSegment3.Point = new Point(Width / 2 * 0.5, 3);
				pathFigure3.Segments.Add(lineSegment3);
				path.Figures.Add(pathFigure3);

				ThumbRidges.Data = path;
			}
		}


		private void UpdateThumbBox()
		{
			// A closed, filled rectangle centered on the origin; Width 40 and Height 10 give
			// corners (-20,-5), (20,-5), (20,5), (-20,5). A new geometry replaces Data on each
			// rebuild instead of editing the old one.
			var path = new PathGeometry();
			var pathFigure = new PathFigure();
			var polyLineSegment = new PolyLineSegment();
			pathFigure.IsClosed = true;
			pathFigure.IsFilled = true;			
			pathFigure.StartPoint = new Point(Width / -2, Height / -2);
			polyLineSegment.Points.Add(new Point(Width / 2, Height / -2));
			polyLineSegment.Points.Add(new Point(Width / 2, Height / 2));
			polyLineSegment.Points.Add(new Point(Width / -2, Height / 2));
			pathFigure.Segments.Add(polyLineSegment);
			path.Figures.Add(pathFigure);

			ThumbBox.Data = path;
		}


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

				// Only a real change triggers a rebuild, so assigning the same value repeatedly
				// costs nothing.
				if (_orientation != origValue)
				{
					UpdateVisual();
				}
			}
		}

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

		#region Update Visual

		private void UpdateVisual()
		{
			// Guards against the initial -1 sizes and against zero or negative sizes, which would
			// otherwise produce degenerate geometry.
			if (Width > 0 && Height > 0)
			{
				UpdateThumbBox();
				UpdateThumbRidges();
			}
		}
				
		#endregion //Update Visual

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
