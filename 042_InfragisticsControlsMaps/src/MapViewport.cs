/*
 * Hosts the map's drawing surface. When the template supplies a ContentPresenter, it builds a Grid
 * that holds a XamMultiScaleImage for tiles and a RootCanvas. The RootCanvas carries the map
 * layers with their text and shape canvases, the grid-line canvas, and the drag and zoom-preview
 * paths. The owning XamMap is found through LogicalParent links, and setting LogicalParent moves
 * event hooks and layer children from the old map to the new one. Map events then drive the
 * overlays and the WindowAnimator, and mouse and key input goes to the map's state machine.
 */
using System;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using System.Windows.Media;
using System.Windows.Shapes;
using System.Collections.Generic;
using System.ComponentModel;

namespace Infragistics.Controls.Maps
{
	/// <summary>
	/// Represents a map control.
	/// </summary>
	[TemplatePart(Name = ContentPresenterName, Type = typeof(ContentPresenter))]
	[StyleTypedProperty(Property = "DragStyle", StyleTargetType = typeof(System.Windows.Shapes.Path))]
    [StyleTypedProperty(Property = "PreviewStyle", StyleTargetType = typeof(System.Windows.Shapes.Path))]
    [DesignTimeVisible(false)]
	public sealed class MapViewport : Control, ILogicalObject
	{
		#region Members

		#region Grid

		/// <summary>
		/// Created in the constructor, so it exists before the template runs; RootCanvas adds it as
		/// a child when the canvas is first built, and CreateGridContent refills it.
		/// </summary>
		Canvas GridCanvas;
		Path GridPath;
		Path GridShadowPath;
		List<TextBlock> GridTexts;
		List<TextBlock> GridShadowTexts;

		/// <summary>
		/// Every grid dependency property shares this callback, so any change to stroke, thickness,
		/// shadow stroke or shadow offset rebuilds the whole grid rather than patching the existing
		/// paths.
		/// </summary>
		private static void OnGridPropertyChanged(DependencyObject sender, DependencyPropertyChangedEventArgs e)
		{
			(sender as MapViewport).CreateGridContent();
		}

		#region GridStroke

		/// <summary>
		/// Identifies the GridStroke dependency property.
		/// </summary>
		public static readonly DependencyProperty GridStrokeProperty =
			DependencyProperty.Register("GridStroke",
			typeof(Brush),
			typeof(MapViewport),
			new PropertyMetadata(new SolidColorBrush(Color.FromArgb(128, 0xFF, 0xFF, 0xFF)), OnGridPropertyChanged));

		/// <summary>
		/// Gets or sets the Brush used to stroke Grid content.
		/// </summary>
		/// <seealso cref="GridStrokeProperty"/>
		public Brush GridStroke
		{
			get
			{
				return (Brush)this.GetValue(MapViewport.GridStrokeProperty);
			}
			set
			{
				this.SetValue(MapViewport.GridStrokeProperty, value);
			}
		}

		#endregion // GridStroke

		#region GridStrokeThickness

		/// <summary>
		/// Identifies the GridStrokeThickness dependency property.
		/// </summary>
		public static readonly DependencyProperty GridStrokeThicknessProperty =
			DependencyProperty.Register("GridStrokeThickness",
			typeof(double),
			typeof(MapViewport),
			new PropertyMetadata(0.5, OnGridPropertyChanged));

		/// <summary>
		/// Gets or sets the width, in pixels, used to stroke Grid content.
		/// </summary>
		/// <seealso cref="GridStrokeThicknessProperty"/>
		public double GridStrokeThickness
		{
			get
			{
				return (double)this.GetValue(MapViewport.GridStrokeThicknessProperty);
			}
			set
			{
				this.SetValue(MapViewport.GridStrokeThicknessProperty, value);
			}
		}

		#endregion // GridStrokeThickness

		#region GridShadowStroke

		/// <summary>
		/// Identifies the GridShadowStroke dependency property.
		/// </summary>
		public static readonly DependencyProperty GridShadowStrokeProperty =
			DependencyProperty.Register("GridShadowStroke",
			typeof(Brush),
			typeof(MapViewport),
			new PropertyMetadata(new SolidColorBrush(Color.FromArgb(64, 0, 0, 0)), OnGridPropertyChanged));

		/// <summary>
		/// Gets or sets the Brush used to stroke GridShadow content.
		/// </summary>
		/// <seealso cref="GridShadowStrokeProperty"/>
		public Brush GridShadowStroke
		{
			get
			{
				return (Brush)this.GetValue(MapViewport.GridShadowStrokeProperty);
			}
			set
			{
				this.SetValue(MapViewport.GridShadowStrokeProperty, value);
			}
		}

		#endregion // GridShadowStroke

		#region GridShadowOffset

		/// <summary>
		/// Identifies the GridShadowOffset dependency property.
		/// </summary>
		public static readonly DependencyProperty GridShadowOffsetProperty =
			DependencyProperty.Register("GridShadowOffset",
			typeof(Point),
			typeof(MapViewport),
			new PropertyMetadata(new Point(1.2, 1.2), OnGridPropertyChanged));

		/// <summary>
		/// Gets or sets the offset used to render GridShadow content.
		/// </summary>
		/// <seealso cref="GridShadowOffsetProperty"/>
		public Point GridShadowOffset
		{
			get
			{
				return (Point)this.GetValue(MapViewport.GridShadowOffsetProperty);
			}
			set
			{
				this.SetValue(MapViewport.GridShadowOffsetProperty, value);
			}
		}

		#endregion // GridShadowOffset

		MapGridDisplayMode gridDisplayMode;
		internal MapGridDisplayMode GridDisplayMode
		{
			get
			{
				return gridDisplayMode;
			}
			// The field is assigned before CreateGridContent runs, because that method draws
			// nothing while the mode is Hidden. Hidden only collapses the canvas and keeps its
			// content. Leaving Hidden rebuilds the grid, then shows the canvas. Front lifts the
			// canvas to z-index 1000, level with the preview path and below the drag path at 1001;
			// any other visible mode puts it at 0.
			set
			{
				MapGridDisplayMode previous = gridDisplayMode;
				gridDisplayMode = value;

				if (gridDisplayMode == MapGridDisplayMode.Hidden)
				{
					this.GridCanvas.Visibility = Visibility.Collapsed;
				}
				else
				{
					if (previous == MapGridDisplayMode.Hidden)
					{
						CreateGridContent();
						this.GridCanvas.Visibility = Visibility.Visible;
					}

					Panel.SetZIndex(this.GridCanvas, this.GridDisplayMode == MapGridDisplayMode.Front ? 1000 : 0);
				}
			}
		}

		/// <summary>
		/// Rebuilds the grid from scratch. It clears the canvas, then draws only when the mode is
		/// not Hidden, a map with a projection exists and the scale is positive. In that case the
		/// projection fills GridPath, and a copy of that geometry is drawn beneath it as an offset
		/// shadow. Otherwise the canvas is left empty.
		/// </summary>
		internal void CreateGridContent()
		{
			if (this.GridCanvas == null) return;

			// Clearing first means the shadow and grid paths are re-added on each call and never
			// appear twice.
			this.GridCanvas.Children.Clear();

			double viewportScale = this.GetCurrentViewportScale();

			if (this.GridDisplayMode != MapGridDisplayMode.Hidden && this.Map != null && this.Map.MapProjection != null && viewportScale > 0)
			{

				// ResetClip starts true, so the first render clips to the current window. Later
				// calls grow ClipRect to the union of itself and the new window rect, so the clip
				// only expands until ResetClip is set again. Example: ClipRect (0,0,10,10) and
				// window (5,-2,10,10) give left 0, top -2, width 15 and height 12.
				if (this.ResetClip)
				{
					this.ResetClip = false;
					this.ClipRect = Map.WindowRect;
				}
				else
				{
					double left = Math.Min(this.ClipRect.Left, Map.WindowRect.Left);
					double top = Math.Min(this.ClipRect.Top, Map.WindowRect.Top);

					// Avoid infinite/NaN values
					if (double.IsInfinity(left) || double.IsInfinity(top) || double.IsNaN(left) || double.IsNaN(top))
					{
						// Returning here leaves the canvas cleared and ClipRect unchanged, so no
						// grid shows until a later call gets finite bounds.
						return;
					}

					this.ClipRect = new Rect(left,
						top,
						Math.Max(this.ClipRect.Right, Map.WindowRect.Right) - left,
						Math.Max(this.ClipRect.Bottom, Map.WindowRect.Bottom) - top);
				}

				// The projection fills GridPath for the map's actual world rect, limited to
				// ClipRect. The stroke and the shadow below are set afterwards from the path it
				// produced.
				this.Map.MapProjection.RenderGrid(
					this.GridPath,
					this.Map.ActualWorldRect,
					this.ClipRect);

				this.GridPath.Stroke = this.GridStroke;
				// Thickness is divided by the scale: with the default 0.5 and a scale of 4, the
				// stroke becomes 0.125, so a higher scale gives a thinner line in path units.
				this.GridPath.StrokeThickness = this.GridStrokeThickness / viewportScale;

				// The shadow offset is scaled the same way, so the default (1.2, 1.2) at scale 4
				// becomes a translation of (0.3, 0.3).
				double shadowOffsetX = GridShadowOffset.X / viewportScale;
				double shadowOffsetY = GridShadowOffset.Y / viewportScale;
				this.GridShadowPath.RenderTransform = new TranslateTransform() { X = shadowOffsetX, Y = shadowOffsetY };
				this.GridShadowPath.Stroke = GridShadowStroke;
				this.GridShadowPath.StrokeThickness = GridPath.StrokeThickness;
				this.GridShadowPath.Data = GeometryUtil.Duplicate( this.GridPath.Data );

				// The shadow is added before the grid path, so it draws underneath: at equal
				// z-index, later canvas children draw on top.
				this.GridCanvas.Children.Add(this.GridShadowPath);
				this.GridCanvas.Children.Add(this.GridPath);
			}
		}

		/// <summary>
		/// Gets the current scale weighted for zoom animation. Should be same when not animating.
		/// </summary>
		double GetCurrentViewportScale()
		{
            // NaN in CurrentViewportScale makes the scale fall back to the map's ViewportScale
            // times WindowScale. Any other value, including 0, is returned as is, and 0 makes
            // CreateGridContent skip drawing.
            return double.IsNaN(this.CurrentViewportScale)
				? this.Map.ViewportScale * this.Map.WindowScale
				: this.CurrentViewportScale;
		}
		#endregion Grid

		#region Logical Parent Property

		/// <summary>
		/// Assigning this field directly would skip the hook and layer changes that the
		/// LogicalParent setter makes.
		/// </summary>
		ILogicalObject logicalParent;

	#endregion // Logical Parent Property

		#endregion //Members

		#region Properties

		#region Public

		#region Map

		/// <summary>
		/// Gets the parent map of the current map viewport.
		/// </summary>
		public XamMap Map
		{
			// Walks up LogicalParent links to the nearest XamMap, so the viewport may sit several
			// levels below the map. It returns null when no ancestor is a XamMap. Each access
			// walks the chain again.
			get
			{
				ILogicalObject parent = this.LogicalParent;
				while (parent != null && !(parent is XamMap))
				{
					parent = parent.LogicalParent;
				}

				return (XamMap)parent;
			}

		}
		#endregion // Map

		#region Rect

		Rect _rect = new Rect();

		/// <summary>
		/// Gets the map calculated rect
		/// </summary>
		public Rect Rect
		{
			// The same _rect is reused, and only its size is refreshed, so X and Y stay 0. Before
			// RootCanvas exists the size is 0 by 0, which makes Map_WindowRectChanged return
			// early.
			get
			{
				// Defensive, but can happen if we are being invalidated in a layout pass
				if (this.RootCanvas != null)
				{
					this._rect.Width = this.RootCanvas.ActualWidth;
					this._rect.Height = this.RootCanvas.ActualHeight;
				}
				else
				{
					this._rect.Width = 0;
					this._rect.Height = 0;
				}
				return this._rect;
			}
		}

		#endregion // Rect

		#region DragPath

		Path dragPath;

		/// <summary>
		/// Gets the drag path.
		/// </summary>
		public Path DragPath
		{
			get
			{
				return this.dragPath;
			}
			// Setting null skips styling. The z-index 1001 keeps the drag rectangle above the
			// preview path and the front grid, both at 1000.
			private set
			{
				this.dragPath = value;
				if (this.dragPath != null)
				{
					this.DragPath.Style = this.DragStyle;
					Panel.SetZIndex(this.DragPath, 1001);
				}
			}
		}

		#region DragStyle

		/// <summary>
		/// Identifies the <see cref="DragStyle"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty DragStyleProperty =
			DependencyProperty.Register("DragStyle",
				typeof(Style),
				typeof(MapViewport),
				new PropertyMetadata(OnDragStyleChanged)
			);

		/// <summary>
		/// Gets or sets the custom style of the drag path.
		/// </summary>
		public Style DragStyle
		{
			get
			{
				return GetValue(DragStyleProperty) as Style;
			}
			set
			{
				SetValue(DragStyleProperty, value);
			}
		}


		/// <summary>
		/// Pushes a new style straight to the existing drag path, which the constructor always
		/// creates.
		/// </summary>
		private static void OnDragStyleChanged(DependencyObject d, DependencyPropertyChangedEventArgs e)
		{
			MapViewport viewport = d as MapViewport;

			if (viewport != null && viewport.DragPath != null)
			{
				viewport.DragPath.Style = e.NewValue as Style;
			}
		}

		#endregion //DragStyle

		#endregion // DragPath

		#region PreviewPath

		Path previewPath;

		/// <summary>
		/// Gets the zoom-to-area preview path.
		/// </summary>
		public Path PreviewPath
		{
			get
			{
				return this.previewPath;
			}
			private set
			{
				this.previewPath = value;
				if (this.previewPath != null)
				{
					this.PreviewPath.Style = this.PreviewStyle;
					Panel.SetZIndex(this.previewPath, 1000);
				}
			}
		}

		#region PreviewStyle

		/// <summary>
		/// Identifies the <see cref="PreviewStyle"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty PreviewStyleProperty =
			DependencyProperty.Register("PreviewStyle",
				typeof(Style),
				typeof(MapViewport),
				new PropertyMetadata(OnPreviewStyleChanged)
			);

		/// <summary>
		/// Gets or sets the custom style of the zoom-to-area preview path.
		/// </summary>
		public Style PreviewStyle
		{
			get
			{
				return GetValue(PreviewStyleProperty) as Style;
			}
			set
			{
				SetValue(PreviewStyleProperty, value);
			}
		}


		/// <summary>
		/// Same pattern as the drag style: a new PreviewStyle is applied at once to the existing
		/// preview path.
		/// </summary>
		private static void OnPreviewStyleChanged(DependencyObject d, DependencyPropertyChangedEventArgs e)
		{
			MapViewport viewport = d as MapViewport;

			if (viewport != null && viewport.PreviewPath != null)
			{
				viewport.PreviewPath.Style = e.NewValue as Style;
			}
		}

		#endregion //PreviewStyle

		#endregion // PreviewPath

		#endregion // Public

		#endregion // Properties

		#region Template

		bool _isTemplateApplied = false;
		ContentPresenter contentPresenter;
		const string ContentPresenterName = "RootElement";

		/// <summary>
		/// Builds the visual tree for the MapViewport when a new template is applied.
		/// </summary>
		public override void OnApplyTemplate()
		{
			base.OnApplyTemplate();

			// Assigning through the property rather than the field builds the content Grid, or
			// moves it to the new presenter.
			this.ContentPresenter = this.GetTemplateChild(ContentPresenterName) as ContentPresenter;

			// This flag gates Map_WindowRectChanged, so window changes before this point start no
			// animation.
			_isTemplateApplied = true;
		}

		/// <summary>
		/// Measures the viewport, using the golden ratio for unbounded dimensions.
		/// </summary>
		protected override Size MeasureOverride(Size availableSize)
		{
			// An infinite dimension is derived from the other through PHI. If both are infinite,
			// the width falls back to 320 and the height becomes 320 / PHI. If only the height is
			// infinite, height = width / PHI; if only the width is, width = height * PHI. Finite
			// sizes are returned unchanged, so the control takes all the space it is offered.
			double ratio = MathUtil.PHI;

			if (availableSize.Height == double.PositiveInfinity)
			{
				if (availableSize.Width == double.PositiveInfinity)
				{
					availableSize.Width = 320.0;
				}

				availableSize.Height = availableSize.Width / ratio;
			}

			if (availableSize.Width == double.PositiveInfinity)
			{
				availableSize.Width = availableSize.Height * ratio;
			}

			return availableSize;
		}

		/// <summary>
		/// Gets the ContentPresenter that contains map elements.
		/// </summary>
		public ContentPresenter ContentPresenter
		{
			get
			{
				return this.contentPresenter;
			}
			// The first set builds the content Grid, with the tile image at the bottom and
			// RootCanvas above it. A later set, such as a re-applied template, moves the existing
			// content to the new presenter instead of rebuilding it. The grid redraw is then
			// queued on the dispatcher rather than run at once.
			set
			{
				if (this.contentPresenter != null)
				{
					var c = this.contentPresenter.Content;
					// The old presenter must release the content first, because an element can
					// have only one parent.
					this.contentPresenter.Content = null;

					this.contentPresenter = value;

					this.contentPresenter.Content = c;

					this.Dispatcher.BeginInvoke(new Action(this.CreateGridContent));
				}
				else
				{
					this.contentPresenter = value;

					Grid grid = new Grid();

					// MultiScaleImage and RootCanvas are created only when missing, so they are
					// built once.
					if (this.MultiScaleImage == null)
					{
						this.MultiScaleImage = new XamMultiScaleImage();
						// Relays the image's ImageStreamValid to MapImageStreamValid; with no
						// subscriber the handler returns true.
						this.MultiScaleImage.ImageStreamValid += (o, e) => this.MapImageStreamValid == null || this.MapImageStreamValid(o, e);
						// The image stays collapsed unless a map with a tile source is already
						// known; UpdateMultiScaleImageViewport can make it visible later.
						this.MultiScaleImage.Visibility = Visibility.Collapsed;
						if (this.Map != null)
						{
							this.MultiScaleImage.Source = (XamMultiScaleTileSource)this.Map.MapTileSource;
							this.MultiScaleImage.Visibility = this.Map.MapTileSource != null 
								? Visibility.Visible : Visibility.Collapsed;
						}
						grid.Children.Add(this.MultiScaleImage);
					}

					if (this.RootCanvas == null)
					{
						this.RootCanvas = new Canvas();
						if (this.contentPresenter.Parent is Border)
						{
							this.RootCanvas.SizeChanged += (o, e) => { };
						}

						// Each layer is added together with its text and shape canvases, and the
						// Contains check stops a layer from being added twice.
						if (this.Map != null && this.Map.Layers != null)
						{
							foreach (MapLayer layer in this.Map.Layers)
							{
								if (!this.RootCanvas.Children.Contains(layer))
								{
									this.RootCanvas.Children.Add(layer);
									this.RootCanvas.Children.Add(layer.TextCanvas);
									this.RootCanvas.Children.Add(layer.ShapeCanvas);
								}
							}
						}

						// The grid canvas, drag path and preview path go in after the layers, so
						// they draw above layer content at equal z-index; the z-indexes set
						// elsewhere decide the final stacking.
						this.RootCanvas.Children.Add(this.GridCanvas);

						if (this.DragPath != null)
						{
							this.RootCanvas.Children.Add(this.DragPath);
						}

						if (this.PreviewPath != null)
						{
							this.RootCanvas.Children.Add(this.PreviewPath);
						}

						grid.Children.Add(this.RootCanvas);
					}

					this.contentPresenter.Content = grid;
				}
			}
		}

		public Canvas RootCanvas { get; private set; }

		public XamMultiScaleImage MultiScaleImage { get; private set; }

		/// <summary>
		/// Mirrors map layer changes into RootCanvas. A removed layer takes its shape and text
		/// canvases with it, and a new layer is added with both. Before RootCanvas exists this does
		/// nothing, and the layers then come in when the presenter setter builds the canvas.
		/// </summary>
		private void Map_LayersChanged(object sender, MapLayersChangedEventArgs e)
		{
			if (this.RootCanvas == null) return;

			if (e.OldLayers != null)
			{
				foreach (MapLayer layer in e.OldLayers)
				{
					if (this.RootCanvas.Children.Contains(layer))
					{
						this.RootCanvas.Children.Remove(layer);
						this.RootCanvas.Children.Remove(layer.ShapeCanvas);
						this.RootCanvas.Children.Remove(layer.TextCanvas);
					}
				}
			}

			if (e.NewLayers != null)
			{
				foreach (MapLayer layer in e.NewLayers)
				{
					if (!this.RootCanvas.Children.Contains(layer))
					{
						this.RootCanvas.Children.Add(layer);
						this.RootCanvas.Children.Add(layer.ShapeCanvas);
						this.RootCanvas.Children.Add(layer.TextCanvas);
					}
				}
			}
		}

		#endregion // Template

		#region Event handlers

		/// <summary>
		/// An empty rect hides the drag path. Otherwise the path's RectangleGeometry is reused, or
		/// created when Data holds something else, and set to the event's rect. The z-index of 1001
		/// is reapplied each time.
		/// </summary>
		private void Map_DragRectChanged(object sender, MapRectChangedEventArgs e)
		{
			if (e.Rect.IsEmpty)
			{
				if (this.DragPath != null) this.DragPath.Visibility = Visibility.Collapsed;
			}
			else
			{
				if (this.DragPath != null)
				{
					RectangleGeometry rectGeometry = this.DragPath.Data as RectangleGeometry;
					if (rectGeometry == null)
					{
						rectGeometry = new RectangleGeometry();
						this.DragPath.Data = rectGeometry;
					}
					rectGeometry.Rect = e.Rect;

					this.DragPath.Visibility = Visibility.Visible;
					Panel.SetZIndex(this.DragPath, 1001);
				}
			}
		}

		/// <summary>
		/// For zoom-to-area, the preview path holds two rectangles: index 0 is the current window
		/// rect and index 1 is the rect after Map.AdjustWindowRect. Both geometries are created
		/// once and then reused. A GeometryGroup defaults to the EvenOdd fill rule, so a fill
		/// covers only the area inside one rect but not the other.
		/// </summary>
		private void Map_ZoomRectChanged(object sender, MapRectChangedEventArgs e)
		{
			if (e.Rect.IsEmpty)
			{
				if (this.PreviewPath != null) this.PreviewPath.Visibility = Visibility.Collapsed;
			}
			else
			{
				Rect newRect = this.Map.AdjustWindowRect(e.Rect);

				if (this.PreviewPath != null)
				{
					GeometryGroup geGroup = this.PreviewPath.Data as GeometryGroup;
					if (geGroup == null)
					{
						geGroup = new GeometryGroup();
						geGroup.Children.Add(new RectangleGeometry());
						geGroup.Children.Add(new RectangleGeometry());
						this.PreviewPath.Data = geGroup;
					}

					Rect windowRect = this.Map.WindowRect;

					(geGroup.Children[0] as RectangleGeometry).Rect = windowRect;
					(geGroup.Children[1] as RectangleGeometry).Rect = newRect;

					this.PreviewPath.Visibility = Visibility.Visible;
					Panel.SetZIndex(this.PreviewPath, 1000);
				}
			}
		}

		/// <summary>
		/// Raised through the relay on the tile image's ImageStreamValid event, set up in the
		/// ContentPresenter setter.
		/// </summary>
		public event ImageStreamValidEventHandler MapImageStreamValid;

		/// <summary>
		/// Ignores window changes until the template is applied and RootCanvas has a non-zero size.
		/// It then starts the WindowAnimator toward the event's center and scale. Preview and drag
		/// stroke widths become 1 / (ViewportScale * WindowScale): a viewport scale of 2 and a
		/// window scale of 5 give 0.1.
		/// </summary>
		private void Map_WindowRectChanged(object sender, MapWindowRectChangedEventArgs e)
		{
			if (!_isTemplateApplied || this.Rect.Width == 0.0 || this.Rect.Height == 0.0)
				return;

			if (this.Map != null)
			{
				this.windowAnimator.Start(e.WindowCenter, e.WindowScale);
			}

			if (this.Map != null && this.Map.HasViewportMatrix && this.Map.ViewportScale > 0)
			{
				// Update viewport thickness
				double adjustedThickness = 1.0 / (this.Map.ViewportScale * this.Map.WindowScale);

				if (this.PreviewPath != null)
				{
					this.PreviewPath.StrokeThickness = adjustedThickness;
				}

				if (this.DragPath != null)
				{
					this.DragPath.StrokeThickness = adjustedThickness;
				}
			}
		}

		/// <summary>
		/// Created once in the constructor and given this viewport. Both window changes and size
		/// changes restart it.
		/// </summary>
		private readonly WindowAnimator windowAnimator;
		/// <summary>
		/// Read by GetCurrentViewportScale. NaN makes it fall back to the map's scales, and it
		/// holds 0 until something sets it.
		/// </summary>
		internal double CurrentViewportScale { get; set; }
		/// <summary>
		/// When true, the next grid render resets ClipRect to the window rect instead of growing
		/// it, and clears the flag.
		/// </summary>
		internal bool ResetClip { get; set; }
		/// <summary>
		/// Union of the window rects seen since the last reset; only CreateGridContent changes it.
		/// </summary>
		internal Rect ClipRect { get; private set; }

		#region Constructor

		/// <summary>
		/// Initializes an instance of <see cref="MapViewport"/> class.
		/// </summary>
		public MapViewport()
		{
			DefaultStyleKey = typeof(MapViewport);

			// The drag and preview paths exist before the template is applied, with their styles
			// and z-indexes already set, so RootCanvas gets them when it is built.
			this.DragPath = new Path();
			this.PreviewPath = new Path();

			this.GridCanvas = new Canvas();
			this.GridPath = new Path();
			this.GridShadowPath = new Path();
			this.GridTexts = new List<TextBlock>();
			this.GridShadowTexts = new List<TextBlock>();

			this.windowAnimator = new WindowAnimator(this);
			// Starts true so the first grid render clips to the window rect.
			this.ResetClip = true;

			// Marking RequestBringIntoView handled stops it from bubbling, so an enclosing
			// ScrollViewer does not scroll to reveal the map.
			this.RequestBringIntoView += (o, e) => { e.Handled = true; };
			this.GotFocus += (o, e) => { VisualStateManager.GoToState(this, FocusedState, true); };
			this.LostFocus += (o, e) => { VisualStateManager.GoToState(this, UnfocusedState, true); };

			this.SizeChanged += MapViewport_SizeChanged;
		}

		/// <summary>
		/// On resize, the animator restarts at the map's current center and scale, but only when
		/// both center coordinates are numbers.
		/// </summary>
		private void MapViewport_SizeChanged(object sender, SizeChangedEventArgs e)
		{
			if (this.windowAnimator != null)
			{
				if (!double.IsNaN(this.Map.WindowCenter.X))
				{
					if (!double.IsNaN(this.Map.WindowCenter.Y))
					{
						this.windowAnimator.Start(this.Map.WindowCenter, this.Map.WindowScale);
					}
				}
			}
		}

		/// <summary>
		/// Each mouse and key handler forwards its event to the map's state machine with a matching
		/// trigger. The LogicalParent setter attaches these handlers only while a map is found.
		/// </summary>
		private void Viewport_MouseLeftButtonDown(object o, MouseButtonEventArgs e) { Map.StateMachine.Dispatch(MapStateTrigger.MouseLeftButtonDown, Map, e); }
		private void Viewport_MouseMove(object o, MouseEventArgs e) { Map.StateMachine.Dispatch(MapStateTrigger.MouseMove, Map, e); }
		private void Viewport_MouseLeftButtonUp(object o, MouseButtonEventArgs e) { Map.StateMachine.Dispatch(MapStateTrigger.MouseLeftButtonUp, Map, e); }
		private void Viewport_MouseLeave(object o, MouseEventArgs e) { Map.StateMachine.Dispatch(MapStateTrigger.MouseLeave, Map, e); }
		private void Viewport_MouseEnter(object o, MouseEventArgs e) { Map.StateMachine.Dispatch(MapStateTrigger.MouseEnter, Map, e); }
		private void Viewport_MouseWheel(object o, MouseWheelEventArgs e) { Map.StateMachine.Dispatch(MapStateTrigger.MouseWheel, Map, e); }
		private void Viewport_KeyDown(object o, KeyEventArgs e) { Map.StateMachine.Dispatch(MapStateTrigger.KeyDown, Map, e); }
		private void Viewport_KeyUp(object o, KeyEventArgs e) { Map.StateMachine.Dispatch(MapStateTrigger.KeyUp, Map, e); }

		#endregion //Constructor

		#region Logical Parent Property

		/// <summary>
		/// Gets the <see cref="ILogicalObject" /> which is logical parent of the object.
		/// </summary>
		public ILogicalObject LogicalParent
		{
			get
			{
				return this.logicalParent;
			}
			// On a real change, everything tied to the old map is undone before the field changes,
			// because Map is computed from LogicalParent and would point at the new map
			// afterwards. The new map then gets four event hooks, its missing layers and eight
			// input handlers. Setting the same parent again does nothing, so handlers are not
			// attached twice.
			set
			{
				if (this.logicalParent != value)
				{

					if (this.Map != null)
					{
						this.Map.LayersChanged -= Map_LayersChanged;
						this.Map.WindowRectChanged -= Map_WindowRectChanged;
						this.Map.ZoomRectChanged -= Map_ZoomRectChanged;
						this.Map.DragRectChanged -= Map_DragRectChanged;

						this.MouseLeftButtonDown -= Viewport_MouseLeftButtonDown;
						this.MouseMove -= Viewport_MouseMove;
						this.MouseLeftButtonUp -= Viewport_MouseLeftButtonUp;
						this.MouseLeave -= Viewport_MouseLeave;
						this.MouseEnter -= Viewport_MouseEnter;
						this.MouseWheel -= Viewport_MouseWheel;
						this.KeyDown -= Viewport_KeyDown;
						this.KeyUp -= Viewport_KeyUp;

						if (this.RootCanvas != null && this.Map.Layers != null)
						{
							foreach (MapLayer mapLayer in this.Map.Layers)
							{
								if(this.RootCanvas.Children.Contains(mapLayer))
								{
									this.RootCanvas.Children.Remove(mapLayer);
									this.RootCanvas.Children.Remove(mapLayer.TextCanvas);
									this.RootCanvas.Children.Remove(mapLayer.ShapeCanvas);
								}
							}
						}
					}

					this.logicalParent = value;

					if (this.Map != null)
					{
						this.Map.LayersChanged += Map_LayersChanged;
						this.Map.WindowRectChanged += Map_WindowRectChanged;
						this.Map.ZoomRectChanged += Map_ZoomRectChanged;
						this.Map.DragRectChanged += Map_DragRectChanged;

						if (this.RootCanvas != null && this.Map.Layers != null)
						{
							foreach (MapLayer mapLayer in this.Map.Layers)
							{
								if (!this.RootCanvas.Children.Contains(mapLayer))
								{
									this.RootCanvas.Children.Add(mapLayer);
									this.RootCanvas.Children.Add(mapLayer.TextCanvas);
									this.RootCanvas.Children.Add(mapLayer.ShapeCanvas);

									// Binds the shape canvas's Effect to the layer's Effect, so an
									// effect set on the layer also applies to its shapes.
									mapLayer.ShapeCanvas.SetBinding(Canvas.EffectProperty, new System.Windows.Data.Binding("Effect") { Source = mapLayer });
								}
							}
						}

						this.MouseLeftButtonDown += Viewport_MouseLeftButtonDown;
						this.MouseMove += Viewport_MouseMove;
						this.MouseLeftButtonUp += Viewport_MouseLeftButtonUp;
						this.MouseLeave += Viewport_MouseLeave;
						this.MouseEnter += Viewport_MouseEnter;
						this.MouseWheel += Viewport_MouseWheel;
						this.KeyDown += Viewport_KeyDown;
						this.KeyUp += Viewport_KeyUp;
					}
				}
			}
		}

		#endregion // Logical Parent Property

		#region VisualStates

		// VisualState constants
		internal static readonly string NormalState = "Normal";
		/// <summary>
		/// Names of visual states the template can define; Focused and Unfocused are entered from
		/// the focus handlers in the constructor.
		/// </summary>
		internal static readonly string MouseOverState = "MouseOver";
		static readonly string FocusedState = "Focused";
		static readonly string UnfocusedState = "Unfocused";
		internal static readonly string PanningState = "Panning";
        internal static readonly string SelectingState = "Selecting";
        internal static readonly string ZoomingState = "Zooming";
		internal static readonly string IdleState = "Idle";

		#endregion // VisualStates

		/// <summary>
		/// Maps a window rect in map coordinates onto the tile image viewport. The projection's
		/// minimum and maximum longitude and latitude give the map bounds, which need positive
		/// width and height, or the image is collapsed. Viewport width is the window width over the
		/// bounds width: bounds 100 wide and a window 25 wide give 0.25. A window starting 25 right
		/// of the left bound gives an origin X of 0.25.
		/// </summary>
		internal void UpdateMultiScaleImageViewport(Rect windowRect)
		{
			Point topLeft = this.Map.MapProjection.ProjectToMap(new Point(this.Map.MapProjection.MinLongitude, this.Map.MapProjection.MinLatitude));
			Point bottomRight = this.Map.MapProjection.ProjectToMap(new Point(this.Map.MapProjection.MaxLongitude, this.Map.MapProjection.MaxLatitude));

			double dw = bottomRight.X - topLeft.X;
			// dh is positive only when the projected minimum latitude has the larger Y, which the
			// check below requires.
			double dh = topLeft.Y - bottomRight.Y;

			if (dw > 0 && dh > 0)
			{
				Rect mapBounds = new Rect(topLeft.X, bottomRight.Y, bottomRight.X - topLeft.X, topLeft.Y - bottomRight.Y);

				double zoom = mapBounds.Width / windowRect.Width;

				double unitOffsetX = (windowRect.Left - mapBounds.Left) / mapBounds.Width;
				// Dividing by the height and then by the aspect ratio reduces to dividing by the
				// width, so the Y offset is also in units of map width: a top 50 below the bounds'
				// top, on bounds 100 wide, gives 0.5.
				double unitOffsetY = (windowRect.Top - mapBounds.Top) / mapBounds.Height / (mapBounds.Width / mapBounds.Height);

				this.MultiScaleImage.ViewportWidth = 1.0 / zoom;
				this.MultiScaleImage.ViewportOrigin = new Point(unitOffsetX, unitOffsetY);

				// Restore visibility
				this.MultiScaleImage.Visibility = Visibility.Visible;
			}
			else
			{
				this.MultiScaleImage.Visibility = Visibility.Collapsed;
			}
		}

		#endregion // Event handlers
	}
}
