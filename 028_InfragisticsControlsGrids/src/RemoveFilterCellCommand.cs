/*
 * Command that removes the item shown by a FieldItemControl from its owner's data source. A
 * measure is removed from the Measures collection. Any other area item is removed from the Rows,
 * Columns or Filters collection, chosen by the owner's drop target type.
 */
using System.Linq;
using Infragistics.ComponentModel;
using Infragistics.Collections;
using System.Collections.Generic;
using Infragistics.Olap;
using Infragistics.Controls.Grids.Primitives;

namespace Infragistics.Controls.Grids
{
    public class RemoveFilterCellCommand : CommandBase
    {
        public override bool CanExecute(object parameter)
        {
            return true;
        }

        public override void Execute(object parameter)
        {
            // The parameter is cast directly, so it must be a FieldItemControl.
            FieldItemControl control = (FieldItemControl)parameter;
            var measure = control.Content as IMeasureViewModel;

            // Measures are checked first and return early, so they never reach the drop-area
            // switch below and base.Execute runs only once.
            if (measure != null)
            {
                // Wrapping the single item in a list and casting it gives RemoveRange the
                // IEnumerable<IAreaItemViewModel> it takes.
                var measuresToRemove = new List<object>() { measure }.Cast<IAreaItemViewModel>();
                ((SwapCollection<IAreaItemViewModel>)control.Owner.PivotViewModel.DataSource.Measures).RemoveRange(measuresToRemove);
                this.CommandSource.Handled = true;

                base.Execute(parameter);
                return;
            }

            var cell = control.Content as IAreaItemViewModel;
            if (cell != null)
            {
                //Dimension filter cell
                var item = new List<object>() { cell };
                // Drop target types other than Rows, Columns and Filters remove nothing, but the
                // command is still marked handled.
                switch (control.Owner.DropTargetType)
                {
                    case PivotPartType.Rows:
                        var rowsToRemove = item.Cast<IAreaItemViewModel>();
                        ((SwapCollection<IAreaItemViewModel>)control.Owner.PivotViewModel.DataSource.Rows).RemoveRange(rowsToRemove);
                        break;
                    case PivotPartType.Columns:
                        var columnsToRemove = item.Cast<IAreaItemViewModel>();
                        ((SwapCollection<IAreaItemViewModel>)control.Owner.PivotViewModel.DataSource.Columns).RemoveRange(columnsToRemove);
                        break;
                    case PivotPartType.Filters:
                        var filtersToRemove = item.Cast<IAreaItemViewModel>();
                        ((SwapCollection<IAreaItemViewModel>)control.Owner.PivotViewModel.DataSource.Filters).RemoveRange(filtersToRemove);
                        break;
                }
                this.CommandSource.Handled = true;
            }
            base.Execute(parameter);
        }
    }
}
