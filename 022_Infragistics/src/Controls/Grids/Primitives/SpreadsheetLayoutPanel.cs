/*
 * Hosts the visual elements for a spreadsheet's viewports as a WPF panel that hands its measure
 * and arrange passes to a layout manager, which shares a pixel converter created with the panel.
 * The panel can also lazily create a single hidden combo box for cell drop-downs, which it
 * measures and arranges itself ahead of the manager's work. A read-only attached property lets the
 * panel store scroll information on any dependency object, and callers reach child panels and the
 * pane manager through the layout manager.
 */
using System;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using Infragistics.AutomationPeers;
using Infragistics.Controls.Grids.Core;
using Infragistics.Controls.Primitives;

namespace Infragistics.Controls.Grids.Primitives
{
    /// <summary>
    /// Hosts all visual elements associated with the XamSpreadsheet's viewports.
    /// </summary>
    public class SpreadsheetLayoutPanel : Panel
    {
        /// <summary>
        /// The key is private, so only SetScrollInfo can write the value; other code reads it
        /// through ScrollInfoProperty.
        /// </summary>
        private static readonly DependencyPropertyKey ScrollInfoPropertyKey =
            DependencyPropertyUtilities.RegisterAttachedReadOnly("ScrollInfo",
                                                                 typeof(SpreadsheetScrollInfo),
                                                                 typeof(SpreadsheetLayoutPanel),
                                                                 null,
                                                                 null);

        internal static readonly DependencyProperty ScrollInfoProperty =
            ScrollInfoPropertyKey.DependencyProperty;

        private readonly WpfSpreadsheetAreaLayoutManager _layoutManager;
        private readonly ElementPixelConverter _pixelConverter;

        /// <summary>
        /// Stays null until GetCellDropDown is called with createIfNull set to true.
        /// </summary>
        private ComboBox _cellDropDown;

        /// <summary>
        /// Initializes an instance of the <see cref="SpreadsheetLayoutPanel"/> class.
        /// </summary>
        public SpreadsheetLayoutPanel()
        {
            // Passes this panel's InvalidateArrange to the converter as a delegate.
            this._pixelConverter = new ElementPixelConverter(this, this.InvalidateArrange);
            this._layoutManager = new WpfSpreadsheetAreaLayoutManager(this);
            // Set after construction so the layout manager uses the same converter the panel
            // verifies in ArrangeOverride.
            this._layoutManager.PixelConverter = this._pixelConverter;
        }

        /// <summary>
        /// Implements the arrangement pass in the layout process.
        /// </summary>
        protected override Size ArrangeOverride(Size finalSize)
        {
            // Verification is deferred to the first arrange pass and skipped once the converter
            // reports it is initialized.
            if (!this._pixelConverter.IsInitialized)
            {
                this._pixelConverter.Verify();
            }

            if (null != this._cellDropDown)
            {
                // Placed at the panel's origin at its measured size; because its Height is fixed
                // at 0, it takes no vertical space.
                this._cellDropDown.Arrange(new Rect(0.0, 0.0,
                    this._cellDropDown.DesiredSize.Width,
                    this._cellDropDown.DesiredSize.Height));
            }

            return this._layoutManager.Arrange(finalSize);
        }

        /// <summary>
        /// Implements the measurement pass in the layout process.
        /// </summary>
        protected override Size MeasureOverride(Size availableSize)
        {
            if (null != this._cellDropDown)
            {
                // Measured with unbounded space so its desired width comes from its content rather
                // than the panel's size.
                this._cellDropDown.Measure(new Size(Double.PositiveInfinity, Double.PositiveInfinity));
            }

            var size = this._layoutManager.Measure(availableSize);
            // A second measure runs only if the pane manager is still dirty after the first; the
            // size returned is always the one from the first pass.
            if (null != this._layoutManager.SheetPaneManager &&
                this._layoutManager.SheetPaneManager.IsLayoutDirty)
            {
                this._layoutManager.Measure(availableSize);
            }

            return size;
        }

        /// <summary>
        /// Creates <see cref="SpreadsheetLayoutPanelAutomationPeer"/> for UI Automation providers.
        /// </summary>
        protected override System.Windows.Automation.Peers.AutomationPeer OnCreateAutomationPeer()
        {
            return new SpreadsheetLayoutPanelAutomationPeer(this);
        }

        internal WpfSpreadsheetAreaLayoutManager LayoutManager
        {
            get { return this._layoutManager; }
        }

        internal static SpreadsheetScrollInfo GetScrollInfo(DependencyObject d)
        {
            return (SpreadsheetScrollInfo)d.GetValue(ScrollInfoProperty);
        }

        internal static void SetScrollInfo(DependencyObject d, SpreadsheetScrollInfo value)
        {
            d.SetValue(ScrollInfoPropertyKey, value);
        }

        internal SpreadsheetPaneManager SheetPaneManager
        {
            get { return this.LayoutManager.SheetPaneManager; }
        }

        /// <summary>
        /// With createIfNull false this only returns the existing box, which may be null; repeated
        /// calls with true reuse one instance.
        /// </summary>
        internal ComboBox GetCellDropDown(bool createIfNull)
        {
            if (null == this._cellDropDown &&
                    createIfNull)
            {
                this._cellDropDown = new ComboBox();
                this._cellDropDown.IsEditable = false;
                this._cellDropDown.IsTextSearchEnabled = false;
                this._cellDropDown.Height = 0.0;
                // Taking the box out of tab, control-tab and arrow-key navigation keeps keyboard
                // focus from moving onto it.
                KeyboardNavigation.SetIsTabStop(this._cellDropDown, false);
                KeyboardNavigation.SetDirectionalNavigation(this._cellDropDown, KeyboardNavigationMode.None);
                KeyboardNavigation.SetControlTabNavigation(this._cellDropDown, KeyboardNavigationMode.None);
                KeyboardNavigation.SetTabNavigation(this._cellDropDown, KeyboardNavigationMode.None);

                // The large Z index draws the box above the panel's other children.
                SetZIndex(this._cellDropDown, 100000);
                this.Children.Add(this._cellDropDown);
            }
            return this._cellDropDown;
        }

        /// <summary>
        /// Both overloads forward to the layout manager, which maps a scroll region or pane to its
        /// panel.
        /// </summary>
        internal Panel GetPanel(SpreadsheetScrollRegion scrollRegion)
        {
            return this.LayoutManager.GetPanel(scrollRegion);
        }

        internal Panel GetPanel(SpreadsheetPane pane)
        {
            return this.LayoutManager.GetPanel(pane);
        }
    }
}
