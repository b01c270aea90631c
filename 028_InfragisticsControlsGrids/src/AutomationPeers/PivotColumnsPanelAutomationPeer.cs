/*
 * Exposes a pivot columns panel to UI Automation as a data grid, naming it by its Name or, when
 * that is null or empty, by its type name; pattern requests go unchanged to the base peer.
 */
using System.Windows;
using System.Windows.Automation;
using System.Windows.Automation.Peers;
using System.Windows.Automation.Provider;
using System.Windows.Controls;
using Infragistics.Controls.Grids.Primitives;

namespace Infragistics.Controls.Grids.AutomationPeers
{
    internal class PivotColumnsPanelAutomationPeer : FrameworkElementAutomationPeer
    {
        public PivotColumnsPanelAutomationPeer(PivotColumnsPanel pane)
            : base(pane)
        {
            this.Pane = pane;
        }
        /// <summary>
        /// Typed as the panel so the name and class name come from the exact element passed to the
        /// constructor.
        /// </summary>
        private PivotColumnsPanel Pane { get; set; }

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

        protected override string GetNameCore()
        {
            if (string.IsNullOrEmpty(this.Pane.Name))
                return this.Pane.GetType().Name;
            return this.Pane.Name;
        }
    }

}
