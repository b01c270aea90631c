/*
 * Renders a 3D chart inside a WPF template and turns mouse, touch and keyboard input into
 * rotation, zoom, picking, crosshairs and tooltips. OnApplyTemplate finds the named parts
 * (viewport, overlay canvas, grid and axis paths, lights, chart model) and then refreshes the
 * camera, lighting and chart transform. RefreshAxes projects the unit cube's corners to the
 * screen, decides which faces point away from the viewer, rebuilds the wall-and-rim mesh and hands
 * the three axes to AxisRenderer3D for lines, gridlines and labels. Dragging maps pointer
 * positions onto a virtual sphere and composes quaternions into Rotation, while the wheel and
 * pinch gestures change Scale. Pick returns null here, so hit events, crosshairs and tooltips only
 * fire once an override returns hits.
 */
namespace Infragistics.Controls.Charts
{
    using System.ComponentModel;
    using System.Linq;
    using System.Windows;
    using System.Windows.Controls;
    using System.Windows.Input;
    using System.Windows.Media;
    using Media3D = System.Windows.Media.Media3D;

    /// <summary>
    /// An abstract base control for 3D charts.
    /// </summary>
    [System.Windows.TemplatePart(Name = ContentGridElementName, Type = typeof(System.Windows.Controls.Grid))]
    [System.Windows.TemplatePart(Name = UnderlayElementName, Type = typeof(System.Windows.Controls.Canvas))]
    [System.Windows.TemplatePart(Name = ViewportElementName, Type = typeof(System.Windows.Controls.Viewport3D))]
    [System.Windows.TemplatePart(Name = OverlayElementName, Type = typeof(System.Windows.Controls.Canvas))]
    [System.Windows.TemplatePart(Name = XGridPathElementName, Type = typeof(System.Windows.Shapes.Path))]
    [System.Windows.TemplatePart(Name = YGridPathElementName, Type = typeof(System.Windows.Shapes.Path))]
    [System.Windows.TemplatePart(Name = ZGridPathElementName, Type = typeof(System.Windows.Shapes.Path))]
    [System.Windows.TemplatePart(Name = XAxisPathElementName, Type = typeof(System.Windows.Shapes.Path))]
    [System.Windows.TemplatePart(Name = YAxisPathElementName, Type = typeof(System.Windows.Shapes.Path))]
    [System.Windows.TemplatePart(Name = ZAxisPathElementName, Type = typeof(System.Windows.Shapes.Path))]
    [System.Windows.TemplateVisualStateAttribute(GroupName = "CommonStates", Name = "Normal")]
    [System.Windows.TemplateVisualStateAttribute(GroupName = "CommonStates", Name = "MouseOver")]
    [System.Windows.TemplateVisualStateAttribute(GroupName = "DraggingStates", Name = "Idle")]
    [System.Windows.TemplateVisualStateAttribute(GroupName = "DraggingStates", Name = "Dragging")]
    [System.Windows.TemplateVisualStateAttribute(GroupName = "FocusStates", Name = "Focused")]
    [System.Windows.TemplateVisualStateAttribute(GroupName = "FocusStates", Name = "Unfocused")]
    public abstract partial class XamChart3D : Control, IChart3DView, INotifyPropertyChanged
    {
        // The mesh inside this model is cleared and refilled by RefreshCrosshair. It must hold a
        // MeshGeometry3D before the crosshair code runs with a non-null CrosshairBrush.
        protected Media3D.GeometryModel3D CrosshairModel { get; set; }

        // These dependency properties are defined here rather than mirrored to the implementation.
        // Their callbacks only go through OnPropertyUpdated, which raises PropertyChanged and, for
        // RimThickness, redraws the rims.
        public static readonly DependencyProperty CrosshairAxesProperty = DependencyProperty.Register("CrosshairAxes",
            typeof(AxisFlags3D), 
            typeof(XamChart3D), 
            new PropertyMetadata(AxisFlags3D.XYZ,  (oo, ee) => ((XamChart3D)oo).OnPropertyUpdated(new PropertyChangedEventArgs<AxisFlags3D>(CrosshairAxesPropertyName, (AxisFlags3D)ee.OldValue, (AxisFlags3D)ee.NewValue))));

        public static readonly DependencyProperty ToolTipTemplateProperty = DependencyProperty.Register(
            ToolTipTemplatePropertyName, 
            typeof(System.Windows.DataTemplate), 
            typeof(XamChart3D),
            new PropertyMetadata(null, (oo, ee) => ((XamChart3D)oo).OnPropertyUpdated(new PropertyChangedEventArgs<System.Windows.DataTemplate>(ToolTipTemplatePropertyName, ee.OldValue as System.Windows.DataTemplate, ee.NewValue as System.Windows.DataTemplate))));

        public static readonly DependencyProperty ToolTipVisibilityProperty = DependencyProperty.Register(
            ToolTipVisibilityPropertyName, 
            typeof(System.Windows.Visibility), 
            typeof(XamChart3D),
            new PropertyMetadata(System.Windows.Visibility.Visible, (oo, ee) => ((XamChart3D)oo).OnPropertyUpdated(new PropertyChangedEventArgs<System.Windows.Visibility>(ToolTipVisibilityPropertyName, (System.Windows.Visibility)ee.OldValue, (System.Windows.Visibility)ee.NewValue))));
        
        // RimThickness is measured in world units after the aspect scaling;
        // UpdateActualRimThickness divides it by each aspect component. The default is 0.015.
        public static readonly DependencyProperty RimThicknessProperty = DependencyProperty.Register(
            RimThicknessPropertyName, 
            typeof(double), 
            typeof(XamChart3D),
            new PropertyMetadata(0.015, (oo, ee) => ((XamChart3D)oo).OnPropertyUpdated(new PropertyChangedEventArgs<double>(RimThicknessPropertyName, (double)ee.OldValue, (double)ee.NewValue))));

        public static readonly DependencyProperty ToolTipHorizontalOffsetProperty = DependencyProperty.Register(
            ToolTipHorizontalOffsetPropertyName, 
            typeof(double), 
            typeof(XamChart3D),
            new PropertyMetadata(0.0, (oo, ee) => ((XamChart3D)oo).OnPropertyUpdated(new PropertyChangedEventArgs<double>(ToolTipHorizontalOffsetPropertyName, (double)ee.OldValue, (double)ee.NewValue))));

        public static readonly DependencyProperty ToolTipVerticalOffsetProperty = DependencyProperty.Register(
            ToolTipVerticalOffsetPropertyName, 
            typeof(double), 
            typeof(XamChart3D),
            new PropertyMetadata(0.0, (oo, ee) => ((XamChart3D)oo).OnPropertyUpdated(new PropertyChangedEventArgs<double>(ToolTipVerticalOffsetPropertyName, (double)ee.OldValue, (double)ee.NewValue))));

        // The visual state names must match the TemplateVisualState attributes on the class, since
        // VisualStateManager looks states up by these strings.
        private const string NormalStateName = "Normal";
        private const string MouseOverStateName = "MouseOver";

        private const string IdleStateName = "Idle";
        private const string DraggingStateName = "Dragging";

        private const string FocusedStateName = "Focused";
        private const string UnfocusedStateName = "Unfocused";

        // Template part names that OnApplyTemplate looks up. Any part the template lacks stays
        // null and the code that needs it skips its work.
        private const string ContentGridElementName = "ContentGrid";
        private const string UnderlayElementName = "Underlay";
        private const string ViewportElementName = "Viewport";
        private const string OverlayElementName = "Overlay";
        private const string ChartModelElementName = "ChartModel";
        private const string AmbientLightElementName = "AmbientLight";
        private const string DiffuseLightElementName = "DiffuseLight";
        private const string XGridPathElementName = "XGridPath";
        private const string YGridPathElementName = "YGridPath";
        private const string ZGridPathElementName = "ZGridPath";
        private const string XAxisPathElementName = "XAxisPath";
        private const string YAxisPathElementName = "YAxisPath";
        private const string ZAxisPathElementName = "ZAxisPath";

        internal const string CrosshairRampPropertyName = "CrosshairRamp";
        // Backing field for CrosshairRamp. It is not a dependency property, so changes are
        // announced by hand through OnPropertyUpdated.
        private Brush _CrosshairRamp;

        private const string CrosshairAxesPropertyName = "CrosshairAxes";
        private const string ToolTipTemplatePropertyName = "ToolTipTemplate";
        private const string ToolTipVisibilityPropertyName = "ToolTipVisibility";
        private const string RimThicknessPropertyName = "RimThickness";
        private const string ToolTipHorizontalOffsetPropertyName = "ToolTipHorizontalOffset";
        private const string ToolTipVerticalOffsetPropertyName = "ToolTipVerticalOffset";

        private Grid ContentGrid { get; set; }
        protected System.Windows.Controls.Viewport3D Viewport { get; private set; }
        // ChartModel is expected to carry a Transform3DGroup whose children at index 1 and 2 are a
        // ScaleTransform3D and a RotateTransform3D, which RefreshChartTransform updates in place.
        internal System.Windows.Media.Media3D.Model3DGroup ChartModel { get; private set; }
        // AxisModel holds the cube walls and rims built by GetAxisGeometry. It is created by
        // InitializeAxisModel, and RefreshAxes does nothing while it is null.
        private Media3D.GeometryModel3D AxisModel { get; set; }
        private Media3D.AmbientLight AmbientLight { get; set; }
        private Media3D.DirectionalLight DiffuseLight { get; set; }
        private System.Windows.Controls.Canvas Underlay { get; set; }
        private System.Windows.Controls.Canvas Overlay { get; set; }
        private System.Windows.Shapes.Path XGridPath { get; set; }
        private System.Windows.Shapes.Path YGridPath { get; set; }
        private System.Windows.Shapes.Path ZGridPath { get; set; }
        internal System.Windows.Shapes.Path XAxisPath { get; set; }
        internal System.Windows.Shapes.Path YAxisPath { get; set; }
        internal System.Windows.Shapes.Path ZAxisPath { get; set; }
        private System.Windows.Controls.ToolTip ToolTipElement { get; set; }

        /// <summary>
        /// Called when the ControlTemplate is applied.
        /// </summary>
        public override void OnApplyTemplate()
        {
            base.OnApplyTemplate();

            ContentGrid = this.GetTemplateChild(ContentGridElementName) as System.Windows.Controls.Grid;
            Underlay = this.GetTemplateChild(UnderlayElementName) as System.Windows.Controls.Canvas;

            // The handler is detached from the old viewport before the field is replaced.
            // Otherwise a reapplied template would leave the old viewport still calling in on
            // resize.
            if (Viewport != null)
                Viewport.SizeChanged -= this.HandleViewportSizeChanged;
            Viewport = this.GetTemplateChild(ViewportElementName) as System.Windows.Controls.Viewport3D;
            
            Overlay = this.GetTemplateChild(OverlayElementName) as System.Windows.Controls.Canvas;
            XGridPath = this.GetTemplateChild(XGridPathElementName) as System.Windows.Shapes.Path;
            YGridPath = this.GetTemplateChild(YGridPathElementName) as System.Windows.Shapes.Path;
            ZGridPath = this.GetTemplateChild(ZGridPathElementName) as System.Windows.Shapes.Path;
            XAxisPath = this.GetTemplateChild(XAxisPathElementName) as System.Windows.Shapes.Path;
            YAxisPath = this.GetTemplateChild(YAxisPathElementName) as System.Windows.Shapes.Path;
            ZAxisPath = this.GetTemplateChild(ZAxisPathElementName) as System.Windows.Shapes.Path;

            AmbientLight = this.GetTemplateChild(AmbientLightElementName) as Media3D.AmbientLight;
            DiffuseLight = this.GetTemplateChild(DiffuseLightElementName) as Media3D.DirectionalLight;

            ChartModel = this.GetTemplateChild(ChartModelElementName) as Media3D.Model3DGroup;

            // The tooltip is built in code with a bare ContentPresenter as its template and placed
            // relative to this control. Its content is a SurfaceChartToolTipDataContext set on
            // each RefreshToolTip call.
            ToolTipElement = new System.Windows.Controls.ToolTip { PlacementTarget = this, Placement = System.Windows.Controls.Primitives.PlacementMode.Relative, Template = new System.Windows.Controls.ControlTemplate(typeof(System.Windows.Controls.ToolTip)) { VisualTree = new System.Windows.FrameworkElementFactory(typeof(System.Windows.Controls.ContentPresenter)) } };
            // Binds the tooltip's content template to this control's ToolTipTemplate, so changing
            // ToolTipTemplate restyles the tooltip without rebuilding it.
            ToolTipElement.SetBinding(
                System.Windows.Controls.ContentPresenter.ContentTemplateProperty, 
                new System.Windows.Data.Binding(XamChart3D.ToolTipTemplateProperty.Name)
                {
                    Source = this
                });

            if (Viewport != null)
            {
                Viewport.SizeChanged += this.HandleViewportSizeChanged;

                // On the first apply AxisModel is still null here, so the RefreshAxes calls made
                // by these three methods return early. The axes appear on a later refresh, such as
                // a viewport size change.
                RefreshCamera();
                RefreshLighting();
                RefreshChartTransform();
            }
            
            // Adds the wall mesh to ChartModel so that it shares the chart's scale and rotation
            // transforms.
            if (ChartModel != null)
                InitializeAxisModel();
        }

        private void HandleViewportSizeChanged(object sender, System.EventArgs e)
        {
            // The implementation recomputes the aspect for the new viewport size first, which can
            // raise ActualAspect and update the rims. The camera and transform then use the fresh
            // aspect.
            Implementation.RefreshActualAspect();
            RefreshCamera();
            RefreshChartTransform();
        }

        /// <summary>
        /// Called when the left mouse button is pressed over the control.
        /// </summary>
        /// <param name="e">Event data for the event.</param>
        protected override void OnMouseLeftButtonDown(MouseButtonEventArgs e)
        {
            // Left-button press order: take focus so arrow keys reach OnKeyDown, raise a
            // point-marker or series event for the hit, then start a trackball drag.
            base.OnMouseLeftButtonDown(e);

            Focus();

            var p = e.GetPosition(Viewport);
            SurfaceChart3DMouseHit hit = this.Pick(p);
            if (hit != null)
                if (hit.Item != null)
                    OnPointMarkerMouseDown(new Chart3DMouseButtonEventArgs(e, hit.HitUnscaled, hit.Item));
                else
                    OnSeriesMouseDown(new Chart3DMouseButtonEventArgs(e, hit.HitUnscaled));

            // A handler that sets Handled in the events above prevents rotation. The drag also
            // needs mouse capture, so movement outside the control keeps rotating until the button
            // is released.
            if (!e.Handled && CaptureMouse())
                StartDrag(p);
        }

        /// <summary>
        /// Called when the mouse moves over the control.
        /// </summary>
        /// <param name="e">Event data for the event.</param>
        protected override void OnMouseMove(System.Windows.Input.MouseEventArgs e)
        {
            base.OnMouseMove(e);

            // While trackballing, RefreshToolTip is called with a null hit, which hides the
            // tooltip during the drag, and the move is turned into rotation.
            if (Trackballing && !e.Handled)
            {
                var p = e.GetPosition(Viewport);
                this.RefreshToolTip(p, null);
                ContinueDrag(p);
            }
            else
            {
                // Picking only happens when something will use the result: a move listener, a
                // crosshair brush, or a template for visible tooltips.
                if (SeriesMouseMove != null || PointMarkerMouseMove != null || CrosshairBrush != null || (ToolTipTemplate != null && ToolTipVisibility == System.Windows.Visibility.Visible))
                {
                    var position = e.GetPosition(Viewport);
                    SurfaceChart3DMouseHit hit = this.Pick(position);
                    this.RefreshCrosshair(hit);
                    this.RefreshToolTip(position, hit);
                    if (hit != null)
                        if (hit.Item != null)
                            OnPointMarkerMouseMove(new Chart3DMouseEventArgs(e, hit.HitUnscaled, hit.Item));
                        else
                            OnSeriesMouseMove(new Chart3DMouseEventArgs(e, hit.HitUnscaled));
                }
            }
        }

        // Builds a new data context each call. When there is no hit, Location is an all-NaN point.
        private void RefreshToolTip(System.Windows.Point position, SurfaceChart3DMouseHit hit)
        {
            ToolTipElement.Content = new SurfaceChartToolTipDataContext { Location = hit != null ? hit.HitUnscaled : new Media3D.Point3D(double.NaN, double.NaN, double.NaN) };
            // Here show is true when the tooltip must be hidden: no template, no hit, or
            // ToolTipVisibility not Visible. In that case the tooltip is collapsed and closed and
            // the position is left alone.
            bool show = this.ToolTipTemplate == null || hit == null || this.ToolTipVisibility != System.Windows.Visibility.Visible;
            ToolTipElement.Visibility = show ? System.Windows.Visibility.Collapsed : System.Windows.Visibility.Visible;
            ToolTipElement.IsOpen = !show;
            if (show)
                return;

            double x = position.X + this.ToolTipHorizontalOffset;
            double y = position.Y + this.ToolTipVerticalOffset;
            // When the system's menu drop alignment setting is on, the tooltip width is added to
            // the horizontal offset. UpdateLayout is needed first so that DesiredSize is current.
            if (System.Windows.SystemParameters.MenuDropAlignment)
            {
                ToolTipElement.UpdateLayout();
                x += ToolTipElement.DesiredSize.Width;
            }

            ToolTipElement.HorizontalOffset = x;
            ToolTipElement.VerticalOffset = y;
        }

        // With no CrosshairBrush, nothing is cleared or drawn. Otherwise the old lines are always
        // removed first, so a null hit, as on mouse leave, simply erases them.
        private void RefreshCrosshair(SurfaceChart3DMouseHit hit)
        {
            if (this.CrosshairBrush == null)
                return;

            var geometry = this.CrosshairModel.Geometry as Media3D.MeshGeometry3D;
            geometry.Positions.Clear();
            geometry.TriangleIndices.Clear();
            geometry.Normals.Clear();
            geometry.TextureCoordinates.Clear();

            if (hit != null && this.CrosshairThickness > 0)
            {
                // The thickness is divided by 512, the same width as the ramp bitmap in
                // RefreshCrosshairRamp. A CrosshairThickness of 1 becomes about 0.00195 in
                // unit-cube coordinates.
                double thickness = this.CrosshairThickness / 512;
                // The X and Y crosshairs are lines across the unit cube from 0 to 1 that pass
                // through the scaled hit point. For example, a hit at scaled Y 0.3 and Z 0.6 draws
                // the X line from (0, 0.3, 0.6) to (1, 0.3, 0.6).
                if ((this.CrosshairAxes & AxisFlags3D.X) == AxisFlags3D.X)
                    MeshUtil.Line(geometry, new Media3D.Point3D(0, hit.HitScaled.Y, hit.HitScaled.Z), new Media3D.Point3D(1, hit.HitScaled.Y, hit.HitScaled.Z), thickness);

                if ((this.CrosshairAxes & AxisFlags3D.Y) == AxisFlags3D.Y)
                    MeshUtil.Line(geometry, new Media3D.Point3D(hit.HitScaled.X, 0, hit.HitScaled.Z), new Media3D.Point3D(hit.HitScaled.X, 1, hit.HitScaled.Z), thickness);
            }

            // The Z crosshair is shown as a ramp brush keyed to the unscaled Z value rather than
            // as a mesh line. NaN clears the ramp when there is no hit or Z is not in
            // CrosshairAxes.
            double value = hit != null && (this.CrosshairAxes & AxisFlags3D.Z) == AxisFlags3D.Z ? hit.HitUnscaled.Z : double.NaN;
            this.RefreshCrosshairRamp(value);
        }

        /// <summary>
        /// Called when the left mouse button is released over the control.
        /// </summary>
        /// <param name="e">Event data for the event.</param>
        protected override void OnMouseLeftButtonUp(System.Windows.Input.MouseButtonEventArgs e)
        {
            base.OnMouseLeftButtonUp(e);

            // Ends any drag before picking, so a release after a rotation still raises the up
            // events for whatever lies under the pointer.
            Trackballing = false;
            System.Windows.VisualStateManager.GoToState(this, IdleStateName, true);
            base.ReleaseMouseCapture();

            if (SeriesMouseUp != null || PointMarkerMouseUp != null)
            {
                SurfaceChart3DMouseHit hit = this.Pick(e.GetPosition(Viewport));
                if (hit != null)
                    if (hit.Item != null)
                        OnPointMarkerMouseUp(new Chart3DMouseButtonEventArgs(e, hit.HitUnscaled, hit.Item));
                    else
                        OnSeriesMouseUp(new Chart3DMouseButtonEventArgs(e, hit.HitUnscaled));
            }
        }

        protected override void OnKeyDown(System.Windows.Input.KeyEventArgs e)
        {
            base.OnKeyDown(e);

            if (!e.Handled)
            {
                switch (e.Key)
                {
                    case System.Windows.Input.Key.Left:
                        // Each arrow key turns the chart 5 degrees: Left and Right about the Y
                        // axis, Up and Down about the X axis. The composed Trackball becomes the
                        // new Rotation.
                        MoveTrackball(new Media3D.Quaternion(new Media3D.Vector3D(0, 1, 0), -5));
                        this.Rotation = new Media3D.QuaternionRotation3D(Trackball);
                        e.Handled = true;
                        break;

                    case System.Windows.Input.Key.Right:
                        MoveTrackball(new Media3D.Quaternion(new Media3D.Vector3D(0, 1, 0), 5));
                        this.Rotation = new Media3D.QuaternionRotation3D(Trackball);
                        e.Handled = true;
                        break;
                        
                    case System.Windows.Input.Key.Up:
                        MoveTrackball(new Media3D.Quaternion(new Media3D.Vector3D(1, 0, 0), -5));
                        this.Rotation = new Media3D.QuaternionRotation3D(Trackball);
                        e.Handled = true;
                        break;

                    case System.Windows.Input.Key.Down:
                        MoveTrackball(new Media3D.Quaternion(new Media3D.Vector3D(1, 0, 0), 5));
                        this.Rotation = new Media3D.QuaternionRotation3D(Trackball);
                        e.Handled = true;
                        break;
                }
            }
        }

        /// <summary>
        /// Called when the mouse enters the control.
        /// </summary>
        /// <param name="e">Event data for the event.</param>
        protected override void OnMouseEnter(System.Windows.Input.MouseEventArgs e)
        {
            base.OnMouseEnter(e);

            System.Windows.VisualStateManager.GoToState(this, MouseOverStateName, true);
        }

        /// <summary>
        /// Called when the mouse leaves the control.
        /// </summary>
        /// <param name="e">Event data for the event.</param>
        protected override void OnMouseLeave(System.Windows.Input.MouseEventArgs e)
        {
            base.OnMouseLeave(e);

            // Leaving the control closes the tooltip and erases the crosshair, since no further
            // moves will arrive to update them.
            ToolTipElement.IsOpen = false;
            this.RefreshCrosshair(null);
            System.Windows.VisualStateManager.GoToState(this, NormalStateName, true);
        }

        /// <summary>
        /// Called when the mouse wheel is rotated over the control.
        /// </summary>
        /// <param name="e">Event data for the event.</param>
        protected override void OnMouseWheel(System.Windows.Input.MouseWheelEventArgs e)
        {
            base.OnMouseWheel(e);
            // One standard wheel notch of 120 changes Scale by 0.1. ChangeScale keeps the result
            // between 0.2 and 1.5.
            this.ChangeScale((e.Delta / 1200.0));
        }

        private void RefreshLighting()
        {
            // The clamped intensity is split between the two lights so that their grey levels add
            // to about 255. The default 0.5 gives a diffuse level of 127, because the byte cast
            // truncates 127.5, and an ambient level of 128.
            byte l = (byte)(MathUtil.Clamp(this.LightIntensity, 0, 1) * 255);
            byte a = (byte)(255 - l);
            
            if (DiffuseLight != null)
            {
                DiffuseLight.Color = System.Windows.Media.Color.FromArgb(255, l, l, l);
                DiffuseLight.Direction = this.LightDirection;
            }

            if (AmbientLight != null)
                AmbientLight.Color = System.Windows.Media.Color.FromArgb(255, a, a, a);
        }

        // Requires ChartModel.Transform to be a Transform3DGroup with at least three children.
        // Index 1 receives the ActualAspect scale and index 2 receives Rotation.
        protected virtual void RefreshChartTransform()
        {
            if (ChartModel == null)
                return;
            
            Media3D.Transform3DGroup group = ChartModel.Transform as Media3D.Transform3DGroup;
            Media3D.ScaleTransform3D scale = group.Children[1] as Media3D.ScaleTransform3D;
            Media3D.RotateTransform3D rotate = group.Children[2] as Media3D.RotateTransform3D;
            if (rotate != null)
                rotate.Rotation = this.Rotation;
            if (scale != null)
            {
                scale.ScaleX = this.ActualAspect.X;
                scale.ScaleY = this.ActualAspect.Y;
                scale.ScaleZ = this.ActualAspect.Z;
            }

            RefreshAxes();
        }

        // Builds the cube walls facing away from the viewer plus rim strips along their outer
        // edges. visibleSides chooses, for each axis, whether the wall sits at 0 or at 1 +
        // FaceOffset.
        private Media3D.MeshGeometry3D GetAxisGeometry(Side3D visibleSides)
        {
            // FaceOffset extends faces at coordinate 1 to 1.00003, placing those walls just
            // outside the unit cube.
            const double FaceOffset = 0.00003;

            bool left = (visibleSides & Side3D.Left) > 0;
            bool right = (visibleSides & Side3D.Right) > 0;
            bool front = (visibleSides & Side3D.Front) > 0;
            bool back = (visibleSides & Side3D.Back) > 0;
            bool top = (visibleSides & Side3D.Top) > 0;
            bool bottom = (visibleSides & Side3D.Bottom) > 0;

            var geometry = new Media3D.MeshGeometry3D();

            if (left)
                MeshUtil.Face(geometry, new Media3D.Point3D(0, 0, 1 + FaceOffset), new Media3D.Point3D(0, 0, 0), new Media3D.Point3D(0, 1 + FaceOffset, 0), new Media3D.Point3D(0, 1 + FaceOffset, 1 + FaceOffset));
            else
                MeshUtil.Face(geometry, new Media3D.Point3D(1 + FaceOffset, 1 + FaceOffset, 1 + FaceOffset), new Media3D.Point3D(1 + FaceOffset, 1 + FaceOffset, 0), new Media3D.Point3D(1 + FaceOffset, 0, 0), new Media3D.Point3D(1 + FaceOffset, 0, 1 + FaceOffset));

            if (top)
                MeshUtil.Face(geometry, new Media3D.Point3D(1 + FaceOffset, 0, 1 + FaceOffset), new Media3D.Point3D(1 + FaceOffset, 0, 0), new Media3D.Point3D(0, 0, 0), new Media3D.Point3D(0, 0, 1 + FaceOffset));
            else
                MeshUtil.Face(geometry, new Media3D.Point3D(0, 1 + FaceOffset, 1 + FaceOffset), new Media3D.Point3D(0, 1 + FaceOffset, 0), new Media3D.Point3D(1 + FaceOffset, 1 + FaceOffset, 0), new Media3D.Point3D(1 + FaceOffset, 1 + FaceOffset, 1 + FaceOffset));

            if (back)
                MeshUtil.Face(geometry, new Media3D.Point3D(0, 1 + FaceOffset, 0), new Media3D.Point3D(0, 0, 0), new Media3D.Point3D(1 + FaceOffset, 0, 0), new Media3D.Point3D(1 + FaceOffset, 1 + FaceOffset, 0));
            else
                MeshUtil.Face(geometry, new Media3D.Point3D(0, 0, 1 + FaceOffset), new Media3D.Point3D(0, 1 + FaceOffset, 1 + FaceOffset), new Media3D.Point3D(1 + FaceOffset, 1 + FaceOffset, 1 + FaceOffset), new Media3D.Point3D(1 + FaceOffset, 0, 1 + FaceOffset));

            // Each pair of chosen sides gets two rim faces, strips widened by the
            // ActualRimThickness values. These strips lie in the planes of the drawn walls and
            // extend past the cube's edge.
            if (left && bottom)
            {
                MeshUtil.Face(geometry, new Media3D.Point3D(0 - this.ActualRimThicknessX, 0, 1 + FaceOffset), new Media3D.Point3D(0 - this.ActualRimThicknessX, 0, 0), new Media3D.Point3D(0, 0, 0), new Media3D.Point3D(0, 0, 1 + FaceOffset));
                MeshUtil.Face(geometry, new Media3D.Point3D(1 + FaceOffset, 1 + FaceOffset, 1 + FaceOffset), new Media3D.Point3D(1 + FaceOffset, 1 + FaceOffset, 0), new Media3D.Point3D(1 + FaceOffset, 1 + FaceOffset + this.ActualRimThicknessY, 0), new Media3D.Point3D(1 + FaceOffset, 1 + FaceOffset + this.ActualRimThicknessY, 1 + FaceOffset));
            }
            if (left && top)
            {
                MeshUtil.Face(geometry, new Media3D.Point3D(0, 1 + FaceOffset, 1 + FaceOffset), new Media3D.Point3D(0, 1 + FaceOffset, 0), new Media3D.Point3D(0 - this.ActualRimThicknessY, 1 + FaceOffset, 0), new Media3D.Point3D(0 - this.ActualRimThicknessY, 1 + FaceOffset, 1 + FaceOffset));
                MeshUtil.Face(geometry, new Media3D.Point3D(1 + FaceOffset, 0 - this.ActualRimThicknessY, 1 + FaceOffset), new Media3D.Point3D(1 + FaceOffset, 0 - this.ActualRimThicknessY, 0), new Media3D.Point3D(1 + FaceOffset, 0, 0), new Media3D.Point3D(1 + FaceOffset, 0, 1 + FaceOffset));
            }
            if (left && front)
            {
                MeshUtil.Face(geometry, new Media3D.Point3D(1 + FaceOffset, 0, 1 + FaceOffset + this.ActualRimThicknessZ), new Media3D.Point3D(1 + FaceOffset, 0, 1 + FaceOffset), new Media3D.Point3D(1 + FaceOffset, 1 + FaceOffset, 1 + FaceOffset), new Media3D.Point3D(1 + FaceOffset, 1 + FaceOffset, 1 + FaceOffset + this.ActualRimThicknessZ));
                MeshUtil.Face(geometry, new Media3D.Point3D(0 - this.ActualRimThicknessX, 0, 0), new Media3D.Point3D(0 - this.ActualRimThicknessX, 1 + FaceOffset, 0), new Media3D.Point3D(0, 1 + FaceOffset, 0), new Media3D.Point3D(0, 0, 0));
            }
            if (left && back)
            {
                MeshUtil.Face(geometry, new Media3D.Point3D(1 + FaceOffset, 0, 0), new Media3D.Point3D(1 + FaceOffset, 0, 0 - this.ActualRimThicknessZ), new Media3D.Point3D(1 + FaceOffset, 1 + FaceOffset, 0 - this.ActualRimThicknessZ), new Media3D.Point3D(1 + FaceOffset, 1 + FaceOffset, 0));
                MeshUtil.Face(geometry, new Media3D.Point3D(0 - this.ActualRimThicknessX, 1 + FaceOffset, 1 + FaceOffset), new Media3D.Point3D(0 - this.ActualRimThicknessX, 0, 1 + FaceOffset), new Media3D.Point3D(0, 0, 1 + FaceOffset), new Media3D.Point3D(0, 1 + FaceOffset, 1 + FaceOffset));
            }
            if (right && bottom)
            {
                MeshUtil.Face(geometry, new Media3D.Point3D(1 + FaceOffset, 0, 1 + FaceOffset), new Media3D.Point3D(1 + FaceOffset, 0, 0), new Media3D.Point3D(1 + FaceOffset + this.ActualRimThicknessX, 0, 0), new Media3D.Point3D(1 + FaceOffset + this.ActualRimThicknessX, 0, 1 + FaceOffset));
                MeshUtil.Face(geometry, new Media3D.Point3D(0, 1 + FaceOffset + this.ActualRimThicknessY, 1 + FaceOffset), new Media3D.Point3D(0, 1 + FaceOffset + this.ActualRimThicknessY, 0), new Media3D.Point3D(0, 1 + FaceOffset, 0), new Media3D.Point3D(0, 1 + FaceOffset, 1 + FaceOffset));
            }
            if (right && top)
            {
                MeshUtil.Face(geometry, new Media3D.Point3D(1 + FaceOffset + this.ActualRimThicknessX, 1 + FaceOffset, 1 + FaceOffset), new Media3D.Point3D(1 + FaceOffset + this.ActualRimThicknessX, 1 + FaceOffset, 0), new Media3D.Point3D(1 + FaceOffset, 1 + FaceOffset, 0), new Media3D.Point3D(1 + FaceOffset, 1 + FaceOffset, 1 + FaceOffset));
                MeshUtil.Face(geometry, new Media3D.Point3D(0, 0, 1 + FaceOffset), new Media3D.Point3D(0, 0, 0), new Media3D.Point3D(0, 0 - this.ActualRimThicknessY, 0), new Media3D.Point3D(0, 0 - this.ActualRimThicknessY, 1 + FaceOffset));
            }
            if (right && front)
            {
                MeshUtil.Face(geometry, new Media3D.Point3D(0, 1 + FaceOffset, 1 + FaceOffset + this.ActualRimThicknessZ), new Media3D.Point3D(0, 1 + FaceOffset, 1 + FaceOffset), new Media3D.Point3D(0, 0, 1 + FaceOffset), new Media3D.Point3D(0, 0, 1 + FaceOffset + this.ActualRimThicknessZ));
                MeshUtil.Face(geometry, new Media3D.Point3D(1 + FaceOffset, 0, 0), new Media3D.Point3D(1 + FaceOffset, 1 + FaceOffset, 0), new Media3D.Point3D(1 + FaceOffset + this.ActualRimThicknessY, 1 + FaceOffset, 0), new Media3D.Point3D(1 + FaceOffset + this.ActualRimThicknessY, 0, 0));
            }
            if (right && back)
            {
                MeshUtil.Face(geometry, new Media3D.Point3D(0, 1 + FaceOffset, 0), new Media3D.Point3D(0, 1 + FaceOffset, 0 - this.ActualRimThicknessZ), new Media3D.Point3D(0, 0, 0 - this.ActualRimThicknessZ), new Media3D.Point3D(0, 0, 0));
                MeshUtil.Face(geometry, new Media3D.Point3D(1 + FaceOffset, 1 + FaceOffset, 1 + FaceOffset), new Media3D.Point3D(1 + FaceOffset, 0, 1 + FaceOffset), new Media3D.Point3D(1 + FaceOffset + this.ActualRimThicknessX, 0, 1 + FaceOffset), new Media3D.Point3D(1 + FaceOffset + this.ActualRimThicknessX, 1 + FaceOffset, 1 + FaceOffset));
            }
            if (back && bottom)
            {
                MeshUtil.Face(geometry, new Media3D.Point3D(0, 0, 0), new Media3D.Point3D(0, 0, 0 - this.ActualRimThicknessZ), new Media3D.Point3D(1 + FaceOffset, 0, 0 - this.ActualRimThicknessZ), new Media3D.Point3D(1 + FaceOffset, 0, 0));
                MeshUtil.Face(geometry, new Media3D.Point3D(0, 1 + FaceOffset + this.ActualRimThicknessY, 1 + FaceOffset), new Media3D.Point3D(0, 1 + FaceOffset, 1 + FaceOffset), new Media3D.Point3D(1 + FaceOffset, 1 + FaceOffset, 1 + FaceOffset), new Media3D.Point3D(1 + FaceOffset, 1 + FaceOffset + this.ActualRimThicknessY, 1 + FaceOffset));
            }
            if (back && top)
            {
                MeshUtil.Face(geometry, new Media3D.Point3D(1 + FaceOffset, 1 + FaceOffset, 0), new Media3D.Point3D(1 + FaceOffset, 1 + FaceOffset, 0 - this.ActualRimThicknessZ), new Media3D.Point3D(0, 1 + FaceOffset, 0 - this.ActualRimThicknessZ), new Media3D.Point3D(0, 1 + FaceOffset, 0));
                MeshUtil.Face(geometry, new Media3D.Point3D(0, 0, 1 + FaceOffset), new Media3D.Point3D(0, 0 - this.ActualRimThicknessY, 1 + FaceOffset), new Media3D.Point3D(1 + FaceOffset, 0 - this.ActualRimThicknessY, 1 + FaceOffset), new Media3D.Point3D(1 + FaceOffset, 0, 1 + FaceOffset));
            }
            if (front && bottom)
            {
                MeshUtil.Face(geometry, new Media3D.Point3D(0, 0, 1 + FaceOffset + this.ActualRimThicknessZ), new Media3D.Point3D(0, 0, 1 + FaceOffset), new Media3D.Point3D(1 + FaceOffset, 0, 1 + FaceOffset), new Media3D.Point3D(1 + FaceOffset, 0, 1 + FaceOffset + this.ActualRimThicknessZ));
                MeshUtil.Face(geometry, new Media3D.Point3D(0, 1 + FaceOffset, 0), new Media3D.Point3D(0, 1 + FaceOffset + this.ActualRimThicknessY, 0), new Media3D.Point3D(1 + FaceOffset, 1 + FaceOffset + this.ActualRimThicknessY, 0), new Media3D.Point3D(1 + FaceOffset, 1 + FaceOffset, 0));
            }
            if (front && top)
            {
                MeshUtil.Face(geometry, new Media3D.Point3D(1 + FaceOffset, 1 + FaceOffset, 1 + FaceOffset + this.ActualRimThicknessZ), new Media3D.Point3D(1 + FaceOffset, 1 + FaceOffset, 1 + FaceOffset), new Media3D.Point3D(0, 1 + FaceOffset, 1 + FaceOffset), new Media3D.Point3D(0, 1 + FaceOffset, 1 + FaceOffset + this.ActualRimThicknessZ));
                MeshUtil.Face(geometry, new Media3D.Point3D(0, 0 - this.ActualRimThicknessY, 0), new Media3D.Point3D(0, 0, 0), new Media3D.Point3D(1 + FaceOffset, 0, 0), new Media3D.Point3D(1 + FaceOffset, 0 - this.ActualRimThicknessY, 0));
            }

            return geometry;
        }

        /// <summary>
        /// Refreshes the axes.
        /// </summary>
        public virtual void RefreshAxes()
        {
            // All six paths, the overlay and AxisModel must exist. Otherwise nothing is cleared or
            // redrawn.
            if (Overlay == null || XGridPath == null || YGridPath == null || ZGridPath == null || XAxisPath == null || YAxisPath == null || ZAxisPath == null || AxisModel == null)
                return;

            var matrix = ModelToViewportMatrix();

            // Projects the eight unit-cube corners to viewport pixels. Each name lists which of
            // the unit steps I (x), J (y) and K (z) the corner includes; O is the origin.
            var O = SurfaceChartMatrixUtil.ModelToViewport(matrix, 0, 0, 0);
            var OK = SurfaceChartMatrixUtil.ModelToViewport(matrix, 0, 0, 1);
            var OJ = SurfaceChartMatrixUtil.ModelToViewport(matrix, 0, 1, 0);
            var OJK = SurfaceChartMatrixUtil.ModelToViewport(matrix, 0, 1, 1);
            var I = SurfaceChartMatrixUtil.ModelToViewport(matrix, 1, 0, 0);
            var IK = SurfaceChartMatrixUtil.ModelToViewport(matrix, 1, 0, 1);
            var IJ = SurfaceChartMatrixUtil.ModelToViewport(matrix, 1, 1, 0);
            var IJK = SurfaceChartMatrixUtil.ModelToViewport(matrix, 1, 1, 1);

            // Each comparison weighs the screen-space signed area of a triangle on one face
            // against one on the opposite face. The winding of the result tells which of the two
            // faces turns toward the camera, and 1 or 0 records which side wins.
            var left = SignedArea(O, OK, OJ) < SignedArea(IJ, IK, I) ? 1 : 0;
            var bottom = SignedArea(O, I, IK) < SignedArea(IJK, IJ, OJ) ? 1 : 0;
            var back = SignedArea(O, OJ, IJ) < SignedArea(IJK, OJK, OK) ? 1 : 0;

            // peak holds, for each axis, the 0-or-1 coordinate used as the fixed coordinates of
            // the other axes' origins below. For example, the X axis runs from (0, peak.Y,
            // peak.Z).
            var peak = new Media3D.Point3D(left, bottom, back);

            // Clears labels and gives every path a fresh GeometryGroup, so the renderers below
            // append into empty groups rather than to the previous frame's lines.
            this.Overlay.Children.Clear();
            this.XGridPath.Data = new System.Windows.Media.GeometryGroup();
            this.YGridPath.Data = new System.Windows.Media.GeometryGroup();
            this.ZGridPath.Data = new System.Windows.Media.GeometryGroup();
            this.XAxisPath.Data = new System.Windows.Media.GeometryGroup();
            this.YAxisPath.Data = new System.Windows.Media.GeometryGroup();
            this.ZAxisPath.Data = new System.Windows.Media.GeometryGroup();

            Side3D sides = (left == 0 ? Side3D.Left : Side3D.Right) | (back != 0 ? Side3D.Front : Side3D.Back) | (bottom == 0 ? Side3D.Top : Side3D.Bottom);
            this.AxisModel.Geometry = this.GetAxisGeometry(sides);

            // Each renderer gets an origin, its axis direction and two gridline directions
            // pointing into the cube, away from the chosen walls. Its output geometry goes into
            // that axis's path groups.
            var xAxis = CreateAxisRenderer(
                Implementation.ActualXAxis, 
                matrix,
                new Media3D.Point3D(0, peak.Y, peak.Z),
                new Media3D.Vector3D(1, 0, 0), 
                new Media3D.Vector3D(0, bottom == 0 ? 1 : -1, 0), 
                new Media3D.Vector3D(0, 0, back == 0 ? 1 : -1), 
                (System.Windows.Media.GeometryGroup)XAxisPath.Data, 
                (System.Windows.Media.GeometryGroup)XGridPath.Data);

            var yAxis = CreateAxisRenderer(
                Implementation.ActualYAxis, 
                matrix,
                new Media3D.Point3D(peak.X, 0, peak.Z), 
                new Media3D.Vector3D(0, 1, 0), 
                new Media3D.Vector3D(left == 0 ? 1 : -1, 0, 0), 
                new Media3D.Vector3D(0, 0, back == 0 ? 1 : -1), 
                (System.Windows.Media.GeometryGroup)YAxisPath.Data, 
                (System.Windows.Media.GeometryGroup)YGridPath.Data);

            var zAxis = CreateAxisRenderer(
                Implementation.ActualZAxis, 
                matrix,
                new Media3D.Point3D(peak.X, peak.Y, 0), 
                new Media3D.Vector3D(0, 0, 1), 
                new Media3D.Vector3D(left == 0 ? 1 : -1, 0, 0), 
                new Media3D.Vector3D(0, bottom == 0 ? 1 : -1, 0), 
                (System.Windows.Media.GeometryGroup)ZAxisPath.Data, 
                (System.Windows.Media.GeometryGroup)ZGridPath.Data);
            
            // All three renderers are initialized before RenderAxisLines and before any renders
            // its axis.
            xAxis.Initialize();
            yAxis.Initialize();
            zAxis.Initialize();
            
            AxisRenderer3D.RenderAxisLines(this, matrix, sides);
            
            zAxis.RenderAxis();
            xAxis.RenderAxis();
            yAxis.RenderAxis();

            // Runs last, because collisions can only be found once every axis has added its labels
            // to the overlay.
            this.RemoveOverlappingLabels();
        }

        private AxisRenderer3D CreateAxisRenderer(SurfaceChartAxis scale, Media3D.Matrix3D projection, Media3D.Point3D o, Media3D.Vector3D d, Media3D.Vector3D t0, Media3D.Vector3D t1, System.Windows.Media.GeometryGroup axisGeometry, System.Windows.Media.GeometryGroup gridGeometry)
        {
            return new AxisRenderer3D
            {
                Scale = scale,
                Projection = projection,
                Origin = o,
                AxisDirection = d,
                GridlineDirection0 = t0,
                GridlineDirection1 = t1,
                AxesGeometry = axisGeometry,
                GridGeometry = gridGeometry,
                Overlay = Overlay,
                ActualRimThickness = new Media3D.Vector3D(this.ActualRimThicknessX, this.ActualRimThicknessY, this.ActualRimThicknessZ),
                RenderSize = RenderSize
            };
        }

        // Draws a 512-by-1 bitmap holding a single vertical line at the Z value's scaled position,
        // and uses it as the CrosshairRamp brush. For example, a scaled value of 0.25 puts the
        // line at x = 128. NaN clears the brush.
        private void RefreshCrosshairRamp(double value)
        {
            if (double.IsNaN(value))
            {
                this.CrosshairRamp = null;
                return;
            }

            var visual = new System.Windows.Media.DrawingVisual();
            var context = visual.RenderOpen();

            const int res = 512;
            var bounds = new System.Windows.Rect(0, 0, res, 1);

            if (this.CrosshairThickness > 0)
            {
                var pen = new System.Windows.Media.Pen(this.CrosshairBrush, this.CrosshairThickness);
                double x = res * Implementation.ActualZAxis.GetScaledValue(value);
                context.DrawLine(pen, new System.Windows.Point(x, bounds.Top), new System.Windows.Point(x, bounds.Bottom));
            }

            context.Close();

            var image = new System.Windows.Media.Imaging.RenderTargetBitmap(res, 1, 0, 0, System.Windows.Media.PixelFormats.Default);
            image.Render(visual);

            this.CrosshairRamp = new System.Windows.Media.ImageBrush(image)
            {
                ViewportUnits = System.Windows.Media.BrushMappingMode.Absolute,
            };
        }

        protected System.Windows.Media.Brush CrosshairRamp
        {
            get { return this._CrosshairRamp; }
            set
            {
                // This is a reference comparison; setting the same brush again raises no
                // notification.
                if (this.CrosshairRamp == value)
                    return;

                var oldValue = this.CrosshairRamp;
                this._CrosshairRamp = value;
                OnPropertyUpdated(new PropertyChangedEventArgs<System.Windows.Media.Brush>(XamChart3D.CrosshairRampPropertyName, oldValue, value));
            }
        }

        void IChart3DView.RefreshAxes()
        {
            RefreshAxes();
        }

        private void UpdateActualRimThickness()
        {
            // Divides by each aspect component so the rim keeps the same world width after the
            // chart's scale transform. For example, RimThickness 0.015 with aspect X 1.5 gives
            // 0.01 in model units, which scales back to 0.015. Max keeps negative results at 0.
            this.ActualRimThicknessX = System.Math.Max(0, this.RimThickness / this.ActualAspect.X);
            this.ActualRimThicknessY = System.Math.Max(0, this.RimThickness / this.ActualAspect.Y);
            this.ActualRimThicknessZ = System.Math.Max(0, this.RimThickness / this.ActualAspect.Z);
        }

        // Every locally defined property change and every CrosshairRamp change is re-raised as
        // PropertyChanged. A RimThickness change also recomputes the rim sizes and redraws the
        // axes.
        protected internal virtual void OnPropertyUpdated(System.ComponentModel.PropertyChangedEventArgs e)
        {
            this.OnPropertyChanged(e.PropertyName);
            if (e.PropertyName == RimThicknessPropertyName)
            {
                this.UpdateActualRimThickness();
                this.RefreshAxes();
            }
        }

        // Fits a sphere of radius r around the aspect box into the view. For example, aspect (1,
        // 1, 1) gives r ≈ 0.866. Perspective 0.5 gives a 55° angle, near ≈ 1.010 and far ≈ 2.742,
        // and the camera sits at z ≈ 1.876.
        private void RefreshCamera()
        {
            if (Viewport == null)
                return;

            double r = this.ActualAspect.Length * 0.5;
            // A NaN Perspective counts as 0. The clamp keeps it between 0.001 and 1, so the base
            // field of view is between 0.11 and 110 degrees.
            double p = MathUtil.Clamp(double.IsNaN(this.Perspective) ? 0 : this.Perspective, 0.001, 1);
            double fov1 = 110.0 * p;
            double dnear = r * ((1 / System.Math.Sin(MathUtil.Radians(fov1) / 2)) - 1);
            double dfar = dnear + (2 * r);

            var camera = Viewport.Camera as Media3D.PerspectiveCamera;

            // Scale zooms by narrowing the field of view. With 55° and Scale 0.8, the camera gets
            // 68.75°. The result is kept between 0 and 180.
            double fov2 = fov1 / this.Scale;
            fov2 = System.Math.Max(0, System.Math.Min(180, fov2));
            if (camera == null)
            {
                camera = new Media3D.PerspectiveCamera(new Media3D.Point3D(0, 0, 0), this.LookDirection, this.UpDirection, fov2);
                Viewport.Camera = camera;
            }

            // A frozen camera cannot be modified, so its position and planes are left as they are.
            if (!camera.IsFrozen)
            {
                camera.Position = new Media3D.Point3D(0, 0, 0.5 * (dnear + dfar));
                camera.FieldOfView = fov2;
                camera.NearPlaneDistance = dnear;
                camera.FarPlaneDistance = dfar;
            }

            RefreshAxes();
        }

        private void InitializeAxisModel()
        {
            if (ChartModel == null)
                return;

            this.AxisModel = new Media3D.GeometryModel3D
            {
                Geometry = new Media3D.MeshGeometry3D()
            };

            // The wall material is bound to CubeMaterial, so changing that property restyles the
            // walls without a RefreshAxes call.
            System.Windows.Data.BindingOperations.SetBinding(
                AxisModel, 
                Media3D.GeometryModel3D.MaterialProperty, 
                new System.Windows.Data.Binding(XamChart3D.CubeMaterialProperty.Name) { Source = this });

            ChartModel.Children.Add(AxisModel);
        }

        protected virtual SurfaceChart3DMouseHit Pick(System.Windows.Point mousePosition)
        {
            // Returns no hit, so the pick-driven events, crosshair and tooltip stay inactive in
            // this class. Overrides supply the real hit test.
            return null; 
        }

        /// <summary>
        /// Called when the control receives the input focus.
        /// </summary>
        /// <param name="e">Event data for the event.</param>
        protected override void OnGotFocus(System.Windows.RoutedEventArgs e)
        {
            base.OnGotFocus(e);
            System.Windows.VisualStateManager.GoToState(this, FocusedStateName, true);
        }

        /// <summary>
        /// Called when the control loses the input focus.
        /// </summary>
        /// <param name="e">Event data for the event.</param>
        protected override void OnLostFocus(System.Windows.RoutedEventArgs e)
        {
            base.OnLostFocus(e);
            System.Windows.VisualStateManager.GoToState(this, UnfocusedStateName, true);
        }

        // True between a StartDrag that landed inside the trackball circle and the matching button
        // release or manipulation end.
        private bool Trackballing { get; set; }
        // The accumulated rotation being built by drags and arrow keys. It holds the NaN sentinel
        // from OnCreateImplementation until the first drag or key press.
        private Media3D.Quaternion Trackball { get; set; }
        private Media3D.Vector3D TrackballStart { get; set; }

        // Returns the sum of the squares of its arguments, with no square root. For example, (0.6,
        // 0.8, 0) gives 1.
        private static double Hypot(params double[] a)
        {
            double t = 0;
            for (int i = 0; i < a.Length; i++)
                t += a[i] * a[i];
            return t;
        }

        // An axis-angle rotation becomes a unit quaternion from half the angle. For example, 90°
        // about Y gives (0, 0.7071, 0, 0.7071). Any other Rotation3D type, and null, falls back to
        // identity.
        private Media3D.Quaternion QuaternionFromRotation(Media3D.Rotation3D rotation)
        {
            if (rotation is Media3D.QuaternionRotation3D)
                return ((Media3D.QuaternionRotation3D)rotation).Quaternion;
            if (rotation is Media3D.AxisAngleRotation3D)
            {
                var r = (Media3D.AxisAngleRotation3D)rotation;
                var a = r.Axis;
                a.Normalize();
                double sa = System.Math.Sin(MathUtil.Radians(r.Angle) / 2);
                return new Media3D.Quaternion(a.X * sa, a.Y * sa, a.Z * sa, System.Math.Cos(MathUtil.Radians(r.Angle) / 2));
            }
            return Media3D.Quaternion.Identity;
        }

        private void MoveTrackball(Media3D.Quaternion move)
        {
            // When Trackball still equals the all-NaN sentinel, it is first seeded from the
            // current Rotation, so keyboard turns continue from the displayed orientation.
            if (Trackball.Equals(DefaultQuaternion))
                Trackball = QuaternionFromRotation(Rotation);
            Trackball = move * Trackball;
        }

        private Media3D.Quaternion DefaultQuaternion { get; set; }

        public System.Windows.Rect ViewportRect
        {
            // Reads the viewport's actual size, so it needs the template's Viewport to be present.
            get { return new System.Windows.Rect(0, 0, Viewport.ActualWidth, Viewport.ActualHeight); }
        }

        private Media3D.Matrix3D ModelToViewportMatrix()
        {
            if (Viewport == null)
                return Media3D.Matrix3D.Identity;

            // Builds the full model-to-pixel chain in order: the chart transform, the camera view,
            // the projection for the viewport's aspect ratio, then the scale to viewport pixels.
            // It needs ChartModel whenever Viewport exists.
            var matrix = this.ChartModel.Transform.Value;
            matrix.Append(CameraUtil.GetViewMatrix(Viewport.Camera));
            matrix.Append(CameraUtil.GetProjectionMatrix(Viewport.Camera, Viewport.ActualWidth / Viewport.ActualHeight));
            matrix.Append(CameraUtil.GetViewportScaleMatrix(0, Viewport.ActualWidth, 0, Viewport.ActualHeight));
            return matrix;
        }

        private static double SignedArea(System.Windows.Point p0, System.Windows.Point p1, System.Windows.Point p2)
        {
            // Half the 2D cross product of the two edges from p0. Its sign gives the winding
            // order. For example, (0,0), (1,0), (0,1) gives 0.5 and swapping the last two gives
            // -0.5.
            return 0.5 * ((p1.X - p0.X) * (p2.Y - p0.Y) - (p2.X - p0.X) * (p1.Y - p0.Y));
        }

        void IChart3DView.RefreshCamera()
        {
            this.RefreshCamera();
        }

        void IChart3DView.RefreshChartTransform()
        {
            this.RefreshChartTransform();
        }

        void IChart3DView.RefreshLighting()
        {
            this.RefreshLighting();
        }

        private Media3D.Vector3D LookDirection { get; set; }
        private Media3D.Vector3D UpDirection { get; set; }

        void IChart3DView.ProvideContainer(object container)
        {
            this.ProvideContainer(container);
        }

        // Empty in this class, so IChart3DView.ProvideContainer has no effect unless overridden.
        protected virtual void ProvideContainer(object container)
        {
        }

        /// <summary>
        /// Obtains or changes the axes visible in the crosshairs.
        /// </summary>
        public AxisFlags3D CrosshairAxes
        {
            get { return (AxisFlags3D)GetValue(CrosshairAxesProperty); }
            set { SetValue(CrosshairAxesProperty, (object)value); }
        }

        /// <summary>
        /// Obtains or changes the visual used for the tooltips seen in the chart.
        /// </summary>
        public System.Windows.DataTemplate ToolTipTemplate
        {
            get { return GetValue(ToolTipTemplateProperty) as System.Windows.DataTemplate; }
            set { SetValue(ToolTipTemplateProperty, value); }
        }

        /// <summary>
        /// Obtains or changes whether tooltips are seen.
        /// </summary>
        public System.Windows.Visibility ToolTipVisibility
        {
            get { return (System.Windows.Visibility)GetValue(ToolTipVisibilityProperty); }
            set { SetValue(ToolTipVisibilityProperty, (object)value); }
        }

        /// <summary>
        /// Called when a manipulation moves the mouse.
        /// </summary>
        /// <param name="e">Event data for the event.</param>
        protected override void OnManipulationDelta(System.Windows.Input.ManipulationDeltaEventArgs e)
        {
            base.OnManipulationDelta(e);

            // The previous touch point is reconstructed by subtracting this step's translation
            // from the origin. Pinch expansion is then turned into zoom, with 120 units changing
            // Scale by 1.
            if (Trackballing)
                ContinueDrag(e.ManipulationOrigin - e.DeltaManipulation.Translation);

            var matrix = e.DeltaManipulation.Expansion;
            double delta = (matrix.X + matrix.Y) / 2;
            delta /= 120;
            ChangeScale(delta);
        }

        /// <summary>
        /// Called when a manipulation starts.
        /// </summary>
        /// <param name="e">Event data for the event.</param>
        protected override void OnManipulationStarted(System.Windows.Input.ManipulationStartedEventArgs e)
        {
            base.OnManipulationStarted(e);

            StartDrag(e.ManipulationOrigin);
        }

        /// <summary>
        /// Called when a manipulation completes.
        /// </summary>
        /// <param name="e">Event data for the event.</param>
        protected override void OnManipulationCompleted(System.Windows.Input.ManipulationCompletedEventArgs e)
        {
            base.OnManipulationCompleted(e);

            Trackballing = false;
        }

        private void StartDrag(System.Windows.Point origin)
        {
            // Maps the point to coordinates from -1 to 1 across the viewport, with y pointing up.
            // For example, the centre of a 400-wide viewport gives x = 0 and the right edge gives
            // x = 1.
            double x = (2 * origin.X - this.Viewport.ActualWidth) / this.Viewport.ActualWidth;
            double y = -(2 * origin.Y - this.Viewport.ActualHeight) / this.Viewport.ActualHeight;
            double d = x * x + y * y;
            // Only presses inside the inscribed circle start a drag. A corner press, where x² + y²
            // > 1, leaves Trackballing false.
            this.Trackballing = d <= 1;
            if (Trackballing)
            {
                System.Windows.VisualStateManager.GoToState(this, DraggingStateName, true);

                // Lifts the point onto the unit hemisphere facing the viewer. Since z is the
                // square root of 1 − d, x² + y² + z² is 1 and m is 1.
                double z = System.Math.Sqrt(1 - d);
                double m = Hypot(x, y, z);
                this.TrackballStart = new Media3D.Vector3D(x / m, y / m, z / m);
                // The drag starts from the current Rotation, so earlier rotations are kept and
                // added to.
                this.Trackball = QuaternionFromRotation(this.Rotation);
            }
        }

        private void ContinueDrag(System.Windows.Point location)
        {
            double x1 = (2 * location.X - this.Viewport.ActualWidth) / this.Viewport.ActualWidth;
            double y1 = -(2 * location.Y - this.Viewport.ActualHeight) / this.Viewport.ActualHeight;
            double d1 = x1 * x1 + y1 * y1;
            // Moves that leave the trackball circle are ignored, and TrackballStart stays at the
            // last point inside it.
            if (d1 <= 1)
            {
                double z1 = System.Math.Sqrt(1 - d1);
                double m1 = Hypot(x1, y1, z1);
                var trackballEnd = new Media3D.Vector3D(x1 / m1, y1 / m1, z1 / m1);
                // The dot product is clamped to the range -1 to 1 so that rounding cannot push
                // Acos out of its domain and return NaN.
                double rotationAngle = System.Math.Acos(MathUtil.Clamp(Media3D.Vector3D.DotProduct(TrackballStart, trackballEnd), -1, 1));
                var axis = Media3D.Vector3D.CrossProduct(TrackballStart, trackballEnd);
                // A zero-length cross product means the start and end points coincide or are
                // opposite, so no axis is defined and the rotation is skipped.
                if (axis.Length > 0)
                {
                    axis.Normalize();
                    // Acos returns radians, but this quaternion constructor takes degrees, hence
                    // the conversion by 180 / π.
                    MoveTrackball(new Media3D.Quaternion(axis, 180 * rotationAngle / System.Math.PI));
                    this.Rotation = new Media3D.QuaternionRotation3D(Trackball);
                }

                // Each move rotates from the previous point rather than from the press point, so
                // the rotation builds up in small steps.
                TrackballStart = trackballEnd;
            }
        }

        private void ChangeScale(double delta)
        {
            // Keeps Scale between 0.2 and 1.5. For example, 1.45 + 0.1 is held at 1.5.
            this.Scale = System.Math.Min(1.5, System.Math.Max(0.2, this.Scale + delta));
        }

        #region Public Events

        /// <summary>
        /// Invoked when the mouse button is pressed on the series background.  
        /// </summary>
        public event System.EventHandler<Chart3DMouseButtonEventArgs> SeriesMouseDown;


        /// <summary>
        /// Invoked on mouse move over the series background.  
        /// </summary>
        public event System.EventHandler<Chart3DMouseEventArgs> SeriesMouseMove;


        /// <summary>
        /// Invoked when the mouse button is released on the series background.  
        /// </summary>
        public event System.EventHandler<Chart3DMouseButtonEventArgs> SeriesMouseUp;
        
        private void OnSeriesMouseDown(Chart3DMouseButtonEventArgs e)
        {
            if (SeriesMouseDown != null)
                SeriesMouseDown(this, e);
        }

        private void OnSeriesMouseUp(Chart3DMouseButtonEventArgs e)
        {
            if (SeriesMouseUp != null)
                SeriesMouseUp(this, e);
        }

        private void OnSeriesMouseMove(Chart3DMouseEventArgs e)
        {
            if (SeriesMouseMove != null)
                SeriesMouseMove(this, e);
        }

        /// <summary>
        /// Invoked when the mouse button is pressed on a point marker.
        /// </summary>
        public event System.EventHandler<Chart3DMouseButtonEventArgs> PointMarkerMouseDown;


        /// <summary>
        /// Invoked on mouse move over a point marker.  
        /// </summary>
        public event System.EventHandler<Chart3DMouseEventArgs> PointMarkerMouseMove;


        /// <summary>
        /// Invoked when the mouse button is released on a point marker.  
        /// </summary>
        public event System.EventHandler<Chart3DMouseButtonEventArgs> PointMarkerMouseUp;

        private void OnPointMarkerMouseDown(Chart3DMouseButtonEventArgs e)
        {
            if (PointMarkerMouseDown != null)
                PointMarkerMouseDown(this, e);
        }

        private void OnPointMarkerMouseUp(Chart3DMouseButtonEventArgs e)
        {
            if (PointMarkerMouseUp != null)
                PointMarkerMouseUp(this, e);
        }

        private void OnPointMarkerMouseMove(Chart3DMouseEventArgs e)
        {
            if (PointMarkerMouseMove != null)
                PointMarkerMouseMove(this, e);
        }

        #endregion

        /// <summary>
        /// Obtains or changes the width of a rim.
        /// </summary>
        public double RimThickness
        {
            get { return (double)GetValue(RimThicknessProperty); }
            set { SetValue(RimThicknessProperty, value); }
        }

        private double ActualRimThicknessX { get; set; }
        private double ActualRimThicknessY { get; set; }
        private double ActualRimThicknessZ { get; set; }

        /// <summary>
        /// Removes overlapping labels from the overlay.
        /// </summary>
        private void RemoveOverlappingLabels()
        {
            if (Overlay == null)
                return;

            // The collisions are copied with ToArray before removal, because removing children
            // while enumerating Overlay.Children would change the collection mid-loop.
            foreach (var element in AxisRenderer3D.GetCollisions(Overlay.Children.OfType<System.Windows.FrameworkElement>()).ToArray())
                Overlay.Children.Remove(element);
        }

        void IChart3DView.OnAxisUpdated(SurfaceChartAxis oldAxis, SurfaceChartAxis newAxis)
        {
            base.RemoveLogicalChild(oldAxis);
            base.AddLogicalChild(newAxis);
        }

        protected override System.Collections.IEnumerator LogicalChildren
        {
            get
            {
                // Reports the three actual axes as this control's logical children, matching the
                // AddLogicalChild calls in OnCreateImplementation and OnAxisUpdated.
                return (new System.Collections.ArrayList {
                    ActualXAxis,
                    ActualYAxis,
                    ActualZAxis }).GetEnumerator();
            }
        }

        /// <summary>
        /// Obtains or changes the horizontal offset of tooltips from the mouse pointer.
        /// </summary>
        public double ToolTipHorizontalOffset
        {
            get { return (double)GetValue(ToolTipHorizontalOffsetProperty); }
            set { SetValue(ToolTipHorizontalOffsetProperty, value); }
        }

        /// <summary>
        /// Obtains or changes the vertical offset of tooltips from the mouse pointer.
        /// </summary>
        public double ToolTipVerticalOffset
        {
            get { return (double)GetValue(ToolTipVerticalOffsetProperty); }
            set { SetValue(ToolTipVerticalOffsetProperty, value); }
        }
    }
}
