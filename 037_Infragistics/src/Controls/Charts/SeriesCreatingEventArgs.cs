using System;
using System.Windows;

namespace Infragistics.Controls.Charts
{
    /// <summary>
    /// Provides data for the <see cref="OlapChart.SeriesCreating"/> event.
    /// </summary>
	public class SeriesCreatingEventArgs : EventArgs
	{
        /// <summary>
        /// Gets the <see cref="OlapSeriesInfo"/> object for the <see cref="Series"/> being loaded.
        /// </summary>
        public OlapSeriesInfo SeriesInfo { get; internal set; }

        /// <summary>
        /// Gets/sets the <see cref="CategorySeries"/> that will be added to the chart.
        /// </summary>
        public CategorySeries Series { get; set; }
	}
}
