/*
 * Command that toggles the expanded state of a PivotHeaderCell parameter, so the same command both
 * expands and collapses it. Other parameters only get the base command behavior.
 */
using Infragistics.ComponentModel;
using Infragistics.Collections;
using Infragistics.Controls.Grids.Primitives;

namespace Infragistics.Controls.Grids
{
    public class SwitchAxisMemberCommand : CommandBase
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
                target.IsExpanded = !target.IsExpanded;
                this.CommandSource.Handled = true;
            }
            base.Execute(parameter);
        }
    }
}
