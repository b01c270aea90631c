/*
 * Holds report header cell options. Headers print by default, repeating headers and expansion
 * indicators are off, and a null template choice defers to the control's own property.
 */
using System.Windows;
using Infragistics.Windows.Licensing;

namespace Infragistics.Controls.Grids
{
    public class PivotReportHeaderCellSettings
    {

        public PivotReportHeaderCellSettings()
        {
            this.PrintHeaders = true;
        }

        public bool PrintHeaders { get; set; }

        public bool RepeatHeaders { get; set; }

        public bool PrintExpansionIndicators { get; set; }

        public Style CellStyle { get; set; }

        public bool? ApplyHeaderCellTemplate { get; set; }

    }
}
