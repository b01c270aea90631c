/*
 * Row header control used in reports. SetInitialRenderParameters records its placement once and
 * writes it to Grid attached properties through ReportCellRenderHelper. ResetRenderParameters
 * later returns the control to the recorded row only.
 */
using Infragistics.Windows.Controls;
using System.Windows;
using System.Windows.Controls;
using Infragistics.Windows.Licensing;

namespace Infragistics.Controls.Grids
{
    public class PivotReportRowHeaderCellControl : PivotRowHeaderCellControl
    {
        private int _originalRowIndex;
        private int _originalRowSpan;
        private int _originalColumnIndex;
        private int _originalColumnSpan;
        /// <summary>
        /// Default true; the report row header cell's Create consults it when the settings leave
        /// the template choice null.
        /// </summary>
        private static readonly DependencyProperty ApplyHeaderCellTemplateProperty =
           DependencyProperty.Register("ApplyHeaderCellTemplate", typeof(bool), typeof(PivotReportRowHeaderCellControl), new PropertyMetadata(true));

        internal PivotReportRowHeaderCellControl()
        {
            this.DefaultStyleKey = typeof(PivotReportRowHeaderCellControl);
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
        /// Plain values; changing them after setup leaves the Grid placement as it is.
        /// </summary>
        public int RowSpan { get; set; }

        public int RowIndex { get; set; }

        public int ColumnSpan { get; set; }

        public int ColumnIndex { get; set; }


        public void ResetRenderParameters()
        {
            Grid.SetRow(this, _originalRowIndex);
        }

        /// <summary>
        /// The public properties and the private copies receive the same values, so the copies keep
        /// the first placement if the properties change later.
        /// </summary>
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



        internal bool IsCellEndRendered { get; set; }
    }
}
