/*
 * Builds transparent, border-only elements that outline the regions of a report grid made of
 * header rows and columns followed by data rows and columns. GetClosingLines empties one shared
 * list and runs the four region builders in a fixed order. Each builder adds at most one element,
 * placed and spanned through Grid attached properties, with edge widths copied from the new
 * control's default BorderThickness. A builder adds nothing when a count it needs is zero.
 */
using System.Collections.Generic;
using System.Linq;
using System.Windows.Controls;
using System.Windows;
using System.Windows.Media;

namespace Infragistics.Controls.Grids
{
    class HeaderClosingLinesBehavior
    {
        List<FrameworkElement> _closingElements;

        public HeaderClosingLinesBehavior(int headerRowsCount, int dataRowsCount, int headerColumnsCount, int dataCoulumnsCount)
        {
            this.HeaderRowsCount = headerRowsCount;
            this.DataRowsCount = dataRowsCount;

            this.HeaderColumnsCount = headerColumnsCount;
            this.DataColumnsCount = dataCoulumnsCount;

            _closingElements = new List<FrameworkElement>();
        }


        protected int HeaderRowsCount { get; private set; }

        protected int HeaderColumnsCount { get; private set; }

        protected int DataColumnsCount { get; private set; }

        protected int DataRowsCount { get; private set; }

        void CreateTopLeftClosingLines()
        {
            // Covers the header corner: HeaderColumnsCount columns by HeaderRowsCount rows at row
            // 0, column 0, because no row or column is set.
            if (this.HeaderRowsCount > 0 && this.HeaderColumnsCount > 0)
            {
                PivotReportColumnHeaderCellControl c = new PivotReportColumnHeaderCellControl();
                c.Background = new SolidColorBrush(Colors.Transparent);

                PivotReportColumnHeaderCell cell = new PivotReportColumnHeaderCell();
                cell.IsReportToggleVisible = false;
                c.Cell = cell;

                Grid.SetColumnSpan(c, this.HeaderColumnsCount);
                Grid.SetRowSpan(c, this.HeaderRowsCount);

                var b = c.BorderThickness;
                // The right edge divides the corner from the data columns and the bottom edge from
                // the data rows, and each is zeroed when that data region is empty. Example: 2
                // header rows, 1 header column, 4 data columns and 0 data rows give Thickness(0,
                // 0, b.Right, 0).
                double right = this.DataColumnsCount == 0 ? 0 : b.Right;
                double bottom = this.DataRowsCount == 0 ? 0 : b.Bottom;
                c.BorderThickness = new Thickness(0, 0, right, bottom);

                _closingElements.Add(c);
            }
        }

        void CreateTopRightClosingLines()
        {
            // Spans the column headers above the data columns, starting at column
            // HeaderColumnsCount.
            if (this.DataColumnsCount > 0 && this.HeaderRowsCount > 0)
            {
                PivotReportColumnHeaderCellControl c = new PivotReportColumnHeaderCellControl();
                c.Background = new SolidColorBrush(Colors.Transparent);

                PivotReportColumnHeaderCell cell = new PivotReportColumnHeaderCell();
                cell.IsReportToggleVisible = false;
                c.Cell = cell;


                var b = c.BorderThickness;
                Grid.SetColumnSpan(c, this.DataColumnsCount);
                Grid.SetRowSpan(c, this.HeaderRowsCount);
                Grid.SetColumn(c, this.HeaderColumnsCount);

                // A left edge is drawn only when there is no header corner, reusing the default
                // right width; the top edge always takes the default bottom width.
                double left = this.HeaderColumnsCount == 0 ? b.Right : 0;
                double bottom = b.Bottom;

                c.BorderThickness = new Thickness(left, bottom, 0, 0);

                _closingElements.Add(c);
            }
        }

        void CreateBottomLeftClosingLines()
        {
            // Spans the row headers beside the data rows, starting at row HeaderRowsCount.
            if (this.DataRowsCount > 0 && this.HeaderColumnsCount > 0)
            {
                PivotReportColumnHeaderCellControl c = new PivotReportColumnHeaderCellControl();
                c.Background = new SolidColorBrush(Colors.Transparent);


                PivotReportColumnHeaderCell cell = new PivotReportColumnHeaderCell();
                cell.IsReportToggleVisible = false;
                c.Cell = cell;

                var b = c.BorderThickness;

                Grid.SetColumnSpan(c, this.HeaderColumnsCount);
                Grid.SetRowSpan(c, this.DataRowsCount);
                Grid.SetRow(c, this.HeaderRowsCount);

                // The left edge always uses the default right width; a top edge, with the default
                // bottom width, is drawn only when there are no header rows above.
                double right = b.Right;
                double top = this.HeaderRowsCount == 0 ? b.Bottom : 0;

                c.BorderThickness = new Thickness(right, top, 0, 0);

                _closingElements.Add(c);
            }
        }

        void CreateBottomRightClosingLines()
        {
            // Runs only when the grid lacks a header corner and has data. Example: 2 header rows,
            // 0 header columns, 3 data columns and 5 data rows place the element at row 2, column
            // 0, spanning 5 rows and 3 columns, with left = b.Right and top = 0.
            if ((this.HeaderRowsCount == 0 || this.HeaderColumnsCount == 0) && this.DataColumnsCount > 0 && this.DataRowsCount > 0)
            {
                PivotReportDataCellControl c = new PivotReportDataCellControl();

                PivotReportDataCell cell = new PivotReportDataCell();
                c.Cell = cell;

                c.Background = new SolidColorBrush(Colors.Transparent);

                Grid.SetColumnSpan(c, this.DataColumnsCount);
                Grid.SetRowSpan(c, this.DataRowsCount);
                Grid.SetColumn(c, this.HeaderColumnsCount);
                Grid.SetRow(c, this.HeaderRowsCount);

                var b = c.BorderThickness;

                double left = this.HeaderColumnsCount == 0 ? b.Right : 0;
                double top = this.HeaderRowsCount == 0 ? b.Bottom : 0;

                c.BorderThickness = new Thickness(left, top, 0, 0);

                _closingElements.Add(c);
            }

        }

        public IEnumerable<FrameworkElement> GetClosingLines()
        {
            _closingElements.Clear();

            this.CreateTopLeftClosingLines();
            this.CreateTopRightClosingLines();
            this.CreateBottomLeftClosingLines();
            this.CreateBottomRightClosingLines();

            // AsEnumerable returns the list itself, not a copy, so the next call's Clear also
            // empties what this call returned.
            return _closingElements.AsEnumerable();
        }
    }
}
