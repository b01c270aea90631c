using Infragistics.Controls.Toolbar;
using Infragistics.Shared;
using System.ComponentModel;
using System.Runtime.CompilerServices;
using System.Windows;
using System.Windows.Controls;

namespace Infragistics.Controls.Charts
{
    /// <summary>
    /// Represents the base class for all XamDomainCharts.
    /// </summary>
    public abstract partial class XamDomainChart : Control, INotifyPropertyChanged, IToolbarTarget, IWidgetExternalObject
    {
        #region Overrides
        /// <summary>
        /// Called when the control template is applied.
        /// </summary>
        public override void OnApplyTemplate()
        {
            base.OnApplyTemplate();

			// The "as" cast yields null when the template has no part with this name or the part
			// is not a XamDataChart, so Implementation.DataChart is then cleared to null rather
			// than left at its previous value.
			Implementation.DataChart = GetTemplateChild(DataChartElementName) as XamDataChart;
		}
        #endregion Overrides

        #region Properties

        /// <summary>
        /// Gets the XamDataChart hosted by this control.
        /// </summary>
        [Browsable(false), EditorBrowsable(EditorBrowsableState.Never)]
        public XamDataChart DataChart
        {
            get
            {
                // Returns null until a template has been applied.
                return Implementation.DataChart;
            }
        }

        #endregion Properties
    }
}
