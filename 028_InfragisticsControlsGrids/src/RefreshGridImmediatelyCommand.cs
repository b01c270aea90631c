/*
 * Command that refreshes an IOlapViewModel's grid whatever its DeferredLayoutUpdate flag is,
 * unlike RefreshGridCommand, and marks the command source handled. The base behavior always runs
 * afterward.
 */
using Infragistics.ComponentModel;
using Infragistics.Collections;
using Infragistics.Olap;

namespace Infragistics.Controls.Grids
{
   public class RefreshGridImmediatelyCommand : CommandBase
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
                target.RefreshGrid();
                this.CommandSource.Handled = true;
            }
            base.Execute(parameter);
        }
    }
}
