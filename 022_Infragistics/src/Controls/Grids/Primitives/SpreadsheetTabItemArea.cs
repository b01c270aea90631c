/*
 * Keeps a resource provider and a tab manager and hands both to the tab item panel found in the
 * control template. The values may be set before or after the template is applied. OnApplyTemplate
 * clears the values on the previous panel and pushes the stored fields to the new one. The
 * property setters update the fields and forward each new value to whichever panel is current; the
 * tab manager also goes to the automation peer when one exists.
 */
namespace Infragistics.Controls.Grids.Primitives
{
    /// <summary>
    /// The area that contains the tabs for worksheets.
    /// </summary>
    [System.Windows.TemplatePart(Name = PartTabItemPanel, Type = typeof(SpreadsheetTabItemPanel))]
    public class SpreadsheetTabItemArea : System.Windows.Controls.Control
    {
        #region Constructor

        /// <summary>
        /// Initializes a new <see cref="SpreadsheetTabItemArea"/>
        /// </summary>
        public SpreadsheetTabItemArea()
        {
        }

        /// <summary>
        /// Points the default style key at this type so its theme style is used, and replaces the
        /// focus visual with an empty style.
        /// </summary>
        static SpreadsheetTabItemArea()
        {
            System.Windows.FrameworkElement.DefaultStyleKeyProperty.OverrideMetadata(typeof(SpreadsheetTabItemArea), new System.Windows.FrameworkPropertyMetadata(typeof(SpreadsheetTabItemArea)));
            System.Windows.FrameworkElement.FocusVisualStyleProperty.OverrideMetadata(typeof(SpreadsheetTabItemArea), new System.Windows.FrameworkPropertyMetadata(Core.SpreadsheetUtilities.CreateEmptyStyle()));            
        }
        #endregion //Constructor

        #region Base class overrides

        #region OnApplyTemplate

        /// <summary>
        /// Called when the object’s visual tree has been generated.
        /// </summary>
        public override void OnApplyTemplate()
        {
            base.OnApplyTemplate();

            // A re-templated control may still hold the previous panel, so its provider and
            // manager are cleared before the reference is replaced.
            if (null != _itemPanel)
            {
                _itemPanel.ResourceProvider = null;
                _itemPanel.TabManager = null;
            }

            // If the part is missing or of another type this is null, and the stored values stay
            // in the fields until a later template application finds a panel.
            _itemPanel = this.GetTemplateChild(PartTabItemPanel) as SpreadsheetTabItemPanel;

            if (null != _itemPanel)
            {
                _itemPanel.ResourceProvider = _resourceProvider;
                _itemPanel.TabManager = _tabManager;
            }
        }
        #endregion //OnApplyTemplate

        #region OnCreateAutomationPeer

        /// <summary>
        /// Returns class-specific System.Windows.Automation.Peers.AutomationPeer subclass to be used by the WPF automation infrastructure.
        /// </summary>
        /// <returns>The class-specific subclass of System.Windows.Automation.Peers.AutomationPeer.</returns>
        protected override System.Windows.Automation.Peers.AutomationPeer OnCreateAutomationPeer()
        {
            return new Infragistics.AutomationPeers.SpreadsheetTabItemAreaAutomationPeer(this);
        }
        #endregion //OnCreateAutomationPeer	

        #endregion //Base class overrides

        #region Properties

        #region ResourceProvider

        internal SpreadsheetResourceProvider ResourceProvider
        {
            get { return _resourceProvider; }
            set
            {
                // Assigning the same instance again is a no-op, so no panel or attached-property
                // update happens.
                if (value != _resourceProvider)
                {
                    _resourceProvider = value;

                    // Also stores the provider as an attached value on this element, separately
                    // from the panel.
                    Infragistics.Controls.Primitives.ResourceProvider.SetResourceProvider(this, value);

                    if (null != _itemPanel)
                        _itemPanel.ResourceProvider = value;
                }
            }
        }
        #endregion //ResourceProvider

        #region TabManager

        internal Core.SpreadsheetTabManager TabManager
        {
            get { return _tabManager; }
            set
            {
                if (value != _tabManager)
                {
                    _tabManager = value;

                    if (null != _itemPanel)
                        _itemPanel.TabManager = value;

                    // FromElement only returns a peer that already exists, so before automation
                    // has created one this step is skipped.
                    Infragistics.AutomationPeers.SpreadsheetTabItemAreaAutomationPeer peer = System.Windows.Automation.Peers.UIElementAutomationPeer.FromElement(this) as Infragistics.AutomationPeers.SpreadsheetTabItemAreaAutomationPeer;
                    if (null != peer)
                        peer.TabManager = value;
                }
            }
        }
        #endregion //TabManager
        #endregion Properties

        #region Fields

        /// <summary>
        /// Null until a template provides the part; both setters check it before forwarding.
        /// </summary>
        private SpreadsheetTabItemPanel _itemPanel;
        private Core.SpreadsheetTabManager _tabManager;
        private SpreadsheetResourceProvider _resourceProvider;
        #endregion //Fields

        #region Constants

	// document parts
        private const string PartTabItemPanel = "TabItemPanel";
        #endregion //Constants
    }
}
