namespace Infragistics.Controls.Grids.Primitives
{
    using System.ComponentModel;
    using System.Windows;
    using System.Windows.Controls;
    using Infragistics.Controls.Grids;
    using System.Windows.Controls.Primitives;
    using Infragistics.Controls.Grids.AutomationPeers;
    using Infragistics.Olap;

    /// <summary>
    /// This represents the field drop area that holds the measure fields.
    /// </summary>
    [DesignTimeVisible(true)]
    public class MeasuresFieldDropAreaControl : PivotGridFieldsDropAreaControl
    {
        #region Constructor

        /// <summary>
        /// Creates an instance of <see cref="MeasuresFieldDropAreaControl"/>
        /// </summary>
        public MeasuresFieldDropAreaControl()
        {
            this.DefaultStyleKey = typeof(MeasuresFieldDropAreaControl);
        }

        #endregion

        /// <summary>
        /// Containers are chosen by the base item-kind rules.
        /// </summary>
        protected override DependencyObject GetContainerForItemOverride()
        {
            return base.GetContainerForItemOverride();
        }

        protected override bool IsItemItsOwnContainerOverride(object item)
        {
            // Items that are already measure or calculated field controls are used directly as
            // their own containers.
            return item is MeasureFieldItemControl || item is CalculatedFieldItemControl;
        }


        #region Properties

        /// <summary>
        /// Gets the <see cref="PivotPartType"/> value designating the type of this drop target
        /// </summary>
        public override PivotPartType DropTargetType
        {
            get { return PivotPartType.Measures; }
        }

        #endregion //Properties

        internal override HeaderAreaSettings Settings
        {
            // Null until the control is attached to a grid; otherwise the grid's measures area
            // settings.
            get
            {
                if (this.Grid != null)
                    return this.Grid.MeasuresAreaSettings;
                return null;
            }
        }
    }
}
