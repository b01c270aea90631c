/*
 * Builds a report data cell from a pivot cell's row, column, grid and data, attached to a new
 * report data control.
 */
namespace Infragistics.Controls.Grids
{
    class PivotReportDataCell : PivotCell
    {
        public static PivotReportDataCell Create(PivotCell pivotCell, PivotReportDataCellSettings reportSettings)
        {
            PivotReportDataCell cell = new PivotReportDataCell();
            cell.Row = pivotCell.Row;
            cell.Column = pivotCell.Column;
            cell.Grid = pivotCell.Grid;
            cell.Data = pivotCell.Data;
           var control =  new PivotReportDataCellControl();
            cell.Control = control;
            cell.ApplyStyle();

            cell.Control.OnAttached(cell);


            // Content is ensured when the settings are true, or when they are null and the
            // control's ApplyDataCellTemplate (default true) is set. Settings false skip it.
            if (reportSettings.ApplyDataCellTemplate == true || (control.ApplyDataCellTemplate == true && reportSettings.ApplyDataCellTemplate != false))
            {
                control.EnsureContent();

            }

            return cell;
        }

    }
}
