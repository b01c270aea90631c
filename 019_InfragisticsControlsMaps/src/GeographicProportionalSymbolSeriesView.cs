/*
 * Connects a GeographicProportionalSymbolSeries to its hosted bubble series. Marker, radius, fill
 * and label settings are bound from the model whenever the hosted series is updated, and the X and
 * Y axes are bound from the series viewer. Because the bindings carry later model changes, most
 * update hooks are empty. The exception is the marker outline hook, which copies the value
 * directly.
 */
using System.Windows;
using System.Windows.Data;
using Infragistics.Controls.Charts;

namespace Infragistics.Controls.Maps
{
	internal class GeographicProportionalSymbolSeriesView : HostSeriesView
	{
		public GeographicProportionalSymbolSeriesView( GeographicProportionalSymbolSeries model ) : base( model )
		{
			ProportionalModel = model;
		}

		private GeographicProportionalSymbolSeries ProportionalModel { get; set; }


		/// <summary>
		/// Longitude maps to the scatter X member path and latitude to the Y member path. The
		/// radius, fill and brightness properties only exist on BubbleSeries, so the hosted series
		/// is expected to be a bubble series. The bindings replace any attached to an earlier
		/// hosted series object.
		/// </summary>
		internal override void OnHostedSeriesUpdated()
		{
			base.OnHostedSeriesUpdated();

			this.ProportionalModel.HostedSeries.SetBinding( ScatterBase.MaximumMarkersProperty, new Binding("MaximumMarkers") { Source = this.ProportionalModel });
			this.ProportionalModel.HostedSeries.SetBinding( ScatterBase.MarkerCollisionAvoidanceProperty, new Binding("MarkerCollisionAvoidance") { Source = this.ProportionalModel });
			this.ProportionalModel.HostedSeries.SetBinding( ScatterBase.XMemberPathProperty, new Binding("LongitudeMemberPath") { Source = this.ProportionalModel });
			this.ProportionalModel.HostedSeries.SetBinding( ScatterBase.YMemberPathProperty, new Binding("LatitudeMemberPath") { Source = this.ProportionalModel });
			this.ProportionalModel.HostedSeries.SetBinding( MarkerSeries.MarkerTypeProperty, new Binding("MarkerType") { Source = this.ProportionalModel });
            this.ProportionalModel.HostedSeries.SetBinding( MarkerSeries.MarkerTemplateProperty, new Binding("MarkerTemplate") { Source = this.ProportionalModel } );
			this.ProportionalModel.HostedSeries.SetBinding( MarkerSeries.MarkerBrushProperty, new Binding("MarkerBrush") { Source = this.ProportionalModel });
			this.ProportionalModel.HostedSeries.SetBinding( MarkerSeries.MarkerOutlineProperty, new Binding("MarkerOutline") { Source = this.ProportionalModel });
			this.ProportionalModel.HostedSeries.SetBinding( BubbleSeries.RadiusMemberPathProperty, new Binding("RadiusMemberPath") { Source = this.ProportionalModel });
			this.ProportionalModel.HostedSeries.SetBinding( BubbleSeries.RadiusScaleProperty, new Binding("RadiusScale") { Source = this.ProportionalModel });
			this.ProportionalModel.HostedSeries.SetBinding( BubbleSeries.RadiusScaleUseGlobalValuesProperty, new Binding("RadiusScaleUseGlobalValues") { Source = this.ProportionalModel });
			this.ProportionalModel.HostedSeries.SetBinding( BubbleSeries.LabelMemberPathProperty, new Binding("LabelMemberPath") { Source = this.ProportionalModel });
			this.ProportionalModel.HostedSeries.SetBinding( BubbleSeries.FillMemberPathProperty, new Binding("FillMemberPath") { Source = this.ProportionalModel });
			this.ProportionalModel.HostedSeries.SetBinding( BubbleSeries.FillScaleProperty, new Binding("FillScale") { Source = this.ProportionalModel });
			this.ProportionalModel.HostedSeries.SetBinding( BubbleSeries.FillScaleUseGlobalValuesProperty, new Binding("FillScaleUseGlobalValues") { Source = this.ProportionalModel });
			this.ProportionalModel.HostedSeries.SetBinding( BubbleSeries.MarkerOutlineUsesFillScaleProperty, new Binding("MarkerOutlineUsesFillScale") { Source = this.ProportionalModel });
			this.ProportionalModel.HostedSeries.SetBinding( BubbleSeries.MarkerOutlineBrightnessProperty, new Binding("MarkerOutlineBrightness") { Source = this.ProportionalModel });
			this.ProportionalModel.HostedSeries.SetBinding( BubbleSeries.MarkerBrushBrightnessProperty, new Binding("MarkerBrushBrightness") { Source = this.ProportionalModel });
			this.ProportionalModel.HostedSeries.SetBinding( MarkerSeries.MarkerThicknessProperty, new Binding("MarkerThickness") { Source = this.ProportionalModel });
		}

		/// <summary>
		/// These hooks are empty; the bindings made in OnHostedSeriesUpdated already carry the new
		/// values.
		/// </summary>
		internal void OnLongitudeMemberPathUpdated()
		{
		}

		internal void OnLatitudeMemberPathUpdated()
		{
		}

		internal void OnMarkerCollisionAvoidanceUpdated()
		{
		}

		internal void OnMarkerTypeUpdated()
		{
		}
        
        internal void OnMarkerTemplateUpdated()
        {
        }
        
		internal void OnMarkerThicknessUpdated()
		{
		}

		internal void OnMaximumMarkersUpdated()
		{
		}

		internal void OnXAxisUpdated()
		{
		}

		internal void OnYAxisUpdated()
		{
		}

		/// <summary>
		/// The axes come from the series viewer rather than the model, so they are rebound whenever
		/// the viewer changes. HostedSeries must already exist when this runs.
		/// </summary>
		internal void OnSeriesViewerUpdated()
		{
			this.ProportionalModel.HostedSeries.SetBinding( ScatterBase.XAxisProperty, new Binding("XAxis") { Source = this.ProportionalModel.SeriesViewer });
			this.ProportionalModel.HostedSeries.SetBinding( ScatterBase.YAxisProperty, new Binding("YAxis") { Source = this.ProportionalModel.SeriesViewer });
		}

		internal void OnMarkerBrushUpdated()
		{
		}

		/// <summary>
		/// Unlike the other hooks, this one assigns MarkerOutline directly. The cast throws if the
		/// hosted series is not a BubbleSeries.
		/// </summary>
		internal void OnMarkerOutlineUpdated()
		{
			((BubbleSeries)this.ProportionalModel.HostedSeries).MarkerOutline = this.ProportionalModel.MarkerOutline;
		}

		internal void RadiusMemberPathUpdated()
		{
		}

		internal void RadiusScaleUpdated()
		{
		}

		internal void LabelMemberPathUpdated()
		{
		}

		internal void FillScaleUpdated()
		{
		}

		internal void FillMemberPathUpdated()
		{
		}

		internal void RadiusScaleUseGlobalValuesUpdated()
		{
		}

		internal void FillScaleUseGlobalValuesUpdated()
		{
		}

		internal void MarkerOutlineUsesFillScaleUpdated()
		{
		}

		internal void MarkerOutlineBrightnessUpdated()
		{
		}

		internal void MarkerBrushBrightnessUpdated()
		{
		}
	}
}
