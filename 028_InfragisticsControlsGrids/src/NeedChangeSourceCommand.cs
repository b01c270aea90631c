using Infragistics.ComponentModel;
using Infragistics.Olap;
using Infragistics.Olap.Data;
using Infragistics.Collections;

namespace Infragistics.Controls.Grids
{
    /// <summary>
    /// Implements a command that can always be executed and performs only the base command behavior.
    /// </summary>
    public class NeedChangeSourceCommand : CommandBase
	{
		/// <summary>
		/// Always executable. Execute is not overridden, so running this command does only what
		/// CommandBase does.
		/// </summary>
		public override bool CanExecute(object parameter)
		{
			return true;
		}
	}
}
