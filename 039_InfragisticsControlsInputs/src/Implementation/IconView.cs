/*
 * Displays an icon inside a WPF Grid that the model supplies. A ContentControl holds a Viewbox,
 * and the Viewbox stretches a transparent Canvas over the container. Each update method puts
 * different content into that canvas: one path, several paths, a parsed SVG tree, an image or a
 * templated presenter. OnContainerProvided has to run first, because it creates the content
 * control, viewbox, canvas and default path that the update methods write into. UpdateSVG turns
 * SVG nodes into WPF shapes and sorts each shape into lists by its class names, so those groups
 * can be recolored. Mouse down, enter and leave events are forwarded to the model.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows.Controls;
using System.Windows;
using System.Windows.Media;
using SD = System.Windows;

namespace Infragistics.Controls.Inputs.Implementation
{
    internal class IconView : InputViewBase, IIconView
    {
        /// <summary>
        /// Icon model that supplies the path data, viewbox values and desired size, and receives
        /// ready, hover and click callbacks. OnContainerProvided dereferences it, so it must be set
        /// before that call.
        /// </summary>
        public Icon Model { get; set; } = null;
        public IconView()
        {
        }

        public void OnInit()
        {
        }

        public bool Ready()
        {
            return true;
        }

        /// <summary>
        /// Grid passed to OnContainerProvided. UpdateSize sizes it, and the hover handlers are
        /// attached to it.
        /// </summary>
        internal Grid Container { get; set; } = null;

        Infragistics.FontInfo _font = null;
        private System.Windows.Controls.Viewbox _viewbox;
        private System.Windows.Controls.Canvas _nativeSVGCanvas;
        /// <summary>
        /// Single path created in OnContainerProvided. UpdateSVGPath reuses it, and it is exposed
        /// through both NativeIcon and Path.
        /// </summary>
        private System.Windows.Shapes.Path _path;
        /// <summary>
        /// One path per string from the latest UpdateSVGPaths call. It stays null until that method
        /// runs with a non-empty array.
        /// </summary>
        private System.Windows.Shapes.Path[] _paths;
        private System.Windows.Controls.ContentControl _content;

        List<Action> _events = new List<Action>();

        /// <summary>
        /// Last string given to UpdateSVG, so a repeat call with the same markup skips the parse
        /// and rebuild. Clear and NotifyIconTypeChanged reset it to null, which forces the next
        /// call to rebuild.
        /// </summary>
        string _currSvg = null;
        /// <summary>
        /// Pairs of source SVG node and the WPF shape built for it, for shapes that carry none of
        /// the theme class names.
        /// </summary>
        private List<Tuple<Controls.SVGNode, object>> _iconElements = new List<Tuple<Controls.SVGNode, object>>();
        private List<Tuple<Controls.SVGNode, object>> _primaryFillElements = new List<Tuple<Controls.SVGNode, object>>();
        private List<Tuple<Controls.SVGNode, object>> _primaryStrokeElements = new List<Tuple<Controls.SVGNode, object>>();
        private List<Tuple<Controls.SVGNode, object>> _secondaryFillElements = new List<Tuple<Controls.SVGNode, object>>();
        private List<Tuple<Controls.SVGNode, object>> _secondaryStrokeElements = new List<Tuple<Controls.SVGNode, object>>();
        /// <summary>
        /// Keyed by the full class name, prefix included. For example, every shape with class
        /// "ig-icon-fill-a" goes into the list under that exact key.
        /// </summary>
        private FastIterationDictionary<string, List<Tuple<Controls.SVGNode, object>>> _brushFillElements = new FastIterationDictionary<string, List<Tuple<Controls.SVGNode, object>>>();
        private FastIterationDictionary<string, List<Tuple<Controls.SVGNode, object>>> _brushStrokeElements = new FastIterationDictionary<string, List<Tuple<Controls.SVGNode, object>>>();

        public object NativeIcon
        {
            get { return _path; }
        }

        public object Path
        {
            get
            {
                return _path;
            }
        }

        /// <summary>
        /// Returns the same array instance that the view holds, not a copy. It is null until
        /// UpdateSVGPaths has built paths.
        /// </summary>
        public object[] Paths
        {
            get
            {
                object[] ret = _paths;
                return ret;
            }
        }

        public List<Tuple<Controls.SVGNode, object>> IconElements
        {
            get { return _iconElements; }
        }

        public List<Tuple<Controls.SVGNode, object>> PrimaryFillElements
        {
            get { return _primaryFillElements; }
        }

        public List<Tuple<Controls.SVGNode, object>> PrimaryStrokeElements
        {
            get { return _primaryStrokeElements; }
        }

        public List<Tuple<Controls.SVGNode, object>> SecondaryFillElements
        {
            get { return _secondaryFillElements; }
        }

        public List<Tuple<Controls.SVGNode, object>> SecondaryStrokeElements
        {
            get { return _secondaryStrokeElements; }
        }

        public FastIterationDictionary<string, List<Tuple<Controls.SVGNode, object>>> BrushFillElements
        {
            get { return _brushFillElements; }
        }

        public FastIterationDictionary<string, List<Tuple<Controls.SVGNode, object>>> BrushStrokeElements
        {
            get { return _brushStrokeElements; }
        }

        public bool UseNativePath => true;

        /// <summary>
        /// A null container only removes the handlers from the current content and container. A
        /// non-null container builds the element chain Grid, ContentControl, Viewbox, Canvas, Path,
        /// then tells the model the view is ready.
        /// </summary>
        public void OnContainerProvided(object container)
        {
            if (container == null)
            {
                UnhookEvents();
                return;
            }
            Container = (Grid)container;
            _content = new ContentControl();
            Container.Children.Add(_content);

            // Sizing the grid needs only the container and the model, so it can run before the
            // viewbox exists.
            this.UpdateSize();

            // Stretch.Fill scales width and height separately, so the aspect ratio is not kept.
            // ClipToBounds cuts off anything drawn outside the box. The transparent brush makes
            // empty parts of the canvas hit-testable, so clicks there still reach the content
            // control.
            _viewbox = new Viewbox
            {
                Stretch = Stretch.Fill,
                ClipToBounds = true,
                Child = _nativeSVGCanvas = new Canvas() { Background = new SolidColorBrush(Colors.Transparent) }
            };
            // Must come after the canvas is assigned, because UpdateViewboxInternal does nothing
            // while the canvas is null.
            this.UpdateViewbox();

            
            var nativePath = new System.Windows.Shapes.Path();
            _nativeSVGCanvas.Children.Add(nativePath);

            // A null model path leaves the shape without geometry until UpdateSVGPath supplies
            // one.
            if (Model.SVGPath != null)
            {
                nativePath.Data = System.Windows.Media.Geometry.Parse(Model.SVGPath);
            }
            _path = nativePath;

            _content.Content = _viewbox;


            _content.MouseDown += OnMouseDown;
            Container.MouseEnter += _mouseEnter;
            Container.MouseLeave += _mouseLeave;

            // Called last, so the model's handling can rely on the container, canvas and path
            // already being in place.
            Model.OnViewReady();
        }

        /// <summary>
        /// Removing a handler that was never added has no effect, which lets OnAttachedToUI call
        /// this before re-adding handlers.
        /// </summary>
        private void UnhookEvents()
        {
            _content.MouseDown -= OnMouseDown;
            Container.MouseEnter -= _mouseEnter;
            Container.MouseLeave -= _mouseLeave;
        }

        /// <summary>
        /// An ImageSource is shown directly, and its own Width and Height become the default
        /// viewbox size. A string is treated as a data or web URL. Any other type throws.
        /// </summary>
        public void UpdateSource(object source)
        {
            if (source is ImageSource)
            {
                var src = source as ImageSource;
                var image = new Image()
                {
                    Source = src
                };
                this._nativeSVGCanvas.Children.Clear();
                this._nativeSVGCanvas.Children.Add(image);
                // Unless the model sets ViewBoxWidth or ViewBoxHeight, the canvas takes the
                // image's size. The Viewbox then stretches that area over the container.
                UpdateViewboxInternal(src.Width, src.Height);
            }
            else if (source is string)
            {
                this.UpdateDataURL(source as string);
            }
            else
            {
                throw new Exception("Unsupported type provided as icon source.");
            }
        }

        /// <summary>
        /// Any template content is shown through a ContentPresenter bound to the given context. Its
        /// viewbox comes from the model's actual values, not from the content's size.
        /// </summary>
        public void UpdateDataTemplate(System.Windows.DataTemplate dataTemplate, object context)
        {
            var content = new System.Windows.Controls.ContentPresenter();
            content.ContentTemplate = dataTemplate;
            content.Content = context;
            this._nativeSVGCanvas.Children.Clear();
            this._nativeSVGCanvas.Children.Add(content);
            this.UpdateViewbox();
        }
        
        /// <summary>
        /// Accepts two string forms. One is a "data:image/..." URI whose payload, the text after
        /// the first comma, is base64-decoded. The other is an absolute http or https address
        /// loaded through BitmapImage. Exceptions thrown while decoding or loading are caught here
        /// and not passed to the caller.
        /// </summary>
        public void UpdateDataURL(string dataURL)
        {
            string str = dataURL;
            try
            {
                System.Windows.Media.Imaging.BitmapSource bitmapSource = null;
                if (str.StartsWith("data:image"))
                {
                    using (var memoryStream = new System.IO.MemoryStream(Convert.FromBase64String(System.Text.RegularExpressions.Regex.Match(str, @"data:image/(?<type>.+?),(?<data>.+)").Groups["data"].Value)))
                    {
                        // OnLoad reads the whole stream while the frame is created, which is why
                        // the memory stream can be disposed right after.
                        bitmapSource = System.Windows.Media.Imaging.BitmapFrame.Create(memoryStream, System.Windows.Media.Imaging.BitmapCreateOptions.None, System.Windows.Media.Imaging.BitmapCacheOption.OnLoad);
                    }
                }
                else if (str.StartsWith("http://") || str.StartsWith("https://"))
                {
                    var bitmapImage = new System.Windows.Media.Imaging.BitmapImage();
                    bitmapImage.BeginInit();
                    bitmapImage.UriSource = new Uri(str, UriKind.Absolute);
                    bitmapImage.EndInit();

                    bitmapSource = bitmapImage;
                }
                var image = new Image()
                {
                    Source = bitmapSource
                };
                this._nativeSVGCanvas.Children.Clear();
                this._nativeSVGCanvas.Children.Add(image);
                UpdateViewboxInternal(bitmapSource.Width, bitmapSource.Height);
            }
            catch (System.Exception)
            {
            }
        }

        /// <summary>
        /// Does nothing before OnContainerProvided has created the path. When other content is
        /// showing, such as an image, an SVG tree or several paths, the canvas and _iconElements
        /// are emptied and the single path is put back.
        /// </summary>
        public void UpdateSVGPath(string svgPath)
        {
            if (this._path != null)
            {
                this.UpdateViewbox();
                if (!_nativeSVGCanvas.Children.Contains(_path))
                {
                    if (_nativeSVGCanvas.Children.Count > 0)
                    {
                        _nativeSVGCanvas.Children.Clear();
                        _iconElements.Clear();
                    }
                    _nativeSVGCanvas.Children.Add(_path);
                }
                // The string uses the WPF path markup syntax. Geometry.Parse throws on invalid
                // markup, and that exception is not caught here.
                this._path.Data = System.Windows.Media.Geometry.Parse(svgPath);
            }
        }

        /// <summary>
        /// The canvas is emptied first, so null or empty input leaves a blank icon. _paths is kept
        /// as it was in that case.
        /// </summary>
        public void UpdateSVGPaths(string[] svgPaths)
        {
            _nativeSVGCanvas.Children.Clear();
            if (svgPaths == null || svgPaths.Length == 0)
            {
                return;
            }

            this.UpdateViewbox();
            _paths = new System.Windows.Shapes.Path[svgPaths.Length];
            for (int i = 0; i < _paths.Length; i++)
            {
                _paths[i] = new System.Windows.Shapes.Path();
                // A miter limit of 1 keeps sharp corners from extending far past the stroke.
                _paths[i].StrokeMiterLimit = 1;
                _paths[i].Data = System.Windows.Media.Geometry.Parse(svgPaths[i]);
                _nativeSVGCanvas.Children.Add(_paths[i]);
            }

        }

        /// <summary>
        /// Parses the markup, updates the model's viewbox from it, then rebuilds the canvas from
        /// the root's children. A result that is null or not a root node changes nothing, although
        /// the string is still cached.
        /// </summary>
        public void UpdateSVG(string svg)
        {
            if (_currSvg == svg)
            {
                return;
            }
            _currSvg = svg;
            var sg = Controls.SVGParser.Parse(svg);
            if (sg != null && sg.NodeType == Controls.SVGNodeType.Root)
            {
                var rt = sg as Controls.SVGRoot;

                // The SVG's own viewBox is used only when it has one and at least one of the
                // model's four viewbox values is NaN. For example, an SVG viewBox of 0 0 24 24
                // with the model's values unset passes 0, 0, 24, 24. In every other case NaN is
                // passed for all four.
                if (!rt.ViewBox.IsEmpty && (double.IsNaN(Model.ViewBoxLeft)
                        || double.IsNaN(Model.ViewBoxTop)
                        || double.IsNaN(Model.ViewBoxWidth)
                        || double.IsNaN(Model.ViewBoxHeight)))
                {
                    Model.UpdateViewboxFromUserSVG(rt.ViewBox.X, rt.ViewBox.Y, rt.ViewBox.Width, rt.ViewBox.Height);
                }
                else
                {
                    Model.UpdateViewboxFromUserSVG(double.NaN, double.NaN, double.NaN, double.NaN);
                }


                // All shape lists are emptied along with the canvas, so no shape from the earlier
                // SVG stays in a theme group.
                _nativeSVGCanvas.Children.Clear();
                _iconElements.Clear();
                _primaryFillElements.Clear();
                _primaryStrokeElements.Clear();
                _secondaryFillElements.Clear();
                _secondaryStrokeElements.Clear();
                _brushFillElements.Clear();
                _brushStrokeElements.Clear();
                _nativeSVGCanvas.Tag = rt;
                this.BuildTree(sg.Children, _nativeSVGCanvas);
            }
        }

        /// <summary>
        /// Walks the nodes in document order, so later nodes are drawn on top. A group becomes a
        /// nested Canvas carrying its transform, and its children are built into it before it is
        /// added. Node types other than group, path, line, rect, circle and ellipse are skipped.
        /// </summary>
        private void BuildTree(List<SVGNode> nodes, Canvas parent)
        {
            for (int i = 0; i < nodes.Count; i++)
            {
                SVGNode node = nodes[i];
                if (node.NodeType == Controls.SVGNodeType.G)
                {
                    Canvas group = new Canvas();
                    group.SetTransform(node.Transform);
                    group.Tag = node;
                    this.BuildTree(node.Children, group);
                    parent.Children.Add(group);
                }
                else
                {
                    System.Windows.Shapes.Shape shape = null;
                    if (node.NodeType == Controls.SVGNodeType.Path)
                    {
                        var svgPath = node as Controls.SVGPath;
                        var shp = new System.Windows.Shapes.Path();
                        shp.Data = svgPath.Data;
                        shp.Tag = svgPath;
                        shape = shp;
                        parent.Children.Add(shp);
                    }
                    else if (node.NodeType == Controls.SVGNodeType.Line)
                    {
                        var line = node as Controls.SVGLine;
                        var lne = new System.Windows.Shapes.Line();
                        lne.X1 = line.X1;
                        lne.X2 = line.X2;
                        lne.Y1 = line.Y1;
                        lne.Y2 = line.Y2;
                        lne.Tag = line;
                        shape = lne;
                        parent.Children.Add(lne);
                    }
                    else if (node.NodeType == Controls.SVGNodeType.Rect)
                    {
                        var rct = node as Controls.SVGRect;
                        var lmnt = new System.Windows.Shapes.Rectangle();
                        lmnt.Width = rct.Width;
                        lmnt.Height = rct.Height;
                        lmnt.RadiusX = rct.RX;
                        lmnt.RadiusY = rct.RY;
                        System.Windows.Controls.Canvas.SetLeft(lmnt, rct.X);
                        System.Windows.Controls.Canvas.SetTop(lmnt, rct.Y);
                        lmnt.Tag = rct;
                        shape = lmnt;
                        parent.Children.Add(lmnt);
                    }
                    else if (node.NodeType == Controls.SVGNodeType.Circle || node.NodeType == Controls.SVGNodeType.Ellipse)
                    {
                        // Circles and ellipses are both read as SVGEllipse. The ellipse is placed
                        // by its bounding box. For example, center 12,12 with radii 10 and 10
                        // gives a 20 by 20 shape at left 2, top 2.
                        var earc = node as Controls.SVGEllipse;
                        var erc = new System.Windows.Shapes.Ellipse();
                        erc.Width = earc.RadiusX * 2;
                        erc.Height = earc.RadiusY * 2;
                        System.Windows.Controls.Canvas.SetLeft(erc, earc.CenterX - earc.RadiusX);
                        System.Windows.Controls.Canvas.SetTop(erc, earc.CenterY - earc.RadiusY);
                        erc.Tag = earc;
                        shape = erc;
                        parent.Children.Add(erc);
                    }

                    if (shape != null)
                    {
                        // Every node that reaches this point was built as a path, line, rect or
                        // ellipse, and is read here as a presentation node for its stroke,
                        // transform and opacity.
                        Controls.SVGPresentationNode sg = node as Controls.SVGPresentationNode;

                        shape.SetTransform(sg.Transform);
                        shape.SetStrokeWidth(sg.StrokeThickness);
                        shape.StrokeLineJoin = sg.StrokeLineJoin;
                        shape.StrokeStartLineCap = sg.StrokeLineCap;
                        // SVG has one line-cap value, so it is applied to both ends of the WPF
                        // stroke.
                        shape.StrokeEndLineCap = sg.StrokeLineCap;
                        shape.StrokeMiterLimit = sg.StrokeMiterLimit;
                        shape.Opacity = sg.Opacity;

                        if (sg.StrokeDashArray != null)
                        {
                            DoubleCollection doubles = new DoubleCollection();
                            foreach (var val in sg.StrokeDashArray)
                            {
                                doubles.Add(val);
                            }
                            shape.StrokeDashArray = doubles;
                        }


                        bool addedToTheme = false;

                        if (sg.Classes != null)
                        {
                            // Split on single spaces, so a shape with several theme classes joins
                            // every matching group. For example, "ig-icon-primary-fill
                            // ig-icon-stroke-x" is added to _primaryFillElements and to
                            // _brushStrokeElements under "ig-icon-stroke-x".
                            var names = sg.Classes.Split(' ');
                            
                            for (int j = 0; j < names.Length; j++)
                            {
                                if (names[j].StartsWith("ig-icon-fill-"))
                                {
                                    // custom swappable fill
                                    if (this._brushFillElements.ContainsKey(names[j]))
                                    {
                                        this._brushFillElements[names[j]].Add(new Tuple<Controls.SVGNode, object>(sg, shape));
                                    }
                                    else
                                    {
                                        this._brushFillElements[names[j]] = new List<Tuple<Controls.SVGNode, object>>()
                                        {
                                            new Tuple<Controls.SVGNode, object>(sg, shape)
                                        };
                                    }
                                    addedToTheme = true;
                                }
                                else if (names[j].StartsWith("ig-icon-stroke-"))
                                {
                                    // custom swappable stroke
                                    if (this._brushStrokeElements.ContainsKey(names[j]))
                                    {
                                        this._brushStrokeElements[names[j]].Add(new Tuple<Controls.SVGNode, object>(sg, shape));
                                    }
                                    else
                                    {
                                        this._brushStrokeElements[names[j]] = new List<Tuple<Controls.SVGNode, object>>()
                                        {
                                            new Tuple<Controls.SVGNode, object>(sg, shape)
                                        };
                                    }
                                    addedToTheme = true;
                                }
                                else if (names[j] == "ig-icon-primary-fill")
                                {
                                    // default behavior primary
                                    this._primaryFillElements.Add(new Tuple<Controls.SVGNode, object>(sg, shape));
                                    addedToTheme = true;
                                }
                                else if (names[j] == "ig-icon-primary-stroke")
                                {
                                    // default behavior primary
                                    this._primaryStrokeElements.Add(new Tuple<Controls.SVGNode, object>(sg, shape));
                                    addedToTheme = true;
                                }
                                else if (names[j] == "ig-icon-secondary-fill")
                                {
                                    // default behavior secondary                                
                                    this._secondaryFillElements.Add(new Tuple<Controls.SVGNode, object>(sg, shape));
                                    addedToTheme = true;
                                }
                                else if (names[j] == "ig-icon-secondary-stroke")
                                {
                                    // default behavior secondary                                
                                    this._secondaryStrokeElements.Add(new Tuple<Controls.SVGNode, object>(sg, shape));
                                    addedToTheme = true;
                                }
                            }
                        }



                        // A shape goes to _iconElements only when it matched no theme class. So it
                        // never appears both there and in a theme group from the same build.
                        if (!addedToTheme)
                        {
                            this._iconElements.Add(new Tuple<Controls.SVGNode, object>(sg, shape));
                        }
                    }
                }
            }
        }        

        /// <summary>
        /// Copies the model's desired size onto the grid. The Viewbox then scales the icon to that
        /// size.
        /// </summary>
        public void UpdateSize()
        {
            var desired = this.Model.GetDesiredSize();
            this.Container.Width = desired.Width;
            this.Container.Height = desired.Height;
        }

        /// <summary>
        /// Uses the model's actual viewbox size as the fallback when the model has no explicit
        /// width or height.
        /// </summary>
        public void UpdateViewbox()
        {
            UpdateViewboxInternal(Model.ActualViewBoxWidth, Model.ActualViewBoxHeight);
        }

        /// <summary>
        /// The canvas takes the viewbox size set on the model, else the given size (an image's own
        /// size, or the model's viewbox for paths and templates), and it is shifted by the negated
        /// origin so the viewbox corner lands at 0,0. For example, left 4 and top 2 give a
        /// translation of -4,-2. The Viewbox then stretches this area over the container.
        /// </summary>
        private void UpdateViewboxInternal(double defaultWidth, double defaultHeight)
        {
            if (this._nativeSVGCanvas != null)
            {
                double left = Model.ActualViewBoxLeft;
                double top = Model.ActualViewBoxTop;
                double width = !double.IsNaN(Model.ViewBoxWidth) ? Model.ViewBoxWidth : defaultWidth;
                double height = !double.IsNaN(Model.ViewBoxHeight) ? Model.ViewBoxHeight : defaultHeight;

                left = -left;
                top = -top;

                _nativeSVGCanvas.Width = width;
                _nativeSVGCanvas.Height = height;
                _nativeSVGCanvas.RenderTransform = new TranslateTransform() { X = left, Y = top };
            }
        }

        /// <summary>
        /// The default is a square 1.5 rem on each side, as computed by GetRemSize.
        /// </summary>
        public SD.Size GetDefaultSize()
        {
            return new SD.Size(this.GetRemSize(1.5), this.GetRemSize(1.5));
        }

        public void OnInputIdChanged()
        {
            this.Ready();
        }

        private void _mouseEnter(object sender, System.Windows.Input.MouseEventArgs arg1)
        {
            Model.OnMouseEnter();
        }

        private void _mouseLeave(object sender, System.Windows.Input.MouseEventArgs arg1)
        {
            Model.OnMouseLeave();
        }

        private bool _attached = true;
        /// <summary>
        /// The click and hover handlers are attached again here.
        /// </summary>
        public void OnAttachedToUI()
        {
            // Unhooking first means repeated attach calls don't subscribe the same handlers twice.
            _attached = true;

            UnhookEvents();
            _content.MouseDown += OnMouseDown;
            Container.MouseEnter += _mouseEnter;
            Container.MouseLeave += _mouseLeave;
        }

        /// <summary>
        /// With the handlers removed, the model gets no click or hover callbacks while the view is
        /// off the UI.
        /// </summary>
        public void OnDetachedFromUI()
        {
            _attached = false;
            UnhookEvents();
        }        

        /// <summary>
        /// Each font setting, FontFamily included, is copied only when it has a value, so unset
        /// parts keep their current value.
        /// </summary>
        public void UpdateTextStyle(Infragistics.FontInfo fontInfo)
        {
            // A null font info leaves every font property unchanged. The values are set on the
            // content control, and WPF font properties inherit down to template content such as
            // text.
            if(fontInfo != null)
            {
                if(fontInfo.FontFamily != null)
                {
                    _content.FontFamily = fontInfo.FontFamily;
                }
                if(fontInfo.FontSize != null)
                {
                    _content.FontSize = fontInfo.FontSize.Value;
                }
                if(fontInfo.FontStretch != null)
                {
                    _content.FontStretch = fontInfo.FontStretch.Value;
                }
                if(fontInfo.FontStyle != null)
                {
                    _content.FontStyle = fontInfo.FontStyle.Value;
                }
                if(fontInfo.FontWeight != null)
                {
                    _content.FontWeight = fontInfo.FontWeight.Value;
                }
            }
        }

        /// <summary>
        /// Any mouse button counts as a click, and it is reported on press, not on release.
        /// </summary>
        private void OnMouseDown(object sender, System.Windows.Input.MouseButtonEventArgs e)
        {
            Model.OnClick();
        }

        /// <summary>
        /// Maps each shape type to its visual-data wrapper. Each wrapper uses a fixed name, so all
        /// paths share "path1" and so on. Anything else returns null, which GetShapeVisualData
        /// takes as a sign to look inside the element.
        /// </summary>
        public PrimitiveVisualData GetVisualData(object shape)
        {
            if(shape is System.Windows.Shapes.Path)
            {
                return new PathVisualData("path1", (System.Windows.Shapes.Path)shape);
            }
            else if(shape is System.Windows.Shapes.Line)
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
            
            return null;
        }

        /// <summary>
        /// Collects visual data depth first from the canvas, in child order, so the array follows
        /// the drawing order.
        /// </summary>
        public PrimitiveVisualData[] GetShapeVisualData()
        {
            List<PrimitiveVisualData> shapes = new List<PrimitiveVisualData>();

            this.GetShapeVisualData(shapes, this._nativeSVGCanvas);

            return shapes.ToArray();
        }

        /// <summary>
        /// Only Canvas elements are descended into, so nested groups are walked. Images, presenters
        /// and other non-shape leaves add nothing.
        /// </summary>
        private void GetShapeVisualData(List<PrimitiveVisualData> shapes, object element)
        {
            if(element is System.Windows.Controls.Canvas)
            {
                foreach(var child in ((System.Windows.Controls.Canvas)element).Children)
                {
                    var data = GetVisualData(child);
                    if (data != null)
                    {
                        shapes.Add(data);
                    }
                    else
                    {
                        GetShapeVisualData(shapes, child);
                    }
                }
            }
        }

        /// <summary>
        /// For any icon type other than Default, the cached markup is dropped, so the next
        /// UpdateSVG rebuilds even when it gets the same string.
        /// </summary>
        public void NotifyIconTypeChanged()
        {
            if (Model.IconType != IconType.Default)
            {
                this._currSvg = null;
            }
        }

        /// <summary>
        /// Resets the canvas size and offset from the model, removes all content, and forgets the
        /// cached SVG, so the next UpdateSVG call always rebuilds.
        /// </summary>
        public void Clear()
        {
            UpdateViewbox();
            _nativeSVGCanvas.Children.Clear();
            _currSvg = null;
        }
    }
}
