/*
 * Forwards ShapeStyleSelector and ShapeStyle from a GeographicPolylineSeries to its hosted
 * ScatterPolylineSeries by binding. The two update hooks are empty because the bindings already
 * carry later changes.
 */
using System.Windows.Data;

namespace Infragistics.Controls.Maps
{
	internal class GeographicPolylineSeriesView : GeographicShapeSeriesBaseView
	{
		#region Constructor
		public GeographicPolylineSeriesView( GeographicPolylineSeries model )
			: base( model )
		{
			PolylineModel = model;
		}
		#endregion // Constructor

		#region Properties
		protected GeographicPolylineSeries PolylineModel { get; set; }
		#endregion // Properties

		#region Methods

		/// <summary>
		/// Bindings are attached to the current hosted series only, so they are reapplied here each
		/// time the hosted series is created or replaced, after the base view's own setup.
		/// </summary>
		internal override void OnHostedSeriesUpdated()
		{
			base.OnHostedSeriesUpdated();

			this.PolylineModel.HostedSeries.SetBinding(Charts.ScatterPolylineSeries.ShapeStyleSelectorProperty, new Binding("ShapeStyleSelector") { Source = this.PolylineModel });
			this.PolylineModel.HostedSeries.SetBinding(Charts.ScatterPolylineSeries.ShapeStyleProperty, new Binding("ShapeStyle") { Source = this.PolylineModel });
		}
		internal void ShapeStyleSelectorUpdated()
		{
		}

		internal void ShapeStyleUpdated()
		{
		}
		#endregion // Methods
	}
}
