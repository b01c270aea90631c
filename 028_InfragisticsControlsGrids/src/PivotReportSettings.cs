/*
 * Groups report options for column headers, row headers and data cells, plus whether report fields
 * print and an arbitrary title object. Each setter raises a change notification named after its
 * property. The constructor gives every settings group a fresh instance, so all start non-null,
 * but changes made inside a group raise nothing here because those classes hold plain properties.
 */
using System.Windows;
using Infragistics.Windows.Licensing;

namespace Infragistics.Controls.Grids
{
    public class PivotReportSettings : Infragistics.DependencyObjectNotifier
    {
        private PivotReportHeaderCellSettings _columnHeadercellSettings;
        private PivotReportHeaderCellSettings _rowHeaderCellSettings;
        private PivotReportDataCellSettings _dataCellSettings;
        private object _reportTitle;
        /// <summary>
        /// Report fields print unless this is turned off.
        /// </summary>
        private bool _printReportFields =true;
   

        public PivotReportSettings()
        {
            this.ColumnHeaderCellSettings = new PivotReportHeaderCellSettings();
            this.RowHeaderCellSettings = new PivotReportHeaderCellSettings();
            this.DataCellSettings = new PivotReportDataCellSettings();
        }

        public PivotReportHeaderCellSettings ColumnHeaderCellSettings
        {
            get { return _columnHeadercellSettings; }
            set
            {
                // Accepts null without a check, and the notification fires even when the same
                // instance is set again.
                _columnHeadercellSettings = value;
                this.OnPropertyChanged("ColumnHeaderCellSettings");
            }
        }

        public PivotReportHeaderCellSettings RowHeaderCellSettings
        {
            get { return _rowHeaderCellSettings; }
            set
            {
                _rowHeaderCellSettings = value;
                this.OnPropertyChanged("RowHeaderCellSettings");
            }
        }

        public PivotReportDataCellSettings DataCellSettings
        {
            get { return _dataCellSettings; }
            set
            {
                _dataCellSettings = value;
                this.OnPropertyChanged("DataCellSettings");
            }
        }

        public bool PrintReportFields
        {
            get { return _printReportFields; }
            set
            {
                _printReportFields = value;
                this.OnPropertyChanged("PrintReportFields");
            }
        }

        /// <summary>
        /// Any object can serve as the title; it is null by default.
        /// </summary>
        public object ReportTitle
        {
            get { return _reportTitle; }
            set
            {
                _reportTitle = value;
                this.OnPropertyChanged("ReportTitle");
            }
        }
    }
}
