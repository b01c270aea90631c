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
    /// This represents the field drop area that holds the row fields.
    /// </summary>
    
    [DesignTimeVisible(true)]
    public class RowsFieldDropAreaControl : PivotGridFieldsDropAreaControl
    {

        #region Constructor
        /// <summary>
        /// Creates an instance of <see cref="RowsFieldDropAreaControl"/>
        /// </summary>
        public RowsFieldDropAreaControl()
        {
            // Row fields area. It has its own default style key and part type.
            this.DefaultStyleKey = typeof(RowsFieldDropAreaControl);
        }
        #endregion

        #region Properties

        /// <summary>
        /// Gets the <see cref="PivotPartType"/> value designating the type of this drop target
        /// </summary>
        public override PivotPartType DropTargetType
        {
            get { return PivotPartType.Rows; }
        }

        #endregion //Properties

        internal override HeaderAreaSettings Settings
        {
            // Null until the control is attached to a grid; otherwise the grid's rows area
            // settings.
            get 
            { 
                if (this.Grid != null)
                    return this.Grid.RowsAreaSettings;
                return null;
            }
        }
    }
}
