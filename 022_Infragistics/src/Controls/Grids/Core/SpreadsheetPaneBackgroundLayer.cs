/*
 * Paints a pane's image background into a single DrawingVisual inside a clipped VisualContainer
 * and keeps a tiled pattern lined up with scrolling. MeasureOverride creates the container and
 * clip, so it has to run before ArrangeOverride. ArrangeOverride redraws only when the brush
 * reference changes or the layer grows past the last drawn size. On every arrange it recomputes
 * the visual's offset from the scroll positions and clips off the pattern past the last column and
 * row. The observer is given InvalidateArrange as its callback, and Dispose removes the container
 * and disposes the observer.
 */
using System.Linq;
using System.Windows;
using System.Windows.Media;
using Infragistics.Controls.Grids.Primitives;
using Infragistics.Controls.Primitives;

namespace Infragistics.Controls.Grids.Core
{
	internal class SpreadsheetPaneBackgroundLayer : ElementLayer<SpreadsheetPane>
	{
		private RectangleGeometry _clipGeometry;
		private VisualContainer _visualContainer;
		private Brush _brush;
		private DrawingVisual _visual;
		/// <summary>
		/// Size at the last redraw; a larger final size forces a redraw, and a smaller one is
		/// handled by the clip.
		/// </summary>
		private Size _visualRenderSize;
		/// <summary>
		/// Size of one tile in absolute units, or zero when the brush has no absolute viewbox or
		/// viewport; scroll alignment applies only when both sides are positive.
		/// </summary>
		private Size _brushSize;
		private PaneBackgroundLayerObserver _observer;

		public SpreadsheetPaneBackgroundLayer(SpreadsheetPane pane, IElementLayerView view)
			: base(pane, view, PredefinedSpreadsheetLayers.Background)
		{
			_observer = new PaneBackgroundLayerObserver(pane, this.InvalidateArrange);
		}

		protected internal override Rect ArrangeOverride(Size finalSize)
		{
			Rect rect = new Rect(0, 0, finalSize.Width, finalSize.Height);


			// get current background
			SpreadsheetPane pane = this.ViewModel;
			SpreadsheetImageBackground background = pane.Background;
			Brush brush = background != null ? background.ToBrush(pane.ColumnScrollRegion.DpiX, pane.ColumnScrollRegion.DpiY) : null;

			// The brush comparison is by reference.
			if (brush != _brush || brush != null && (finalSize.Width > _visualRenderSize.Width || finalSize.Height > _visualRenderSize.Height))
			{
				_brush = brush;

				// no brush = remove visual
				if (brush == null)
				{
					if (_visual != null)
					{
						_visualContainer.Visuals.Remove(_visual);

						_visual = null;
						// Resetting both sizes means the next non-null brush redraws.
						_visualRenderSize = _brushSize = new Size();
					}
				}
				else    // draw background
				{
					_visualRenderSize = finalSize;

					// initialize visual if needed
					if (_visual == null)
					{
						_visual = new DrawingVisual();
						_visualContainer.Visuals.Add(_visual);
					}

					// compute brush size
					TileBrush tileBrush = brush as TileBrush;
					if (tileBrush == null)
						_brushSize = new Size();
					else if (tileBrush.ViewboxUnits == BrushMappingMode.Absolute)
						_brushSize = tileBrush.Viewbox.Size;
					else if (tileBrush.ViewportUnits == BrushMappingMode.Absolute)
						_brushSize = tileBrush.Viewport.Size;
					else
						_brushSize = new Size();

					// redraw
					using (DrawingContext context = _visual.RenderOpen())
					{
						// The drawing is one tile larger than the layer, so shifting it back by up
						// to one tile still covers the layer: 500x300 with 64x64 tiles draws
						// 564x364.
						context.DrawRectangle(_brush, null, new Rect(0, 0, finalSize.Width + _brushSize.Width, finalSize.Height + _brushSize.Height));
					}
				}
			}


			// adjust visual
			if (_visual != null)
			{
				Rect clipRect = rect;

				// compute offset for repeating pattern
				if (_brushSize.Width > 0 && _brushSize.Height > 0)
				{
					SpreadsheetColumnScrollRegion columnScrollRegion = pane.ColumnScrollRegion;
					SpreadsheetRowScrollRegion rowScrollRegion = pane.RowScrollRegion;

					// The tile's unzoomed pixel size is converted to item units so that the scroll
					// offset modulo it gives the pattern's phase, which is turned back into zoomed
					// pixels and applied as a negative offset.
					long xUnits = columnScrollRegion.ConvertPixelsToItemUnits(_brushSize.Width / columnScrollRegion.ZoomLevel);
					long yUnits = rowScrollRegion.ConvertPixelsToItemUnits(_brushSize.Height / rowScrollRegion.ZoomLevel);

					double x = columnScrollRegion.ScrollInfo.Offset % xUnits;
					double y = rowScrollRegion.ScrollInfo.Offset % yUnits;

					// convert back
					x = columnScrollRegion.ConvertItemUnitsToPixels((long)x) * columnScrollRegion.ZoomLevel;
					y = rowScrollRegion.ConvertItemUnitsToPixels((long)y) * rowScrollRegion.ZoomLevel;
					_visual.Offset = new Vector(-x, -y);

					// remove repeating pattern beyond ends of content
					if (columnScrollRegion.ItemPositions.Count > 0)
					{
						// The right edge of the last column, in zoomed pixels; the clip is
						// narrowed so tiles don't show past the content.
						double contentRight = columnScrollRegion.GetRelativeOffset(columnScrollRegion.ItemPositions.Last(), false, true) * columnScrollRegion.ZoomLevel;
						if (contentRight < clipRect.Right)
							clipRect.Width -= clipRect.Right - contentRight;
					}
					if (rowScrollRegion.ItemPositions.Count > 0)
					{
						double contentBottom = rowScrollRegion.GetRelativeOffset(rowScrollRegion.ItemPositions.Last(), false, true) * rowScrollRegion.ZoomLevel;
						if (contentBottom < clipRect.Bottom)
							clipRect.Height -= clipRect.Bottom - contentBottom;
					}
				}

				_clipGeometry.Rect = clipRect;
			}
			// The container is arranged even when no visual exists.
			_visualContainer.Arrange(rect);


			return rect;
		}

		protected internal override Size MeasureOverride(Size availableSize)
		{
			if (_visualContainer == null)
			{
				_visualContainer = new VisualContainer();
				this.ToView().Children.Add(_visualContainer);

				_clipGeometry = new RectangleGeometry();
				_visualContainer.Clip = _clipGeometry;
			}

			_visualContainer.Measure(availableSize);

			// The layer asks for no space of its own.
			return default(Size);
		}

		public override void Dispose()
		{
			base.Dispose();


			if (_visualContainer != null)
			{
				this.ToView().Children.Remove(_visualContainer);
			}

			// Disposing the observer stops its InvalidateArrange callback.
			_observer.Dispose();
		}
	}
}
