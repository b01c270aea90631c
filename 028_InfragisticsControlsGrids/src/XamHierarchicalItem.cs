/*
 * Control that displays one hierarchical OLAP item and picks a visual state from the item's type.
 * The state is set along two paths: when the HierarchicalItem property changes, and when the
 * template is applied. The second path is needed because a state requested before the template
 * exists has no template states to go to. Both paths end in SwitchState, which maps each item type
 * to a state name and does nothing when no item is set.
 */
using Infragistics.Olap;
using System.Windows;
using System.Windows.Controls;

namespace Infragistics.Controls.Grids
{
    /// <summary>
    /// Displays a single HierarchicalItem. The item can be a user-defined hierarchy, a calculated member, a kpi etc.
    /// </summary>
    [System.ComponentModel.DesignTimeVisible(false)]
    [TemplateVisualState(GroupName = "ItemTypeStates", Name = "Cube")]
    [TemplateVisualState(GroupName = "ItemTypeStates", Name = "Measure")]
    [TemplateVisualState(GroupName = "ItemTypeStates", Name = "Dimension")]
    [TemplateVisualState(GroupName = "ItemTypeStates", Name = "UserDefinedHierarchy")]
    [TemplateVisualState(GroupName = "ItemTypeStates", Name = "SystemEnabledHierarchy")]
    [TemplateVisualState(GroupName = "ItemTypeStates", Name = "ParentChildHierarchy")]
    [TemplateVisualState(GroupName = "ItemTypeStates", Name = "Level1")]
    [TemplateVisualState(GroupName = "ItemTypeStates", Name = "Level2")]
    [TemplateVisualState(GroupName = "ItemTypeStates", Name = "Level3")]
    [TemplateVisualState(GroupName = "ItemTypeStates", Name = "Level4")]
    [TemplateVisualState(GroupName = "ItemTypeStates", Name = "Level5")]
    [TemplateVisualState(GroupName = "ItemTypeStates", Name = "Group")]
    public class XamHierarchicalItem : Control
    {
        /// <summary>
        /// Identifies the <see cref="XamHierarchicalItem.HierarchicalItem"/> dependency property.
        /// </summary>
        public static readonly DependencyProperty HierarchicalItemProperty;

        /// <summary>
        /// Registers the property with a change callback and points the default style key at this
        /// type, so the theme style for XamHierarchicalItem is used instead of the base Control
        /// style.
        /// </summary>
        static XamHierarchicalItem()
        {
            HierarchicalItemProperty = DependencyProperty.Register("HierarchicalItem",
                typeof(HierarchicalItem), typeof(XamHierarchicalItem),
                new PropertyMetadata(HierarchicalItemChanged));
            DefaultStyleKeyProperty.OverrideMetadata(typeof(XamHierarchicalItem), 
                new FrameworkPropertyMetadata(typeof(XamHierarchicalItem)));
        }

        /// <summary>
        /// Creates a new instance of XamHierarchicalItem.
        /// </summary>
        public XamHierarchicalItem()
        {
            
        }

        /// <summary>
        /// Gets or sets the HierarchicalItem displayed by the control.
        /// </summary>
        public HierarchicalItem HierarchicalItem
        {
            get 
            {
                return (HierarchicalItem)GetValue(XamHierarchicalItem.HierarchicalItemProperty);
            }
            set
            {
                SetValue(XamHierarchicalItem.HierarchicalItemProperty, value);
            }
        }

        /// <summary>
        /// Change callback. It reacts to any new value, including null, but SwitchState then leaves
        /// the current state as it is.
        /// </summary>
        private static void HierarchicalItemChanged(DependencyObject obj, DependencyPropertyChangedEventArgs e)
        {
            var hierarchyView = obj as XamHierarchicalItem;
            if (hierarchyView != null)
            {
                hierarchyView.SwitchState();
            }
        }

        /// <summary>
        /// Raises the System.Windows.FrameworkElement.ApplyTemplate() method.
        /// </summary>
        public override void OnApplyTemplate()
        {
            base.OnApplyTemplate();
            // Reapplies the state once the template is loaded, because a property change that
            // arrived earlier found no template states.
            this.SwitchState();
        }

        #region Private Methods

        private void SwitchState()
        {
            // Without an item there is no type to map, so the previous visual state stays.
            if (HierarchicalItem == null)
                return;
            // Each state is entered with transitions enabled. An item type with no case below
            // leaves the state unchanged.
            switch (this.HierarchicalItem.ItemType)
            {
                case ItemTypes.Cube:
                    VisualStateManager.GoToState(this, "Cube", true);
                    break;
                case ItemTypes.Measure:
                    VisualStateManager.GoToState(this, "Measure", true);
                    break;
                case ItemTypes.Dimension:
                    VisualStateManager.GoToState(this, "Dimension", true);
                    break;
                // The item type Level maps to the Group state, not to a numbered Level state.
                case ItemTypes.Level:
                    VisualStateManager.GoToState(this, "Group", true);
                    break;
                case ItemTypes.UserDefinedHierarchy:
                    VisualStateManager.GoToState(this, "UserDefinedHierarchy", true);
                    break;
                case ItemTypes.SystemEnabledHierarchy:
                    VisualStateManager.GoToState(this, "SystemEnabledHierarchy", true);
                    break;
                case ItemTypes.ParentChildHierarchy:
                    VisualStateManager.GoToState(this, "ParentChildHierarchy", true);
                    break;
                // Level1 to Level5 each map to the state with the same name.
                case ItemTypes.Level1:
                    VisualStateManager.GoToState(this, "Level1", true);
                    break;
                case ItemTypes.Level2:
                    VisualStateManager.GoToState(this, "Level2", true);
                    break;
                case ItemTypes.Level3:
                    VisualStateManager.GoToState(this, "Level3", true);
                    break;
                case ItemTypes.Level4:
                    VisualStateManager.GoToState(this, "Level4", true);
                    break;
                case ItemTypes.Level5:
                    VisualStateManager.GoToState(this, "Level5", true);
                    break;
                // All seven KPI item types share the single Kpi state.
                case ItemTypes.KpiValue:
                case ItemTypes.KpiGoal:
                case ItemTypes.KpiStatus:
                case ItemTypes.KpiTrend:
                case ItemTypes.KpiWeight:
                case ItemTypes.KpiStatusGraphic:
                case ItemTypes.KpiTrendGraphic:
                    VisualStateManager.GoToState(this, "Kpi", true);
                    break;
            }
        }

        #endregion
    }
}
