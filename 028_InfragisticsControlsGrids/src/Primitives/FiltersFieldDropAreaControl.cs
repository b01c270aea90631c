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
    /// This represents the field drop area that is located in the top across all the fields.
    /// </summary>
    
    [DesignTimeVisible(true)]
    public class FiltersFieldDropAreaControl : PivotGridFieldsDropAreaControl
    {

        #region Constructor
        /// <summary>
        /// Creates an instance of <see cref="FiltersFieldDropAreaControl"/>
        /// </summary>
        public FiltersFieldDropAreaControl()
        {
            // Filters area. It uses its own default style and reports PivotPartType.Filters.
            this.DefaultStyleKey = typeof(FiltersFieldDropAreaControl);
        }
        #endregion

        #region Properties

        /// <summary>
        /// Gets the <see cref="PivotPartType"/> value designating the type of this drop target
        /// </summary>
        public override PivotPartType DropTargetType
        {
            get { return PivotPartType.Filters; }
        }

        #endregion //Properties

        internal override HeaderAreaSettings Settings
        {
            // Null until the control is attached to a grid.
            get 
            { 
                if (this.Grid != null)
                    return this.Grid.FiltersAreaSettings;
                return null;
            }
        }
    }
}
