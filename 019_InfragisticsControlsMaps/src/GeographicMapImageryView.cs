using System.Windows;
namespace Infragistics.Controls.Maps
{
	/// <summary>
	/// Defines the view of a <see cref="GeographicMapImagery"/>.
	/// </summary>
	public class GeographicMapImageryView
	{
		#region Constructor
		/// <summary>
		/// Initializes an instance of the <see cref="GeographicMapImageryView"/> class..
		/// </summary>
		public GeographicMapImageryView( GeographicMapImagery model )
		{
			Model = model;
		}
		#endregion // Constructor

		#region Properties
		/// <summary>
		/// Gets the model for the <see cref="GeographicMapImageryView"/>
		/// </summary>
		protected GeographicMapImagery Model { get; set; }

		#endregion // Properties

		#region Methods

		internal void NeedsRefresh()
		{
			// The imagery is refreshed only once it has a non-zero size, which avoids refreshing a
			// layout that has not been measured.
			if( Model.ActualWidth > 0 && Model.ActualHeight > 0 )
			{
				Model.Refresh( new Size( Model.ActualWidth, Model.ActualHeight ) );
			}
		}

		/// <summary>
		/// Notifies owned elements of a change in the pixel ratio due to screen scaling.
		/// </summary>
		/// <param name="pixelRatio">The pixel ratio</param>
		/// <remarks> For example, if a screen is stretched to twice its normal size
		/// because of a rescale on the screen resolution, the pixel ratio is 2.0. </remarks>
		public void PixelScalingRatioChanged( double pixelRatio )
		{
		}
		#endregion // Methods

	}
}
