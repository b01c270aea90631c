using System;

namespace Infragistics.Controls.Charts
{
	/// <summary>
	/// Provides data for the <see cref="OlapChart.SeriesInitializing"/> event.
	/// </summary>
	public class SeriesInitializingEventArgs : EventArgs
	{
	}
}
