/*
 * Creates report copies of grid column header cells. Create copies placement, member, expansion
 * and toggle state from the source cell and builds a new report header control. It then applies
 * the control's template, style and attachment, ensures its content, and finally uses the settings
 * to decide whether to keep the content template.
 */
using System.Windows;
using Infragistics.Windows.Controls;
using Infragistics.Windows.Licensing;
using System.Windows.Controls;

namespace Infragistics.Controls.Grids
{
    class PivotReportColumnHeaderCell : PivotColumnHeaderCell
    {
        private bool _isReportToggleVisible;
        private bool _isReportCellContentVisible;

        public PivotReportColumnHeaderCell()
        {
            this.IsReportCellContentVisible = true;
        }

        public static PivotReportColumnHeaderCell Create(PivotHeaderCell columnHeaderCell, PivotReportHeaderCellSettings reportSettings)
        {
            PivotReportColumnHeaderCell cell = new PivotReportColumnHeaderCell();
            cell.Row = columnHeaderCell.Row;
            cell.Column = columnHeaderCell.Column;
            cell.RowSpan = columnHeaderCell.RowSpan;
            cell.ColumnSpan = columnHeaderCell.ColumnSpan;
            cell.Member = columnHeaderCell.Member;
            cell.MemberIndex = columnHeaderCell.MemberIndex;
            cell.IsExpandedInternal = columnHeaderCell.IsExpanded;
            cell.IsToggleVisible = columnHeaderCell.IsToggleVisible;
            cell.IsReportToggleVisible = columnHeaderCell.IsToggleVisible;
            cell.Grid = columnHeaderCell.Grid;

            cell.IsFake = columnHeaderCell.IsFake;
            cell.IsTotalVisible = columnHeaderCell.IsTotalVisible;
           var control =     new PivotReportColumnHeaderCellControl();

            //The template needs to be applied before we can check for element existence
            control.ApplyTemplate();

            cell.Control = control;
            cell.ApplyStyle();

            cell.Control.OnAttached(cell);

            control.EnsureContent();
            // Settings true keeps the template and false clears it. Null defers to the control's
            // ApplyHeaderCellTemplate, which defaults to true, so the template is cleared only
            // when that property is false.
            if (reportSettings.ApplyHeaderCellTemplate == false || (control.ApplyHeaderCellTemplate == false && reportSettings.ApplyHeaderCellTemplate != true))
            {
                control.ClearValue(ContentControl.ContentTemplateProperty);
            }
            return cell;
        }

        public bool IsReportToggleVisible
        {
            // Combined with IsToggleVisible, so a true value still hides the toggle when the base
            // toggle is hidden.
            get { return this.IsToggleVisible && this._isReportToggleVisible; }
            set
            {
                // Raises a change notification on every set, even when the value is unchanged.
                this._isReportToggleVisible = value;
                this.OnPropertyChanged("IsReportToggleVisible");
            }
        }

        public bool IsReportCellContentVisible
        {
            get { return this._isReportCellContentVisible; }
            set
            {
                this._isReportCellContentVisible = value;
                this.OnPropertyChanged("IsReportCellContentVisible");
            }
        }

    }
}
