using Infragistics.Olap;
using Infragistics.Olap.Data;
using Infragistics.ComponentModel;
using Infragistics.Collections;

namespace Infragistics.Controls.Grids
{
    /// <summary>
    /// Implements a command that marks the request as handled when the parameter is an OLAP view model.
    /// </summary>
   public class RequestMembersCommand : CommandBase
    {
        public override bool CanExecute(object parameter)
        {
            return true;
        }

        /// <summary>
        /// Marks the command as handled for an IOlapViewModel parameter without asking the source
        /// for anything.
        /// </summary>
        public override void Execute(object parameter)
        {
            var target = parameter as IOlapViewModel;
            if (target != null)
            {
                this.CommandSource.Handled = true;
            }

            base.Execute(parameter);
        }

    }
}
