/*
 * Hosts a spreadsheet chart shape as a WPF element. Measuring the element calls
 * VerifyChartElements, which queues the chart build through the pane owner and stores the queued
 * action in the shape's PendingAction, so only one build is queued at a time. When the queued work
 * runs, it either creates the chart UI through the adapter or updates the existing one. It then
 * rebuilds the fill brush and the outline rectangle and invalidates measure, arrange and render.
 * There are at most two visual children, the chart element and the outline above it. OnRender
 * paints the fill beneath them or, when there is no fill and no chart element, a centered
 * placeholder image.
 */
using System;
using System.Windows.Media;
using Infragistics.Documents.Excel.Charts;
using Infragistics.Documents.Excel.Serialization;
using Infragistics.Documents.Excel;
using System.Windows;
using System.Windows.Shapes;

namespace Infragistics.Controls.Grids.Core
{
    internal class ChartContainer : FrameworkElement
    {
        #region Member Variables

        private readonly SpreadsheetShape _chartShape;
        private readonly SpreadsheetChartAdapterBase _chartAdapter;
        private readonly ISpreadsheetPaneOwner _paneOwner;

        private Rectangle _outlineElement;
        private FrameworkElement _chartElement;
        private Brush _fillBrush;
        /// <summary>
        /// Corner radius used both to clip the fill in OnRender and as RadiusX/RadiusY of the
        /// outline rectangle, so the fill and the outline corners line up when the chart area has
        /// rounded corners.
        /// </summary>
        private const double RoundedCornerRadius = 12;

        #endregion // Member Variables

        #region Constructor

        internal ChartContainer(SpreadsheetShape chartShape, SpreadsheetChartAdapterBase chartAdapter, ISpreadsheetPaneOwner paneOwner)
            : base()
        {
            _chartShape = chartShape;
            _chartAdapter = chartAdapter;
            _paneOwner = paneOwner;

            // Nearest-neighbor scaling stays in effect until VerifyChartElementsImpl clears it
            // after building the chart UI; RemoveChartElements sets it again.
            RenderOptions.SetBitmapScalingMode(this, BitmapScalingMode.NearestNeighbor);
        }

        #endregion // Constructor

        #region Base Class Overrides

        protected override Size ArrangeOverride(Size finalSize)
        {
            if (_chartElement != null)
            {
                // Both children are arranged over the full final size, so the outline covers the
                // same area as the chart; the outline's negative margin, set in
                // VerifyChartElementsImpl, pushes its stroke half a thickness outward.
                _chartElement.Arrange(new Rect(0, 0, finalSize.Width, finalSize.Height));
            }

            if (_outlineElement != null)
                _outlineElement.Arrange(new Rect(0, 0, finalSize.Width, finalSize.Height));

            return base.ArrangeOverride(finalSize);
        }

        protected override Visual GetVisualChild(int index)
        {
            // Child indexes must agree with VisualChildrenCount: the chart element is index 0 and
            // the outline index 1 when both exist, and whichever one exists alone is index 0.
            if (index == 0)
                return _chartElement != null ? _chartElement : _outlineElement;
            else if (index == 1 && _chartElement != null && _outlineElement != null)
                return _outlineElement;

            return base.GetVisualChild(index);
        }

        protected override Size MeasureOverride(Size availableSize)
        {
            // Measure is where the chart build is requested, but the build itself is deferred, so
            // this pass only measures children that already exist.
            VerifyChartElements();

            if (_chartElement != null)
                _chartElement.Measure(availableSize);

            if (_outlineElement != null)
                _outlineElement.Measure(availableSize);

            return base.MeasureOverride(availableSize);
        }

        protected override void OnRender(DrawingContext drawingContext)
        {
            if (_fillBrush != null)
            {
                Rect dest = new Rect(0, 0, this.RenderSize.Width, this.RenderSize.Height);
                WorksheetChart chart = (WorksheetChart)_chartShape.Shape;

                // Only an explicit true for RoundedCorners enables the rounded clip; a missing
                // chart or chart area falls back to square corners.
                bool roundedCorners = chart != null && chart.ChartArea != null && chart.ChartArea.RoundedCorners == true;

                if (roundedCorners)
                {
                    drawingContext.PushClip(new RectangleGeometry(dest,
                        RoundedCornerRadius, RoundedCornerRadius));
                }

                // The fill is drawn in OnRender, so it sits beneath the chart element and outline
                // visuals.
                drawingContext.DrawRectangle(_fillBrush, null, dest);

                if (roundedCorners)
                    drawingContext.Pop();
            }
            else if (_chartElement == null)
            {
                // With no fill and no chart element yet (for example while the build is still
                // queued), a placeholder is drawn instead.
                Rect relativeRect = new Rect(0, 0, this.RenderSize.Width, this.RenderSize.Height);

                // only draw the picture when we have a size...
                if (relativeRect.Width > 0 && relativeRect.Height > 0)
                {
                    ImageSource image = SpreadsheetUtilities.CreateChartPlaceholderImage(_paneOwner);
                    Brush placeholderBackgroundBrush = SpreadsheetUtilities.CreateBrush(SpreadsheetRenderCache.ChartPlaceholderFillColor);
                    drawingContext.DrawRectangle(placeholderBackgroundBrush, null, relativeRect);

                    // The image is a centered square sized by the smaller side; for a 300x120
                    // element, targetDimension is 120 and the image goes at (90, 0, 120, 120).
                    double targetDimension = Math.Min(relativeRect.Width, relativeRect.Height);
                    Rect placeHolderRelative = new Rect(relativeRect.Width / 2 - targetDimension / 2, relativeRect.Height / 2 - targetDimension / 2, targetDimension, targetDimension);
                    drawingContext.DrawImage(image, placeHolderRelative);
                }
            }

            base.OnRender(drawingContext);
        }

        protected override int VisualChildrenCount
        {
            get
            {
                int count = 0;

                if (_chartElement != null)
                    count++;

                if (_outlineElement != null)
                    count++;

                return count;
            }
        }

        #endregion // Base Class Overrides

        #region Methods

        #region RemoveChartUIElementMethod

        /// <summary>
        /// Clears _chartElement before removing the visual, so the child count and indexes no
        /// longer report it, and brackets the removal with the ChartInfo before/after notifications
        /// when ChartInfo is set. It also drops the outline and restores nearest-neighbor scaling.
        /// </summary>
        private void RemoveChartElements()
        {
            if (_chartElement != null)
            {
                FrameworkElement chartElement = _chartElement;
                _chartElement = null;

                if (_chartShape.ChartInfo != null)
                {
                    _chartShape.ChartInfo.BeforeElementRemovedFromUI();
                }

                base.RemoveVisualChild(chartElement);

                if (_chartShape.ChartInfo != null)
                {
                    _chartShape.ChartInfo.AfterElementRemovedFromUI();
                }
            }

            this.RemoveOutlineElement();

            RenderOptions.SetBitmapScalingMode(this, BitmapScalingMode.NearestNeighbor);
        }

        private void RemoveOutlineElement()
        {
            if (_outlineElement != null)
            {
                Rectangle outline = _outlineElement;
                _outlineElement = null;
                base.RemoveVisualChild(outline);
            }
        }

        #endregion // RemoveChartUIElementMethod

        #region VerifyChartElementsMethod

        private void VerifyChartElements()
        {
            // A build that is already queued is not queued again; VerifyChartElementsImpl clears
            // PendingAction when it runs, so a later measure can queue the next one.
            if (_chartShape.PendingAction != null)
                return;

            // only need to verify if we didn't generate the element or the data has changed
            if (_chartShape.ChartInfo == null || _chartShape.HasChartDataChanged || _chartShape.HasChartStructureChanged)
            {
                _chartShape.PendingAction = _paneOwner.QueueExpensiveOperation(VerifyChartElementsImpl);
            }
        }

        private void VerifyChartElementsImpl()
        {
            // Cleared first, so changes that happen after this point can queue a new verification.
            _chartShape.PendingAction = null;

            // only need to verify if we didn't generate the element or the data has changed
            if (_chartShape.ChartInfo == null || _chartShape.HasChartDataChanged || _chartShape.HasChartStructureChanged)
            {
                WorksheetChart chart = (WorksheetChart)_chartShape.Shape;

                if (_chartShape.ChartInfo == null)
                {
                    // Removes any leftover chart element and outline before the adapter builds a
                    // fresh UI.
                    RemoveChartElements();

                    // Both change flags are reset right after creation, so the next measure does
                    // not queue an update for the chart that was just built.
                    _chartShape.ChartInfo = this._chartAdapter.CreateChartUI(chart, this._paneOwner.SpreadsheetOwnerState.Spreadsheet);

                    // We should reset flags to indicate we've verified the structure/data changes again.
                    // 
                    _chartShape.HasChartDataChanged = _chartShape.HasChartStructureChanged = false;

                    // only add an element when the adapter generated one
                    if (_chartShape.ChartInfo != null)
                    {
                        _chartElement = (FrameworkElement)_chartShape.ChartInfo.RootContainerElement;
                        this.AddVisualChild(_chartElement);
                    }
                }
                else
                {
                    // otherwise update it
                    _chartShape.UpdateChart();
                }

                // these don't require actually creating the elements for the chart
                Brush fillBrush = null;
                // Fill and outline are recomputed on every verification, including plain updates;
                // a null fill leaves _fillBrush null, so OnRender falls back to the placeholder
                // while there is no chart element.
                ChartFillBase fill = SpreadsheetUtilities.GetShapeFill(chart);

                if (fill != null)
                {
                    Workbook workbook = chart.Sheet != null ? chart.Sheet.Workbook : null;
                    fillBrush = SpreadsheetUtilities.CreateChartFillBrush(fill, workbook);
                }

                _fillBrush = fillBrush;

                ChartBorder outline = SpreadsheetUtilities.GetShapeOutline(chart);

                if (outline != null)
                {
                    // If no pen can be built from the outline, the outline rectangle is removed
                    // rather than left with stale stroke settings.
                    Pen pen = SpreadsheetUtilities.CreateChartOutlinePen(chart.Sheet, outline, 1f);

                    if (pen == null)
                    {
                        RemoveOutlineElement();
                    }
                    else
                    {
                        if (_outlineElement == null)
                        {
                            // The outline rectangle is created once and reused on later
                            // verifications; only its stroke properties are refreshed.
                            _outlineElement = new Rectangle();
                            base.AddVisualChild(_outlineElement);
                        }

                        // The same rounded-corner test as OnRender, so the outline radius matches
                        // the clipped fill.
                        bool roundedCorners = chart.ChartArea != null && chart.ChartArea.RoundedCorners == true;

                        _outlineElement.Stroke = pen.Brush;
                        _outlineElement.StrokeThickness = pen.Thickness;

                        // If we use proper semantic styling then we should use the thickness of the pen to determine the
                        // margin to use based on teh StrokeAlignment.
                        _outlineElement.Margin = new Thickness(-pen.Thickness / 2);
                        _outlineElement.StrokeLineJoin = pen.LineJoin;
                        _outlineElement.RadiusX = roundedCorners ? RoundedCornerRadius : 0;
                        _outlineElement.RadiusY = roundedCorners ? RoundedCornerRadius : 0;

                        if (pen.DashStyle == null)
                        {
                            // clear any dash array/offset set by the user and let it default 
                            _outlineElement.ClearValue(Rectangle.StrokeDashArrayProperty);
                            // Clearing the values, rather than setting them, returns the rectangle
                            // to the default solid stroke when a previously dashed outline becomes
                            // solid.
                            _outlineElement.ClearValue(Rectangle.StrokeDashOffsetProperty);
                        }
                        else
                        {
                            _outlineElement.StrokeDashArray = pen.DashStyle.Dashes;
                            _outlineElement.StrokeDashOffset = pen.DashStyle.Offset;
                        }
                    }
                }
                else
                {
                    RemoveOutlineElement();
                }

                // Once the chart UI exists, the nearest-neighbor scaling set in the constructor or
                // in RemoveChartElements is cleared.
                this.ClearValue(RenderOptions.BitmapScalingModeProperty);
                
                // This runs as a queued operation outside the layout pass, and the children, fill
                // and outline may all have changed, so measure, arrange and render are all
                // invalidated.
                this.InvalidateMeasure();
                this.InvalidateArrange();
                this.InvalidateVisual();
            }
        }

        #endregion // VerifyChartElementsMethod

        #endregion // Methods
    }
}
