namespace Infragistics.Controls.Grids
{
    /// <summary>
    /// PivotReportMeasureFieldItemControl
    /// </summary>
    public class PivotReportMeasureFieldItemControl : PivotReportFieldItemControl
    {
        #region ctor

        /// <summary>
        /// Initializes a new instance of PivotReportMeasureFieldItemControl
        /// </summary>
        public PivotReportMeasureFieldItemControl()
        {
            // Own key, so measure items can be styled apart from hierarchy items.
            this.DefaultStyleKey = typeof(PivotReportMeasureFieldItemControl);
        }

        #endregion
    }
}
