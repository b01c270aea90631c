/*
 * Lays out and virtualizes the header cells along one scrolling axis of the pivot grid, with
 * derived classes supplying the axis-specific geometry. MeasureOverride renders only the cells
 * that fit in the available dimension, walking forward from the scroll position, or backward from
 * ReverseAxisStartInxed when IsReverseMeasure is set. While cells render, row heights and column
 * widths grow to fit their content. A second backward pass from the last axis computes
 * OverrideScrollMax and keeps PropertyChanged handlers on the measured axes. ArrangeOverride then
 * places the cells in HeaderCells using the offset dictionaries that the derived class fills in
 * CreateRowOffset and CreateColumnOffset.
 */
using System;
using System.Collections.Generic;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Controls.Primitives;
using System.Collections.ObjectModel;
using System.ComponentModel;

namespace Infragistics.Controls.Grids
{
    public abstract class PivotHeaderPanel : PivotScrollPanel
    {
        /// <summary>
        /// Axes whose PropertyChanged is hooked to the grid panel's HeaderCellPropertyChanged
        /// during the scroll-max pass. They are unhooked at the start of the next such pass and in
        /// Unload.
        /// </summary>
        private readonly List<INotifyPropertyChanged> _lastMeasureHeader;
        /// <summary>
        /// Available dimension seen by the previous measure; when it changes, the scroll-max pass
        /// is forced to run again.
        /// </summary>
        private double _previousDimension;
        /// <summary>
        /// Cells already rendered in the current measure pass, so that RenderFakeCells does not
        /// measure them a second time.
        /// </summary>
        private readonly List<PivotHeaderCell> _alreadyRendered = new List<PivotHeaderCell>();

        protected PivotHeaderPanel()
        {
            HeaderCells = new Collection<PivotHeaderCell>();
            RowOffset = new Dictionary<PivotRowBase, double>();
            ColumnOffset = new Dictionary<PivotColumnBase, double>();
            VisibleRows = new Collection<PivotRowBase>();
            VisibleColumns = new List<PivotColumnBase>();
            _lastMeasureHeader=new List<INotifyPropertyChanged>();
        }

        /// <summary>
        /// Gets the collection of currently generated cells in the panel.
        /// </summary>
        public Collection<PivotHeaderCell> HeaderCells { get; private set; }

        /// <summary>
        /// Releases all cells.
        /// </summary>
        public override void ReleaseCells()
        {
            if (HeaderCells != null)
            {
                foreach (var cell in HeaderCells)
                    ReleaseCell(cell);

                HeaderCells.Clear();
            }
        }

        /// <summary>
        /// A width is fixed only when the column width is set and the cell spans one column, and a
        /// height only when the user set the row height and the cell spans one row. Any other
        /// dimension stays infinite, so the content sizes itself, and that dimension is then passed
        /// to EstimateHeights or EstimateWidths to grow rows or columns.
        /// </summary>
        protected Size RenderCell(PivotHeaderCell headerCell)
        {
            
            double width = double.PositiveInfinity;
            double height = double.PositiveInfinity;

            bool widthissettable = true;
            bool heightissettable = true;
            
            if (headerCell.Column.IsColumnWidthSetFrom && headerCell.ColumnSpan == 1)
            {
                width = headerCell.Column.ColumnWidthInternal;
                widthissettable = false;
            }

            if (headerCell.Row.IsHeightSetFromUser && headerCell.RowSpan == 1)
            {
                height = headerCell.Row.Height;
                heightissettable = false;
            }

            // A zero fixed width or height collapses the whole cell. For example, a user row
            // height of 0 with an infinite width renders the cell at 0 x 0.
            if (height == 0.0 || width == 0.0)
            {
                height = 0.0;
                width = 0.0;
            }

            Size cellsize = base.RenderCell(headerCell, width, height);

            if (heightissettable)
            {
                EstimateHeights(headerCell, cellsize);
            }

            if (widthissettable)
            {
                EstimateWidths(headerCell, cellsize);
            }



            // Returns the control's DesiredSize rather than cellsize, because EstimateWidths or
            // EstimateHeights may have measured the cell again at a narrower width.
            return headerCell.Control.DesiredSize;
        }

        /// <summary>
        /// Desired-size changes from cell controls that are no longer bound to a cell (Cell is
        /// null) do not reach the base call, so those controls do not make the panel measure again.
        /// </summary>
        protected override void OnChildDesiredSizeChanged(UIElement child)
        {
            PivotGridCellControlBase cellControlBase = child as PivotGridCellControlBase;
            if (cellControlBase != null && cellControlBase.Cell == null)
            {
                return;
            }
            base.OnChildDesiredSizeChanged(child);
        }

        /// <summary>
        /// The base arrange runs first and parks recycled and unreleased controls off-screen.
        /// Offsets must exist before CorrectFirstAxis and EstimateOffsets read them, and hidden
        /// axes are reset before any cell is placed.
        /// </summary>
        protected override Size ArrangeOverride(Size finalSize)
        {
            base.ArrangeOverride(finalSize);
            if (HeaderCells == null || HeaderCells.Count == 0)
            {
                return finalSize;
            }
            this.CreateColumnOffset();
            this.CreateRowOffset();
            this.CorrectFirstAxis(finalSize);
            double leftOffset;
            double topOffset;
            this.EstimateOffsets(out leftOffset, out topOffset);
            this.ResetInvisibleAxis();
            foreach (PivotHeaderCell cell in HeaderCells)
            {
                if (cell.Control != null)
                {                                        
                    this.ArrangeCell(cell, leftOffset, topOffset);
                    // Fake cells go behind by their row span (ZIndex -RowSpan), so a cell with a
                    // larger span sits under a smaller one, and real cells stay on top at 0.
                    if (cell.IsFake)
                    {
                        Panel.SetZIndex(cell.Control, -cell.RowSpan);
                    }
                    else
                    {
                        Panel.SetZIndex(cell.Control, 0);
                    }
                }
            }

            // Arrange ends a reverse layout, so the next measure walks forward from the scroll
            // position again.
            IsReverseMeasure = false;
            return finalSize;
        }

        /// <summary>
        /// Fills HeaderCells with the cells that fit, releases cells that are no longer used, and
        /// may recompute OverrideScrollMax and move the scroll bar. Returns the size that the
        /// derived class estimates, clamped to availableSize.
        /// </summary>
        protected override Size MeasureOverride(Size availableSize)
        {
            bool invalidate = false;
            int currentAxisIndex;
            int visibleCells = 0;
            int queriedCells = 0;
            double totalPanelDemension = 0;
            int axisDemension = AxisHeaderCellProvider.GetAxisDemension();
            double availableDimension = this.DeterminateAvailableDimension(availableSize);
            if (axisDemension == 0)
            {
                return new Size(0, 0);
            }
            // A zero dimension becomes 0.1, so the loop condition total < available still lets the
            // first visible cell render.
            if (availableDimension == 0)
            {
                availableDimension = .1;
            }


            var scrollValue = this.PanelScrollBar != null ? this.PanelScrollBar.Value : 0;
            // While the scroll value is within OverrideScrollMax, or no override is set (-1), the
            // derived class maps the value to a real axis index; otherwise the integer part of the
            // scroll value is used directly.
            if (OverrideScrollMax >= scrollValue || OverrideScrollMax == -1.0)
            {
                currentAxisIndex = this.GetRealStartIndex(scrollValue);
            }
            else
            {
                currentAxisIndex = (int)scrollValue;
            }

            // A start index past the last axis means the scroll is beyond the content. The panel
            // sets KeepScrollAtMax once, clears it again at the next LayoutLoaded, asks for a new
            // measure and returns an empty size.
            if (currentAxisIndex >= axisDemension)
            {
                currentAxisIndex = 0;
                if(this.PanelScrollBar != null && !this.KeepScrollAtMax)
                {
                    this.KeepScrollAtMax = true;
                    this.Grid.LayoutLoaded += new EventHandler<EventArgs>(Grid_LayoutLoaded);
                }
                this.InvalidateMeasure();
                return new Size(0, 0);
            }

            int startIndex = currentAxisIndex;
            
            if (this._previousDimension != availableDimension)
            {
                invalidate = true;
            }
            _previousDimension = availableDimension;
            _alreadyRendered.Clear();
            if (!IsReverseMeasure)
            {
                // Hidden axes count in queriedCells but not in visibleCells, and
                // GetVisibleHeaderCells uses both counts. Rendering stops once the summed
                // dimension fills the available space or the axes run out.
                for (; totalPanelDemension < availableDimension && currentAxisIndex < axisDemension; currentAxisIndex++)
                {
                    if (!this.IsAxisVisible(currentAxisIndex))
                    {
                        queriedCells++;
                        continue;
                    }

                    PivotHeaderCell currentCell = this.AxisHeaderCellProvider.GetCell(currentAxisIndex);

                    
                    // A null cell aborts the measure with an empty size, which leaves HeaderCells
                    // unchanged.
                    if (currentCell == null)
                        return new Size(0, 0);
                    
                    Size desiredCellSize = this.RenderCell(currentCell);
                    double lastBiggerDimension = this.GetBiggerDimension(currentAxisIndex, desiredCellSize);
                    // Only the visible fraction of the first cell counts. For example, a scroll
                    // value of 3.25 with a cell dimension of 40 adds 40 * (1 - 0.25) = 30.
                    if (visibleCells == 0 && this.PanelScrollBar != null)
                    {
                        var shownPartOfFirstCell =  scrollValue - (int)this.PanelScrollBar.Value;
                        if (shownPartOfFirstCell == 0)
                        {
                            totalPanelDemension += lastBiggerDimension;
                        }
                        else
                        {
                            var estimateSize = lastBiggerDimension * (1 - shownPartOfFirstCell);
                            totalPanelDemension += estimateSize;
                        }
                    }
                    else
                    {
                        totalPanelDemension += lastBiggerDimension;
                    }
                    this._alreadyRendered.Add(currentCell);
                    visibleCells++;
                    queriedCells++;
                }
                // Running out of axes before the space is filled forces the scroll-max pass to
                // run.
                if(totalPanelDemension < availableDimension && currentAxisIndex == axisDemension)
                {
                    invalidate = true;
                }
            }
            else
            {
                // Renders backward from ReverseAxisStartInxed until the space is filled, then sets
                // the scroll value so that the last header ends at the panel's edge.
                double lastBiggerDimension = 0;
                for (currentAxisIndex = this.ReverseAxisStartInxed; totalPanelDemension < availableDimension && currentAxisIndex > -1; currentAxisIndex--)
                {
                    if (!this.IsAxisVisible(currentAxisIndex))
                    {
                        queriedCells++;
                        continue;
                    }

                    PivotHeaderCell currentCell = this.AxisHeaderCellProvider.GetCell(currentAxisIndex);
                    Size desiredCellSize = this.RenderCell(currentCell);
                    lastBiggerDimension = this.GetBiggerDimension(currentAxisIndex, desiredCellSize);
                    totalPanelDemension += lastBiggerDimension;
                    this._alreadyRendered.Add(currentCell);
                    visibleCells++;
                    queriedCells++;
                }
                // The loop exits one index below the last axis it processed, so the increment
                // brings the index back to the first axis shown.
                currentAxisIndex++;
                var hiddenAxesCount = this.GeHiddenAxisCountBeforeIndex(currentAxisIndex);
                var scrollMaxValueForLastHeader = totalPanelDemension - availableDimension;
                if (scrollMaxValueForLastHeader >= 0 && lastBiggerDimension > 0 && this.PanelScrollBar != null)
                {
                    // The overflow is expressed as a fraction of the last cell and added to the
                    // visible start index. For example, total 250, available 200, last cell 50,
                    // index 6 and 1 hidden axis give 50 / 50 + 5 = 6, which is then clamped to the
                    // range 0 to Maximum.
                    scrollValue = scrollMaxValueForLastHeader / lastBiggerDimension + (currentAxisIndex - hiddenAxesCount);
                    if (this.PanelScrollBar.Maximum < scrollValue)
                    {
                        scrollValue = this.PanelScrollBar.Maximum;
                    }
                    if (scrollValue < 0)
                    {
                        scrollValue = 0;
                    }
                    if (this.PanelScrollBar.Value != scrollValue && !this.Grid.IsColumnResizing)
                    {
                        this.PanelScrollBar.Value = scrollValue;
                        this.ScrollValueChanged(this, null);
                    }
                }
                else if (scrollMaxValueForLastHeader < 0 && this.PanelScrollBar != null && PanelScrollBar.Visibility == Visibility.Visible)
                {
                    scrollValue = 0;
                    if (this.PanelScrollBar.Value != scrollValue && !this.Grid.IsColumnResizing)
                    {
                        this.PanelScrollBar.Value = scrollValue;
                        this.ScrollValueChanged(this, null);
                    }
                }
            }

            // A snapshot of the old cells, so that those not reused in the new set can be
            // released.
            List<PivotHeaderCell> lastVisibleCells = new List<PivotHeaderCell>(this.HeaderCells);
            this.HeaderCells = GetVisibleHeaderCells(startIndex, queriedCells, visibleCells);
            
            // Renders the cells in the new set that the loop did not render itself, such as cells
            // that GetVisibleHeaderCells adds for spans.
            this.RenderFakeCells(new List<PivotHeaderCell>(HeaderCells));
            this.ThrowOutUnusedCells(lastVisibleCells);

            // Runs when no override maximum is set and a finite space is filled, or when
            // invalidate was set. Both sides are rounded to 3 decimals so that tiny floating-point
            // differences do not decide the case.
            if (((OverrideScrollMax < 0
                && !double.IsPositiveInfinity(availableDimension)
                && Math.Round(totalPanelDemension,3) >= Math.Round(availableDimension,3))
                ) || invalidate)
            {
                double lastHeaderDemension = 0;
                double eachCellDemension = 0;
                int currentCellIndex = axisDemension - 1;
                int numberOfHeadersTested = 0;

                foreach (INotifyPropertyChanged lastHeader in _lastMeasureHeader)
                {
                    lastHeader.PropertyChanged -= this.Grid.GridPanel.HeaderCellPropertyChanged;
                }
                _lastMeasureHeader.Clear();

                // Measures visible axes backward from the last one until they fill the space, and
                // hooks each axis so its property changes reach the grid panel. Cells that are not
                // currently shown are released right after they are measured.
                while (lastHeaderDemension < availableDimension && currentCellIndex >= 0)
                {
                    if (!this.IsAxisVisible(currentCellIndex))
                    {
                        currentCellIndex--;
                        continue;
                    }
                    INotifyPropertyChanged axis;
                    PivotHeaderCell currentHeaderCell = this.AxisHeaderCellProvider.GetCell(currentCellIndex);
                    Size cellSize = this.RenderCell(currentHeaderCell);
                    eachCellDemension = this.SetCellAxisAndMeasure(currentHeaderCell, currentCellIndex, cellSize, out axis);

                    axis.PropertyChanged += this.Grid.GridPanel.HeaderCellPropertyChanged;
                    _lastMeasureHeader.Add(axis);

                    lastHeaderDemension += eachCellDemension;

                    if (!HeaderCells.Contains(currentHeaderCell))
                    {
                        ReleaseCell(currentHeaderCell);
                    }
                    numberOfHeadersTested++;
                    currentCellIndex--;

                }
                // The overflow is divided by the dimension of the last cell measured, the one
                // nearest the start. For example, 230 measured against 200 available with a 60
                // cell gives 0.5.
                var estimatMaxScrollValue = 0.0;
                if (eachCellDemension != 0.0)
                {
                    estimatMaxScrollValue = (lastHeaderDemension - availableDimension) / eachCellDemension;
                }
                // For example, 20 axes, 4 tested and 2 hidden, plus 0.5, give a maximum of 14.5. A
                // negative result falls back to the fraction alone. Otherwise, when the maximum is
                // below the scroll value, or KeepScrollAtMax holds and it is above, the scroll bar
                // jumps to the maximum unless a column is being resized.
                this.OverrideScrollMax = axisDemension - numberOfHeadersTested - this.GetHiddenAxisCount() + estimatMaxScrollValue;
                if (this.OverrideScrollMax < 0)
                {
                    this.OverrideScrollMax = estimatMaxScrollValue;
                }
                else if (this.OverrideScrollMax < scrollValue || (this.KeepScrollAtMax && this.OverrideScrollMax > scrollValue))
                {
                    if (!Grid.IsColumnResizing)
                    {
                        this.PanelScrollBar.Value = this.OverrideScrollMax;
                        this.ScrollValueChanged(this, null);
                    }
                }
                // Records the dimension the maximum was computed for.
                this.VisibleHeaderDemension = availableDimension;
            }

            // When no maximum was set in this pass, OverrideScrollMax returns to -1 and the
            // visible dimension is taken from the desired size instead of the available size.
            Size desiredSize = this.EstimatePanelDesireSize();
            if (this.OverrideScrollMax < 0)
            {
                this.OverrideScrollMax = -1;
                this.VisibleHeaderDemension = this.DeterminateAvailableDimension(desiredSize);
            }

            // The desired size never exceeds availableSize in either direction.
            if (desiredSize.Width > availableSize.Width)
            {
                desiredSize.Width = availableSize.Width;
            }
            if (desiredSize.Height > availableSize.Height)
            {
                desiredSize.Height = availableSize.Height;
            }

            return desiredSize;
        }

        /// <summary>
        /// Unhooks the axes hooked by the last scroll-max pass. The list is cleared even when
        /// GridPanel is null and a handler could not be removed.
        /// </summary>
        internal void Unload()
        {
            if (_lastMeasureHeader != null)
            {
                foreach (INotifyPropertyChanged lastheader in _lastMeasureHeader)
                {
                    if(this.Grid.GridPanel != null)
                        lastheader.PropertyChanged -= this.Grid.GridPanel.HeaderCellPropertyChanged;
                }
                _lastMeasureHeader.Clear();
            }
        }

        /// <summary>
        /// Renders the given cells that were not already rendered in the current measure pass,
        /// using the header sizing rules in RenderCell.
        /// </summary>
        protected virtual void RenderFakeCells(IEnumerable<PivotHeaderCell> cells)
        {
            foreach (var fakeCell in cells)
            {
                if (!_alreadyRendered.Contains(fakeCell))
                {
                    RenderCell(fakeCell);
                }
            }
        }

        /// <summary>
        /// Releases each previously shown cell that is missing from the new HeaderCells and still
        /// holds a control.
        /// </summary>
        protected void ThrowOutUnusedCells(IEnumerable<PivotHeaderCell> previousVisibleCells)
        {
            foreach (PivotHeaderCell lastCell in previousVisibleCells)
            {
                if (!HeaderCells.Contains(lastCell) && lastCell.Control != null)
                {
                    ReleaseCell(lastCell);
                }
            }
        }

        /// <summary>
        /// Grows columns to fit a cell's desired width. For a PivotColumnHeaderCell the span test
        /// uses RealColumnSpan, but the summed range always uses ColumnSpan starting at the cell's
        /// column.
        /// </summary>
        protected virtual void EstimateWidths(PivotHeaderCell cell, Size cellSize)
        {
            if (cell == null)
                return;

            bool isColumnWidthSetFrom = false;
            bool fakecell = cell is PivotColumnHeaderCell;
            if ((fakecell ? ((PivotColumnHeaderCell)cell).RealColumnSpan : cell.ColumnSpan) > 1)
            {
                // If cell has column span, estimate.
                double wid = 0;
                int i = this.PrivateColumns.IndexOf(cell.Column);
                int max = i + cell.ColumnSpan;
                // When the scroll value lies past the cell's first column, the sum starts at the
                // column under the scroll with only its shown part. For example, a value of 2.4
                // counts 0.6 of column 2's width.
                double val = PanelScrollBar.Value;
                double part = 1 - (val - (int)val);
                bool isestimationneeded = fakecell ? val - i > 0 : false;
                if (isestimationneeded)
                {
                    i = (int)val;
                    if (i >= this.PrivateColumns.Count)
                    {
                        return;
                    }
                    wid = this.PrivateColumns[i].ColumnWidthInternal * part;
                    isColumnWidthSetFrom = this.PrivateColumns[i].IsColumnWidthSetFrom;
                    i++;
                }

                while (i < max)
                {
                    wid += this.PrivateColumns[i].ColumnWidthInternal;
                    isColumnWidthSetFrom = isColumnWidthSetFrom || this.PrivateColumns[i].IsColumnWidthSetFrom; 
                    i++;
                }

                // A zero total with a fixed-width column or a partly scrolled cell makes the cell
                // render again at zero width; otherwise the desired width is split evenly across
                // the spanned columns.
                if (wid == 0)
                {
                    if (isColumnWidthSetFrom || isestimationneeded)
                    {
                        this.RenderCell(cell, wid, cell.Row.Height);
                        return;
                    }
                    else
                    {
                        i = this.PrivateColumns.IndexOf(cell.Column);
                        var siz = cellSize.Width;
                        var len = max - i;
                        while (i < max)
                        {
                            this.PrivateColumns[i].ColumnWidthInternal = siz / len;
                            i++;
                        }
                        return;
                    }
                }
                else if (wid < cellSize.Width)
                {
                    if (isColumnWidthSetFrom || isestimationneeded)
                    {

                        this.RenderCell(cell, wid, cell.Row.Height);
                        return;
                    }
                    else
                    {
                        i = this.PrivateColumns.IndexOf(cell.Column);
                        var addto = cellSize.Width - wid;
                        while (i < max)
                        {
                            var wi = this.PrivateColumns[i].ColumnWidthInternal;
                            this.PrivateColumns[i].ColumnWidthInternal = wi + wi / wid * addto;
                            i++;
                        }
                        return;
                    }
                }
            }
            else
            {
                // A single column with a set width makes the cell render again at that width;
                // otherwise the column only ever widens to the cell's desired width and never
                // shrinks.
                if (cell.Column.IsColumnWidthSetFrom)
                {
                    this.RenderCell(cell, cell.Column.ColumnWidthInternal, cell.Row.Height);
                    return;
                }
                if (cell.Column.ColumnWidthInternal < cellSize.Width)
                {
                    cell.Column.ColumnWidthInternal = cellSize.Width;
                }
            }
        }

        /// <summary>
        /// Grows rows to fit a cell's desired height. In compact layout without the parent in
        /// front, a fake cell grows its RealRow instead and nothing else changes.
        /// </summary>
        protected virtual void EstimateHeights(PivotHeaderCell cell, Size cellSize)
        {
            if (this.Grid.AllowCompactLayout && !this.Grid.ParentInFrontForRows && cell.IsFake)
            {
                PivotDataRow realRow = (cell as PivotRowHeaderCell).RealRow;

                if (realRow.HeightInternal < cellSize.Height)
                {
                    realRow.HeightInternal = cellSize.Height;
                }

                return;
            }

            // Nothing changes unless the row is shorter than the desired height. Compact fake
            // cells, and every cell in super compact layout, set the row height directly even when
            // the cell spans rows.
            double height = cell.Row.Height;
            if (height < cellSize.Height)
            {
                if ((this.Grid.AllowCompactLayout && cell.IsFake) || this.Grid.AllowSuperCompactLayout)
                {
                    cell.Row.HeightInternal = cellSize.Height;
                    return;
                }
                // Spanned rows share the height the same way columns share width: evenly when
                // their total is 0, otherwise in proportion to their current heights.
                if (cell.RowSpan > 1)
                {
                    // If cell has row span, estimate.
                    height = 0;
                    int ind = this.PrivateRows.IndexOf(cell.Row);
                    int max = ind + cell.RowSpan;
                    while (ind < max)
                    {
                        height += this.PrivateRows[ind].Height;
                        ind++;
                    }

                    if (height == 0)
                    {
                        ind = this.PrivateRows.IndexOf(cell.Row);
                        var hei = cellSize.Height;
                        var len = max - ind;
                        while (ind < max)
                        {
                            this.PrivateRows[ind].HeightInternal = hei / len;
                            ind++;
                        }
                        return;
                    }
                    else if (height < cellSize.Height)
                    {
                        ind = this.PrivateRows.IndexOf(cell.Row);
                        var addto = cellSize.Height - height;
                        while (ind < max)
                        {
                            var he = this.PrivateRows[ind].Height;
                            this.PrivateRows[ind].HeightInternal = he + he / height * addto;
                            ind++;
                        }
                        return;
                    }
                }
                else if ((cell is PivotRowHeaderCell && (cell as PivotRowHeaderCell).RealRowSpan > 1) == false)
                {
                    cell.Row.HeightInternal = cellSize.Height;
                }
            }
        }

        /// <summary>
        /// Cells whose row or column has no offset entry are parked at -1000 with zero size. The
        /// position is the offset minus the scroll offset; when the cell reports that an offset was
        /// removed, X is pinned to 0 or Y to the returned t.
        /// </summary>
        protected Size ArrangeCell(PivotHeaderCell cell, double leftOffset, double topOffset)
        {
            if (cell != null && cell.Control != null)
            {
                double topPos, leftPos;

                double t = 0;
                bool isLeftOffsetsRemoved = false;
                bool isTopOffsetsRemoved = false;
                if (!this.RowOffset.TryGetValue(cell.Row, out topPos))
                {
                    cell.Control.Arrange(new Rect(-1000, -1000, 0, 0));
                    return new Size(0, 0);
                }
                if (!this.ColumnOffset.TryGetValue(cell.Column, out leftPos))
                {
                    cell.Control.Arrange(new Rect(-1000, -1000, 0, 0));
                    return new Size(0, 0);
                }
             
                double wi = cell.GetWidth(this.VisibleColumns, out isLeftOffsetsRemoved, leftOffset, leftPos);
                double hei = cell.GetHeight(this.VisibleRows, out isTopOffsetsRemoved, out t, topOffset, topPos);
               
                Point pts = new Point(leftPos - leftOffset, topPos - topOffset);
                if (isTopOffsetsRemoved)
                {
                    pts.Y = t;
                }
                if (isLeftOffsetsRemoved)
                {
                    pts.X = 0;
                }

                Rect rect;
                // A negative width or height hides the cell off-screen instead of arranging it.
                if (wi < 0 || hei < 0)
                {
                    rect = new Rect(-10000,-10000,0,0);
                }
                else 
                {
                    rect = new Rect(pts, new Size(wi, hei));
                }

                cell.Control.Arrange(rect);
                return new Size(rect.Width, rect.Height);
            }
            return new Size(0, 0);
        }

        private static double GetCellWidth(IList<PivotColumnBase> columns, PivotHeaderCell cell, PivotGridLayout gridLayout, out bool hasToRemoveLeftOffset, double leftOffset, double left)
        {
            double spreadWidth = 0;
            hasToRemoveLeftOffset = false;
            if ((cell is PivotColumnHeaderCell ? (cell as PivotColumnHeaderCell).RealColumnSpan : cell.ColumnSpan) > 1)
            {
                int i = columns.IndexOf(cell.Column);
                int max = i + cell.ColumnSpan;
                if (max > columns.Count)
                {
                    max = columns.Count;
                }
                while (i < max)
                {

                    spreadWidth += columns[i].ColumnWidthInternal;
                    i++;
                }
                if (cell is PivotColumnHeaderCell)
                {
                    if (left - leftOffset < 0 && spreadWidth - leftOffset >= gridLayout.VisibleColumnsWidth)
                    {
                        hasToRemoveLeftOffset = true;
                        spreadWidth = gridLayout.VisibleColumnsWidth;
                    }
                    else if (left - leftOffset < 0)
                    {
                        hasToRemoveLeftOffset = true;
                        spreadWidth -= leftOffset;
                    }
                    else if(left - leftOffset + spreadWidth >= gridLayout.VisibleColumnsWidth)
                    {
                        spreadWidth = gridLayout.VisibleColumnsWidth - (left - leftOffset);
                    }
                }
            }
            else
            {
                spreadWidth = cell.Column.ColumnWidthInternal;
            }
            return spreadWidth;
        }

        private static double GetCellHeight(IList<PivotRowBase> rows, PivotHeaderCell cell, PivotGridLayout gridLayout, out bool hasToRemoveTopOffset, double topOffset, double topPos)
        {
            double spreadHeight = 0;
            hasToRemoveTopOffset = false;
            if (cell.RowSpan > 1)
            {
                int i = rows.IndexOf(cell.Row);
                int max = i + cell.RowSpan;
                if (max > rows.Count)
                {
                    max = rows.Count;
                }
                while (i < max)
                {
                    spreadHeight += rows[i].Height;
                    i++;
                }
                if (cell is PivotRowHeaderCell)
                {
                    if (topPos - topOffset < 0 && spreadHeight - topOffset >= gridLayout.VisibleRowsHeight)
                    {
                        hasToRemoveTopOffset = true;
                        spreadHeight = gridLayout.VisibleRowsHeight;
                    }
                    else if (topPos - topOffset < 0)
                    {
                        hasToRemoveTopOffset = true;
                        spreadHeight -= topOffset;
                    }
                    else if(topPos - topOffset + spreadHeight >= gridLayout.VisibleRowsHeight)
                    {
                        spreadHeight = gridLayout.VisibleRowsHeight - (topPos - topOffset);
                    }
                }
            }
            else
            {
                spreadHeight = cell.Row.Height;
            }
            return spreadHeight;
        }

        /// <summary>
        /// Runs once after the scroll was clamped past the end, clearing KeepScrollAtMax. Removing
        /// a newly created delegate works because delegates with the same target and method compare
        /// equal.
        /// </summary>
        private void Grid_LayoutLoaded(object sender, EventArgs e)
        {
            this.KeepScrollAtMax = false;
            this.Grid.LayoutLoaded -= new EventHandler<EventArgs>(Grid_LayoutLoaded);
        }

        /// <summary>
        /// When true, the next measure renders backward from ReverseAxisStartInxed; ArrangeOverride
        /// resets it.
        /// </summary>
        protected abstract bool IsReverseMeasure { get; set; }
        protected abstract int ReverseAxisStartInxed { get; set; }
        protected abstract ScrollBar PanelScrollBar { get; }

        internal bool KeepScrollAtMax { get; set; }
        protected abstract AxisProvider AxisHeaderCellProvider { get; }
        /// <summary>
        /// -1 means no override maximum is set; MeasureOverride computes it in its scroll-max pass.
        /// </summary>
        protected abstract double OverrideScrollMax { get; set; }
        protected abstract double VisibleHeaderDemension { get; set; }

        /// <summary>
        /// Maps a scroll value to the first axis index to render.
        /// </summary>
        protected abstract int GetRealStartIndex(double scrollValue);

        protected abstract bool IsAxisVisible(int index);

        protected abstract int GetHiddenAxisCount();

        protected abstract int GeHiddenAxisCountBeforeIndex(int index);

        protected abstract double DeterminateAvailableDimension(Size availableSize);

        /// <summary>
        /// Returns the dimension that the axis at the index takes along the scrolling direction,
        /// given a rendered cell size.
        /// </summary>
        protected abstract double GetBiggerDimension(int currentIndex, Size cellSize);

        protected abstract Size EstimatePanelDesireSize();

        protected abstract void ResetInvisibleAxis() ;

        protected abstract void CreateRowOffset();

        protected abstract void CreateColumnOffset();

        protected abstract double SetCellAxisAndMeasure(PivotHeaderCell cell, int currentLastAxisIndex, Size cellSize, out INotifyPropertyChanged axis);

        /// <summary>
        /// Builds the new HeaderCells from the start index, the number of axes queried (including
        /// hidden ones) and the number actually shown.
        /// </summary>
        protected abstract Collection<PivotHeaderCell> GetVisibleHeaderCells(int startIndex, int queringCount, int visibleCount);

        protected Collection<PivotRowBase> VisibleRows { get; set; }

        protected List<PivotColumnBase> VisibleColumns { get; set; }

        protected internal abstract PivotRowBaseCollection PrivateRows { get; }

        protected abstract PivotColumnBaseCollection PrivateColumns { get;  }

        protected Dictionary<PivotRowBase, double> RowOffset { get; set; }

        protected Dictionary<PivotColumnBase, double> ColumnOffset { get; private set; }

        /// <summary>
        /// Returns the scroll offsets that ArrangeCell subtracts from the row and column offsets.
        /// </summary>
        protected abstract void EstimateOffsets(out double leftOffset, out double topOffset);

        protected abstract void CorrectFirstAxis(Size finalSize);

        /// <summary>
        /// Raised with a null argument whenever measure changes the scroll bar value itself.
        /// </summary>
        public event EventHandler<EventArgs> ScrollValueChanged;

       
    }
}
