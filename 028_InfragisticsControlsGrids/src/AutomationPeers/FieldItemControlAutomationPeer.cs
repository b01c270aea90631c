/*
 * Exposes a field item control to UI Automation as a custom control whose class name is the
 * runtime type name of the control, so each derived item control reports its own type.
 */
using System.Windows;
using System.Windows.Automation;
using System.Windows.Automation.Peers;
using System.Windows.Automation.Provider;
using System.Windows.Controls;
using Infragistics.Controls.Grids.Primitives;

namespace Infragistics.Controls.Grids.AutomationPeers
{
    public class FieldItemControlAutomationPeer : FrameworkElementAutomationPeer
    {
        public FieldItemControlAutomationPeer(FieldItemControl control)
            : base(control)
        {
            this.Control = control;
        }
        public FieldItemControl Control 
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
            return this.Control.GetType().Name;
        }

        /// <summary>
        /// Uses the control's Name when one is set; a null or empty Name falls back to the type
        /// name, so unnamed controls still get a readable name.
        /// </summary>
        protected override string GetNameCore()
        {
            if (string.IsNullOrEmpty(this.Control.Name))
                return this.Control.GetType().Name;
            return this.Control.Name;
        }
    }

}
