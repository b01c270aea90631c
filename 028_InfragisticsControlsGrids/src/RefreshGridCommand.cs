/*
 * Command that refreshes an IOlapViewModel's grid only while its DeferredLayoutUpdate flag is off,
 * then marks the source handled. With deferral on, or with another parameter, only the base
 * behavior runs.
 */
using Infragistics.ComponentModel;
using Infragistics.Collections;
using Infragistics.Olap;

namespace Infragistics.Controls.Grids
{
   public class RefreshGridCommand : CommandBase
    {
        public override bool CanExecute(object parameter)
        {
            return true;
        }

        public override void Execute(object parameter)
        {
            var target = parameter as IOlapViewModel;
            if (target != null && !target.DeferredLayoutUpdate)
            {
                target.RefreshGrid();
                this.CommandSource.Handled = true;
            }
            base.Execute(parameter);
        }
    }
}
