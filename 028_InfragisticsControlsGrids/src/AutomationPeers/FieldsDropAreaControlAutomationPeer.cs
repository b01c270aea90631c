/*
 * Exposes a fields drop area to UI Automation as a custom items control. Its children are the
 * peers of the generated item containers, gathered by index, reusing a peer an element already has
 * and creating one otherwise. The name and class name use the same type-name fallback as the other
 * peers.
 */
using System.Collections.Generic;
using System.Windows;
using System.Windows.Automation;
using System.Windows.Automation.Peers;
using System.Windows.Automation.Provider;
using System.Windows.Controls;
using Infragistics.Controls.Grids.Primitives;

namespace Infragistics.Controls.Grids.AutomationPeers
{
    public class FieldsDropAreaControlAutomationPeer : ItemsControlAutomationPeer
    {
        public FieldsDropAreaControlAutomationPeer(FieldsDropAreaControl control)
            : base(control)
        {
            this.Control = control;
        }

        public FieldsDropAreaControl Control 
        { 
            get; 
            set; 
        }
        /// <summary>
        /// Returns a peer only when the item is itself a UIElement whose peer is an
        /// ItemAutomationPeer; any other item yields null.
        /// </summary>
        protected override ItemAutomationPeer CreateItemAutomationPeer(object item)
        {
            ItemAutomationPeer itemPeer = null;
            UIElement uiElement = item as UIElement; 
            if (uiElement != null)
            {
                itemPeer = UIElementAutomationPeer.CreatePeerForElement(uiElement) as ItemAutomationPeer;
            }
            return itemPeer;
        }

        /// <summary>
        /// Walks container indexes from 0 upward and stops at the first index with no container, so
        /// 3 generated containers are visited at 0, 1 and 2 and the loop ends at 3; elements that
        /// yield no peer are left out.
        /// </summary>
        protected override List<AutomationPeer> GetChildrenCore()
        {
            List<AutomationPeer> peers = new List<AutomationPeer>();
            int index = 0;
            DependencyObject element = null;
            do
            {
                element = this.Control.ItemContainerGenerator.ContainerFromIndex(index);
                UIElement uiElement = element as UIElement;
                if (element != null)
                {
                    AutomationPeer peer1 = UIElementAutomationPeer.FromElement(uiElement);
                    if (peer1 == null)
                        peer1 = UIElementAutomationPeer.CreatePeerForElement(uiElement);
                    
                    if(peer1 != null)
                        peers.Add(peer1);
                }
                index++;
            }
            while (element != null);
            return peers;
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

        protected override string GetNameCore()
        {
            if (string.IsNullOrEmpty(this.Control.Name))
                return this.Control.GetType().Name;
            return this.Control.Name;
        }
    }

}
