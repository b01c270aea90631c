/*
 * Base view for geographic shape series, keeping a typed GeographicShapeSeriesBase model reference
 * for derived views.
 */
namespace Infragistics.Controls.Maps
{
	internal class GeographicShapeSeriesBaseView : HostSeriesView
	{
		public GeographicShapeSeriesBaseView( GeographicShapeSeriesBase model ) : base( model )
		{
			ShapeModel = model;
		}

		protected GeographicShapeSeriesBase ShapeModel { get; set; }
	}
}
