namespace Infragistics.Controls.Grids
{
    /// <summary>
    /// PivotReportHierarchyFieldItemControl
    /// </summary>
    public class PivotReportHierarchyFieldItemControl : PivotReportFieldItemControl
    {
        #region ctor

        /// <summary>
        /// Initializes a new instance of PivotReportHierarchyFieldItemControl
        /// </summary>
        public PivotReportHierarchyFieldItemControl()
        {
            // Own key, so hierarchy items can be styled apart from measure items.
            this.DefaultStyleKey = typeof(PivotReportHierarchyFieldItemControl);
        }

        #endregion
    }
}
