/*
 * Virtualizes the pivot grid's row area through PivotRowsManager. Each measure pass takes rows
 * from the one the vertical scroll value points to until the available height is filled, renders
 * them with PivotRowBase.Render, and publishes the start index, row counts and a vertical scroll
 * maximum to GridLayout. ArrangeOverride stacks those rows, shifted up by the fractional part of
 * the scroll value, with earlier rows drawn above later ones. Row controls come from and go back
 * to the RecyclingManager; rows it will not take back are parked off-screen on the next arrange.
 * The empty-measures placeholder is created with the grid but is arranged off-screen here.
 */
using System;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.Windows;
using System.Windows.Automation.Peers;
using System.Windows.Controls;
using System.Windows.Controls.Primitives;
using System.Windows.Media;

namespace Infragistics.Controls.Grids
{
    public class PivotRowDataAreaPanel : PivotScrollPanel
    {
        private readonly IList<PivotRowBase> _visibleRows;
        private readonly Collection<PivotRowBase> _nonReleasedRows;
        /// <summary>
        /// Available height from the previous measure; a difference triggers the scroll maximum
        /// recalculation.
        /// </summary>
        private double _previousDimension;
        private readonly RectangleGeometry _clipRg;

        double previousAverageRowHeight;
        bool scrollDown;

        /// <summary>
        /// Initializes a new instance of the <see cref="PivotRowDataAreaPanel"/> class.
        /// </summary>
        public PivotRowDataAreaPanel()
        {
            _visibleRows = new List<PivotRowBase>();
            _nonReleasedRows = new Collection<PivotRowBase>();
            _clipRg = new RectangleGeometry();
            Clip = _clipRg;
        }

        protected internal PivotRowsManager RowsManager { get; set; }

        internal override XamPivotGrid Grid
        {
            get
            {
                return base.Grid;
            }
            set
            {
                base.Grid = value;
                // Each non-null assignment builds a placeholder cell, adds its control as a child
                // and takes the grid's RowsManager, which measure and arrange both read.
                if (value != null)
                {
                    EmptyPivotCell =
                        new PivotCell()
                        {
                            Row = GridLayout.Rows[GridLayout.VisibleRowStartIndex],
                            Column = GridLayout.Columns[GridLayout.VisibleColumnStartIndex],
                            Data = Grid.StringSetting.EmptyMeasuresAreaText,
                            Grid = Grid,
                        };
                    EmptyPivotCell.Control = new PivotCellControl();
                    EmptyPivotCell.Control.OnAttached(EmptyPivotCell);
                    Children.Add(EmptyPivotCell.Control);
                    RowsManager = Grid.RowsManager;
                }
            }
        }

        internal IList<PivotRowBase> VisibleRows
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

            // GridLayout bookkeeping is reset and recomputed before rows are placed: the created
            // header cell record is cleared, then the last row header column width and row header
            // column offset are updated.
            GridLayout.RowCreatedHeaderCell.Clear();
            GridLayout.CorrectLastRowHeaderColumnWidth();
            GridLayout.EstimateRowHeaderColumnOffset();

            // The placeholder is always moved off-screen with zero size; this panel arranges rows
            // only.
            if (EmptyPivotCell.Control != null)
            {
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

            // First-row offset from the scroll fraction, as in measure: value 3.5 with a 40-pixel
            // row gives 20, so rows start at y = -20. Zero-height rows are skipped when picking
            // the height.
            var sbVert = ScrollInfo.VerticalScrollBar;
            double offset = 0;
            if (sbVert != null && sbVert.Visibility == Visibility.Visible)
            {
                double offsetValue = sbVert.Value;
                var zeroPart = offsetValue - (int)offsetValue;

                for (int i = GridLayout.GetRealRowStartIndex(offsetValue); i < RowsManager.RowsCount; i++)
                {
                    if (RowsManager.GetRow(i).Height > 0)
                    {
                        offset = RowsManager.GetRow(i).Height * zeroPart;
                        break;
                    }
                }
            }

            double pos = -offset;
            for (int i = 0; i < _visibleRows.Count; i++)
            {
                var row = _visibleRows[i];
                row.Control.Arrange(new Rect(0, pos, finalSize.Width, row.Height));
                // Z index -i gives row 0 the value 0, row 1 -1 and so on, so where rows overlap an
                // earlier row draws above a later one.
                Panel.SetZIndex(row.Control, -i);
                pos += row.Height;
            }

            return finalSize;
        }

        /// <summary>
        /// Measure content.
        /// </summary>
        /// <param name="availableSize">Size of the available.</param>
        /// <returns></returns>
        protected override System.Windows.Size MeasureOverride(System.Windows.Size availableSize)
        {
            // IsBlockRowsMeasure stays true until the end of this method, marking the row measure
            // pass in GridLayout.
            GridLayout.IsBlockRowsMeasure = true;
            var isSizeChanged = false;
            if (_previousDimension != availableSize.Height)
            {
                isSizeChanged = true;
            }
            _previousDimension = availableSize.Height;

            GridLayout.RowCreatedHeaderCell.Clear();

            var vScrollBar = ScrollInfo.VerticalScrollBar;
            var offsetValue = vScrollBar != null ? vScrollBar.Value : 0;
            int startIndex = GridLayout.GetRealRowStartIndex(offsetValue);
            // The start row index derived from the scroll value is stored in GridLayout before any
            // row is rendered.
            GridLayout.VisibleRowStartIndex = startIndex;

            var previousVisibleRows = new List<PivotRowBase>(_visibleRows);
            _visibleRows.Clear();
            double renderedHeight = 0;
            double renderedHeight1 = 0;
            double maxWidth = 0;
            var size = Size.Empty;
            while (renderedHeight < availableSize.Height && startIndex < RowsManager.RowsCount)
            {
                var row = RowsManager.GetRow(startIndex);
                // Only PivotDataRow instances are skipped as invisible; other rows are always
                // measured. Heights here come from the rendered desired size, not from row.Height.
                if (row is PivotDataRow && !(row as PivotDataRow).IsVisible)
                {
                    startIndex++;
                    continue;
                }
                size = row.Render(availableSize, this);
                maxWidth = Math.Max(size.Width, maxWidth);
                // Only the first row is reduced by the scroll fraction: value 3.5 and a 40-pixel
                // row add 20, matching the arrange offset.
                if (renderedHeight == 0 && vScrollBar != null)
                {
                    var zeroPart = vScrollBar.Value - (int)vScrollBar.Value;
                    if (zeroPart == 0)
                    {
                        renderedHeight += size.Height;
                    }
                    else
                    {
                        var part = (size.Height) * (1 - zeroPart);
                        renderedHeight += part;
                    }
                }
                else
                {
                    renderedHeight += size.Height;
                }
                renderedHeight1 += size.Height;

                startIndex++;
                _visibleRows.Add(row);
            }

            // The scroll maximum is computed when none is set yet (negative) and the rows fill the
            // view, or when a finite available height has changed.
            if ((GridLayout.OverrideVerticalMax < 0 && renderedHeight >= availableSize.Height) || (isSizeChanged && !double.IsInfinity(availableSize.Height)))
            {
                int visibleRows = 0;
                double renderedHeightForAllRows = 0;
                // Walks back from the last row, adding desired heights of visible rows until the
                // viewport is full. Rows at or past the start index, or without a control, are
                // rendered first and added to previousVisibleRows so ThrowoutUnusedRows releases
                // them again; other rows reuse their current DesiredSize.
                for (int i = RowsManager.RowsCount - 1; i > -1 && renderedHeightForAllRows < availableSize.Height; i--)
                {
                    var row = RowsManager.GetRow(i);
                    if (row is PivotDataRow && !(row as PivotDataRow).IsVisible)
                        continue;
                    if (i >= startIndex || row.Control == null)
                    {
                        size = row.Render(availableSize, this);
                        previousVisibleRows.Add(row);
                    }

                    size = row.Control.DesiredSize;
                    renderedHeightForAllRows += size.Height;

                    visibleRows++;
                }
                // n is the fraction of the topmost counted row that does not fit. With 100 rows of
                // 40 pixels, none hidden, and 300 available, eight rows sum to 320, n = 20/40 =
                // 0.5, and the maximum is 100 - 8 - 0 + 0.5 = 92.5.
                var n = (renderedHeightForAllRows - availableSize.Height) / size.Height;
                GridLayout.OverrideVerticalMax = RowsManager.RowsCount - visibleRows - GridLayout.HiddenRows.Count + n;
            }

            // QueringRowsCount counts rows actually rendered, while VisibleRowsCount counts every
            // index walked from the start row, skipped invisible rows included.
            GridLayout.QueringRowsCount = _visibleRows.Count;
            GridLayout.VisibleRowsCount = startIndex - GridLayout.VisibleRowStartIndex;
            ThrowoutUnusedRows(previousVisibleRows);

            // The desired size is clamped to the available size, so a partly shown last row never
            // makes the panel ask for more than it was offered.
            if (maxWidth > availableSize.Width)
                maxWidth = availableSize.Width;
            if (renderedHeight > availableSize.Height)
                renderedHeight = availableSize.Height;
            GridLayout.IsBlockRowsMeasure = false;
            return new Size(maxWidth, renderedHeight);
        }

        /// <summary>
        /// Renders the empty cell.
        /// </summary>
        /// <param name="availableSize">Size of the available.</param>
        /// <returns></returns>
        private Size RenderEmptyCell(Size availableSize)
        {
            // Measures the placeholder by limiting its width to the summed visible column widths
            // when columns are laid out, being resized or set. It then grows the first visible row
            // to fit and records a wider first column width.
            Size cellSize;
            if (GridLayout.IsColumnDimensionSelected ||
                Grid.IsColumnResizing ||
                GridLayout.Columns[GridLayout.VisibleColumnStartIndex].IsColumnWidthSetFrom)
            {
                double width = 0;
                for (int i = GridLayout.VisibleColumnStartIndex, len = Math.Min(GridLayout.VisibleColumnsCount + GridLayout.VisibleColumnStartIndex, GridLayout.Columns.Count); i < len; i++)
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
            EmptyPivotCell.Control.Arrange(rect);
            return finalSize;
        }
        #endregion Implemendation

        #region Private methods

        private void ThrowoutUnusedRows(IEnumerable<PivotRowBase> previousVisibleRows)
        {
            foreach (PivotRowBase previouslyShowedRow in previousVisibleRows)
            {
                // Rows that left the view and still hold a control are released; a false result
                // from Release parks the row for the next arrange.
                if (!_visibleRows.Contains(previouslyShowedRow) && previouslyShowedRow.Control != null)
                {
                    if (!previouslyShowedRow.Release(this))
                    {
                        _nonReleasedRows.Add(previouslyShowedRow);
                    }
                }
            }
        }

        #endregion Private methods

        public event EventHandler<EventArgs> ScrollValueChanged;
    }
}
