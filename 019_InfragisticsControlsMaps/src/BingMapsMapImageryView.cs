/*
 * Keeps the view's Bing tile source in step with its BingMapsMapImagery. OnInit binds the source's
 * TilePath, SubDomains and CultureName to the model's ActualTilePath, ActualSubDomains and
 * CultureName. Later changes therefore flow through the bindings, and the three change hooks have
 * nothing to do. OnInit requires the model's TileSource to exist already.
 */
using System.Windows;
using System.Windows.Data;
using Infragistics.Controls.Charts;

namespace Infragistics.Controls.Maps
{
	internal class BingMapsMapImageryView : GeographicMapImageryView
	{
		public BingMapsMapImageryView( BingMapsMapImagery model )
			: base( model )
		{
			BingModel = model;
		}

		protected BingMapsMapImagery BingModel { get; set; }
		internal void OnInit()
		{
			BindingOperations.SetBinding(BingModel.TileSource,BingMapsTileSource.TilePathProperty, new Binding( "ActualTilePath" ) { Source = BingModel } );
			BindingOperations.SetBinding( BingModel.TileSource, BingMapsTileSource.SubDomainsProperty , new Binding("ActualSubDomains") { Source = BingModel } );
			BindingOperations.SetBinding( BingModel.TileSource, BingMapsTileSource.CultureNameProperty, new Binding("CultureName") { Source = BingModel } );
		}

		internal void OnTilePathPropertyChanged()
		{
		}

		internal void OnCultureNamePropertyChanged()
		{
		}

		internal void OnSubDomainsPropertyChanged()
		{
		}
	}
}
