/*
 * Renders an icon model into WPF by building, inside a supplied Grid, a ContentControl that holds
 * a Fill-stretched, clipped Viewbox around a Canvas on which all icon content is drawn. The canvas
 * content can be swapped for a single path, several paths, a bitmap from an ImageSource, data URL
 * or http(s) address, a DataTemplate, or a parsed SVG document turned into nested Canvases and
 * shapes. While building SVG shapes it sorts each shape into lists by its class names, and the
 * public properties expose these lists so other code can restyle the shapes. OnContainerProvided
 * must run before the update methods that touch the canvas, since most of them dereference
 * _nativeSVGCanvas, and it also wires mouse events back to the model.
 */
using System;
using System.Collections.Generic;
using System.Diagnostics.CodeAnalysis;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Media;
using System.Windows.Shapes;

namespace Infragistics.Controls.Inputs.Implementation
{
    internal class IconView : InputViewBase, IIconView
    {
        private List<Action> _events = new List<Action>();
        private FontInfo _font;
        /// <summary>
        /// SVG shapes that carry no recognised class; each tuple pairs the source SVG node with the
        /// WPF shape drawn for it.
        /// </summary>
        private List<Tuple<SVGNode, object>> _iconElements = new List<Tuple<SVGNode, object>>();
        /// <summary>
        /// These four lists hold shapes whose class list contains the matching exact primary or
        /// secondary fill or stroke name; a shape with several such classes appears in several
        /// lists.
        /// </summary>
        private List<Tuple<SVGNode, object>> _primaryFillElements = new List<Tuple<SVGNode, object>>();
        private List<Tuple<SVGNode, object>> _primaryStrokeElements = new List<Tuple<SVGNode, object>>();
        private List<Tuple<SVGNode, object>> _secondaryFillElements = new List<Tuple<SVGNode, object>>();
        private List<Tuple<SVGNode, object>> _secondaryStrokeElements = new List<Tuple<SVGNode, object>>();
        /// <summary>
        /// Keyed by the full class string that starts with "ig-icon-fill-"; each key's list holds
        /// every shape carrying that class, in tree order.
        /// </summary>
        private FastIterationDictionary<string, List<Tuple<SVGNode, object>>> _brushFillElements = new FastIterationDictionary<string, List<Tuple<SVGNode, object>>>();
        private FastIterationDictionary<string, List<Tuple<SVGNode, object>>> _brushStrokeElements = new FastIterationDictionary<string, List<Tuple<SVGNode, object>>>();
        /// <summary>
        /// Last SVG text given to UpdateSVG; identical text makes UpdateSVG return early, and Clear
        /// and NotifyIconTypeChanged set it to null so the next call rebuilds.
        /// </summary>
        private string _currSvg;
        private System.Windows.Controls.Viewbox _viewbox;
        private System.Windows.Controls.Canvas _nativeSVGCanvas;
        /// <summary>
        /// The single Path created in OnContainerProvided and reused by UpdateSVGPath; it is what
        /// both NativeIcon and Path return.
        /// </summary>
        private System.Windows.Shapes.Path _path;
        private System.Windows.Shapes.Path[] _paths;
        private System.Windows.Controls.ContentControl _content;
        private bool _attached = true;

        public IconView()
        {
        }

        public Icon Model
        {
            get;
            set;
        }

        public void OnInit()
        {
        }

        public bool Ready()
        {
            return true;
        }

        internal Grid Container
        {
            get;
            set;
        }

        public object NativeIcon
        {
            get
            {
                return _path;
            }
        }

        public object Path
        {
            get
            {
                return _path;
            }
        }

        /// <summary>
        /// Holds the array from the last UpdateSVGPaths call that got a non-empty input, and is
        /// null before any such call.
        /// </summary>
        public object[] Paths
        {
            get
            {
                return _paths;
            }
        }

        public List<Tuple<SVGNode, object>> IconElements
        {
            get
            {
                return _iconElements;
            }
        }

        public List<Tuple<SVGNode, object>> PrimaryFillElements
        {
            get
            {
                return _primaryFillElements;
            }
        }

        public List<Tuple<SVGNode, object>> PrimaryStrokeElements
        {
            get
            {
                return _primaryStrokeElements;
            }
        }

        public List<Tuple<SVGNode, object>> SecondaryFillElements
        {
            get
            {
                return _secondaryFillElements;
            }
        }

        public List<Tuple<SVGNode, object>> SecondaryStrokeElements
        {
            get
            {
                return _secondaryStrokeElements;
            }
        }

        public FastIterationDictionary<string, List<Tuple<SVGNode, object>>> BrushFillElements
        {
            get
            {
                return _brushFillElements;
            }
        }

        public FastIterationDictionary<string, List<Tuple<SVGNode, object>>> BrushStrokeElements
        {
            get
            {
                return _brushStrokeElements;
            }
        }

        public bool UseNativePath
        {
            get
            {
                return true;
            }
        }

        /// <summary>
        /// A null container detaches the mouse handlers. Any other value must be a Grid, and the
        /// content tree is built from scratch inside it.
        /// </summary>
        public void OnContainerProvided(object container)
        {
            if (container == null)
            {
                UnhookEvents();
                return;
            }

            this.Container = (Grid)container;

            var content = new ContentControl();
            _content = content;
            this.Container.Children.Add(content);
            // UpdateSize writes to this.Container, so it has to come after the assignment above.
            this.UpdateSize();
            
            var viewbox = new Viewbox();
            // Fill stretches the canvas to the container on each axis independently, and
            // ClipToBounds hides anything drawn outside the viewbox area.
            viewbox.Stretch = Stretch.Fill;
            viewbox.ClipToBounds = true;
            var canvas = new System.Windows.Controls.Canvas();
            // A transparent brush, unlike no brush, makes the whole canvas hit-testable, so clicks
            // between strokes still reach the content's MouseDown handler.
            canvas.Background = new SolidColorBrush(Colors.Transparent);
            viewbox.Child = canvas;
            _viewbox = viewbox;
            _nativeSVGCanvas = canvas;
            // _nativeSVGCanvas must already be set here, because UpdateViewboxInternal does
            // nothing while it is null.
            UpdateViewbox();

            var path = new System.Windows.Shapes.Path();
            canvas.Children.Add(path);

            // Geometry.Parse reads the WPF path markup syntax and throws on text it can't parse.
            if (this.Model.SVGPath != null)
            {
                path.Data = Geometry.Parse(this.Model.SVGPath);
            }
            _path = path;
            this._content.Content = this._viewbox;

            // Clicks are taken from the content, while hover is tracked on the outer Grid.
            this._content.MouseDown += OnMouseDown;
            this.Container.MouseEnter += _mouseEnter;
            this.Container.MouseLeave += _mouseLeave;
            this.Model.OnViewReady();
        }

        /// <summary>
        /// Removing a handler that is not registered has no effect, so OnAttachedToUI can call this
        /// first and then add the handlers without registering them twice.
        /// </summary>
        private void UnhookEvents()
        {
            this._content.MouseDown -= OnMouseDown;
            this.Container.MouseEnter -= _mouseEnter;
            this.Container.MouseLeave -= _mouseLeave;
        }

        /// <summary>
        /// An ImageSource sizes the canvas to the image's Width and Height unless the model sets a
        /// viewbox size, a string is passed to UpdateDataURL, and any other type throws.
        /// </summary>
        public void UpdateSource(object source)
        {
            if (source is ImageSource)
            {
                var imageSource = source as ImageSource;
                var image = new Image { Source = imageSource };
                _nativeSVGCanvas.Children.Clear();
                _nativeSVGCanvas.Children.Add(image);
                this.UpdateViewboxInternal(imageSource.Width, imageSource.Height);
            }
            else if (source is string)
            {
                var uri = (string)source;
                UpdateDataURL(uri);
            }
            else
            {
                throw new Exception("Unsupported type provided as icon source.");
            }
        }

        public void UpdateDataTemplate(System.Windows.DataTemplate dataTemplate, object context)
        {
            var presenter = new ContentPresenter();
            presenter.ContentTemplate = dataTemplate;
            presenter.Content = context;
            _nativeSVGCanvas.Children.Clear();
            _nativeSVGCanvas.Children.Add(presenter);
            this.UpdateViewbox();
        }

        /// <summary>
        /// Decodes an inline data:image URL or loads an http or https address into a bitmap, puts
        /// it on the canvas and sizes the canvas to it. Exceptions from decoding or loading are
        /// caught, so they never reach the caller.
        /// </summary>
        public void UpdateDataURL(string dataURL)
        {
            var uri = dataURL;
            try
            {
                System.Windows.Media.Imaging.BitmapSource bitmap = null;
                if (uri.StartsWith("data:image"))
                {
                    // The regex keeps everything after the first comma, so
                    // "data:image/png;base64,XYZ" yields "XYZ"; Convert.FromBase64String throws a
                    // FormatException if that text is not valid base64.
                    using (System.IO.MemoryStream stream = new System.IO.MemoryStream(Convert.FromBase64String(System.Text.RegularExpressions.Regex.Match(uri, "data:image/(?<type>.+?),(?<data>.+)").Groups["data"].Value)))
                    {
                        // OnLoad reads the whole stream during Create, so the bitmap stays usable
                        // after the using block disposes the stream.
                        bitmap = System.Windows.Media.Imaging.BitmapFrame.Create(stream, System.Windows.Media.Imaging.BitmapCreateOptions.None, System.Windows.Media.Imaging.BitmapCacheOption.OnLoad);
                    }
                }
                else if(uri.StartsWith("http://") || uri.StartsWith("https://"))
                {
                    var b = new System.Windows.Media.Imaging.BitmapImage();
                    b.BeginInit();
                    b.UriSource = new Uri(uri, UriKind.Absolute);
                    b.EndInit();
                    bitmap = b;
                }

                var image = new Image { Source = bitmap };
                _nativeSVGCanvas.Children.Clear();
                _nativeSVGCanvas.Children.Add(image);
                this.UpdateViewboxInternal(bitmap.Width, bitmap.Height);
            }
            catch (Exception ex)
            {

            }
        }

        /// <summary>
        /// Does nothing until OnContainerProvided has created _path. If other content such as an
        /// image, template, SVG tree or path array has replaced it, the canvas is emptied,
        /// _iconElements is cleared and the shared path is put back before its geometry is
        /// replaced.
        /// </summary>
        public void UpdateSVGPath(string svgPath)
        {
            if (_path != null)
            {
                this.UpdateViewbox();
                bool isAttached = _nativeSVGCanvas.Children.Contains(_path);
                if (!isAttached)
                {
                    if (_nativeSVGCanvas.Children.Count > 0)
                    {
                        _nativeSVGCanvas.Children.Clear();
                        _iconElements.Clear();
                    }
                    _nativeSVGCanvas.Children.Add(_path);
                }

                _path.Data = Geometry.Parse(svgPath);
            }
        }

        /// <summary>
        /// The canvas is always cleared first, so a null or empty array leaves it empty. Otherwise
        /// one new Path is made per string, in order, and added to the canvas.
        /// </summary>
        public void UpdateSVGPaths(string[] svgPaths)
        {
            _nativeSVGCanvas.Children.Clear();
            if (svgPaths != null && svgPaths.Length > 0)
            {
                this.UpdateViewbox();
                _paths = new System.Windows.Shapes.Path[svgPaths.Length];
                for (int i = 0; i < _paths.Length; i++)
                {
                    _paths[i] = new System.Windows.Shapes.Path();
                    // One is the smallest miter limit WPF accepts, so sharp miter joins are cut to
                    // the shortest spike.
                    _paths[i].StrokeMiterLimit = 1;
                    _paths[i].Data = Geometry.Parse(svgPaths[i]);
                    _nativeSVGCanvas.Children.Add(_paths[i]);
                }
            }
        }

        /// <summary>
        /// Parses SVG text and rebuilds the canvas from it. If the parse does not give a root node,
        /// nothing changes, but _currSvg has already been updated, so passing the same text again
        /// will not retry.
        /// </summary>
        public void UpdateSVG(string svg)
        {
            if (_currSvg == svg)
            {
                return;
            }

            _currSvg = svg;

            var node = SVGParser.Parse(svg);
            if (node != null && node.NodeType == SVGNodeType.Root)
            {
                var root = (SVGRoot)node;

                // The document's own viewbox is passed to the model only when the document has one
                // and at least one of the model's four viewbox parts is NaN. Otherwise, for
                // example when the model sets all four, NaNs are passed.
                if (!root.ViewBox.IsEmpty && (double.IsNaN(this.Model.ViewBoxLeft) ||
                    double.IsNaN(this.Model.ViewBoxTop) ||
                    double.IsNaN(this.Model.ViewBoxWidth) ||
                    double.IsNaN(this.Model.ViewBoxHeight)))
                {
                    this.Model.UpdateViewboxFromUserSVG(root.ViewBox.X, root.ViewBox.Y, root.ViewBox.Width, root.ViewBox.Height);
                }
                else
                {
                    this.Model.UpdateViewboxFromUserSVG(double.NaN, double.NaN, double.NaN, double.NaN);
                }

            

                // The canvas and every classification list are emptied before building, so no
                // shapes or tuples from the previous document remain.
                _nativeSVGCanvas.Children.Clear();
                _iconElements.Clear();
                _primaryFillElements.Clear();
                _primaryStrokeElements.Clear();
                _secondaryFillElements.Clear();
                _secondaryStrokeElements.Clear();
                _brushFillElements.Clear();
                _brushStrokeElements.Clear();
                // Tagging the canvas with the root, like groups and shapes below, links each WPF
                // element back to the SVG node it came from.
                _nativeSVGCanvas.Tag = root;

                BuildTree(node.Children, _nativeSVGCanvas);
            }
        }

        /// <summary>
        /// Walks the SVG nodes depth-first. A group becomes a nested Canvas carrying the group's
        /// transform, and its children are built into it before it is added to the parent. Path,
        /// line, rect, ellipse and circle nodes become matching WPF shapes. Any other node type
        /// produces no shape and is skipped.
        /// </summary>
        private void BuildTree(List<SVGNode> nodes, System.Windows.Controls.Canvas parent)
        {
            for (int i = 0; i < nodes.Count; i++)
            {
                var node = nodes[i];
                if (node.NodeType == SVGNodeType.Group)
                {
                    var groupCanvas = new System.Windows.Controls.Canvas();
                    NativeUI.SetTransform(groupCanvas, node.Transform);
                    groupCanvas.Tag = node;
                    BuildTree(node.Children, groupCanvas);
                    parent.Children.Add(groupCanvas);
                }
                else
                {
                    Shape shape = null;
                    if (node.NodeType == SVGNodeType.Path)
                    {
                        var path = (SVGPath)node;
                        var s = new System.Windows.Shapes.Path { Data = path.Data };
                        s.Tag = path;
                        shape = s;
                        parent.Children.Add(s);
                    }
                    else if (node.NodeType == SVGNodeType.Line)
                    {
                        var line = (SVGLine)node;
                        var s = new System.Windows.Shapes.Line { X1 = line.X1, X2 = line.X2, Y1 = line.Y1, Y2 = line.Y2 };
                        s.Tag = line;
                        shape = s;
                        parent.Children.Add(s);
                    }
                    else if (node.NodeType == SVGNodeType.Rect)
                    {
                        var rect = (SVGRect)node;
                        var s = new System.Windows.Shapes.Rectangle();
                        s.Width = rect.Width;
                        s.Height = rect.Height;
                        s.RadiusX = rect.RX;
                        s.RadiusY = rect.RY;
                        // Rect position is applied through Canvas attached properties, because a
                        // Rectangle has no X or Y of its own.
                        System.Windows.Controls.Canvas.SetLeft(s, rect.X);
                        System.Windows.Controls.Canvas.SetTop(s, rect.Y);
                        s.Tag = rect;
                        shape = s;
                        parent.Children.Add(s);
                    }
                    else if (node.NodeType == SVGNodeType.Ellipse || node.NodeType == SVGNodeType.Circle)
                    {
                        // Circle nodes are cast to SVGEllipse as well, so both kinds share the
                        // same radius and centre handling.
                        var ellipse = (SVGEllipse)node;
                        var s = new System.Windows.Shapes.Ellipse();
                        // The centre and radii become a bounding box; for example, centre 12,12
                        // with radii 10 and 10 gives a 20 by 20 ellipse placed at 2,2.
                        s.Width = ellipse.RadiusX * 2;
                        s.Height = ellipse.RadiusY * 2;
                        System.Windows.Controls.Canvas.SetLeft(s, (ellipse.CenterX - ellipse.RadiusX));
                        System.Windows.Controls.Canvas.SetTop(s, (ellipse.CenterY - ellipse.RadiusY));
                        s.Tag = ellipse;
                        shape = s;
                        parent.Children.Add(s);
                    }

                    if (shape != null)
                    {
                        // Every node type that produced a shape is handled as an
                        // SVGPresentationNode to read its stroke and opacity settings.
                        var pNode = (SVGPresentationNode)node;
                        NativeUI.SetTransform(shape, node.Transform);
                        NativeUI.SetStrokeWidth(shape, pNode.StrokeThickness);
                        shape.StrokeLineJoin = pNode.StrokeLineJoin;
                        // The single SVG line cap is used for both the start and the end of the
                        // stroke.
                        shape.StrokeStartLineCap = pNode.StrokeLineCap;
                        shape.StrokeEndLineCap = pNode.StrokeLineCap;
                        shape.StrokeMiterLimit = pNode.StrokeMiterLimit;
                        shape.Opacity = pNode.Opacity;

                        // A null dash array leaves the WPF default, which is a solid stroke.
                        if (pNode.StrokeDashArray != null)
                        {
                            var ds = new DoubleCollection();
                            foreach (double d in pNode.StrokeDashArray)
                            {
                                ds.Add(d);
                            }

                            shape.StrokeDashArray = ds;
                        }

                        bool added = false;
                        if (pNode.Classes != null)
                        {
                            // Splitting on single spaces turns doubled spaces into empty entries,
                            // and an empty entry matches none of the checks below.
                            string[] classes = pNode.Classes.Split(' ');
                            for (int j = 0; j < classes.Length; j++)
                            {
                                // The prefix checks run before the exact names;
                                // "ig-icon-primary-fill" does not start with either prefix, so it
                                // still reaches its own branch.
                                if (classes[j].StartsWith("ig-icon-fill-"))
                                {
                                    if (_brushFillElements.ContainsKey(classes[j]))
                                    {
                                        _brushFillElements[classes[j]].Add(new Tuple<SVGNode, object>(pNode, shape));
                                    }
                                    else
                                    {
                                        _brushFillElements[classes[j]] = new List<Tuple<SVGNode, object>> { new Tuple<SVGNode, object>(pNode, shape) };
                                    }
                                    added = true;
                                }
                                else if (classes[j].StartsWith("ig-icon-stroke-"))
                                {
                                    if (_brushStrokeElements.ContainsKey(classes[j]))
                                    {
                                        _brushStrokeElements[classes[j]].Add(new Tuple<SVGNode, object>(pNode, shape));
                                    }
                                    else
                                    {
                                        _brushStrokeElements[classes[j]] = new List<Tuple<SVGNode, object>> { new Tuple<SVGNode, object>(pNode, shape) };
                                    }
                                    added = true;
                                }
                                else if (classes[j] == "ig-icon-primary-fill")
                                {
                                    _primaryFillElements.Add(new Tuple<SVGNode, object>(pNode, shape));
                                    added = true;
                                }
                                else if (classes[j] == "ig-icon-primary-stroke")
                                {
                                    _primaryStrokeElements.Add(new Tuple<SVGNode, object>(pNode, shape));
                                    added = true;
                                }
                                else if (classes[j] == "ig-icon-secondary-fill")
                                {
                                    _secondaryFillElements.Add(new Tuple<SVGNode, object>(pNode, shape));
                                    added = true;
                                }
                                else if (classes[j] == "ig-icon-secondary-stroke")
                                {
                                    _secondaryStrokeElements.Add(new Tuple<SVGNode, object>(pNode, shape));
                                    added = true;
                                }

                                
                            }
                        }

                        // A shape goes to _iconElements only when none of its classes was
                        // recognised, so each shape appears either there or in one or more
                        // classified lists.
                        if (!added)
                        {
                            _iconElements.Add(new Tuple<SVGNode, object>(pNode, shape));
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Sets the Grid's width and height to the model's desired size. It needs Container to be
        /// set, as OnContainerProvided does before calling it.
        /// </summary>
        public void UpdateSize()
        {
            var size = this.Model.GetDesiredSize();

            this.Container.Width = size.Width;
            this.Container.Height = size.Height;
        }

        public void UpdateViewbox()
        {
           
            // Path-based icons and templates take the model's viewbox, which defaults to 24 by 24.
            this.UpdateViewboxInternal(this.Model.ActualViewBoxWidth, this.Model.ActualViewBoxHeight);
        }

        /// <summary>
        /// Sizes the canvas to the viewbox set on the model, else to the given size, and shifts it
        /// by the negated origin, so the viewbox's top-left corner sits at the canvas origin. The
        /// outer Viewbox then stretches that area to fill the control. For example, a viewbox of
        /// 2,2,20,20 gives a 20 by 20 canvas moved by -2,-2.
        /// </summary>
        private void UpdateViewboxInternal(double defaultWidth, double defaultHeight)
        {
            // Calls made before a container is provided leave the view unchanged.
            if (_nativeSVGCanvas != null)
            {
                var viewBoxLeft = this.Model.ActualViewBoxLeft;
                var viewBoxTop = this.Model.ActualViewBoxTop;
                // Width and height fall back to the given defaults only when the model value is
                // NaN; for example, a 100 by 50 image with no model size gives a 100 by 50 canvas.
                // Left and top always come from the model's actual values.
                var viewBoxWidth = !double.IsNaN(this.Model.ViewBoxWidth) ? this.Model.ViewBoxWidth : defaultWidth;
                var viewBoxHeight = !double.IsNaN(this.Model.ViewBoxHeight) ? this.Model.ViewBoxHeight : defaultHeight;

                viewBoxLeft = -viewBoxLeft;
                viewBoxTop = -viewBoxTop;
                _nativeSVGCanvas.Width = viewBoxWidth;
                _nativeSVGCanvas.Height = viewBoxHeight;
                _nativeSVGCanvas.RenderTransform = new TranslateTransform { X = viewBoxLeft, Y = viewBoxTop };
            }
        }

        /// <summary>
        /// A square, 1.5 rem on each side, as computed by GetRemSize.
        /// </summary>
        public Size GetDefaultSize()
        {
            return new Size(this.GetRemSize(1.5), this.GetRemSize(1.5));
        }

        public void OnInputIdChanged()
        {
            Ready();
        }

        #region EventHelpers
        private void _mouseEnter(object sender, System.Windows.Input.MouseEventArgs arg1)
        {
           Model.OnMouseEnter();
        }
        private void _mouseLeave(object sender, System.Windows.Input.MouseEventArgs arg1)
        {
          Model.OnMouseLeave();
        }

        /// <summary>
        /// Unhooking first means that attaching again after an earlier attach still leaves exactly
        /// one handler for each event.
        /// </summary>
        public void OnAttachedToUI()
        {
            _attached = true;
            UnhookEvents();
            this._content.MouseDown += OnMouseDown;
            this.Container.MouseEnter += _mouseEnter;
            this.Container.MouseLeave += _mouseLeave;
        }

        public void OnDetachedFromUI()
        {
            _attached = false;
            UnhookEvents();
        }


        /// <summary>
        /// A null fontInfo leaves the current text style unchanged. The optional parts, the family
        /// included, are applied only when they have a value.
        /// </summary>
        public void UpdateTextStyle(FontInfo fontInfo)
        {
            if (fontInfo != null)
            {
                if (fontInfo.FontFamily != null)
                {
                    this._content.FontFamily = fontInfo.FontFamily;
                }

                if (fontInfo.FontSize.HasValue)
                {
                    this._content.FontSize = fontInfo.FontSize.Value;
                }

                if (fontInfo.FontStretch.HasValue)
                {
                    this._content.FontStretch = fontInfo.FontStretch.Value;
                }

                if (fontInfo.FontStyle.HasValue)
                {
                    this._content.FontStyle = fontInfo.FontStyle.Value;
                }

                if (fontInfo.FontWeight.HasValue)
                {
                    this._content.FontWeight = fontInfo.FontWeight.Value;
                }
            }

        }

        private void OnMouseDown(object sender, System.Windows.Input.MouseButtonEventArgs e)
        {
            Model.OnClick();
        }

        #endregion //EventHelpers

        /// <summary>
        /// Wraps a WPF shape in the visual-data type that matches it, under a fixed name for each
        /// kind. Any other object yields null, which GetShapeVisualData takes as a signal to look
        /// inside it.
        /// </summary>
        public PrimitiveVisualData GetVisualData(object shape)
        {
            if (shape is System.Windows.Shapes.Path)
            {
                return new PathVisualData("path1", (System.Windows.Shapes.Path)shape);
            }
            else if (shape is System.Windows.Shapes.Line)
            {
                return new LineVisualData("line1", (System.Windows.Shapes.Line)shape);
            }
            else if (shape is System.Windows.Shapes.Rectangle)
            {
                return new RectangleVisualData("rect1", (System.Windows.Shapes.Rectangle)shape);
            }
            else if (shape is System.Windows.Shapes.Ellipse)
            {
                return new EllipseVisualData("ellipse1", (System.Windows.Shapes.Ellipse)shape);
            }
            else
            {
                return null;
            }
        }

        /// <summary>
        /// Flattens the canvas tree depth-first into one array, in child order. Children that are
        /// neither shapes nor Canvases, such as an Image or ContentPresenter, add nothing.
        /// </summary>
        public PrimitiveVisualData[] GetShapeVisualData()
        {
            var shapes = new List<PrimitiveVisualData>();
            GetShapeVisualData(shapes, _nativeSVGCanvas);
            return shapes.ToArray();
        }

        private void GetShapeVisualData(List<PrimitiveVisualData> shapes, object element)
        {
            if (element is Canvas)
            {
                var canvas = (Canvas)element;
                foreach(var child in canvas.Children)
                {
                    var visualData = this.GetVisualData(child);
                    if (visualData != null)
                    {
                        shapes.Add(visualData);
                    }
                    else
                    {
                        GetShapeVisualData(shapes, child);
                    }
                }
            }
        }

        /// <summary>
        /// Any icon type other than Auto clears the cached SVG text, so the next UpdateSVG call
        /// rebuilds even when the text is unchanged. Auto keeps the cache.
        /// </summary>
        public void NotifyIconTypeChanged()
        {
            if (this.Model.IconType != IconType.Auto)
            {
                _currSvg = null;
            }
        }
        /// <summary>
        /// Resets the canvas size, removes all drawn content and clears the cached SVG text. The
        /// classification lists and _path are left as they are, and UpdateSVG empties the lists on
        /// its next rebuild.
        /// </summary>
        public void Clear()
        {
            this.UpdateViewbox();
            _nativeSVGCanvas.Children.Clear();
            _currSvg = null;
        }
    }
}
