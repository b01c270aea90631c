/*
 * Command that flips the sort direction of a pivot header cell's member when the grid's data
 * source supports sorting. The change is bracketed by the grid's sort-changing and sort-changed
 * notifications.
 */
using Infragistics.ComponentModel;
using Infragistics.Collections;
using Infragistics.Controls.Grids.Primitives;
using Infragistics.Olap;

namespace Infragistics.Controls.Grids
{
    public class SortAxisMemberCommand : CommandBase
    {
        public override bool CanExecute(object parameter)
        {
            return true;
        }

        public override void Execute(object parameter)
        {
            var target = parameter as PivotHeaderCell;
            if (target != null)
            {
                //Call the switch method of the sortable datasource
                if (target.Grid.DataSource != null && 
                    target.Grid.DataSource is ISortableOlapDatasource &&
                    !target.Grid.OnAxisHeaderSortChanging(target))
                {
                    (target.Grid.DataSource as ISortableOlapDatasource).SwitchMemberSortDirection(target.Member);
                    // Reached only when the data source is sortable and OnAxisHeaderSortChanging
                    // returned false. The source is marked handled either way.
                    target.Grid.OnAxisHeaderSrotChanged(target);
                }

                this.CommandSource.Handled = true;
            }
            base.Execute(parameter);
        }
    }
}
