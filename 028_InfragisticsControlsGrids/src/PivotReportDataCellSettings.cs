/*
 * Holds report data cell options: a cell style, and a nullable template choice where null defers
 * to the control.
 */
using System.Windows;
using Infragistics.Windows.Licensing;

namespace Infragistics.Controls.Grids
{
    public class PivotReportDataCellSettings
    {
        public PivotReportDataCellSettings()
        {
        }

        public Style CellStyle { get; set; }

        public bool? ApplyDataCellTemplate { get; set; }
    }
}
