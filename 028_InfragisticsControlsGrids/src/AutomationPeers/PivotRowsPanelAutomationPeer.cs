/*
 * Exposes the pivot rows panel to UI Automation as a data grid, named after the panel and classed
 * by its runtime type. It adds no patterns of its own and passes every pattern request to the base
 * lookup.
 */
using System.Windows.Automation.Peers;

namespace Infragistics.Controls.Grids.AutomationPeers
{
    internal class PivotRowsPanelAutomationPeer : FrameworkElementAutomationPeer
    {
        #region Constructors and Destructors

        public PivotRowsPanelAutomationPeer(PivotRowsPanel pane)
            : base(pane)
        {
            this.Pane = pane;
        }

        #endregion

        #region Public Properties

        private PivotRowsPanel Pane { get; set; }

        #endregion

        #region Methods

        public override object GetPattern(PatternInterface patternInterface)
        {
            return base.GetPattern(patternInterface);
        }

        protected override AutomationControlType GetAutomationControlTypeCore()
        {
            return AutomationControlType.DataGrid;
        }

        protected override string GetClassNameCore()
        {
            return this.Pane.GetType().Name;
        }

        /// <summary>
        /// Uses the panel's Name, and falls back to its type name when Name is null or empty.
        /// </summary>
        protected override string GetNameCore()
        {
            if (string.IsNullOrEmpty(Pane.Name))
            {
                return this.Pane.GetType().Name;
            }

            return Pane.Name;
        }

        #endregion

    }
}
