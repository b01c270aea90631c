/*
 * Exposes a row's cells panel to UI Automation as a custom element. Its name is a row number taken
 * from the panel's position among the children of its row control's parent panel, with the
 * element's Name or type name as fallback.
 */
using System;
using System.Windows;
using System.Windows.Automation;
using System.Windows.Automation.Peers;
using System.Windows.Automation.Provider;
using System.Windows.Controls;
using Infragistics.Controls.Grids.Primitives;

namespace Infragistics.Controls.Grids.AutomationPeers
{
    public class PivotCellsPanelAutomationPeer : FrameworkElementAutomationPeer
    {
        public PivotCellsPanelAutomationPeer(PivotCellsPanel cellsPanel)
            : base(cellsPanel)
        {
            this.CellsPanel = cellsPanel;
        }
        public PivotCellsPanel CellsPanel 
        { 
            get; 
            set; 
        }

        public override object GetPattern(PatternInterface patternInterface)
        {
            return base.GetPattern(patternInterface);
        }


        protected override AutomationControlType GetAutomationControlTypeCore()
        {
            return AutomationControlType.Custom; 
        }

        protected override string GetClassNameCore()
        {
            return this.CellsPanel.GetType().Name;
        }

        protected override string GetNameCore()
        {
            if (this.CellsPanel.Row != null && this.CellsPanel.Row.Control != null && ((FrameworkElement)this.CellsPanel.Row.Control).Parent != null)
            {
                Panel parentPanel = ((FrameworkElement)this.CellsPanel.Row.Control).Parent as Panel;
                if (parentPanel != null)
                {
                    // Numbers from the end of the children: with 5 children, the panel at index 0
                    // is named "Row 5" and the one at index 4 "Row 1".
                    int index = parentPanel.Children.Count - parentPanel.Children.IndexOf(this.CellsPanel);
                    if (index >= 0)
                    {
                        return "Row " + index.ToString();
                    }
                }
            }
            // Reached when there is no row, row control, parent or parent panel.
            if (string.IsNullOrEmpty(this.CellsPanel.Name))
                return this.CellsPanel.GetType().Name;
            return this.CellsPanel.Name;
        }
    }

}
