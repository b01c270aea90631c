using Infragistics.Controls.Grids.Primitives;
using System.Windows.Automation.Peers;
using System.Windows;
using System.Windows.Automation;
using System.Windows.Automation.Provider;

namespace Infragistics.AutomationPeers 
{
    /// <summary>
    /// An AutomationPeer for a FormulaBarControl
    /// </summary>
    public class FormulaBarControlAutomationPeer
          	: FrameworkElementAutomationPeer
    {
        /// <summary>
        /// Initializes a new instance of the FormulaBarControlAutomationPeer class.
        /// </summary>
        public FormulaBarControlAutomationPeer(FormulaBarControl owner)
			: base(owner)
        { }

		#region Base class overrides

		#region GetAutomationControlTypeCore
		/// <summary>
		/// Gets the control type of the owning element.
		/// </summary>
		/// <returns>The value of <see cref="AutomationControlType.Custom"/>.</returns>
		protected override AutomationControlType GetAutomationControlTypeCore()
		{
			// Reported as Custom, so tools tell the formula bar apart by the class name below
			// rather than by control type.
			return AutomationControlType.Custom;
		}
		#endregion //GetAutomationControlTypeCore

		#region GetClassNameCore
		/// <summary>
		/// Gets the class name of the owning element.
		/// </summary>
		/// <returns>The string 'FormulaBarControl'</returns>
		protected override string GetClassNameCore()
		{
			// A fixed string, so UI test tools can locate the bar by class name.
			return "FormulaBarControl";
		}
		#endregion //GetClassNameCore

		#endregion //Base class overrides
	}
}
