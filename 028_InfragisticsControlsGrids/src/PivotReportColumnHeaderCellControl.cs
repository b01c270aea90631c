/*
 * Column header control used in reports; it keeps its grid placement in public properties and in
 * private copies fixed at setup. SetInitialRenderParameters records row, column and spans and
 * applies them through the ReportCellRenderHelper extension methods, which write Grid attached
 * properties. ResetRenderParameters later moves the control back to its recorded row.
 */
using System.Windows;
using System.Windows.Controls;

namespace Infragistics.Controls.Grids
{
    public class PivotReportColumnHeaderCellControl : PivotColumnHeaderCellControl
    {
        private int _originalRowIndex;
        private int _originalRowSpan;
        private int _originalColumnIndex;
        private int _originalColumnSpan;
        /// <summary>
        /// Default true; the report column header cell's Create reads it when the header settings
        /// leave the template choice null.
        /// </summary>
        private static readonly DependencyProperty ApplyHeaderCellTemplateProperty =
          DependencyProperty.Register("ApplyHeaderCellTemplate", typeof(bool), typeof(PivotReportColumnHeaderCellControl), new PropertyMetadata(true));


        internal PivotReportColumnHeaderCellControl()
        {
            // Makes theme style lookup use this type rather than the base header control's style.
            this.DefaultStyleKey = typeof(PivotReportColumnHeaderCellControl);
            

        }

        public bool ApplyHeaderCellTemplate
        {
            get
            {
                return (bool)GetValue(ApplyHeaderCellTemplateProperty);
            }
            set
            {
                SetValue(ApplyHeaderCellTemplateProperty, value);
            }
        }

      
        /// <summary>
        /// Not tied to the Grid attached values, so changing these after setup does not move the
        /// control.
        /// </summary>
        public int RowSpan { get; set; }

        public int RowIndex { get; set; }

        public int ColumnSpan { get; set; }

        public int ColumnIndex { get; set; }


        public void ResetRenderParameters()
        {
            // Restores only the row; the column and spans keep whatever Grid values they hold now.
            Grid.SetRow(this, _originalRowIndex);
        }

        internal void SetInitialRenderParameters(int rowIndex, int rowSpan, int columnIndex, int columnSpan)
        {
            this.RowIndex = rowIndex;
            this.RowSpan = rowSpan;
            this.ColumnIndex = columnIndex;
            this.ColumnSpan = columnSpan;

            _originalRowIndex = rowIndex;
            this._originalRowSpan = rowSpan;
            this._originalColumnIndex = columnIndex;
            this._originalColumnSpan = columnSpan;

            this.SetReportCellRenderValues(rowIndex, rowSpan, columnIndex, columnSpan);
        }

    }

    /// <summary>
    /// Provides one overload per report control type, each setting row, row span, column and column
    /// span in that order. The static type of the caller picks the overload.
    /// </summary>
    static class ReportCellRenderHelper
    {
        public static void SetReportCellRenderValues(this PivotReportColumnHeaderCellControl element,
            int rowIndex, int rowSpan, int columnIndex, int columnSpan)
        {
            Grid.SetRow(element, rowIndex);
            Grid.SetRowSpan(element, rowSpan);
            Grid.SetColumn(element, columnIndex);
            Grid.SetColumnSpan(element, columnSpan);
        }

        public static void SetReportCellRenderValues(this PivotReportRowHeaderCellControl element,
           int rowIndex, int rowSpan, int columnIndex, int columnSpan)
        {
            Grid.SetRow(element, rowIndex);
            Grid.SetRowSpan(element, rowSpan);
            Grid.SetColumn(element, columnIndex);
            Grid.SetColumnSpan(element, columnSpan);
        }

        public static void SetReportCellRenderValues(this PivotReportDataCellControl element,
            int rowIndex, int rowSpan, int columnIndex, int columnSpan)
        {
            Grid.SetRow(element, rowIndex);
            Grid.SetRowSpan(element, rowSpan);
            Grid.SetColumn(element, columnIndex);
            Grid.SetColumnSpan(element, columnSpan);
        }
    }

}
