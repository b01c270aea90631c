/*
 * Virtualizes the measures area of the pivot grid. Each measure pass starts at the data row that
 * the vertical scroll value points to and collects rows until the available height is filled. Row
 * controls are taken from and returned to the RecyclingManager, and the arrange pass stacks the
 * chosen rows, shifted up by the fractional part of the scroll value. When GridLayout reports no
 * measure selected, one PivotCellControl showing EmptyMeasuresAreaText fills the panel instead of
 * rows. Rows the RecyclingManager will not take back are moved off-screen on the next arrange.
 * ArrangeOverride only lays out what the preceding MeasureOverride left in the visible list.
 */
using System;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.Windows;
using System.Windows.Automation.Peers;
using System.Windows.Controls;
using System.Windows.Controls.Primitives;
using System.Windows.Media;
using Infragistics.Controls.Grids.AutomationPeers;

namespace Infragistics.Controls.Grids
{
    /// <summary>
    /// Measures and arranges cells that the PivotDataRow contols.
    /// </summary>
    public class PivotDataRowsPanel : PivotScrollPanel
    {
        /// <summary>
        /// Rows chosen by the last MeasureOverride, top to bottom; ArrangeOverride stacks them in
        /// this order and ThrowoutUnusedRows compares the previous list against it.
        /// </summary>
        private readonly IList<PivotDataRow> _visibleRows;
        /// <summary>
        /// Rows whose release returned false; their controls stay children, so ArrangeOverride
        /// moves them to an off-screen zero-size rect once and then empties this list.
        /// </summary>
        private readonly Collection<PivotDataRow> _nonReleasedRows;
        /// <summary>
        /// Clip geometry assigned to Clip; ArrangeOverride resizes it to the final size, so a first
        /// row placed at negative y by a partial scroll is cut off.
        /// </summary>
        private readonly RectangleGeometry _clipRg;

        /// <summary>
        /// Initializes a new instance of the <see cref="PivotDataRowsPanel"/> class.
        /// </summary>
        public PivotDataRowsPanel()
        {
            XamPivotGrid.SetPivotPartType(this, PivotPartType.Measures);
            _visibleRows = new List<PivotDataRow>();
            _nonReleasedRows = new Collection<PivotDataRow>();
            _clipRg = new RectangleGeometry();
            Clip = _clipRg;
        }

        internal override XamPivotGrid Grid
        {
            get { return base.Grid; }
            set
            {
                // The placeholder is built only when a new non-null grid arrives; assigning the
                // same grid again leaves the existing cell and child as they are.
                if (value != null && Grid != value)
                {
                    base.Grid = value;
                    EmptyPivotCell =
                        new PivotCell()
                        {
                            Row = GridLayout.Rows[GridLayout.VisibleRowStartIndex],
                            Column = GridLayout.Columns[GridLayout.VisibleColumnStartIndex],
                            Data = Grid.StringSetting.EmptyMeasuresAreaText,
                            Grid = Grid
                        };
                    // The cell control is created and attached directly, not through the
                    // RecyclingManager, and stays a child; it is hidden by arranging it off-screen
                    // rather than removed.
                    EmptyPivotCell.Control = new PivotCellControl();
                    EmptyPivotCell.Control.OnAttached(EmptyPivotCell);
                    Children.Add(EmptyPivotCell.Control);
                }
            }
        }

        internal IList<PivotDataRow> VisibleRows
        {
            get
            {
                return _visibleRows;
            }
        }

        /// <summary>
        /// Gets the empty pivot cell.
        /// </summary>
        /// <value>The empty pivot cell.</value>
        protected internal virtual PivotCell EmptyPivotCell { get; private set; }

        #region Implemendation

        /// <summary>
        /// Called to arrange the content of the <see cref="T:System.Windows.Controls.Panel"/> and a <see cref="T:System.Windows.Controls.ScrollViewer"/>.
        /// </summary>
        /// <param name="finalSize">The size that this element should use to arrange its child elements.</param>
        /// <returns></returns>
        protected override System.Windows.Size ArrangeOverride(System.Windows.Size finalSize)
        {
            base.ArrangeOverride(finalSize);
            _clipRg.Rect = new Rect(0, 0, finalSize.Width, finalSize.Height);
            // With no measure selected the empty cell covers the whole panel and no rows are
            // arranged; MeasureOverride has already emptied the visible list in that case.
            if (!Grid.GridLayout.IsMeasureSelectedInternal)
            {
                return ArrangeEmptyCell(finalSize);
            }
            else
            {
                // Otherwise the placeholder is parked at (-1000,-1000) with zero size so it does
                // not show over the rows.
                if(EmptyPivotCell.Control != null)
            EmptyPivotCell.Control.Arrange(new Rect(-1000, -1000, 0, 0));
            }
            foreach (var row in _nonReleasedRows)
            {
                if (row.Control != null)
                {
                    row.Control.Arrange(new Rect(-1000, -1000, 0, 0));
                }
            }
            _nonReleasedRows.Clear();

            // Pixel offset of the first row: the fractional part of the scroll value is the share
            // of that row scrolled out of view. For value 12.25 and row height 20 the offset is 5,
            // so rows start at y = -5; a hidden scroll bar gives 0.
            var sbVert = ScrollInfo.VerticalScrollBar;
            double offset = 0;
            if (sbVert != null && sbVert.Visibility == Visibility.Visible)
            {
                double offsetValue = sbVert.Value;
                var zeroPart = offsetValue - (int)offsetValue;

                // Scans forward to the first row with positive height, so a zero-height start row
                // does not turn the fraction into a zero offset.
                for (int i = GridLayout.GetRealRowStartIndex(offsetValue); i < Grid.DataRows.Count; i++)
                {
                    if (Grid.DataRows[i].Height > 0)
                    {
                        offset = Grid.DataRows[i].Height * zeroPart;
                        break;
                    }
                }
            }

            double pos = -offset;
            foreach (var row in _visibleRows)
            {
                row.Control.Arrange(new Rect(0, pos, finalSize.Width, row.Height));
                Panel.SetZIndex(row.Control, -1);
                pos += row.Height;
            }

            return finalSize;
        }

        /// <summary>
        /// Content measurement.
        /// </summary>
        /// <param name="availableSize">Size of the available.</param>
        /// <returns></returns>
        protected override System.Windows.Size MeasureOverride(System.Windows.Size availableSize)
        {
            Size size = availableSize;

            // No measure selected: every previously shown row is released and only the empty cell
            // is measured, its desired size becoming the panel's.
            if (!GridLayout.IsMeasureSelectedInternal)
            {
                var previousVisibleRows = new List<PivotDataRow>(_visibleRows);
                _visibleRows.Clear();
                ThrowoutUnusedRows(previousVisibleRows);
                size = RenderEmptyCell(availableSize);
            }
            else
            {
                var previousVisibleRows = new List<PivotDataRow>(_visibleRows);
                _visibleRows.Clear();
                var vScrollBar = ScrollInfo.VerticalScrollBar;
                var offsetValue = vScrollBar != null ? vScrollBar.Value : 0;
                int startIndex = GridLayout.GetRealRowStartIndex(offsetValue);
                double renderedHeight = 0;
                double maxWidth = 0;
                while (renderedHeight < availableSize.Height && startIndex < Grid.DataRows.Count)
                {
                    // An invisible row is skipped only when the row before it is also invisible;
                    // an invisible row right after a visible one, or at index 0, is still measured
                    // and stacked.
                    if (!GridLayout.Rows[startIndex].IsVisible && startIndex > 0 && !GridLayout.Rows[startIndex - 1].IsVisible)
                    {
                        startIndex++;
                        continue;
                    }

                    var row = Grid.DataRows[startIndex];
                    var rowSize = RenderRow(row, availableSize);
                    maxWidth = Math.Max(rowSize.Width, maxWidth);
                    // Only the first row is cut by the scroll fraction, matching the arrange
                    // offset: value 12.25 and height 20 add 15 pixels, and later rows add their
                    // full Height.
                    if (renderedHeight == 0 && vScrollBar != null)
                    {
                        var zeroPart = vScrollBar.Value - (int)vScrollBar.Value;
                        if (zeroPart == 0)
                        {
                            renderedHeight += row.Height;
                        }
                        else
                        {
                            var part = (row.Height) * (1 - zeroPart);
                            renderedHeight += part;
                        }
                    }
                    else
                    {
                        renderedHeight += row.Height;
                    }

                    startIndex++;
                    _visibleRows.Add(row);
                }

                // Release runs after the new list is built, so rows that stay in view keep their
                // controls.
                ThrowoutUnusedRows(previousVisibleRows);
                // Height is the sum of row heights and may exceed the available height by part of
                // the last row; width is the widest row's desired width.
                size = new Size(maxWidth, renderedHeight);
            }

            return size;
        }

        /// <summary>
        /// Creates the automation peer for this panel.
        /// </summary>
        protected override AutomationPeer OnCreateAutomationPeer()
        {
            return new PivotDataRowsPanelAutomationPeer(this);
        }

        /// <summary>
        /// Renders the row.
        /// </summary>
        /// <param name="row">The row.</param>
        /// <param name="availableSize">Size of the available.</param>
        /// <returns></returns>
        protected virtual Size RenderRow(PivotDataRow row, Size availableSize)
        {
            if (row == null)
            {
                return Size.Empty;
            }
            
            // A row without a control asks the RecyclingManager for one; if Control is still null
            // afterwards, the whole available size is reported.
            if (row.Control == null)
            {
                RecyclingManager.Manager.AttachElement(row, this);
            }
            if (row.Control != null)
            {
                // InvalidateMeasure forces a new measure even when availableSize equals the
                // previous constraint.
                row.Control.InvalidateMeasure();
                row.Control.Measure(availableSize);
                return row.Control.DesiredSize;
            }
            return availableSize;
        }

        /// <summary>
        /// Renders the empty cell.
        /// </summary>
        /// <param name="availableSize">Size of the available.</param>
        /// <returns></returns>
        private Size RenderEmptyCell(Size availableSize)
        {
            Size cellSize;
            // When columns are laid out, being resized or the first visible column has a set
            // width, the cell is limited to the summed visible column widths: start 2, three
            // columns of 50, 60 and 70 give 180. The loop stops at Columns.Count if the visible
            // count runs past the end.
            if (GridLayout.IsColumnDimensionSelected ||
                Grid.IsColumnResizing ||
                GridLayout.Columns[GridLayout.VisibleColumnStartIndex].IsColumnWidthSetFrom)
            {
                double width = 0;
                for (int i = GridLayout.VisibleColumnStartIndex;
                     i < Math.Min(GridLayout.VisibleColumnsCount + GridLayout.VisibleColumnStartIndex,
                                  GridLayout.Columns.Count);
                     i++)
                {
                    width += GridLayout.Columns[i].ColumnWidthInternal;
                }
                EmptyPivotCell.Control.Measure(new Size(width, availableSize.Height));
            }
            else
            {
                EmptyPivotCell.Control.Measure(availableSize);
            }

            cellSize = EmptyPivotCell.Control.DesiredSize;
            // The measured cell feeds back into the layout: the first visible row grows to fit it,
            // and without a column dimension a narrower first column records the cell width as
            // MaxColumnWidthFromDataCell.
            if (GridLayout.Rows[GridLayout.VisibleRowStartIndex].Height < cellSize.Height)
            {
                GridLayout.Rows[GridLayout.VisibleRowStartIndex].HeightInternal = cellSize.Height;
            }

            if (GridLayout.Columns[GridLayout.VisibleColumnStartIndex].ColumnWidthInternal < cellSize.Width && !GridLayout.IsColumnDimensionSelected)
            {
                GridLayout.Columns[GridLayout.VisibleColumnStartIndex].MaxColumnWidthFromDataCell = cellSize.Width;
            }
            return cellSize;
        }

        /// <summary>
        /// Arranges the pivot cell.
        /// </summary>
        /// <param name="finalSize">Size of the available.</param>
        /// <returns></returns>
        private Size ArrangeEmptyCell(Size finalSize)
        {
            var rect = new Rect(0, 0, finalSize.Width, finalSize.Height);
            this.EmptyPivotCell.Control.Arrange(rect);
            return finalSize;
        }
        #endregion Implemendation

        #region Private methods

        private void ThrowoutUnusedRows(IEnumerable<PivotDataRow> previousVisibleRows)
        {
            foreach (PivotDataRow previouslyShowedRow in previousVisibleRows)
            {
                if (!_visibleRows.Contains(previouslyShowedRow) && previouslyShowedRow.Control != null)
                {
                    ReleaseRow(previouslyShowedRow);
                }
            }
        }

        internal void ReleaseRow(PivotDataRow row)
        {
            // A false result keeps the row in _nonReleasedRows so ArrangeOverride can move its
            // control off-screen.
            if (!RecyclingManager.Manager.ReleaseElement(row, this))
            {
                _nonReleasedRows.Add(row);
            }
        }

        #endregion Private methods
    }
}
