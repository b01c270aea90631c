/*
 * Tracks one report column: a ColumnDefinition whose absolute width starts at the pivot column's
 * ColumnWidth, plus the cell controls placed in it. Inserting a cell control indexes it by its
 * pivot row for lookup. Unless the pivot column's IsColumnWidthSetFrom is true, insertion also
 * widens the column to fit the control's desired width, so insertion can only grow the width.
 */
using System;
using System.Collections.Generic;
using Infragistics.Windows.Controls;
using System.Windows.Controls;
using Infragistics.Windows.Licensing;

namespace Infragistics.Controls.Grids
{
    public class PivotReportColumn
    {
        internal PivotReportColumn(PivotColumnBase pivotColumn,int index)
        {
            this.ColumnDefinition = new ColumnDefinition();
            this.PivotColumn = pivotColumn;
            this.Cells = new ReportColumnCellCollection(this);
            this.Width = pivotColumn.ColumnWidth;
            this.Index = index;
        }

        public PivotColumnBase PivotColumn { get; internal set; }

        #region Width
        /// <summary>
        /// Stored as an absolute pixel GridLength on ColumnDefinition; the getter returns that
        /// GridLength's Value.
        /// </summary>
        public double Width
        {
            get { return this.ColumnDefinition.Width.Value; }
            internal set { this.ColumnDefinition.Width = new System.Windows.GridLength(value); }
        }
        #endregion //Width

        public int Index { get; private set; }

        internal ReportColumnCellCollection Cells { get; private set; }

        #region ColumnDefinition
        internal ColumnDefinition ColumnDefinition { get; private set; }
        #endregion //ColumnDefinition
    }

    class ReportColumnCellCollection : System.Collections.ObjectModel.Collection<PivotCellBaseControl>
    {
        private Dictionary<PivotRowBase, PivotCellBaseControl> _cellControls;

        public ReportColumnCellCollection(PivotReportColumn reportColumn)
        {
            this.ReportColumn = reportColumn;
            _cellControls = new Dictionary<PivotRowBase, PivotCellBaseControl>();

        }

        /// <summary>
        /// item.Cell must be a PivotCellBase or the cast throws. A later control for the same row
        /// replaces the dictionary entry, while the earlier control stays in the list.
        /// </summary>
        protected override void InsertItem(int index, PivotCellBaseControl item)
        {

            base.InsertItem(index, item);

            PivotCellBase cell = (PivotCellBase)item.Cell;
            PivotHeaderCell hs = cell as PivotHeaderCell;
            bool isFake = hs != null && hs.IsFake;

            _cellControls[cell.Row] = item;

            if (!this.ReportColumn.PivotColumn.IsColumnWidthSetFrom)
            {
                if (!isFake)
                {
                    // Example: a width of 80 and a desired width of 93.2 set the width to 94,
                    // while a desired width of 70 leaves it at 80. Fake header cells never widen
                    // the column.
                    if (item.DesiredSize.Width > this.ReportColumn.Width)
                    {
                        this.ReportColumn.Width = Math.Ceiling(item.DesiredSize.Width);
                    }
                }
            }
        }

        #region ReportColumn
        public PivotReportColumn ReportColumn { get; private set; }
        #endregion //ReportColumn

        /// <summary>
        /// Returns null when no control was inserted for the row.
        /// </summary>
        public PivotCellBaseControl this[PivotRowBase pivotRow]
        {
            get
            {
                PivotCellBaseControl control = null;
                _cellControls.TryGetValue(pivotRow, out control);
                return control;
            }

        }
    }
}
