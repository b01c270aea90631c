/*
 * Renders a spreadsheet pane's cell values as DrawingVisuals held in a VisualContainer that
 * belongs to the layer's renderer. The overrides create, draw, position and remove those visuals
 * by casting CurrentRenderer to CellValueContainer, which the layer view creates. Drawing handles
 * plain or padded (main plus trailing) text, clips to the columns the value may use, and scales
 * down for shrink-to-fit. It records the cell and the drawn bottom on each visual. The container
 * applies the column scroll region's zoom transform, so measure and arrange divide sizes by the
 * zoom level, and it can report each visual's transformed bounds keyed by cell.
 */
using System;
using System.Collections.Generic;
using System.Windows;
using System.Windows.Media;
using Infragistics.Controls.Primitives;
using Infragistics.Documents.Excel;

namespace Infragistics.Controls.Grids.Core
{
    internal class SpreadsheetPaneCellValueLayer : SpreadsheetPaneCellValueLayerBase<SpreadsheetPaneCellValueLayer.CellValueDrawingVisual>
    {
        /// <summary>
        /// The view passed to the base creates CellValueContainer renderers, which every visual
        /// method below depends on when it casts CurrentRenderer.
        /// </summary>
        public SpreadsheetPaneCellValueLayer(SpreadsheetPane pane)
            : base(pane, new CellValueLayerView(), true)
        {
        }

        protected override SpreadsheetPaneCellValueLayer.CellValueDrawingVisual CreateVisual()
        {
            CellValueDrawingVisual visual = new CellValueDrawingVisual();

            CellValueContainer renderer = (CellValueContainer)this.CurrentRenderer;
            // The visual joins the container as soon as it is created, before InitializeVisual
            // draws into it.
            renderer._visualContainer.Visuals.Add(visual);

            return visual;
        }

        protected override void InitializeVisual(SpreadsheetPaneCellValueLayer.CellValueDrawingVisual dv, SpreadsheetCellValueInfo value, double left, double top, double right, double bottom)
        {
            // The start row and column become the SpreadsheetCell key in AddCellLocations.
            dv.RowIndex = value.StartRowIndex;
            dv.ColumnIndex = value.StartColumnIndex;
            // Padded text holds a main part in Left and a trailing part in Right; unpadded text is
            // used directly as the main part with no trailer.
            SpreadsheetTextWithPadding ftWithPadding = value.FormattedText != null && value.FormattedText.IsPaddedText
                ? (SpreadsheetTextWithPadding)value.FormattedText
                : null;
            WpfSpreadsheetText wpfFT = ftWithPadding != null ? (WpfSpreadsheetText)ftWithPadding.Left : (WpfSpreadsheetText)value.FormattedText;
            WpfSpreadsheetText wpfFTTrailer = ftWithPadding != null ? (WpfSpreadsheetText)ftWithPadding.Right : null;
            IGFormattedText ft = wpfFT != null ? wpfFT.Text : null;
            // The emptiness test applies only to unpadded text: with no text, zero height or
            // width, or no value to render, the visual's content is cleared and nothing is drawn.
            if (ftWithPadding == null &&
                (ft == null || ft.Height <= 0 || ft.WidthIncludingTrailingWhitespace <= 0 || value.ValueToRender == null))
            {
                // Don't allocate just because this is checked. If we dont allocate it, then this
                // is a no-op.
                //
                if (dv.Drawing != null)
                    dv.RenderOpen().Close();

                return;
            }

            //  13.2 - CommentsInExcel
            // to avoid repeated allocations do the accessing of view model properties once per operation
            SpreadsheetPane viewModel = this.ViewModel;

            using (DrawingContext dc = dv.RenderOpen())
            {
                // A clip is pushed when rows are clipped or when either clip column bound is set;
                // otherwise the text may draw past its layout rectangle.
                if (value.ClipRows || value.ClipStartColumnIndex != null || value.ClipEndColumnIndex != null)
                {
                    //  13.2 - CommentsInExcel
                    // to avoid repeated allocations do the accessing of view model properties once per operation
                    //
                    SpreadsheetColumnScrollRegion columns = viewModel.ColumnScrollRegion;

                    double actualLeft = columns.GetRelativeOffset(value.ClipStartColumnIndex ?? value.ValueStartColumnIndex, true, true);
                    double actualCenter = viewModel.ColumnScrollRegion.GetRelativeOffset(value.StartColumnIndex, true, true);
                    double actualRight = columns.GetRelativeOffset(value.ClipEndColumnIndex ?? value.ValueEndColumnIndex, false, true);
                    double layoutRight = viewModel.ColumnScrollRegion.GetRelativeOffset(value.EndColumnIndex, false, true);

                    Rect clipRect = new Rect();
                    // Offsets are relative to the start column, because the visual's offset is at
                    // that cell. With the clip start column at 100 and the start column at 160,
                    // clipRect.X is -60.
                    clipRect.X = actualLeft - actualCenter;
                    clipRect.Height = Math.Max(bottom - top, 0);
                    // Width subtracts both indents and 1/PixelSizeX; with edges at 100 and 400,
                    // indents of 4 each and PixelSizeX of 1, the width is 291, clamped at 0.
                    clipRect.Width = Math.Max(actualRight - actualLeft - (value.LeftIndent + value.RightIndent + 1.0d / viewModel.ColumnScrollRegion.PixelSizeX), 0);

                    dc.PushClip(new RectangleGeometry(clipRect));
                }

                double width = Math.Max(right - left, 0);
                double height = Math.Max(bottom - top, 0);
                double hScale = 1, vScale = 1;

                // Shrink-to-fit only ever scales down, uniformly, by the smaller ratio: width 50
                // against text width 100 and height 20 against text height 15 give ratios 0.5 and
                // 1.33, so both scales become 0.5.
                if (value.ShrinkToFit)
                {
                    double hRatio = width / ft.WidthIncludingTrailingWhitespace;
                    double vRatio = height / ft.Height;

                    if (hRatio < 1 || vRatio < 1)
                        hScale = vScale = Math.Min(hRatio, vRatio);
                }

                // A null brush is passed to Draw when the value has no foreground color info.
                Brush fg = value.ForegroundColorInfo == null ? null : SpreadsheetUtilities.CreateBrush(value.Foreground);
                IGVerticalTextAlignment valign = SpreadsheetUtilities.ToIGVerticalTextAlignment(value.VerticalAlignment);

                if (ftWithPadding != null)
                {
                    IGFormattedText ftTrailer = wpfFTTrailer.Text;
                    double wdTrailer = ftTrailer.WidthIncludingTrailingWhitespace;

                    // The trailer keeps its own width at the right edge and the main text gets the
                    // rest: with width 100 and trailer 20, the main part spans 0 to 80 and the
                    // trailer 80 to 100.
                    Rect mainFTBounds = new Rect(0, 0, Math.Max(0, width - wdTrailer), height);
                    Rect trailingFTBounds = new Rect(mainFTBounds.Right, 0, wdTrailer, height);
                    double heightDrawn, heightDrawnTrailer;

                    ft.Draw(dc, fg, mainFTBounds, valign, hScale, vScale, out heightDrawn);
                    ftTrailer.Draw(dc, fg, trailingFTBounds, valign, hScale, vScale, out heightDrawnTrailer);

                    // Bottom records the taller of the two drawn parts.
                    dv.Bottom = Math.Max(heightDrawn, heightDrawnTrailer);
                }
                else
                {
                    ft.Draw(dc, fg, new Rect(0, 0, width, height), valign, hScale, vScale, out dv.Bottom);
                }
            }
        }

        protected override void InitializeVisualOffset(SpreadsheetPaneCellValueLayer.CellValueDrawingVisual visual, double left, double top)
        {
            visual.Offset = new Vector(left, top);
        }

        protected override void RemoveAllVisuals()
        {
            CellValueContainer renderer = (CellValueContainer)this.CurrentRenderer;
            renderer._visualContainer.Visuals.Clear();
        }

        protected override void RemoveVisual(SpreadsheetPaneCellValueLayer.CellValueDrawingVisual visual)
        {
            CellValueContainer renderer = (CellValueContainer)this.CurrentRenderer;
            renderer._visualContainer.Visuals.Remove(visual);
        }

        /// <summary>
        /// Carries per-cell data that the container reads back in AddCellLocations.
        /// </summary>
        internal class CellValueDrawingVisual : DrawingVisual
        {
            /// <summary>
            /// The row at the cell displaying this view (for cell value measurement caching).
            /// </summary>
            internal int RowIndex;

            /// <summary>
            /// The column at the cell displaying this view (for cell value measurement caching).
            /// </summary>
            internal int ColumnIndex;

            /// <summary>
            /// The bottom of the cell value visual elements as computed based on the text size.
            /// </summary>
            internal double Bottom;
        }

        #region CellValueContainer

        protected internal class CellValueContainer : SpreadsheetLayerRenderer<SpreadsheetPane>
        {
            internal readonly Infragistics.Controls.Primitives.VisualContainer _visualContainer;
            private readonly SpreadsheetPaneCellValueLayer _owner;

            internal CellValueContainer(SpreadsheetPaneCellValueLayer owner)
                : base(owner)
            {
                // Pixel snapping is off for this renderer, presumably so zoomed text is not
                // snapped.
                this.SnapsToDevicePixels = false;

                _owner = owner;
                _visualContainer = new Infragistics.Controls.Primitives.VisualContainer();
                // Zoom is applied as a render transform on the inner container, so visuals are
                // drawn and laid out in unzoomed units.
                _visualContainer.RenderTransform = _owner.ViewModel.ColumnScrollRegion.ZoomTransform;

                this.AddVisualChild(_visualContainer);
            } // ctor

            /// <summary>
            /// Adds each non-empty visual's bounds, offset and then transformed into
            /// relativeAncestor's space (zoom included), keyed by cell; a later visual for the same
            /// cell overwrites an earlier entry. If the transform cannot be obtained, the exception
            /// is swallowed and nothing is added.
            /// </summary>
            internal void AddCellLocations(Dictionary<SpreadsheetCell, Rect> locations, UIElement relativeAncestor)
            {
                GeneralTransform ct = null;

                try
                {
                    ct = _visualContainer.TransformToAncestor(relativeAncestor);
                }
                catch
                {
                }

                if (ct != null)
                {
                    foreach (Visual visual in _visualContainer.Visuals)
                    {
                        CellValueDrawingVisual cellVisual = visual as CellValueDrawingVisual;

                        if (cellVisual == null)
                            continue;

                        Rect bounds = cellVisual.DescendantBounds;

                        if (bounds.IsEmpty)
                            continue;

                        bounds.Offset(cellVisual.Offset);
                        bounds = ct.TransformBounds(bounds);
                        locations[new SpreadsheetCell(cellVisual.RowIndex, cellVisual.ColumnIndex)] = bounds;
                    }
                }
            }

            protected override void ArrangeCore(Rect finalRect)
            {
                base.ArrangeCore(finalRect);

                // The transform will transform the arrange logic, so we need to reverse it out.
                //
                double zoomLevel = _owner.ViewModel.ColumnScrollRegion.ZoomLevel;
                // Undoes the zoom that the render transform will apply; at zoom 2, a final size of
                // 800x600 arranges the container at 400x300.
                Rect actualRect = new Rect(0, 0, finalRect.Width / zoomLevel, finalRect.Height / zoomLevel);

                _visualContainer.Arrange(actualRect);
            }

            protected override System.Windows.Media.Visual GetVisualChild(int index)
            {
                if (index == 0)
                    return _visualContainer;

                return base.GetVisualChild(index);
            }

            protected override System.Windows.Size MeasureCore(System.Windows.Size availableSize)
            {
                //  13.2 - CommentsInExcel
                // to avoid repeated allocations do the accessing of view model properties once per operation
                SpreadsheetPane viewModel = _owner.ViewModel;

                // The layer lays out its visuals during this renderer's measure pass, before the
                // container is measured.
                _owner.PerformLayout();

                // The transform will transform the measure logic, so we need to reverse it out.
                //
                if (viewModel != null)
                {
                    double zoomLevel = viewModel.ColumnScrollRegion.ZoomLevel;

                    _visualContainer.Measure(new Size(availableSize.Width / zoomLevel, availableSize.Height / zoomLevel));
                }
                // Reports no desired size, whatever the visuals need.
                return new Size();
            }

            /// <summary>
            /// The inner visual container is always the single child.
            /// </summary>
            protected override int VisualChildrenCount{get{return 1;}}
        }

        #endregion // CellValueContainer

        #region CellValueLayerView

        private class CellValueLayerView : SpreadsheetElementLayerView<SpreadsheetPane>
        {
            public override ILayerRenderer CreateRenderer()
            {
                // Only this renderer type is ever created for the layer, which the CurrentRenderer
                // casts above rely on.
                return new SpreadsheetPaneCellValueLayer.CellValueContainer((SpreadsheetPaneCellValueLayer)base.Layer);
            }
        }

        #endregion // CellValueLayerView
    }
}
