/*
 * Forwards ShapeStyleSelector and ShapeStyle from a GeographicShapeControlSeries to its hosted
 * ScatterControlSeries through bindings. The bindings are reapplied whenever the hosted series is
 * updated, and the two update hooks stay empty because the bindings carry the changes.
 */
using System.Windows;
using System.Windows.Data;

namespace Infragistics.Controls.Maps
{
	internal class GeographicShapeControlSeriesView : GeographicShapeSeriesBaseView
	{
		public GeographicShapeControlSeriesView( GeographicShapeControlSeries model ) : base( model )
		{
			ShapeControlModel = model;
		}

		protected GeographicShapeControlSeries ShapeControlModel { get; set; }

		internal override void OnHostedSeriesUpdated()
		{
			base.OnHostedSeriesUpdated();
		
			this.ShapeControlModel.HostedSeries.SetBinding(Charts.ScatterControlSeries.ShapeStyleSelectorProperty, new Binding("ShapeStyleSelector") { Source = this.ShapeControlModel });
			this.ShapeControlModel.HostedSeries.SetBinding(Charts.ScatterControlSeries.ShapeStyleProperty, new Binding("ShapeStyle") { Source = this.ShapeControlModel });
		}

		internal void ShapeStyleSelectorUpdated()
		{
		}

		internal void ShapeStyleUpdated()
		{
		}
	}
}
