/*
 * Lays out a pivot grid view in two horizontal bands. The top band holds the top-left corner
 * control, the column chooser and the column headers. The bottom band is one rows data area panel,
 * with the row chooser over its left edge. InitView takes the panels from the grid layout and puts
 * them into the host Panel. Measure repeats MeasureInternal until no header panel scroll change
 * occurs during a pass, then reports a size clamped to the available size. Arrange must run after
 * Measure, because it places every part from the DesiredSize values and the shared column width
 * that Measure leaves behind.
 */
using System;
using System.Windows;
using System.Windows.Controls;
using System.Linq;

namespace Infragistics.Controls.Grids
{
    /// <summary>
    /// Represents a view of the pivot grid, where columns represent hierarchies and rows are flattened hierarchies, for which only one slice is visible at any point in time.
    /// </summary>
    public class GridView : View
    {
        #region Private members

        /// <summary>
        /// Backing field for RowsDataAreaPanel. It is separate from the base View field of the same
        /// name, which holds the row header panel and is private to View.
        /// </summary>
        PivotRowDataAreaPanel _rowsPanel;

        #endregion Private members

        #region Properties

        /// <summary>
        /// Gets the <see cref="PivotRowDataAreaPanel"/> that this <see cref="GridView"/> uses to cache data rows.
        /// </summary>
        public PivotRowDataAreaPanel RowsDataAreaPanel
        {
            get
            {
                return _rowsPanel;
            }
            internal set
            {
                // Assigning the same panel again does nothing, so the scroll handler is never
                // subscribed twice to one panel. Unsubscribing from the old panel stops its
                // scrolling from invalidating this view's measure.
                if (_rowsPanel != value)
                {
                    if (_rowsPanel != null)
                    {
                        _rowsPanel.ScrollValueChanged -= this.HeaderPanelScrollValueChanged;
                    }

                    this._rowsPanel = value;

                    if (_rowsPanel != null)
                    {
                        // The panel receives the view's current Grid at the moment it is attached.
                        _rowsPanel.Grid = this.Grid;
                        // A scroll change in the data area clears _isMeasureValid, which makes the
                        // Measure loop run another pass.
                        _rowsPanel.ScrollValueChanged += this.HeaderPanelScrollValueChanged;
                    }
                }
            }
        }
      
        #endregion Properties

        
        #region Public methods

        /// <summary>
        /// Prepares view for first render. Adds the children of the root control to the visual tree.
        /// </summary>
        public override void InitView()
        {
            // Returns before base.InitView, because the base clears and refills Panel.Children.
            if (Panel == null)
            {
                return;
            }

            // base.InitView empties Panel.Children and re-adds only the choosers and the corner
            // control, so the header and data panels must be added again after it.
            base.InitView();

            if (ColumnsHeaderPanel != null && !Panel.Children.Contains(ColumnsHeaderPanel))
            {
                // The column header panel's recycled elements are released before the panel
                // rejoins the visual tree, the same as for the data area below.
                RecyclingManager.Manager.ReleaseAll(ColumnsHeaderPanel);
                Panel.Children.Add(ColumnsHeaderPanel);
            }          

            // The data area panel is taken from the grid layout on every InitView call. The setter
            // rewires the scroll handler only when the instance changes.
            RowsDataAreaPanel = GridLayout.RowsDataAreaPanel;

            if (RowsDataAreaPanel != null && !Panel.Children.Contains(RowsDataAreaPanel))
            {
                //We need to release the elements of the panel, because owners may vary
                RecyclingManager.Manager.ReleaseAll(RowsDataAreaPanel);
                Panel.Children.Add(RowsDataAreaPanel);
            }
        }

        #endregion Public methods

        #region Internal methods

        internal protected override Size Arrange(Size finalSize)
        {
            // The base call clips Panel to finalSize and updates its scroll info.
            base.Arrange(finalSize);

            // The left column width comes from the shared size column. The top band height is the
            // larger of the corner control height and the column headers' desired height, for
            // example corner 30 and headers 24 give 30.
            var availableWidth = Panel.SharedSizeColumn.Width.Value;
            var availableHeight = this.GetTopLeftCornerControlHeight();
            availableHeight = Math.Max(availableHeight, this.ColumnsHeaderPanel.DesiredSize.Height);

            if (Panel.TopLeftCornerControl != null)
            {
                Panel.TopLeftCornerControl.Arrange(new Rect(0, 0, availableWidth, availableHeight));
            }

            Point columnHeaderPanelPoint = new Point(availableWidth, 0);
            Size columnHeaderPanelSize = new Size();
            // The column headers get the width to the right of the shared column, capped at their
            // desired width. For example, final 800, shared 200 and desired 1000 give 600. The
            // width is 0 when the shared column alone is wider than finalSize.
            columnHeaderPanelSize.Width = availableWidth > finalSize.Width ? 0 : Math.Min(finalSize.Width - availableWidth, this.ColumnsHeaderPanel.DesiredSize.Width);
            columnHeaderPanelSize.Height = availableHeight;

            if (ColumnChooser != null)
            {
                if (this.GridLayout.HiddenColumns.Count > 0 &&
                    Grid.HiddenAxisSettings.AllowColumnChooser)
                {
                    // An unset chooser Width is NaN, so AxisChooserDimension (3) is used instead.
                    // The chooser sits at the left edge of the column header area, over the
                    // headers.
                    var chooserWidth = double.IsNaN(ColumnChooser.Width)
                        ? View.AxisChooserDimension
                        : ColumnChooser.Width;
                    ColumnChooser.Arrange(new Rect
                                          {
                                              X = columnHeaderPanelPoint.X, 
                                              Y = columnHeaderPanelPoint.Y, 
                                              Width = chooserWidth, 
                                              Height = columnHeaderPanelSize.Height
                                          });
                }
                else
                {
                    // When nothing is hidden or the chooser is not allowed, the chooser stays in
                    // Panel but is arranged off-screen with zero size.
                    ColumnChooser.Arrange(new Rect(-1000, -1000, 0, 0));
                }
            }

            if (columnHeaderPanelSize.Width >= 0 && columnHeaderPanelSize.Height >= 0)
            {
                this.ColumnsHeaderPanel.Arrange(new Rect(columnHeaderPanelPoint, columnHeaderPanelSize));
            }

            var fieldChooserWidth = 0D;
            if (FieldChooserPanel != null)
            {
                // RenderSize is the size from the field chooser's last arrange, not the
                // DesiredSize that Measure used.
                fieldChooserWidth = FieldChooserPanel.RenderSize.Width;
            }

            // The second band starts under the top band and to the right of the field chooser,
            // across the full remaining width. For example, final width 800 and a field chooser of
            // 150 give the data area 650.
            columnHeaderPanelPoint.Y = availableHeight;
            columnHeaderPanelPoint.X = fieldChooserWidth;
            columnHeaderPanelSize.Width = 0;

            if (finalSize.Width - fieldChooserWidth > 0)
            {
                columnHeaderPanelSize.Width = finalSize.Width - fieldChooserWidth;
            }

            // Height is what remains below the top band, capped at the data area's desired height.
            // For example, final 500, band 30 and desired 1000 give 470. The height is 0 when the
            // band is taller than finalSize.
            columnHeaderPanelSize.Height = columnHeaderPanelPoint.Y > finalSize.Height
                                               ? 0
                                               : Math.Min(finalSize.Height - columnHeaderPanelPoint.Y,
                                                          this.RowsDataAreaPanel.DesiredSize.Height);

            if (RowChooser != null)
            {
                if (this.GridLayout.HiddenRows.Count > 0 &&
                    Grid.HiddenAxisSettings.AllowRowChooser)
                {
                    // The row chooser width uses the shared column's ActualWidth minus the field
                    // chooser width, clamped at 0. For example, 200 - 150 gives 50.
                    var chooserWidth = Panel.SharedSizeColumn.ActualWidth - fieldChooserWidth;
                    if (chooserWidth < 0)
                    {
                        chooserWidth = 0;
                    }

                    var chooserHeight = double.IsNaN(RowChooser.Height)
                        ? View.AxisChooserDimension
                        : RowChooser.Height;
                    RowChooser.Arrange(new Rect
                                       {
                                           X = columnHeaderPanelPoint.X, 
                                           Y = columnHeaderPanelPoint.Y, 
                                           Width = chooserWidth, 
                                           Height = chooserHeight
                                       });
                }
                else
                {
                    RowChooser.Arrange(new Rect(-1000, -1000, 0, 0));
                }
            }

            if (columnHeaderPanelSize.Width >= 0 && columnHeaderPanelSize.Height >= 0)
            {
                this.RowsDataAreaPanel.Arrange(new Rect(columnHeaderPanelPoint, columnHeaderPanelSize));
            }

            // Always reports finalSize as the size used.
            return finalSize;
        }

        internal protected override Size Measure(Size availableSize)
        {
            // The base call finds the corner control and resets the column header row heights to 0
            // before any measuring.
            base.Measure(availableSize);
            var fieldChooserWidth = 0D;

            if (FieldChooserPanel != null)
            {
                FieldChooserPanel.Measure(availableSize);
                fieldChooserWidth = FieldChooserPanel.DesiredSize.Width;
            }

            var itterationAvailableSize = availableSize;
            // _isMeasureValid is set true before each pass. A ScrollValueChanged raised while
            // measuring sets it back to false, so another pass runs with the same size.
            while (!_isMeasureValid)
            {
                _isMeasureValid = true;
                MeasureInternal(itterationAvailableSize);
            }

            // Resetting the flag means the next Measure call runs at least one pass.
            _isMeasureValid = false;

            // Width is the shared column plus the column headers plus the field chooser, at least
            // the data area's desired width, and clamped to the available width. For example, 200
            // + 500 + 100 = 800, raised to 900 by the data area, then clamped to 850 if only 850
            // is available.
            var gridViewableWidth = Panel.SharedSizeColumn.Width.Value + ColumnsHeaderPanel.DesiredSize.Width + fieldChooserWidth;
            gridViewableWidth = Math.Max(gridViewableWidth, this.RowsDataAreaPanel.DesiredSize.Width);
            if (gridViewableWidth > availableSize.Width)
            {
                gridViewableWidth = availableSize.Width;
            }

            // Height is the top band plus the data area's desired height, clamped to the available
            // height.
            var gridViewableHeight = Math.Max(GetTopLeftCornerControlHeight(), ColumnsHeaderPanel.DesiredSize.Height) +
                                     RowsDataAreaPanel.DesiredSize.Height;         

            if (gridViewableHeight > availableSize.Height)
            {
                gridViewableHeight = availableSize.Height;
            }

            return new Size(gridViewableWidth, gridViewableHeight);
        }

        private void MeasureInternal(Size availableSize)
        {
            this.ColumnsHeaderPanel.InvalidateMeasure();
            this.RowsDataAreaPanel.InvalidateMeasure();

            if (Panel.TopLeftCornerControl != null)
            {
               // The corner control is measured first, so GetTopLeftCornerControlHeight has a
               // value for the height math below.
               Panel.TopLeftCornerControl.Measure(new Size(availableSize.Width, availableSize.Height));
            }

            double rowsHeaderWidth = this.GridLayout.RowsHeaderAreaWidth;

            // A layout that reports zero row header width falls back to the grid's
            // MinEmptyRowsHeaderWidth.
            if (rowsHeaderWidth == 0)
            {
                rowsHeaderWidth = this.Grid.MinEmptyRowsHeaderWidth;
            }

            var dataAreaWidth = availableSize.Width;

            // When the width is infinite, the data area width stays infinite and the column
            // chooser is not measured.
            if (!double.IsPositiveInfinity(availableSize.Width))
            {
                // For example, available 800 with a row header width of 200 leaves 600. A negative
                // result is clamped to 0.
                dataAreaWidth = availableSize.Width - rowsHeaderWidth;
                if (dataAreaWidth < 0)
                {
                    dataAreaWidth = 0;
                }

                if (this.GridLayout.HiddenColumns.Count > 0 && ColumnChooser != null)
                {
                    if (Grid.HiddenAxisSettings.HiddenColumnChooserStyle != null)
                    {
                        ColumnChooser.Style = Grid.HiddenAxisSettings.HiddenColumnChooserStyle;
                    }

                    var chooserWidth = double.IsNaN(ColumnChooser.Width)
                        ? View.AxisChooserDimension
                        : ColumnChooser.Width;
                    // The chooser is measured with its resolved width and a height of 1.
                    ColumnChooser.Measure(new Size(chooserWidth, 1));
                }
            }

            var columnHeaderPanelAvailableSize = new Size(dataAreaWidth, availableSize.Height);

            this.ColumnsHeaderPanel.InvalidateMeasure();
            // The column headers must be measured before the data area height is computed, because
            // that height subtracts their desired height.
            this.ColumnsHeaderPanel.Measure(columnHeaderPanelAvailableSize);

            var dataAreaHeight = availableSize.Height;

            // When the height is infinite, the data area gets infinite height and the row chooser
            // is not measured.
            if (!double.IsPositiveInfinity(availableSize.Height))
            {
                if (this.GridLayout.HiddenRows.Count > 0 && RowChooser != null)
                {
                    if (Grid.HiddenAxisSettings.HiddenRowChooserStyle != null)
                    {
                        RowChooser.Style = Grid.HiddenAxisSettings.HiddenRowChooserStyle;
                    }

                    var chooserHeight = double.IsNaN(RowChooser.Height)
                        ? View.AxisChooserDimension
                        : RowChooser.Height;

                    RowChooser.Measure(new Size(Panel.SharedSizeColumn.ActualWidth, chooserHeight));
                }               

                // The data area height is the available height minus the top band. For example,
                // 500 minus max(30, 24) gives 470. A negative result is clamped to 0.
                dataAreaHeight = availableSize.Height - Math.Max(GetTopLeftCornerControlHeight(), ColumnsHeaderPanel.DesiredSize.Height);
                if (dataAreaHeight < 0)
                {
                    dataAreaHeight = 0;
                }
            }

            // The data area is measured with the full available width, not reduced by the row
            // header width.
            var rowsPanelAvailableSize = new Size(availableSize.Width, dataAreaHeight);
            this.RowsDataAreaPanel.Measure(rowsPanelAvailableSize);

            this.EstimateSharedColumnWidth(availableSize.Width);

            if (Panel.TopLeftCornerControl != null)
            {
                Panel.TopLeftCornerControl.InvalidateMeasure();
                // The corner control is measured again at the shared column's width, so it fits
                // the left column.
                Panel.TopLeftCornerControl.Measure(new Size(Panel.SharedSizeColumn.Width.Value, availableSize.Height));
            }           

            // update width if rows header area became smaller than minimal width
            if (Panel.SharedSizeColumn.Width.Value < rowsHeaderWidth)
            {
                // For example, available 800, a row header width of 200 and a shared column of 150
                // re-measure the column headers at 650 instead of 600.
                columnHeaderPanelAvailableSize.Width = availableSize.Width - Panel.SharedSizeColumn.Width.Value;
                this.ColumnsHeaderPanel.InvalidateMeasure();
                this.ColumnsHeaderPanel.Measure(columnHeaderPanelAvailableSize);
            }
        }

        #endregion Internal methods
    }
}
