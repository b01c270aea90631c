namespace Infragistics.Controls.Grids
{
    /// <summary>
    /// PivotReportFieldItemControl
    /// </summary>
    public abstract class PivotReportFieldItemControl : Infragistics.Controls.Grids.Primitives.FieldItemControl
    {
        #region ctor

        /// <summary>
        /// Initializes a new instance of PivotReportFieldItemControl
        /// </summary>
        public PivotReportFieldItemControl()
            : base()
        {
            // Derived constructors set DefaultStyleKey again to their own type, replacing this
            // value.
            this.DefaultStyleKey = typeof(PivotReportFieldItemControl);
        }

        #endregion
    }
}
