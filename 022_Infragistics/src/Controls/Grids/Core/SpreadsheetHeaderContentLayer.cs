/*
 * Lays out and draws the row or column header text of a spreadsheet scroll region as WPF
 * DrawingVisuals, all held in one VisualContainer added to the layer's view panel. MeasureOverride
 * creates that container the first time, with the view model's zoom transform and a clip, so it
 * has to run before CreateVisual, RemoveVisual or RemoveAllVisuals use it. Sizes are divided by
 * the zoom level before the container is measured and arranged, because its render transform
 * scales them back up. InitializeHeaderInfo formats each header's text and records its size; the
 * text is drawn only later, when SetOffset positions the visual.
 */
using System;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Media;
using Infragistics.Controls.Grids.Primitives;
using Infragistics.Controls.Primitives;

namespace Infragistics.Controls.Grids.Core
{
	internal class SpreadsheetHeaderContentLayer : SpreadsheetHeaderContentLayerBase<SpreadsheetHeaderContentLayer.HeaderDrawingVisual>
	{
		private VisualContainer _visualContainer;
		private RectangleGeometry _clipGeometry;

		public SpreadsheetHeaderContentLayer(SpreadsheetScrollRegion rowOrColumn, IRendererElementLayerView<SpreadsheetScrollRegion, ISpreadsheetGraphics> view)
			: base(rowOrColumn, view, isSortGlyphLayer: false)
		{
		}

		protected internal override Rect ArrangeOverride(Size finalSize)
		{
			var rect = base.ArrangeOverride(finalSize);

			double zoomLevel = this.ViewModel.ZoomLevel;
			// The container renders through the zoom transform, so it is arranged in unzoomed
			// units: a 200x20 final size at zoom 2 arranges a 100x10 container that renders as
			// 200x20.
			var unscaledarrangeRect = new Rect(0, 0, finalSize.Width / zoomLevel, finalSize.Height / zoomLevel);
			_visualContainer.Arrange(unscaledarrangeRect);

			// The clip lies in the same unzoomed space, so header visuals are cut off at the
			// layer's bounds after scaling.
			_clipGeometry.Rect = unscaledarrangeRect;

			return rect;
		}

		protected override SpreadsheetHeaderContentLayerBase<HeaderDrawingVisual>.HeaderInfo CreateHeaderInfo()
		{
			return new WpfHeaderInfo(this.ViewModel);
		}

		protected override HeaderDrawingVisual CreateVisual()
		{
			var visual = new HeaderDrawingVisual();
			// Each visual goes into the shared container, which MeasureOverride must already have
			// created.
			_visualContainer.Visuals.Add(visual);

			return visual;
		}

		protected override void InitializeHeaderInfo(SpreadsheetScrollRegion rowOrColumn, SpreadsheetHeaderContentLayerBase<HeaderDrawingVisual>.HeaderInfo header, int headerIndex, string headerText)
		{
			Brush brush = null;
			var font = rowOrColumn.HeaderFont;
			var cache = (WpfSpreadsheetRenderCache)rowOrColumn.SheetPaneOwner.RenderCache;
			var propeties = cache.GetTextRunProperties(font, ref brush);

			var formattedText = ((WpfSpreadsheetText)SpreadsheetUtilities.CreateHeaderFormattedText(headerText, propeties, cache.Control.TextFormatter)).Text;
			var wpfHeader = (WpfHeaderInfo)header;
			// Storing new formatted text marks the header for redraw; DrawVisualIfNeeded draws it
			// on the next SetOffset and then clears it.
			wpfHeader.FormattedText = formattedText;

			if (wpfHeader.Visual != null)
			{
				wpfHeader.Visual.Index = headerIndex;
			}

			header.Height = formattedText.Height;
			// The width includes trailing whitespace, so trailing spaces count toward the header
			// size used for layout and clipping.
			header.Width = formattedText.WidthIncludingTrailingWhitespace;
		}

		protected override void InvalidateHeaderLayout()
		{
			this.InvalidateMeasure();
		}

		protected override void InvalidateHeaderRender()
		{
			this.InvalidateArrange();
		}

		protected override void InvalidateSpreadsheetAreaLayout()
		{
			FrameworkElement container = this.ToView() as Panel;

			if (container != null)
			{
				FrameworkElement parent = container.Parent as FrameworkElement;
				if (parent != null)
				{
					// Measure is invalidated only when the parent's measure is currently valid,
					// passing the grandparent UIElement or, failing that, the parent.
					if (parent.IsMeasureValid)
					{
						Infragistics.Windows.Utilities.InvalidateMeasure(container, parent.Parent as UIElement ?? parent);
					}
				}
			}
		}

		protected internal override Size MeasureOverride(Size availableSize)
		{
			if (_visualContainer == null)
			{
				_visualContainer = new VisualContainer();
				_visualContainer.RenderTransform = this.ViewModel.ZoomTransform;
				this.ToView().Children.Add(_visualContainer);
				_visualContainer.Clip = _clipGeometry = new RectangleGeometry();
			}
			else if (!this.ToView().Children.Contains(_visualContainer))
			{
				// OnUnloadedOverride takes the container out of the view, so a later measure puts
				// the same container, with its visuals, back.
				this.ToView().Children.Add(_visualContainer);
			}

			var size = base.MeasureOverride(availableSize);

			var zoomLevel = this.ViewModel.ZoomLevel;
			var measuredAvailableSize = new Size(availableSize.Width / zoomLevel, availableSize.Height / zoomLevel);
			this._visualContainer.Measure(measuredAvailableSize);

			return size;
		}

		protected override void OnUnloadedOverride()
		{
			base.OnUnloadedOverride();

			if (_visualContainer != null)
			{
				this.ToView().Children.Remove(_visualContainer);
			}
		}

		protected override void RemoveAllVisuals()
		{
			_visualContainer.Visuals.Clear();
		}

		protected override void RemoveVisual(HeaderDrawingVisual visual)
		{
			_visualContainer.Visuals.Remove(visual);
		}

		private class WpfHeaderInfo : HeaderInfo
		{
			internal IGFormattedText FormattedText;
			private readonly SpreadsheetScrollRegion ScrollRegion;

			internal WpfHeaderInfo(SpreadsheetScrollRegion scrollRegion)
			{
				this.ScrollRegion = scrollRegion;
			}

			internal override void RemoveClip()
			{
				if (this.Visual != null && this.Visual.Clip != null)
				{
					this.Visual.Clip = null;
				}
			}

			private void DrawVisualIfNeeded()
			{
				// Runs when the header is unverified or has freshly formatted text; clearing
				// FormattedText before drawing keeps later offset changes from redrawing the same
				// text.
				if (!this.IsVerified || this.FormattedText != null)
				{
					var visual = this.Visual;

					var text = this.FormattedText;
					this.FormattedText = null;

					using (var context = visual.RenderOpen())
					{
						// The drawing bounds are unlimited; cropping is left to the visual's clip
						// from InitializeClip.
						Rect rect = new Rect(0, 0, Double.PositiveInfinity, Double.PositiveInfinity);
						// The foreground brush is chosen at draw time from the resource provider,
						// keyed by whether this is a row region and by the header's State.
						var foregroundId = SpreadsheetHeaderContentLayerBase<HeaderDrawingVisual>.GetForegroundId(this.ScrollRegion is SpreadsheetRowScrollRegion, State);
						var brush = (Brush)ScrollRegion.ResourceProvider[foregroundId];
						double textHeight;
						text.Draw(context, brush, rect, IGVerticalTextAlignment.Top, 1, 1, out textHeight);
					}

					this.IsVerified = true;
				}
			}

			internal override void InitializeClip(double x, double y, double width, double height)
			{
				var clip = this.Visual.Clip as RectangleGeometry;
				var indentX = Math.Min(width, this.Width);
				var indentY = Math.Min(height, this.Height);

				// The clip is centred on the text and no larger than the given space: text 80x16
				// in a 50x20 space gives indentX 50, indentY 16 and a clip of (15, 0, 50, 16),
				// keeping the middle 50 pixels.
				var clipRect = new Rect((this.Width / 2.0) - (indentX / 2.0), (this.Height / 2.0) - (indentY / 2.0), indentX, indentY);
				// A frozen geometry cannot be changed, so it is replaced.
				if (clip == null || clip.IsFrozen)
				{
					this.Visual.Clip = new RectangleGeometry(clipRect);
				}
				else
					clip.Rect = clipRect;
			}

			internal override void SetOffset(double x, double y)
			{
				// Drawing happens before the offset is set, so the visual already holds its text
				// when it is moved.
				this.DrawVisualIfNeeded();

				this.Visual.Offset = new Vector(x, y);
			}
		}

		internal class HeaderDrawingVisual : DrawingVisual
		{
			internal int Index;
		}
	}
}
