/*
 * Command that, given an IOlapViewModel parameter, starts asynchronous schema loading on it and
 * marks its command source handled. Any other parameter skips that step, and the base command
 * behavior always runs afterward.
 */
using Infragistics.Olap;
using Infragistics.Olap.Data;
using System.Windows.Controls;
using Infragistics.ComponentModel;

namespace Infragistics.Controls.Grids
{
    /// <summary>
    /// Implements a command that will load all database and cube schemas.
    /// </summary>
   public class LoadCubesCommand : CommandBase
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
                target.LoadSchemaAsync();
                this.CommandSource.Handled = true;
            }

            base.Execute(parameter);
        }
    }
}
