/*
 * Command that asks an IOlapViewModel parameter to pivot its grid and marks the command source
 * handled. Other parameters skip that step, and the base behavior always runs afterward.
 */
using Infragistics.ComponentModel;
using Infragistics.Collections;
using Infragistics.Olap;

namespace Infragistics.Controls.Grids
{
    public class PivotGridCommand : CommandBase
    {
        public override bool CanExecute(object parameter)
        {
            return true;
        }

        public override void Execute(object parameter)
        {
            var target = parameter as IOlapViewModel;
            if (target != null)
            {
                target.PivotGrid();
                this.CommandSource.Handled = true;
            }

            base.Execute(parameter);
        }
    }
}
