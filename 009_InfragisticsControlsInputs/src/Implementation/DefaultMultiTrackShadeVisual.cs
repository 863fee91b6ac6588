/*
 * Shades the part of a slider track on one side of a thumb with a filled rectangle, plus a
 * separate open outline stroked along two of its edges. The constructor creates both paths and
 * gives them their default brushes, but sets no size, so nothing is drawn until Width and Height
 * are both positive. Each change of Width, Height or Orientation rebuilds both geometries through
 * UpdateVisual. The orientation value chooses which two edges the outline traces, and all shapes
 * are centered on the origin.
 */
using System.Windows.Shapes;
using System.Windows.Media;
using System.Windows;
using System.Collections.Generic;

namespace Infragistics.Controls.Inputs.Implementation
{
	internal class DefaultMultiTrackShadeVisual : IMultiSliderTrackShadeVisual
	{
		#region Member Variables

		double _width = -1;
		double _height = -1;
		MultiSliderTrackShadeOrientation _orientation;
 
		#endregion //Member Variables

		#region Construction
		public DefaultMultiTrackShadeVisual()
		{
			ShadeBox = new Path();
			ShadeOutline = new Path();

			AllPaths = new List<Path>();
			AllPaths.Add(ShadeBox);
			AllPaths.Add(ShadeOutline);

			// The box gets only a fill and the outline only a stroke, so the rectangle edges
			// appear only where the outline draws them.
			ShadeBox.Fill = GetShadeBoxDefaultBrush();
			ShadeOutline.Stroke = GetShadeOutlineDefaultBrush();
			ShadeOutline.StrokeThickness = GetShadeOutlineDefaultStrokeThickness();
		}
		
		public Brush GetShadeBoxDefaultBrush()
		{			
			return new SolidColorBrush() { Color = Color.FromArgb((byte)0x80, (byte)0xFF, (byte)0xFF, (byte)0xFF) };
		}

		public Brush GetShadeOutlineDefaultBrush()
		{
			return new SolidColorBrush() { Color = Color.FromArgb((byte)0xFF, (byte)0xB9, (byte)0xB9, (byte)0xB9) };
		}

		public double GetShadeOutlineDefaultStrokeThickness()
		{
			return 1;
		} 
		#endregion //Construction

		#region IMultiSliderTrackShadeVisual Members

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

		#region Width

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
		#endregion //Width

		#region Update Visuals
		
		private void UpdateVisual()
		{
			// The initial -1 sizes and any zero or negative size skip the rebuild, leaving the
			// previous geometry unchanged.
			if (Width > 0 && Height > 0)
			{
				UpdateBox();
				UpdateOutline();
			}
		}
		
		private void UpdateBox()
		{
			var path = new PathGeometry();
			var pathFigure = new PathFigure();
			var polyLineSegment = new PolyLineSegment();
			pathFigure.IsClosed = true;
			pathFigure.IsFilled = true;
			// A filled rectangle centered on the origin, covering the full Width by Height.
			pathFigure.StartPoint = new Point(Width / -2, Height / -2);
			polyLineSegment.Points.Add(new Point(Width / 2, Height / -2));
			polyLineSegment.Points.Add(new Point(Width / 2, Height / 2));
			polyLineSegment.Points.Add(new Point(Width / -2, Height / 2));
			pathFigure.Segments.Add(polyLineSegment);
			path.Figures.Add(pathFigure);

			ShadeBox.Data = path;
		}

		private void UpdateOutline()
		{
			var path = new PathGeometry();
			var pathFigure = new PathFigure();
			var polyLineSegment = new PolyLineSegment();
			// The figure is left open so that only two edges are stroked, instead of closing back
			// into a full border.
			pathFigure.IsClosed = false;
			pathFigure.IsFilled = false;
			
			switch (Orientation)
			{
				case MultiSliderTrackShadeOrientation.HorizontalLower:
					{
						// Top edge, then right edge; Width 100 and Height 8 trace (-50,-4) to
						// (50,-4) to (50,4).
						pathFigure.StartPoint = new Point(Width / -2, Height / -2);
						polyLineSegment.Points.Add(new Point(Width / 2, Height / -2));
						polyLineSegment.Points.Add(new Point(Width / 2, Height / 2));
						break;
					}
				case MultiSliderTrackShadeOrientation.HorizontalHigher:
					{
						// Runs up the left edge and then across the top edge.
						pathFigure.StartPoint = new Point(Width / -2, Height / 2);
						polyLineSegment.Points.Add(new Point(Width / -2, Height / -2));
						polyLineSegment.Points.Add(new Point(Width / 2, Height / -2));
						break;
					}
				case MultiSliderTrackShadeOrientation.VerticalLower:
					{
						// Runs right to left along the bottom edge and then up the left edge.
						pathFigure.StartPoint = new Point(Width / 2, Height / 2);
						polyLineSegment.Points.Add(new Point(Width / -2, Height / 2));
						polyLineSegment.Points.Add(new Point(Width / -2, Height / -2));
						break;
					}
				case MultiSliderTrackShadeOrientation.VerticalHigher:
					{
						// Runs right to left along the top edge and then down the left edge.
						pathFigure.StartPoint = new Point(Width / 2, Height / -2);
						polyLineSegment.Points.Add(new Point(Width / -2, Height / -2));
						polyLineSegment.Points.Add(new Point(Width / -2, Height / 2));
						break;
					}
				default:
					// An unlisted orientation asserts in debug builds; otherwise the figure keeps
					// its default start point and an empty segment, so the outline draws nothing
					// visible.
					System.Diagnostics.Debug.Assert(false);
					break;
			}

			pathFigure.Segments.Add(polyLineSegment);
			path.Figures.Add(pathFigure);

			ShadeOutline.Data = path;
		} 
		#endregion //Update Visuals

		#region Orientation

		public MultiSliderTrackShadeOrientation Orientation
		{
			get
			{
				return _orientation;
			}
			set
			{
				var origValue = _orientation;
				_orientation = value;

				if (origValue != _orientation)
				{
					UpdateVisual();
				}
			}
		}
		#endregion //Orientation

		#region Height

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
		#endregion //Height

		#region ShadeBox

		public Path ShadeBox
		{
			get;
			set;
		}
		#endregion //ShadeBox

		#region ShadeOutline

		public Path ShadeOutline
		{
			get;
			set;
		}
		#endregion //ShadeOutline

		#region AllPaths

		public IList<Path> AllPaths
		{
			get;
			set;
		}
		#endregion //AllPaths
		#endregion //IMultiSliderTrackShadeVisual Members
	}
}
