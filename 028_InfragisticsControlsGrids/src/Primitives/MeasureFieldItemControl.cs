namespace Infragistics.Controls.Grids.Primitives
{
    using System.Windows;
    using Infragistics.Controls.Grids.AutomationPeers;
    using Infragistics.Olap;

    /// <summary>
    /// Represents a data field visualization in the data visualization panel
    /// </summary>
    public class MeasureFieldItemControl : FieldItemControl
    {
        #region Constructor

        /// <summary>
        /// Creates an instance of <see cref="MeasureFieldItemControl"/>
        /// </summary>
        public MeasureFieldItemControl()
        {
            // The default style is keyed to this type so it gets its own template instead of the
            // FieldItemControl one.
            this.DefaultStyleKey = typeof(MeasureFieldItemControl);
        }
        #endregion
    }
}
