/*
 * Draws the slider's track bar as one filled rectangle centered on the origin, and its position
 * comes only from TranslateX and TranslateY, which MultiSliderView.Render copies into the path's
 * TranslateTransform. Setting Width or Height rebuilds the geometry only when the value really
 * changes and both dimensions are positive. Until both have left their initial -1, BarBox has a
 * fill but no Data. AllPaths wraps the single bar path in a list so the host can attach and move
 * it the same way it handles thumbs and ranges.
 */
using System.Collections.Generic;
using System.Windows;
using System.Windows.Media;
using System.Windows.Shapes;

namespace Infragistics.Controls.Inputs.Implementation
{
    internal class DefaultMultiSliderTrackBarVisual : IMultiSliderTrackBarVisual
    {

        #region Properties
        public double TranslateX { get; set; }
        public double TranslateY { get; set; }
        #endregion //Properties

        #region Fields
        /// <summary>
        /// A value of -1 means "not sized yet". UpdateVisual refuses to draw while either dimension
        /// is not positive.
        /// </summary>
        private double _width = -1;
        private double _height = -1;
        #endregion //Fields

        #region Constructor
        public DefaultMultiSliderTrackBarVisual()
        {
            this.BarBox = new Path();
            this.AllPaths = new System.Collections.Generic.List<System.Windows.Shapes.Path>();
            this.AllPaths.Add(this.BarBox);
            this.BarBox.Fill = GetBarBoxDefaultBrush();

        }
        #endregion //Constructor

        #region Methods

        /// <summary>
        /// Each call returns a new opaque light-gray brush (R, G and B all 218) rather than a
        /// shared instance.
        /// </summary>
        public Brush GetBarBoxDefaultBrush()
        {
            return new SolidColorBrush()
            {
                Color = Color.FromArgb(255, 218, 218, 218)
            };
        }

        public Brush GetBarBoxDefaultOutline()
        {
            return null;
        }

        public double GetBarBoxDefaultStrokeThickness()
        {
            return 0;
        }

        /// <summary>
        /// Builds a closed, filled four-corner polygon centered on (0,0). For example, Width 100
        /// and Height 4 give corners (-50,-2), (50,-2), (50,2) and (-50,2), so the translation
        /// places the bar's center. Each call replaces BarBox.Data with a new geometry.
        /// </summary>
        private void UpdateBar()
        {

            PathGeometry g = new PathGeometry();
            PathFigure f = new PathFigure();
            PolyLineSegment l = new PolyLineSegment();



            // IsClosed joins the last point back to StartPoint, so three polyline points are
            // enough for four sides.
            f.IsClosed = true;
            f.IsFilled = true;
            f.StartPoint = new Point(this.Width / -2, this.Height / -2);

            l.Points.Add(new Point(this.Width / 2, this.Height / -2));

            l.Points.Add(new Point(this.Width / 2, this.Height / 2));

            l.Points.Add(new Point(this.Width / -2, this.Height / 2));
            f.Segments.Add(l);


            g.Figures.Add(f);


            this.BarBox.Data = g;
        }



        #endregion //Methods


        #region IMultiSliderTrackBarVisual interface implementation

        #region Width

        public double Width
        {
            get
            {
                return this._width;
            }
            set
            {
                var old = this._width;
                this._width = value;
                // Assigning the current width again is a no-op and triggers no redraw.
                if (old != this._width)
                    UpdateVisual();
            }
        }

        /// <summary>
        /// Zero, negative or unset (-1) dimensions leave the previous geometry in place instead of
        /// building an empty or inverted shape.
        /// </summary>
        private void UpdateVisual()
        {
            if(Width > 0 && Height > 0)
                this.UpdateBar();
        }

        #endregion //Width

        #region Height

        public double Height
        {
            get
            {
                return this._height;
            }
            set
            {
                var old = this._height;
                this._height = value;
                if (_height != old)
                    this.UpdateVisual();
            }
        }

        #endregion //Height

        #region BarBox

        public Path BarBox
        {
            get;
            set;
        }


        #endregion //BarBox

        #region AllPaths

        /// <summary>
        /// The constructor puts BarBox in this list. The view walks the list to parent each path on
        /// its canvas and to apply the shared translation.
        /// </summary>
        public System.Collections.Generic.IList<Path> AllPaths
        {
            get;
            set;
        }



        #endregion //AllPaths


        #endregion //IMultiSliderTrackBarVisual interface implementation
    }
}
