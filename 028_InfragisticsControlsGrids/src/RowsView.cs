/*
 * Lays out a pivot grid view with separate panels for column headers, row headers and data rows.
 * The corner control and column headers form the top band. Below them, the row headers fill the
 * left column and the data rows sit to the right. Measure repeats MeasureInternal until the row
 * header width and column header height stop changing between passes. Only a stable pass sets the
 * shared column width through EstimateSharedColumnWidth and re-measures the corner control at that
 * width. Arrange then uses the shared column width for the row header column, and gives the data
 * rows the same height and the column headers the same width so cells line up.
 */
using System;
using System.Windows;
using System.Windows.Controls;
using System.Linq;
using Infragistics.Olap;

namespace Infragistics.Controls.Grids
{
    /// <summary>
    /// Represents the view of the <see cref="XamPivotGrid"/>, where rows are non-flattened.
    /// </summary>
    public class RowsView : View
    {
        /// <summary>
        /// Initializes a new instance of the <see cref="RowsView"/> class.
        /// </summary>
        public RowsView()
            : base()
        {
        }

        /// <summary>
        /// Prepares view for first render. Adds the children of the root control to the visual tree.
        /// </summary>
        public override void InitView()
        {
            // Returns before base.InitView, which would otherwise clear and refill Panel.Children.
            if (Panel == null)
            {
                return;
            }

            // The base clears Panel.Children, so all three panels are re-added after it, each with
            // its recycled elements released first.
            base.InitView();

            if (ColumnsHeaderPanel != null && !Panel.Children.Contains(ColumnsHeaderPanel))
            {
                RecyclingManager.Manager.ReleaseAll(ColumnsHeaderPanel);
                Panel.Children.Add(ColumnsHeaderPanel);
            }
        
            if (RowsHeaderPanel != null && !Panel.Children.Contains(RowsHeaderPanel))
            {
                RecyclingManager.Manager.ReleaseAll(RowsHeaderPanel);
                Panel.Children.Add(RowsHeaderPanel);
            }

            if (DataRowsPanel != null && !Panel.Children.Contains(DataRowsPanel))
            {
                RecyclingManager.Manager.ReleaseAll(DataRowsPanel);
                Panel.Children.Add(DataRowsPanel);
            }            
        }

        internal protected override Size Arrange(Size finalSize)
        {
            base.Arrange(finalSize);
            var availableWidth = Panel.SharedSizeColumn.Width.Value;
            var availableHeight = GetTopLeftCornerControlHeight();

            // The top band height is the larger of the corner control height and the column
            // headers' desired height.
            availableHeight = Math.Max(availableHeight, this.ColumnsHeaderPanel.DesiredSize.Height);

            if (Panel.TopLeftCornerControl != null)
            {
                Panel.TopLeftCornerControl.Arrange(new Rect(0, 0, availableWidth, availableHeight));
            }                       
            
            Size panelRect = new Size(0, 0);
            panelRect.Height = availableHeight;

            var panelLocation = new Point(0, 0);

            ///////////////////////////////////////////////////////
            // HEADERS ROW 1 
          
            //// Column Header
            panelLocation.X = availableWidth;
            panelLocation.Y = 0;
            // Both the column headers and the data rows get the width right of the shared column,
            // capped at the wider of their desired widths, so their columns line up. For example,
            // final 800, shared 200, headers 500 and data 700 give min(600, 700) = 600.
            panelRect.Width = availableWidth > finalSize.Width ? 0 : Math.Min(finalSize.Width - availableWidth, Math.Max(this.ColumnsHeaderPanel.DesiredSize.Width, this.DataRowsPanel.DesiredSize.Width));
            if (ColumnChooser != null)
            {
                if (this.GridLayout.HiddenColumns.Count > 0 &&
                    Grid.HiddenAxisSettings.AllowColumnChooser)
                {
                    var chooserWidth = double.IsNaN(ColumnChooser.Width)
                        ? View.AxisChooserDimension
                        : ColumnChooser.Width;
                    ColumnChooser.Arrange(new Rect { X = panelLocation.X, Y = panelLocation.Y, Width = chooserWidth, Height = panelRect.Height });
                }
                else
                {
                    // A hidden or disallowed chooser is parked off-screen with zero size.
                    ColumnChooser.Arrange(new Rect(-1000, -1000, 0, 0));
                }
            }
            if (panelRect.Width >= 0 && panelRect.Height >= 0)
            {
                this.ColumnsHeaderPanel.Arrange(new Rect(panelLocation, panelRect));
            }

            ///////////////////////////////////////////////////////
            // ROW 2
            
            // Data              
            panelLocation.Y = availableHeight;
            // The data rows start at the column headers' X position, directly under the top band.
            panelLocation.X = availableWidth;
            panelRect.Width = availableWidth > finalSize.Width ? 0 : Math.Min(finalSize.Width - availableWidth, Math.Max(this.ColumnsHeaderPanel.DesiredSize.Width, this.DataRowsPanel.DesiredSize.Width));
            // The data rows and the row headers get the same height: what remains below the band,
            // capped at the taller of their desired heights. For example, final 500, band 30,
            // headers 400 and data 300 give min(470, 400) = 400.
            panelRect.Height = panelLocation.Y > finalSize.Height ? 0 : Math.Min(finalSize.Height - panelLocation.Y, Math.Max(this.RowsHeaderPanel.DesiredSize.Height, this.DataRowsPanel.DesiredSize.Height));

            if (panelRect.Width >= 0 && panelRect.Height >= 0)
            {
                this.DataRowsPanel.Arrange(new Rect(panelLocation, panelRect));
            }

            ///////////////////////////////////////////////////////
            // ROW 3
            
            //// Rows Header

            panelLocation.X = 0;
            // The row headers fill the left column, which has the shared column width, under the
            // top band.
            panelLocation.Y = availableHeight;
            panelRect.Width = availableWidth;
            panelRect.Height = panelLocation.Y > finalSize.Height ? 0 : Math.Min(finalSize.Height - panelLocation.Y, Math.Max(this.RowsHeaderPanel.DesiredSize.Height, this.DataRowsPanel.DesiredSize.Height));

            if (RowChooser != null)
            {
                if (this.GridLayout.HiddenRows.Count > 0 &&
                    Grid.HiddenAxisSettings.AllowRowChooser)
                {
                    var chooserHeight = double.IsNaN(RowChooser.Height)
                        ? View.AxisChooserDimension
                        : RowChooser.Height;
                    // The row chooser covers the top of the row header column, at the column's
                    // full width.
                    RowChooser.Arrange(new Rect
                                       {
                                           X = panelLocation.X, 
                                           Y = panelLocation.Y, 
                                           Width = panelRect.Width, 
                                           Height = chooserHeight
                                       });
                }
                else
                {
                    RowChooser.Arrange(new Rect(-1000, -1000, 0, 0));
                }
            }

            if (panelRect.Width >= 0 && panelRect.Height >= 0)
            {
                this.RowsHeaderPanel.Arrange(new Rect(panelLocation, panelRect));
            }

            return finalSize;
        }

        internal protected override Size Measure(Size availableSize)
        {
            base.Measure(availableSize);

            // A pass that sees the row header width or column header height change clears
            // _isMeasureValid, so the loop runs again. A header panel scroll change does the same.
            while (!_isMeasureValid)
            {
                _isMeasureValid = true;
                MeasureInternal(availableSize);
            }
            
            _isMeasureValid = false;

            // Width is the shared column plus the wider of the column headers and data rows,
            // clamped to the available width.
            var gridViewableWidth = Panel.SharedSizeColumn.Width.Value + Math.Max(ColumnsHeaderPanel.DesiredSize.Width, DataRowsPanel.DesiredSize.Width);
            
            if (gridViewableWidth > availableSize.Width)
            {
                gridViewableWidth = availableSize.Width;
            }

            // Height is the top band plus the taller of the row headers and data rows, clamped to
            // the available height.
            var gridViewableHeight = Math.Max(GetTopLeftCornerControlHeight(), ColumnsHeaderPanel.DesiredSize.Height) +
                                      Math.Max(RowsHeaderPanel.DesiredSize.Height, DataRowsPanel.DesiredSize.Height);
            if (gridViewableHeight > availableSize.Height)
            {
                gridViewableHeight = availableSize.Height;
            }

            return new Size( gridViewableWidth, gridViewableHeight);            
        }

        private void MeasureInternal(Size availableSize)
        {
            this.DataRowsPanel.InvalidateMeasure();
            this.ColumnsHeaderPanel.InvalidateMeasure();
            this.RowsHeaderPanel.InvalidateMeasure();

            bool isColumnWidthSetFromSomeColumn = false;
            // The flag becomes true if any column in PrivateColumnsForRowPanel has
            // IsColumnWidthSetFrom set.
            foreach (PivotHeaderColumn c in this.GridLayout.PrivateColumnsForRowPanel)
            {
                if (c.IsColumnWidthSetFrom)
                {
                    isColumnWidthSetFromSomeColumn = true;
                }
            }

            // The starting row header width is the width the row header panel wanted in the
            // previous pass.
            var rowHeaderWidth = this.RowsHeaderPanel.DesiredSize.Width;
            // The width is raised to MinEmptyRowsHeaderWidth when compact layout is off and no
            // column sets the width, or when there is no data source or no rows. For example, a
            // desired width of 80 with a minimum of 120 becomes 120.
            if (((this.Grid.AllowCompactLayout == false) && !isColumnWidthSetFromSomeColumn) ||
                 this.Grid.DataSource == null || 
                 this.Grid.DataSource.Rows.Count == 0)
            {
                rowHeaderWidth = Math.Max(rowHeaderWidth, this.Grid.MinEmptyRowsHeaderWidth);
            }

            if (Panel.TopLeftCornerControl != null)
            {
               Panel.TopLeftCornerControl.Measure(new Size(rowHeaderWidth, availableSize.Height));
            }

            var rowHeaderAvailableSize = availableSize;
            var columnHeaderAvailableSize = availableSize;
            var rowsPanelAvailableSize = availableSize;

            // These are snapshots taken before this pass's measuring. They are compared at the end
            // to detect a change.
            var cHeight = this.ColumnsHeaderPanel.DesiredSize.Height;
            var rWidth = this.RowsHeaderPanel.DesiredSize.Width;
            var width = availableSize.Width;
            var height = availableSize.Height;

            if (!double.IsPositiveInfinity(availableSize.Height))
            {
                height = availableSize.Height - Math.Max(GetTopLeftCornerControlHeight(), ColumnsHeaderPanel.DesiredSize.Height);
            }


            if (!double.IsPositiveInfinity(availableSize.Width))
            {                
                width = availableSize.Width - rowHeaderWidth;
            }

            // If either dimension is negative, both become 0, so the data rows are measured at 0
            // by 0.
            if (height < 0 || width < 0)
            {
                height = 0;
                width = 0;
            }

            rowsPanelAvailableSize.Height = height;
            rowsPanelAvailableSize.Width = width;
            this.DataRowsPanel.InvalidateMeasure();
            this.DataRowsPanel.Measure(rowsPanelAvailableSize);

            // The row header height is recomputed from the full available height. Its width is
            // left at the full available width.
            height = availableSize.Height;
            if (!double.IsPositiveInfinity(availableSize.Height))
            {
                height = availableSize.Height - Math.Max(GetTopLeftCornerControlHeight(), ColumnsHeaderPanel.DesiredSize.Height);
                if (this.GridLayout.HiddenRows.Count > 0 && RowChooser != null)
                {
                    if (Grid.HiddenAxisSettings.HiddenRowChooserStyle != null)
                    {
                        RowChooser.Style = Grid.HiddenAxisSettings.HiddenRowChooserStyle;
                    }

                    var chooserHeight = double.IsNaN(RowChooser.Height)
                        ? View.AxisChooserDimension
                        : RowChooser.Height;
                    // The row chooser is measured at the full available width and its resolved
                    // height, which is AxisChooserDimension when Height is NaN.
                    RowChooser.Measure(new Size(rowHeaderAvailableSize.Width, chooserHeight));
                }
            }
            if (height < 0)
            {
                height = 0;
            }
            
            rowHeaderAvailableSize.Height = height;

            this.RowsHeaderPanel.InvalidateMeasure();
            this.RowsHeaderPanel.Measure(rowHeaderAvailableSize);
            width = availableSize.Width;
            if (!double.IsPositiveInfinity(availableSize.Width))
            {
                // The column headers get the available width minus the row header width, clamped
                // at 0. Their height stays the full available height.
                width = availableSize.Width - rowHeaderWidth;
              
                if (this.GridLayout.HiddenColumns.Count > 0 && ColumnChooser != null)
                {
                    if (Grid.HiddenAxisSettings.HiddenColumnChooserStyle != null)
                    {
                        ColumnChooser.Style = Grid.HiddenAxisSettings.HiddenColumnChooserStyle;
                    }

                    var chooserWidth = double.IsNaN(ColumnChooser.Width)
                        ? View.AxisChooserDimension
                        : ColumnChooser.Width;

                    ColumnChooser.Measure(new Size(chooserWidth, columnHeaderAvailableSize.Height));
                }
            }
            if (width < 0)
            {
                width = 0;
            }

            columnHeaderAvailableSize.Width = width;

            this.ColumnsHeaderPanel.InvalidateMeasure();
            this.ColumnsHeaderPanel.Measure(columnHeaderAvailableSize);


            // if so far we didn't know some of the dimensions and if now some of the rows and/or columns header panels changed their desired size, we need to re-measure the watermarks.
            if (rWidth != this.RowsHeaderPanel.DesiredSize.Width || cHeight != this.ColumnsHeaderPanel.DesiredSize.Height)
            {
                // For example, a first pass that began with a row header width of 0 and measured
                // 150 forces another pass. When a corner control exists, the method returns early,
                // and the shared width is not estimated until the sizes stop changing.
                _isMeasureValid = false;
                if (Panel.TopLeftCornerControl != null)
                {
                    Panel.TopLeftCornerControl.InvalidateMeasure();
                    return;
                }
            }

            // This runs only on a pass where both header sizes stayed the same, or where there is
            // no corner control.
            this.EstimateSharedColumnWidth(availableSize.Width);                                            
            if (Panel.TopLeftCornerControl != null)
            {                    
                //provide height in case the CornerControl have percents or stretch enabled
                var availableCornerHeight = Math.Max(GetTopLeftCornerControlHeight(), ColumnsHeaderPanel.DesiredSize.Height);
                Panel.TopLeftCornerControl.InvalidateMeasure();
                // The corner control is measured at the shared column width and the top band
                // height.
                Panel.TopLeftCornerControl.Measure(new Size(Panel.SharedSizeColumn.Width.Value, availableCornerHeight));
            }
        }

        /// <summary>
        /// Gets the type of element that is used for recycling in the <see cref="DataRowsPanel"/>
        /// </summary>
        /// <returns>The type of element that is used for recycling in the <see cref="DataRowsPanel"/></returns>
        protected internal override Type DataRowRecyclingElementType()
        {
            // Returns the same recycling element type as the base View.
            return typeof(PivotDataCellsPanel);
        }

        /// <summary>
        /// Creates instance of element that is used for recycling in the <see cref="DataRowsPanel"/>
        /// </summary>
        /// <returns>Instance of element that is used for recycling in the <see cref="DataRowsPanel"/></returns>
        protected internal override PivotCellsPanel DataRowCreateInstanceOfRecyclingElement()
        {
            return new PivotDataCellsPanel();
        }

        #region Methods overriden in derived views

        /// <summary>
        /// Estimates the width of the column that hosts the <see cref="RowsHeaderPanel"/> and <see cref="RowsHeaderPanel"/>. The <paramref name="avaiableWidth"/> defines the width to use.
        /// </summary>
        /// <param name="avaiableWidth">Available width, which by default is used for <see cref="ColumnsHeaderPanel"/> and <see cref="RowsDataAreaPanel"/> in the <see cref="GridView"/> and <see cref="DataRowsPanel"/> in the <see cref="RowsView"/>.</param>
        protected override void EstimateSharedColumnWidth(double avaiableWidth)
        {
            // With no data source or no rows, the shared column is the larger of the row header
            // desired width and MinEmptyRowsHeaderWidth, not limited by avaiableWidth.
            if (Grid.DataSource == null || Grid.DataSource.Rows.Count == 0)
            {
                Panel.SharedSizeColumn.Width = new GridLength(Math.Max(this.RowsHeaderPanel.DesiredSize.Width, this.Grid.MinEmptyRowsHeaderWidth));
            }
            else if (Grid.AllowCompactLayout)
            {
                // Compact layout uses exactly the row headers' desired width, with no minimum or
                // maximum.
                Panel.SharedSizeColumn.Width = new GridLength(this.RowsHeaderPanel.DesiredSize.Width);
            }
            else
            {
                // Otherwise the width is at least the minimum but at most avaiableWidth. For
                // example, desired 80, minimum 120 and available 100 give 100.
                Panel.SharedSizeColumn.Width = new GridLength(Math.Min(avaiableWidth, Math.Max(this.RowsHeaderPanel.DesiredSize.Width, this.Grid.MinEmptyRowsHeaderWidth)));
            }
        }

        #endregion Methods overriden in derived views
    }
}
