/*
 * Draws a network-node graph onto a WPF Canvas, in two forms: live node controls for nodes that
 * are large enough on screen, and gray rectangles rasterized into a RenderTargetBitmap for smaller
 * ones. Connections become line and cap geometries. Most go into three shared Paths (lines, start
 * caps, end caps); connections with their own look get pooled per-connection paths or elements
 * built by a callback. Render maps world coordinates to screen as viewport origin minus window
 * origin times zoom, places nodes, and only then rebuilds connection geometry and bindings.
 * RenderThumbnail runs the same node and connection passes into a bitmap for the overview pane.
 * The NetworkNode setter must run before either pass, because it creates the default paths and the
 * hidden measuring control.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Data;
using System.Windows.Media;
using System.Windows.Media.Imaging;
using System.Windows.Shapes;

namespace Infragistics.Controls.Maps
{
    /// <summary>	
    /// <b>NetworkNodeNodesPanel</b> class is the panel used to show the nodes and the connections in the xamNetworkNode control.	
    /// </summary>	
    /// <remarks>	
    /// NetworkNodeNodesPanel class is an internal class and should not be used directly, it is used as the one of the internal parts of the xamNetworkNode control. It is intented to be used by the developers who wish 
    /// to restyle or tweak the xamNetworkNode control.	
    /// </remarks>	
    [DesignTimeVisibleAttribute(false)]
    public class NetworkNodeNodesPanel : Canvas
    {
        #region Nested Types

        /// <summary>
        /// Per-pass state, so that the same node and connection routines serve both the main view
        /// and the overview thumbnail. Scale multiplies world coordinates, WindowRect is the
        /// visible world area, and ViewportRect is the screen area the result lands in.
        /// </summary>
        private class RenderContext
        {
            /// <summary>
            /// Screen-space rectangle; in the main view it is also the visibility test area and the
            /// clip area for connection ends.
            /// </summary>
            public Rect ViewportRect;
            public Rect WindowRect;
            public double Scale;
            /// <summary>
            /// True for the thumbnail pass, where every node becomes a rectangle and no pooled
            /// per-connection paths are made.
            /// </summary>
            public bool IsPreview;
            /// <summary>
            /// Fresh bitmap per pass, so rectangles from an earlier pass never linger.
            /// </summary>
            public RenderTargetBitmap Bitmap;
            /// <summary>
            /// Clips connection segments that have an end outside the view; the points it produces
            /// are collected in its Target list.
            /// </summary>
            public Clipper Clipper;

            public System.Windows.Shapes.Path DefaultLinesPath;
            public System.Windows.Shapes.Path DefaultStartCapsPath;
            public System.Windows.Shapes.Path DefaultEndCapsPath;
            /// <summary>
            /// Item2 is true for paths popped from the connection pool by CreateCustomPath, which
            /// DerenderConnections returns to the pool; it is false for elements returned by a
            /// define-connection callback, which are only removed.
            /// </summary>
            public IList<Tuple<FrameworkElement, bool>> CustomPaths;
        }

        #endregion

        #region Properties

        /// <summary>
        /// Image placed in the overview pane's preview canvas to show the thumbnail bitmap; it is
        /// kept across calls so it is added to that canvas once.
        /// </summary>
        private Image PreviewImage { get; set; }

        #endregion

        #region Constructor

        /// <summary>	
        /// Initializes a new instance of the NetworkNodeNodesPanel class.	
        /// </summary>	
        public NetworkNodeNodesPanel()
        {
            // The connection pool's activate, deactivate and destroy hooks do nothing, so any
            // reset of a reused path happens in ClearPathBindings before it is pushed back.
            this._connectionsPool = new StackPool<Path>();
            this._connectionsPool.Create = CreateConnection;
            this._connectionsPool.Activate = ActivateConnection;
            this._connectionsPool.Deactivate = DeactivateConnection;
            this._connectionsPool.Destroy = DestroyConnection;

            // The node pool's Activate hook adds a control to this canvas; its Deactivate hook
            // unlinks the control from its node and removes it.
            this._nodesPool = new StackPool<NetworkNodeNodeControl>();
            this._nodesPool.Create = CreateNode;
            this._nodesPool.Activate = ActivateNode;
            this._nodesPool.Deactivate = DeactivateNode;
            this._nodesPool.Destroy = DestroyNode;

            // Shows the main-view bitmap of small-node rectangles and does not take mouse input.
            this._image = new Image();
            this._image.IsHitTestVisible = false;
            this.Children.Add(this._image);

            // Hosts node layout objects so they are part of the visual tree; it takes no mouse
            // input.
            this._settingsPanel = new Grid();
            this._settingsPanel.IsHitTestVisible = false;
            this.Children.Add(this._settingsPanel);

            // A single rectangle reused for every small node: it is resized, arranged at the
            // node's screen rect and rendered into the bitmap, and is never added to Children.
            this._previewRectangle = new Rectangle();
            this._previewRectangle.Fill = new SolidColorBrush(Colors.Gray);

            this._previewRectangleTransform = new TranslateTransform();
            // Shared by the transform group of every live node control, so setting its scale once
            // in Render rescales all of them.
            this._elementScaleTransform = new ScaleTransform();

            this._customPaths = new List<Tuple<FrameworkElement, bool>>(0);

            this.PreviewImage = new Image();
        }

        #endregion

        #region Fields

        /// <summary>
        /// Screen-area thresholds in square pixels. A node gets a live control only above 40; in
        /// the main view a node below 8 (40 / 5) is derendered before RenderNode runs; a gray
        /// rectangle is drawn only above 2.
        /// </summary>
        private const int MinArea = 40;

        /// <summary>
        /// Shared paths that collect the geometry of every connection without its own look, one
        /// each for lines, start caps and end caps.
        /// </summary>
        private Path _defaultLinesPath;
        private Path _defaultStartCapsPath;
        private Path _defaultEndCapsPath;

        // Used to quickly calculate the size of a given node.
        private NetworkNodeNodeControl _secretItem;

        private XamNetworkNode _networkNode;

        private readonly Image _image;

        private readonly StackPool<NetworkNodeNodeControl> _nodesPool;
        private readonly StackPool<Path> _connectionsPool;

        private readonly Panel _settingsPanel;

        private readonly Rectangle _previewRectangle;
        private readonly TranslateTransform _previewRectangleTransform;

        private readonly ScaleTransform _elementScaleTransform;

        private readonly IList<Tuple<FrameworkElement, bool>> _customPaths;

        #endregion

        #region Internal

        /// <summary>
        /// The setter also builds the three default paths and the invisible measuring control, so
        /// Render, DerenderConnections and GetElementSize depend on it having been set.
        /// </summary>
        internal XamNetworkNode NetworkNode
        {
            get
            {
                return this._networkNode;
            }
            set
            {
                this._networkNode = value;

                // Each default path is popped from the connection pool, given an empty Nonzero
                // GeometryGroup and added to Children.
                this._defaultLinesPath = this.CreateDefaultPath();
                this._defaultStartCapsPath = this.CreateDefaultPath();
                this._defaultEndCapsPath = this.CreateDefaultPath();

                // The measuring control stays in the visual tree so layout can measure it, but
                // being transparent, not hit-testable and not focusable, it is neither seen nor
                // reached by mouse or keyboard.
                this._secretItem = CreateNode();
                this._secretItem.Opacity = 0;
                this._secretItem.IsHitTestVisible = false;
                this._secretItem.IsTabStop = false;
                this._secretItem.Focusable = false;
                this.Children.Add(this._secretItem);
            }
        }

        /// <summary>
        /// Loads the node's content into the hidden control, forces a synchronous layout pass, and
        /// reads DesiredSize before unloading the content, so the result reflects that node's
        /// content alone.
        /// </summary>
        internal Size GetElementSize(NetworkNodeNode node)
        {
            node.InitializeContent(this._secretItem);
            this._secretItem.UpdateLayout();
            Size size = this._secretItem.DesiredSize;
            node.UnInitializeContent(this._secretItem);
            return size;
        }

        /// <summary>
        /// Releases a node's live control. If the node was active, ActiveNode is cleared and focus
        /// returns to the network control; the detached event is raised; and the control goes back
        /// to the pool only when it is Visible. Does nothing when the node has no control.
        /// </summary>
        internal void Derender(NetworkNodeNode node)
        {
            if (node.Control != null)
            {
                var control = node.Control;

                if (this.NetworkNode.ActiveNode == node)
                {
                    this.NetworkNode.ActiveNode = null;
                    this.NetworkNode.Focus();
                }
                this.NetworkNode.RaiseNodeControlDetachedEvent(control);

                if (control.Visibility == Visibility.Visible)
                {
                    this._nodesPool.Push(control);
                }
            }
        }

        /// <summary>
        /// Empties all connection geometry. Pooled custom paths get their style and line bindings
        /// cleared before they are pushed, so a reused path does not keep an old connection's look.
        /// </summary>
        internal void DerenderConnections()
        {
            ((GeometryGroup)_defaultLinesPath.Data).Children.Clear();
            ((GeometryGroup)_defaultStartCapsPath.Data).Children.Clear();
            ((GeometryGroup)_defaultEndCapsPath.Data).Children.Clear();

            // Every custom element leaves the canvas, but only pooled paths (Item2 true) have
            // their bindings cleared and go back to the pool; elements made by a callback are
            // dropped.
            foreach (var customPath in _customPaths)
            {
                this.Children.Remove(customPath.Item1);
                if (customPath.Item2)
                {
                    ClearPathBindings((Path)customPath.Item1);
                    this._connectionsPool.Push((Path)customPath.Item1);
                }
            }
            // Emptied so the next pass starts collecting custom paths from scratch.
            _customPaths.Clear();
        }

        /// <summary>
        /// Main-view pass. Nodes are placed first; connection geometry is torn down and rebuilt
        /// only if that placement did not trigger a rearrangement.
        /// </summary>
        internal void Render()
        {
            if (!this.NetworkNode.IsLayoutPossible())
            {
                return;
            }

            Rect viewportRect = this.NetworkNode.ViewportRect;
            // The viewport size is truncated to whole pixels, and a zero dimension is raised to 1
            // because RenderTargetBitmap needs positive pixel sizes; for example, a width of 0.6
            // truncates to 0 and becomes 1.
            int width = (int)viewportRect.Width;
            int height = (int)viewportRect.Height;

            RenderContext context = new RenderContext();
            context.Scale = this.NetworkNode.ZoomLevel;
            context.ViewportRect = viewportRect;
            context.WindowRect = this.NetworkNode.WindowRect;

            if (height == 0) { height = 1; }
            if (width == 0) { width = 1; }
            context.Bitmap = new RenderTargetBitmap(width, height, 96, 96, PixelFormats.Default);
            // One Clipper per pass; its Target list is reused for every connection and cleared
            // before each one.
            context.Clipper = new Clipper(viewportRect, false);
            context.Clipper.Target = new List<Point>();

            // Setting the shared scale here updates every live node control's size in one step.
            this._elementScaleTransform.ScaleX = context.Scale;
            this._elementScaleTransform.ScaleY = context.Scale;

            this._image.Source = context.Bitmap;
            this._image.Width = width;
            this._image.Height = height;

            // False means RenderNodes requested a rearrangement and stopped early; the previous
            // connection geometry is then left in place.
            if (this.RenderNodes(context))
            {
                // Order matters: old geometry and pooled paths are released first, then the
                // default paths' bindings are cleared, then they are rebound to the current style
                // or line properties.
                this.DerenderConnections();
                this.ClearDefaultPathsBindings();
                this.SetConnectionsBindings();

                context.DefaultLinesPath = this._defaultLinesPath;
                context.DefaultStartCapsPath = this._defaultStartCapsPath;
                context.DefaultEndCapsPath = this._defaultEndCapsPath;
                context.CustomPaths = this._customPaths;

                this.RenderConnections(context);
            }
        }

        /// <summary>
        /// Draws the whole graph into the overview pane's preview canvas. Returns early when layout
        /// is not possible, the pane is missing or hidden, the preview canvas has no set width, or
        /// the pane's window is empty.
        /// </summary>
        internal void RenderThumbnail()
        {
            if (!this.NetworkNode.IsLayoutPossible())
            {
                return;
            }

            var navigation = this.NetworkNode.OverviewPlusDetailPane;
            if (navigation == null || navigation.Visibility != Visibility.Visible)
            {
                return;
            }

            if (double.IsNaN(navigation.PreviewCanvas.Width)
                || navigation.Window.IsEmpty)
            {
                return;
            }

            Rect worldRect = navigation.World;
            int internalWidth = (int)navigation.PreviewCanvas.Width;
            int internalHeight = (int)navigation.PreviewCanvas.Height;
            // Maps world width onto the preview canvas width; for example, a 200 px canvas over a
            // world 1000 units wide gives 0.2.
            double scale = internalWidth / this.NetworkNode.WorldRect.Width;

            RenderContext context = new RenderContext();
            context.IsPreview = true;
            // The origin is scale times the window position, which cancels against WindowRect.Left
            // * Scale in RenderNodes. For example, with Window.X = 300 and scale 0.2 the offset is
            // 60 - 60 = 0, so a node at X = 500 lands at 100 px.
            context.ViewportRect = new Rect(scale * navigation.Window.X, scale * navigation.Window.Y, this.NetworkNode.WindowRect.Width, this.NetworkNode.WindowRect.Width);
            context.WindowRect = navigation.Window;
            context.Scale = scale;

            if (internalHeight == 0) { internalHeight = 1; }
            if (internalWidth == 0) { internalWidth = 1; }
            context.Bitmap = new RenderTargetBitmap(internalWidth, internalHeight, 96, 96, PixelFormats.Default);
            // Here connection ends are clipped against the pane's world rectangle rather than a
            // screen viewport.
            context.Clipper = new Clipper(worldRect, false);
            context.Clipper.Target = new List<Point>();

            PreviewImage.Width = internalWidth;
            PreviewImage.Height = internalHeight;
            PreviewImage.Source = context.Bitmap;
            // The preview image is added to the pane only on the first call.
            if (navigation.PreviewCanvas.Children.Contains(this.PreviewImage) == false)
            {
                navigation.PreviewCanvas.Children.Add(this.PreviewImage);
            }

            // The result is not checked, so connections are drawn even if a rearrangement was
            // requested.
            this.RenderNodes(context);

            // One gray path, made directly rather than popped from the pool, receives lines and
            // both caps, because all three default slots point to it. The custom-path list is a
            // throwaway, and with IsPreview set no pooled custom paths are created.
            Path path = CreateConnection();
            path.Data = new GeometryGroup();
            path.Stroke = new SolidColorBrush(Colors.Gray);

            context.DefaultLinesPath = path;
            context.DefaultStartCapsPath = path;
            context.DefaultEndCapsPath = path;
            context.CustomPaths = new List<Tuple<FrameworkElement, bool>>(0);


            this.RenderConnections(context);

            // The path is not in the visual tree, so it is arranged by hand at the canvas size
            // before being rendered into the bitmap.
            path.Arrange(new Rect(0, 0, internalWidth, internalHeight));
            BitmapRender(path, context);
        }

        /// <summary>
        /// A layout already in the settings panel is not added twice.
        /// </summary>
        internal void AddSettingToVisualTree(NetworkNodeNodeLayout nodeLayout)
        {
            if (!this._settingsPanel.Children.Contains(nodeLayout))
            {
                this._settingsPanel.Children.Add(nodeLayout);
            }
        }

        /// <summary>
        /// Adds every global node layout of the control; does nothing if the control or its layout
        /// collection is null.
        /// </summary>
        internal void AddSettingsToVisualTree()
        {
            if (this.NetworkNode != null && this.NetworkNode.GlobalNodeLayouts != null)
            {
                foreach (NetworkNodeNodeLayout nodeLayout in this.NetworkNode.GlobalNodeLayouts)
                {
                    this.AddSettingToVisualTree(nodeLayout);
                }
            }
        }

        /// <summary>
        /// Removes a single layout from the settings panel; RemoveSettingsFromVisualTree below
        /// clears them all.
        /// </summary>
        internal void RemoveSettingFromVisualTree(NetworkNodeNodeLayout nodeLayout)
        {
            this._settingsPanel.Children.Remove(nodeLayout);
        }

        internal void RemoveSettingsFromVisualTree()
        {
            this._settingsPanel.Children.Clear();
        }

        #endregion

        #region Private

        #region Node related

        private static NetworkNodeNodeControl CreateNode()
        {
            return new NetworkNodeNodeControl();
        }

        private void ActivateNode(NetworkNodeNodeControl node)
        {
            this.Children.Add(node);
        }

        /// <summary>
        /// Unlinks the node and the control in both directions before clearing the content and
        /// removing the control from the canvas.
        /// </summary>
        private void DeactivateNode(NetworkNodeNodeControl node)
        {
            if (node.Node != null)
            {
                node.Node.Control = null;
                node.Node = null;
            }

            node.Content = null;
            this.Children.Remove(node);
        }

        private static void DestroyNode(NetworkNodeNodeControl node)
        {
        }

        #endregion

        #region Connection related

        /// <summary>
        /// ZIndex -1 keeps connection paths beneath node controls, which have the default ZIndex 0,
        /// in this Canvas.
        /// </summary>
        private static Path CreateConnection()
        {
            Path path = new Path();
            path.SetValue(Panel.ZIndexProperty, -1);
            return path;
        }

        /// <summary>
        /// Pops a path, gives it an empty Nonzero GeometryGroup to collect geometry, and adds it to
        /// the canvas.
        /// </summary>
        private Path CreateDefaultPath()
        {
            Path path = this._connectionsPool.Pop();

            GeometryGroup geometryGroup = new GeometryGroup();
            geometryGroup.FillRule = FillRule.Nonzero;
            path.Data = geometryGroup;

            this.Children.Add(path);
            return path;
        }

        /// <summary>
        /// Builds a pooled path for one connection piece. If the connection has its own style for
        /// that piece, only Style is bound, to that property on the connection. Otherwise the
        /// control-wide style or line bindings are applied first, and then the connection's own
        /// Line, LineThickness and LineEffect replace those bindings where set. For example, with
        /// only Line set and no global style, Stroke comes from the connection while thickness and
        /// effect come from the control. DataContext is the connection's data item so style
        /// bindings can reach it.
        /// </summary>
        private Path CreateCustomPath(NetworkNodeConnection connection, Style connectionStyle, string connectionStylePropertyName, Style globalStyle, string globalStylePropertyName)
        {
            Path path = this._connectionsPool.Pop();

            GeometryGroup geometryGroup = new GeometryGroup();
            path.Data = geometryGroup;
            path.DataContext = connection.Data;

            if (connectionStyle != null)
            {
                // Binds to the named property on the connection rather than assigning the Style
                // object, so later changes to that property on the connection reach the path.
                path.SetBinding(FrameworkElement.StyleProperty, new Binding(connectionStylePropertyName) { Source = connection });
            }
            else
            {
                this.SetPathBindings(path, globalStyle, globalStylePropertyName);

                if (connection.Line != null)
                {
                    path.SetBinding(Path.StrokeProperty, new Binding("Line") { Source = connection });
                }

                if (connection.LineThickness.HasValue)
                {
                    path.SetBinding(Path.StrokeThicknessProperty, new Binding("LineThickness") { Source = connection });
                }

                if (connection.LineEffect != null)
                {
                    path.SetBinding(UIElement.EffectProperty, new Binding("LineEffect") { Source = connection });
                }
            }

            this.Children.Add(path);

            return path;
        }

        /// <summary>
        /// Binds each default path to its own control-wide style property, or, without one, to the
        /// control's line properties.
        /// </summary>
        private void SetConnectionsBindings()
        {
            this.SetPathBindings(this._defaultLinesPath, this.NetworkNode.LineStyle, "LineStyle");
            this.SetPathBindings(this._defaultStartCapsPath, this.NetworkNode.LineStartCapStyle, "LineStartCapStyle");
            this.SetPathBindings(this._defaultEndCapsPath, this.NetworkNode.LineEndCapStyle, "LineEndCapStyle");
        }

        /// <summary>
        /// A style, when set, takes precedence; otherwise Stroke, StrokeThickness and Effect are
        /// bound to the control's Line, LineThickness and LineEffect.
        /// </summary>
        private void SetPathBindings(Path connection, Style customStyle, string styleSourcePropertyName)
        {
            if (customStyle != null)
            {
                connection.SetBinding(FrameworkElement.StyleProperty, new Binding(styleSourcePropertyName) { Source = this.NetworkNode });
            }
            else
            {
                connection.SetBinding(Path.StrokeProperty, new Binding("Line") { Source = this.NetworkNode });
                connection.SetBinding(Path.StrokeThicknessProperty, new Binding("LineThickness") { Source = this.NetworkNode });
                connection.SetBinding(UIElement.EffectProperty, new Binding("LineEffect") { Source = this.NetworkNode });
            }
        }

        private void ClearDefaultPathsBindings()
        {
            ClearPathBindings(this._defaultLinesPath);
            ClearPathBindings(this._defaultStartCapsPath);
            ClearPathBindings(this._defaultEndCapsPath);
        }

        /// <summary>
        /// Clears the local bindings and the Style, so a reused path carries nothing over from its
        /// previous connection.
        /// </summary>
        private static void ClearPathBindings(Path connection)
        {
            connection.ClearValue(Path.StrokeThicknessProperty);
            connection.ClearValue(Path.StrokeProperty);
            connection.ClearValue(UIElement.EffectProperty);
            connection.ClearValue(FrameworkElement.StyleProperty);
        }

        private static void ActivateConnection(Path connection)
        {
        }

        private static void DeactivateConnection(Path connection)
        {
        }

        private static void DestroyConnection(Path connection)
        {
        }

        #endregion

        /// <summary>
        /// Converts world to screen as viewportLeft + scale * X, with viewportLeft =
        /// ViewportRect.Left - WindowRect.Left * scale. For example, viewport left 0, window left
        /// 100 and scale 2 put a node at X = 150 at 0 - 200 + 300 = 100 px.
        /// </summary>
        private bool RenderNodes(RenderContext context)
        {
            Rect viewportRect = context.ViewportRect;
            double scale = context.Scale;

            double viewportLeft = viewportRect.Left - context.WindowRect.Left * scale;
            double viewportTop = viewportRect.Top - context.WindowRect.Top * scale;

            foreach (NetworkNodeNode node in this.NetworkNode.Nodes)
            {
                double nodeLeft = viewportLeft + scale * node.X;
                double nodeTop = viewportTop + scale * node.Y;

                Rect elementRect = new Rect(nodeLeft, nodeTop, scale * node.Size.Width, scale * node.Size.Height);

                // Main view only: nodes off-screen or under 8 square pixels release their control
                // before RenderNode runs, and this applies even to nodes excluded from layout.
                if (context.IsPreview == false)
                {
                    if (elementRect.IntersectsWith(viewportRect) == false
                        || RectUtil.GetArea(elementRect) < MinArea / 5d)
                    {
                        this.Derender(node);
                    }
                }

                if (node.IsIncludedInLayout)
                {
                    this.RenderNode(node, elementRect, context);

                    // After each rendered node the rearrangement flag is checked. If it is set,
                    // the flag is cleared, a rearrangement is requested, and the pass stops with
                    // false, leaving any remaining nodes unvisited.
                    if (this.NetworkNode.ShouldResetRearrangement)
                    {
                        this.NetworkNode.ShouldResetRearrangement = false;
                        this.NetworkNode.RearrangeElements(false, true);
                        return false;
                    }
                }
            }
            return true;
        }

        /// <summary>
        /// Each connection is visited once, from its source's outgoing list, and only when the
        /// source, the connection and the target are all included in layout.
        /// </summary>
        private void RenderConnections(RenderContext context)
        {
            foreach (NetworkNodeNode node in this.NetworkNode.Nodes)
            {
                if (node.IsIncludedInLayout)
                {
                    foreach (NetworkNodeConnection connection in node.OutConnections)
                    {
                        if (connection.IsIncludedInLayout && connection.Target.IsIncludedInLayout)
                        {
                            this.RenderConnection(connection, context);
                        }
                    }
                }
            }
        }

        private void BitmapRender(FrameworkElement element, RenderContext context)
        {
            context.Bitmap.Render(element);
        }

        /// <summary>
        /// Chooses a form by screen area. In preview, every node is drawn as a rectangle. In the
        /// main view, a node that intersects the viewport gets a live control when its area is
        /// above 40 and a bitmap rectangle when above 2. Example: 10x5 = 50 gets a control, 6x5 =
        /// 30 a rectangle, 1x1 nothing. Every main-view case other than a live control falls
        /// through and releases the node's control.
        /// </summary>
        private void RenderNode(NetworkNodeNode node, Rect elementRect, RenderContext context)
        {
            double area = RectUtil.GetArea(elementRect);
            if (context.IsPreview)
            {
                _previewRectangle.Width = elementRect.Width;
                _previewRectangle.Height = elementRect.Height;
                _previewRectangle.Arrange(elementRect);
                this.BitmapRender(_previewRectangle, context);
                return;
            }
            else if (context.ViewportRect.IntersectsWith(elementRect))
            {
                if (area > MinArea)
                {
                    if (node.Control == null)
                    {
                        // The attached event is raised only when a control is first taken from the
                        // pool, not on every pass.
                        node.Control = this._nodesPool.Pop();
                        this.NetworkNode.RaiseNodeControlAttachedEvent(node.Control);
                    }
                    // The expansion indicator is refreshed on every pass, whether or not the
                    // control is new.
                    node.Control.UpdateExpansionIndicatorVisibility(null);
                    node.Control.UpdateExpansionIndicatorStyle();

                    // The group holds the shared scale first and the translation second, so the
                    // control is scaled about its own origin and then moved to the node's screen
                    // corner. On reuse only the translation at index 1 needs updating.
                    TransformGroup transform = node.Control.RenderTransform as TransformGroup;
                    if (transform == null)
                    {
                        transform = new TransformGroup();

                        var translation = new TranslateTransform { X = elementRect.X, Y = elementRect.Y };

                        transform.Children.Add(_elementScaleTransform);
                        transform.Children.Add(translation);
                        node.Control.RenderTransform = transform;
                    }
                    else
                    {
                        TranslateTransform translation = (TranslateTransform)transform.Children[1];
                        translation.X = elementRect.X;
                        translation.Y = elementRect.Y;
                    }
                    return;
                }
                else if (area > 2)
                {
                    _previewRectangle.Width = elementRect.Width;
                    _previewRectangle.Height = elementRect.Height;
                    _previewRectangle.Arrange(elementRect);
                    this.BitmapRender(_previewRectangle, context);
                }
            }

            // Same release steps as Derender, but the control is pushed back without the
            // Visibility check.
            if (node.Control != null)
            {
                var control = node.Control;

                if (this.NetworkNode.ActiveNode == node)
                {
                    this.NetworkNode.ActiveNode = null;
                    this.NetworkNode.Focus();
                }
                this.NetworkNode.RaiseNodeControlDetachedEvent(control);
                _nodesPool.Push(control);
            }
        }

        /// <summary>
        /// Finds where the line from a0 to the rectangle center a1 crosses the border of a
        /// rectangle of the given half sizes around a1. The first test (|slope * halfWidth| &lt;=
        /// halfHeight) picks the left or right side facing a0; the second picks top or bottom and
        /// overrides it. That side's line is then intersected with line a0-a1. Example: a1 = (0,0),
        /// half sizes 10 and 5, a0 = (40,10): slope 0.25, right side x = 10, result (10, 2.5).
        /// </summary>
        private static Point GetLineAndRectangleIntersectionPoint(Point a0, Point a1, float halfWidth, float halfHeight)
        {
            #region Intersection with a rect
            Point s1 = new Point();
            Point s2 = new Point();

            // Vertical lines give an infinite slope and fall to the top/bottom test; horizontal
            // ones give 0 and pass only the left/right test. When a0 equals a1 the slope is NaN,
            // both tests fail, and the determinant below is 0, so a1 is returned.
            double mc = (a0.Y - a1.Y) / (a0.X - a1.X);
            double x;
            double y;

            x = mc * halfWidth;
            if ((x >= -halfHeight) && (x <= halfHeight))
            {
                if (a0.X > a1.X)
                {
                    s1.X = a1.X + halfWidth;
                    s1.Y = a1.Y - halfHeight;
                    s2.X = s1.X;
                    s2.Y = a1.Y + halfHeight;
                }
                else
                {
                    s1.X = a1.X - halfWidth;
                    s1.Y = a1.Y - halfHeight;
                    s2.X = s1.X;
                    s2.Y = a1.Y + halfHeight;
                }
            }

            x = halfHeight / mc;
            if ((x >= -halfWidth) && (x <= halfWidth))
            {
                if (a0.Y > a1.Y)
                {
                    s1.X = a1.X - halfWidth;
                    s1.Y = a1.Y + halfHeight;
                    s2.X = a1.X + halfHeight;
                    s2.Y = s1.Y;
                }
                else
                {
                    s1.X = a1.X - halfWidth;
                    s1.Y = a1.Y - halfHeight;
                    s2.X = a1.X + halfHeight;
                    s2.Y = s1.Y;
                }
            }
            #endregion

            #region intersection of 2 lines
            // a0, a1 = p1,p2
            if (((((a0.X - a1.X) * (s1.Y - s2.Y)) - ((a0.Y - a1.Y) * (s1.X - s2.X))) == 0))
            {
                // A zero determinant means the lines are parallel or undefined, and the center is
                // returned instead.
                return a1;
            }
            else
            {
                double c1 = a0.X * a1.Y - a0.Y * a1.X;
                double c22 = s1.X * s2.Y - s1.Y * s2.X;
                double px = ((s1.X - s2.X) * c1 - (a0.X - a1.X) * c22) /
                            ((a0.X - a1.X) * (s1.Y - s2.Y) - (a0.Y - a1.Y) * (s1.X - s2.X));
                double py = ((s1.Y - s2.Y) * c1 - (a0.Y - a1.Y) * c22) /
                            ((a0.X - a1.X) * (s1.Y - s2.Y) - (a0.Y - a1.Y) * (s1.X - s2.X));
                return new Point(px, py);
            }
            #endregion
        }

        private void RenderConnection(NetworkNodeConnection connection, RenderContext context)
        {
            var source = connection.Source;
            var target = connection.Target;

            // Node X and Y are top-left world coordinates, so these are the two node centers.
            Point p11 = new Point(source.X + source.Size.Width / 2, source.Y + source.Size.Height / 2);
            Point p12 = new Point(target.X + target.Size.Width / 2, target.Y + target.Size.Height / 2);
            // p21 is the point on the target's border facing the source, and p22 the point on the
            // source's border facing the target, so the line runs border to border rather than
            // center to center.
            Point p21 = GetLineAndRectangleIntersectionPoint(p11, p12, (float)target.Size.Width / 2, (float)target.Size.Height / 2);
            Point p22 = GetLineAndRectangleIntersectionPoint(p12, p11, (float)source.Size.Width / 2, (float)source.Size.Height / 2);

            // The same world-to-screen mapping as RenderNodes, applied to both border points.
            double viewportLeft = context.ViewportRect.Left - context.WindowRect.Left * context.Scale;
            double viewportTop = context.ViewportRect.Top - context.WindowRect.Top * context.Scale;

            p22.X = viewportLeft + context.Scale * p22.X;
            p22.Y = viewportTop + context.Scale * p22.Y;
            p21.X = viewportLeft + context.Scale * p21.X;
            p21.Y = viewportTop + context.Scale * p21.Y;

            // Connections shorter than one screen pixel, such as between overlapping nodes or at
            // very small zoom, are skipped.
            if (MathUtil.Hypot(p21.X - p22.X, p21.Y - p22.Y) <= 1)
            {
                return;
            }

            bool isInViewport1 = context.ViewportRect.Contains(p22);
            bool isInViewport2 = context.ViewportRect.Contains(p21);

            Point s, d;

            // Clipping runs only when an end lies outside the viewport; any result other than
            // exactly two points skips the connection.
            if (!isInViewport1 || !isInViewport2)
            {
                var clipLinePoints = context.Clipper.Target;
                clipLinePoints.Clear();
                context.Clipper.Add(p22);
                context.Clipper.Add(p21);
                context.Clipper.Target = null;
                context.Clipper.Target = clipLinePoints;

                if (clipLinePoints.Count != 2)
                {
                    return;
                }

                s = clipLinePoints[0];
                d = clipLinePoints[1];
            }
            else
            {
                s = p22;
                d = p21;
            }

            // Clipping can collapse a segment to one point, which is not drawn.
            if (s == d)
            {
                return;
            }

            // A callback on the connection wins over the control-wide one. It gets the clipped
            // ends s and d and the unclipped border points p22 and p21. Its element is recorded as
            // not pooled; in preview it is neither added to the canvas nor drawn.
            if (connection.DefineConnectionCallback != null || this.NetworkNode.DefineConnectionCallback != null)
            {

                var creator = connection.DefineConnectionCallback != null
                                ? connection.DefineConnectionCallback
                                : this.NetworkNode.DefineConnectionCallback;
                var element = creator(connection, s, d, p22, p21);

                context.CustomPaths.Add(new Tuple<FrameworkElement, bool>(element, false));

                if (context.IsPreview == false)
                {
                    this.Children.Add(element);
                }
            }
            else
            {
                // Only ends that were inside the viewport get a cap, so an end cut by clipping
                // gets none. A cap not set on the connection falls back to the control's.
                LineCap lineStartCap = isInViewport1 ? (connection.LineStartCap ?? this.NetworkNode.LineStartCap) : LineCap.None;
                LineCap lineEndCap = isInViewport2 ? (connection.LineEndCap ?? this.NetworkNode.LineEndCap) : LineCap.None;

                var startCapSize = 0d;
                var endCapSize = 0d;

                // Size falls back from the connection's start-cap size, to its general cap size,
                // to the control's start-cap size, to the control's LineCapSize, and is then
                // multiplied by zoom; for example, 10 at zoom 0.5 becomes 5 screen pixels.
                if (lineStartCap != LineCap.None)
                {
                    if (connection.LineStartCapSize.HasValue)
                    {
                        startCapSize = connection.LineStartCapSize.Value;
                    }
                    else if (connection.LineCapSize.HasValue)
                    {
                        startCapSize = connection.LineCapSize.Value;
                    }
                    else if (this.NetworkNode.LineStartCapSize.HasValue)
                    {
                        startCapSize = this.NetworkNode.LineStartCapSize.Value;
                    }
                    else
                    {
                        startCapSize = this.NetworkNode.LineCapSize;
                    }

                    startCapSize *= context.Scale;
                }

                if (lineEndCap != LineCap.None)
                {
                    if (connection.LineEndCapSize.HasValue)
                    {
                        endCapSize = connection.LineEndCapSize.Value;
                    }
                    else if (connection.LineCapSize.HasValue)
                    {
                        endCapSize = connection.LineCapSize.Value;
                    }
                    else if (this.NetworkNode.LineEndCapSize.HasValue)
                    {
                        endCapSize = this.NetworkNode.LineEndCapSize.Value;
                    }
                    else
                    {
                        endCapSize = this.NetworkNode.LineCapSize;
                    }

                    endCapSize *= context.Scale;
                }

                // Caps of 2 screen pixels or less are not drawn, and the line is not shortened for
                // them.
                if (startCapSize > 2)
                {
                    // (dsxCap, dsyCap) is a vector along s to d with half the cap length. Example:
                    // s = (0,0), d = (100,0), size 12 give pm = 0.06 and a vector of (6,0); the
                    // cap is centered at (6,0), and most shapes move s to (12,0) so the line
                    // starts past the cap.
                    double pm = (0.5 * startCapSize) / MathUtil.Hypot(d.X - s.X, d.Y - s.Y);
                    double dsxCap = (pm * (d.X - s.X));
                    double dsyCap = (pm * (d.Y - s.Y));

                    GeometryCollection geometryCollection;
                    // Outside preview, a connection with its own start-cap style or line
                    // properties gets a pooled path for this cap; otherwise the geometry joins the
                    // shared start-caps path.
                    if (context.IsPreview == false && (connection.LineStartCapStyle != null ||
                                                       connection.Line != null ||
                                                       connection.LineThickness.HasValue ||
                                                       connection.LineEffect != null))
                    {
                        var path = this.CreateCustomPath(connection,
                                                         connection.LineStartCapStyle, "LineStartCapStyle",
                                                         this.NetworkNode.LineStartCapStyle, "LineStartCapStyle");
                        context.CustomPaths.Add(new Tuple<FrameworkElement, bool>(path, true));
                        geometryCollection = ((GeometryGroup)path.Data).Children;
                    }
                    else
                    {
                        geometryCollection = ((GeometryGroup)context.DefaultStartCapsPath.Data).Children;
                    }

                    switch (lineStartCap)
                    {
                        case LineCap.OpenArrow:
                            {
                                RenderArrow(geometryCollection, s.X + dsxCap, s.Y + dsyCap, dsxCap, dsyCap);
                                s.X += 2 * dsxCap;
                                s.Y += 2 * dsyCap;
                                break;
                            }
                        case LineCap.ClosedArrow:
                            {
                                RenderSolidArrow(geometryCollection, s.X + dsxCap, s.Y + dsyCap, dsxCap, dsyCap);
                                s.X += 2 * dsxCap;
                                s.Y += 2 * dsyCap;
                                break;
                            }
                        case LineCap.Diamond:
                            {
                                RenderDiamond(geometryCollection, s.X + dsxCap, s.Y + dsyCap, dsxCap, dsyCap);
                                s.X += 2 * dsxCap;
                                s.Y += 2 * dsyCap;
                                break;
                            }
                        case LineCap.Circle:
                            {
                                RenderEllipse(geometryCollection, s.X + dsxCap, s.Y + dsyCap, 0.5 * startCapSize);
                                s.X += 2 * dsxCap;
                                s.Y += 2 * dsyCap;
                                break;
                            }
                        // The tee is drawn across the line without moving s, so the line still
                        // reaches its end.
                        case LineCap.Tee:
                            {
                                RenderTee(geometryCollection, s.X + dsxCap, s.Y + dsyCap, dsxCap, dsyCap);
                                break;
                            }
                        case LineCap.Square:
                            {
                                RenderSquare(geometryCollection, s.X + dsxCap, s.Y + dsyCap, dsxCap, dsyCap);
                                s.X += 2 * dsxCap;
                                s.Y += 2 * dsyCap;
                                break;
                            }
                        // The cross moves s only half as far as the other shapes.
                        case LineCap.Cross:
                            {
                                RenderCross(geometryCollection, s.X + dsxCap, s.Y + dsyCap, dsxCap, dsyCap);
                                s.X += dsxCap;
                                s.Y += dsyCap;
                                break;
                            }
                    }
                }

                if (endCapSize > 2)
                {
                    // Uses s after any start-cap shift. Continuing the example, s = (12,0) and
                    // size 12 still give a (6,0) vector, because pm rescales to the shorter
                    // length.
                    double pm = (0.5 * endCapSize) / MathUtil.Hypot(d.X - s.X, d.Y - s.Y);
                    double dsxCap = (pm * (d.X - s.X));
                    double dsyCap = (pm * (d.Y - s.Y));

                    GeometryCollection geometryCollection;
                    if (context.IsPreview == false && (connection.LineEndCapStyle != null ||
                                                      connection.Line != null ||
                                                      connection.LineThickness.HasValue ||
                                                      connection.LineEffect != null))
                    {
                        var path = this.CreateCustomPath(connection,
                                                         connection.LineEndCapStyle, "LineEndCapStyle",
                                                         this.NetworkNode.LineEndCapStyle, "LineEndCapStyle");
                        context.CustomPaths.Add(new Tuple<FrameworkElement, bool>(path, true));
                        geometryCollection = ((GeometryGroup)path.Data).Children;
                    }
                    else
                    {
                        geometryCollection = ((GeometryGroup)context.DefaultEndCapsPath.Data).Children;
                    }

                    // End caps are centered at d minus the half vector. Most shapes pull d back by
                    // twice that vector; the open arrow and tee leave d where it is, and the cross
                    // pulls it back by one vector.
                    switch (lineEndCap)
                    {
                        case LineCap.OpenArrow:
                            {
                                RenderArrow(geometryCollection, d.X - dsxCap, d.Y - dsyCap, dsxCap, dsyCap);
                                break;
                            }
                        case LineCap.ClosedArrow:
                            {
                                RenderSolidArrow(geometryCollection, d.X - dsxCap, d.Y - dsyCap, dsxCap, dsyCap);
                                d.X -= 2 * dsxCap;
                                d.Y -= 2 * dsyCap;
                                break;
                            }
                        case LineCap.Circle:
                            {
                                RenderEllipse(geometryCollection, d.X - dsxCap, d.Y - dsyCap, 0.5 * endCapSize);
                                d.X -= 2 * dsxCap;
                                d.Y -= 2 * dsyCap;
                                break;
                            }
                        case LineCap.Diamond:
                            {
                                RenderDiamond(geometryCollection, d.X - dsxCap, d.Y - dsyCap, dsxCap, dsyCap);
                                d.X -= 2 * dsxCap;
                                d.Y -= 2 * dsyCap;
                                break;
                            }
                        case LineCap.Tee:
                            {
                                RenderTee(geometryCollection, d.X - dsxCap, d.Y - dsyCap, dsxCap, dsyCap);
                                break;
                            }
                        case LineCap.Square:
                            {
                                RenderSquare(geometryCollection, d.X - dsxCap, d.Y - dsyCap, dsxCap, dsyCap);
                                d.X -= 2 * dsxCap;
                                d.Y -= 2 * dsyCap;
                                break;
                            }
                        case LineCap.Cross:
                            {
                                RenderCross(geometryCollection, d.X - dsxCap, d.Y - dsyCap, dsxCap, dsyCap);
                                d.X -= dsxCap;
                                d.Y -= dsyCap;
                                break;
                            }
                    }
                }

                // The line joins the ends as shortened for any caps.
                var lineGeometry = new LineGeometry { StartPoint = s, EndPoint = d };

                // The same choice as for caps: a pooled path per connection outside preview when
                // the connection has its own line style or line properties, otherwise the shared
                // lines path.
                if (context.IsPreview == false && (connection.LineStyle != null ||
                                                   connection.Line != null ||
                                                   connection.LineThickness.HasValue ||
                                                   connection.LineEffect != null))
                {
                    var path = this.CreateCustomPath(connection,
                                                     connection.LineStyle, "LineStyle",
                                                     this.NetworkNode.LineStyle, "LineStyle");
                    ((GeometryGroup)path.Data).Children.Add(lineGeometry);
                    context.CustomPaths.Add(new Tuple<FrameworkElement, bool>(path, true));
                }
                else
                {
                    ((GeometryGroup)context.DefaultLinesPath.Data).Children.Add(lineGeometry);
                }
            }
        }
        #endregion

        #region Renderers
        /// <summary>
        /// (dx, dy) is the half-cap vector and (-dy, dx) is perpendicular to it. The tip is at c +
        /// (dx, dy), and the two base corners are c - (dx, dy) plus or minus the perpendicular.
        /// Example: c = (6,0) and (6,0) give tip (12,0) and base corners (0,-6) and (0,6). The two
        /// strokes form an open V.
        /// </summary>
        private static void RenderArrow(GeometryCollection geometryCollection, double cx, double cy, double dx, double dy)
        {
            double ndy = -dy;
            double ndx = dx;

            double p1x = cx - dx - ndy;
            double p1y = cy - dy - ndx;

            double p2x = cx + dx;
            double p2y = cy + dy;

            double p3x = cx - dx + ndy;
            double p3y = cy - dy + ndx;

            geometryCollection.Add(new LineGeometry { StartPoint = new Point(p1x, p1y), EndPoint = new Point(p2x, p2y) });
            geometryCollection.Add(new LineGeometry { StartPoint = new Point(p2x, p2y), EndPoint = new Point(p3x, p3y) });
        }

        /// <summary>
        /// Uses the same three points as RenderArrow, as one closed figure, so the path's fill can
        /// show inside it.
        /// </summary>
        private static void RenderSolidArrow(GeometryCollection geometryCollection, double cx, double cy, double dx, double dy)
        {
            double ndy = -dy;
            double ndx = dx;

            double p1x = cx - dx - ndy;
            double p1y = cy - dy - ndx;

            double p2x = cx + dx;
            double p2y = cy + dy;

            double p3x = cx - dx + ndy;
            double p3y = cy - dy + ndx;

            var path = new PathGeometry();
            var pathFigure = new PathFigure { IsClosed = true, StartPoint = new Point(p1x, p1y) };
            pathFigure.Segments.Add(new LineSegment { Point = new Point(p2x, p2y) });
            pathFigure.Segments.Add(new LineSegment { Point = new Point(p3x, p3y) });
            path.Figures.Add(pathFigure);

            geometryCollection.Add(path);
        }

        /// <summary>
        /// A circle centered on the cap center whose radius is half the cap size.
        /// </summary>
        private static void RenderEllipse(GeometryCollection geometryCollection, double cx, double cy, double radius)
        {
            geometryCollection.Add(new EllipseGeometry { RadiusX = radius, RadiusY = radius, Center = new Point(cx, cy) });
        }

        /// <summary>
        /// The left and right points lie along the line at c minus and plus the half vector, and
        /// the top and bottom points lie across it, so the diamond spans one cap size each way.
        /// </summary>
        private static void RenderDiamond(GeometryCollection geometryCollection, double cx, double cy, double dx, double dy)
        {
            double ndy = -dy;
            double ndx = dx;

            Point left = new Point(cx - dx, cy - dy);
            Point top = new Point(cx - ndy, cy - ndx);

            Point right = new Point(cx + dx, cy + dy);
            Point bottom = new Point(cx + ndy, cy + ndx);

            var path = new PathGeometry();
            var pathFigure = new PathFigure { IsClosed = true, StartPoint = left };
            pathFigure.Segments.Add(new LineSegment { Point = top });
            pathFigure.Segments.Add(new LineSegment { Point = right });
            pathFigure.Segments.Add(new LineSegment { Point = bottom });
            path.Figures.Add(pathFigure);

            geometryCollection.Add(path);
        }

        /// <summary>
        /// A single stroke across the line through c, one cap size long.
        /// </summary>
        private static void RenderTee(GeometryCollection geometryCollection, double cx, double cy, double dx, double dy)
        {
            double ndy = -dy;
            double ndx = dx;

            Point p1 = new Point(cx - ndy, cy - ndx);
            Point p2 = new Point(cx + ndy, cy + ndx);

            geometryCollection.Add(new LineGeometry { StartPoint = p1, EndPoint = p2 });
        }

        /// <summary>
        /// The corners are c plus or minus the half vector plus or minus its perpendicular, giving
        /// a square one cap size on a side and aligned with the line.
        /// </summary>
        private static void RenderSquare(GeometryCollection geometryCollection, double cx, double cy, double dx, double dy)
        {
            double ndy = -dy;
            double ndx = dx;

            Point left = new Point(cx - dx - ndy, cy - dy - ndx);
            Point top = new Point(cx + dx - ndy, cy + dy - ndx);

            Point right = new Point(cx + dx + ndy, cy + dy + ndx);
            Point bottom = new Point(cx - dx + ndy, cy - dy + ndx);

            var path = new PathGeometry();
            var pathFigure = new PathFigure { IsClosed = true, StartPoint = left };
            pathFigure.Segments.Add(new LineSegment { Point = top });
            pathFigure.Segments.Add(new LineSegment { Point = right });
            pathFigure.Segments.Add(new LineSegment { Point = bottom });
            path.Figures.Add(pathFigure);

            geometryCollection.Add(path);
        }

        /// <summary>
        /// Draws both diagonals of the square that RenderSquare would make, forming an X.
        /// </summary>
        private static void RenderCross(GeometryCollection geometryCollection, double cx, double cy, double dx, double dy)
        {
            double ndy = -dy;
            double ndx = dx;

            Point left = new Point(cx - dx - ndy, cy - dy - ndx);
            Point top = new Point(cx + dx - ndy, cy + dy - ndx);

            Point right = new Point(cx + dx + ndy, cy + dy + ndx);
            Point bottom = new Point(cx - dx + ndy, cy - dy + ndx);

            geometryCollection.Add(new LineGeometry { StartPoint = left, EndPoint = right });
            geometryCollection.Add(new LineGeometry { StartPoint = top, EndPoint = bottom });
        }
        #endregion
    }
}
