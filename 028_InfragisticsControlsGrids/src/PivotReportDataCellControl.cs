/*
 * Data cell control for reports. SetInitialRenderParameters stores row, column and spans in public
 * properties and private copies, then applies them as Grid attached properties through
 * ReportCellRenderHelper. ResetRenderParameters has no body, so the placement stays as last set.
 */
using System.Windows.Controls;
using System.Windows;

namespace Infragistics.Controls.Grids
{
    public class PivotReportDataCellControl : PivotCellControl
    {
        private int _originalRowIndex;
        private int _originalRowSpan;
        private int _originalColumnIndex;
        private int _originalColumnSpan;
        /// <summary>
        /// Default true; the data cell factory ensures content from it when the report's data
        /// settings leave the choice null.
        /// </summary>
        private static readonly DependencyProperty ApplyDataCellTemplateProperty =
           DependencyProperty.Register("ApplyDataCellTemplate", typeof(bool), typeof(PivotReportDataCellControl), new PropertyMetadata(true));


        internal PivotReportDataCellControl()
        {
            this.DefaultStyleKey = typeof(PivotReportDataCellControl);
        }

        public bool ApplyDataCellTemplate
        {
            get
            {
                return (bool)GetValue(ApplyDataCellTemplateProperty);
            }
            set
            {
                SetValue(ApplyDataCellTemplateProperty, value);
            }
        }

 
        /// <summary>
        /// Plain values; changing them does not move the control within its Grid.
        /// </summary>
        public int RowSpan { get; set; }

        public int RowIndex { get; set; }

        public int ColumnSpan { get; set; }

        public int ColumnIndex { get; set; }


        public void ResetRenderParameters()
        {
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
}
