/*
 * Row header cell used in reports. Create copies state from a grid row header cell and builds a
 * report row header control, keeping or clearing its content template according to the settings.
 * EnsureCurrentState adds compact-layout handling on top of the base state update: it chooses when
 * to call IsFirst and, for fake cells, bottom-aligns the template's header grid.
 */
using System.Windows;
using Infragistics.Windows.Controls;
using System.Windows.Controls;
using Infragistics.Windows;
using Infragistics.Windows.Licensing;

namespace Infragistics.Controls.Grids
{
    public class PivotReportRowHeaderCell : PivotRowHeaderCell
    {
        private bool _isReportToggleVisible;
        private bool _isReportCellContentVisible;

        public PivotReportRowHeaderCell()
        {
            this.IsReportCellContentVisible = true;
        }

        protected internal override void EnsureCurrentState()
        {
            base.EnsureCurrentState();


            // Nothing extra happens unless the grid allows compact layout.
            if (this.Grid.AllowCompactLayout)
            {
                // With parents in front, fake cells always call IsFirst, and real cells call it
                // only when their member's ParentSameAsPrevious is true; otherwise nothing more is
                // done.
                if (this.Grid.ParentInFrontForRows)
                {
                    if (this.IsFake)
                    {
                        IsFirst();
                    }
                    else
                    {
                        if (this.Member.ParentSameAsPrevious == true)
                        {
                            this.IsFirst();

                            return;
                        }
                    }
                }
                else
                {
                    // With parents not in front, a fake cell that IsFirst reports as not first has
                    // its "headerGrid" element bottom-aligned, while real cells only call IsFirst.
                    if (this.IsFake)
                    {
                        if (!IsFirst())
                        {
                            if (this.Control != null && this.Control is PivotReportRowHeaderCellControl)
                            {
                                // Looks up the named element in the control's template; if it is
                                // not found or is not a Grid, nothing changes.
                                Grid grid = Utilities.GetDescendantFromName(this.Control, "headerGrid") as Grid;
                                if (grid != null)
                                {
                                    grid.VerticalAlignment = System.Windows.VerticalAlignment.Bottom;
                                }

                            }
                        }
                    }
                    else
                    {
                        this.IsFirst();
                    }
                }
            }



        }

        #region Methods

        public static PivotReportRowHeaderCell Create(PivotHeaderCell rowHeaderCell, PivotReportHeaderCellSettings reportSettings)
        {

            PivotReportRowHeaderCell cell = new PivotReportRowHeaderCell();
            cell.Row = rowHeaderCell.Row;
            cell.Column = rowHeaderCell.Column;
            cell.RowSpan = rowHeaderCell.RowSpan;
            cell.ColumnSpan = rowHeaderCell.ColumnSpan;
            cell.Member = rowHeaderCell.Member;
            cell.MemberIndex = rowHeaderCell.MemberIndex;
            cell.IsExpandedInternal = rowHeaderCell.IsExpanded;
            cell.IsToggleVisible = rowHeaderCell.IsToggleVisible;
            cell.IsReportToggleVisible = rowHeaderCell.IsToggleVisible;
            cell.Grid = rowHeaderCell.Grid;
            cell.IsFake = rowHeaderCell.IsFake;
            cell.IsTotalVisible = rowHeaderCell.IsTotalVisible;
           var control =   new PivotReportRowHeaderCellControl();

            //The template needs to be applied before we can check for element existence
            control.ApplyTemplate();

            cell.Control = control;
            cell.ApplyStyle();

            cell.Control.OnAttached(cell);

            control.EnsureContent();
            // Settings false clears the template. Null clears it only when the control's
            // ApplyHeaderCellTemplate, which defaults to true, is false.
            if (reportSettings.ApplyHeaderCellTemplate == false || (control.ApplyHeaderCellTemplate == false && reportSettings.ApplyHeaderCellTemplate != true))
            {
                control.ClearValue(ContentControl.ContentTemplateProperty);
            }
            return cell;
        }

        #endregion //Methods

        #region Properties

        public bool IsReportToggleVisible
        {
            // ANDed with IsToggleVisible, so the report toggle shows only when both are true.
            get { return this.IsToggleVisible && this._isReportToggleVisible; }
            set
            {
                // Raises a change notification on every set.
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



        #endregion //Properties







    }
}
