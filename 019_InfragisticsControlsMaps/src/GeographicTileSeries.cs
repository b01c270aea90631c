using System;
using System.Runtime.CompilerServices;
using System.Windows;
using System.Windows.Media;
using Infragistics.Controls.Charts;
using System.Xml.Serialization;

namespace Infragistics.Controls.Maps
{
	/// <summary>
	/// Represents <see cref="GeographicTileSeries"/> and all of its
	/// properties.
	/// </summary>
	[WidgetModule("GeographicMap")]
	[TSWidgetIncludeDepends("Infragistics.Controls.Charts.TileSeries")]
	[TSEmitModuleDefinitions("IgxTileSeriesDynamicModule:./igx-tile-series-dynamic-module")]
	public class GeographicTileSeries : GeographicShapeSeriesBase
	{
		#region Events

		/// <summary>
		/// Called when all tiles for the current view finished loading
		/// </summary>
		public event EventHandler<EventArgs> ImageTilesReady;

		#endregion // Events

		#region Overrides

		/// <summary>
		/// Returns whether this represents a tile series or not;
		/// default implementation returns <c>false</c>
		/// </summary>
		public override bool IsTile
		{
			get
			{
				// This always returns true, so the map treats this series as tile imagery.
				return true;
			}
		}

		#endregion

		#region Members

		private GeographicMapImagery _tileImagery;
		private TileSeries _tilesSoruce;

		#endregion // Members

		#region Constructors

		/// <summary>
		/// Initializes a new instance of the <see cref="GeographicTileSeries"/> class.
		/// </summary>
		public GeographicTileSeries( )
		{
			DefaultStyleKey = typeof( GeographicTileSeries );
		}

		#endregion // Constructors

		#region Properties

		#region TileImagery

		/// <summary>
		/// Gets or sets the tile imagery to use for creating and displaying the map tiles in the underlying series
		/// </summary>
		/// <value>The tile imagery.</value>
		public GeographicMapImagery TileImagery
		{
			get
			{
				return _tileImagery;
			}
			set
			{
				// Reference inequality avoids raising a change event when the same imagery is
				// assigned again.
				if( value != TileImagery )
				{
					var oldvalue = TileImagery;
					_tileImagery = value;
					RaisePropertyChanged( TileImageryPropertyName, oldvalue, value );
				}
			}
		}
		internal const string TileImageryPropertyName = "TileImagery";

		#endregion //TileImagery

		#region ClippingFillRule
		/// <summary>
		/// Indicates how the intersections of the containing geometries should be combined
		/// </summary>
		public System.Windows.Media.FillRule ClippingFillRule
		{
			get
			{
				return (System.Windows.Media.FillRule)GetValue(ClippingFillRuleProperty);
			}
			set
			{
				this.SetValue(ClippingFillRuleProperty, value);
			}
		}
		private const string ClippingFillRulePropertyName = "ClippingFillRule";

		/// <summary>
		/// Identifies the <see cref="ClippingFillRule"/> dependency property.
		/// </summary>
		/// <value>
		/// The identifier for the <see cref="ClippingFillRule"/> dependency property.
		/// </value>
		/// <seealso cref="ClippingFillRule"/>
		public static readonly DependencyProperty ClippingFillRuleProperty = DependencyProperty.Register("ClippingFillRule", typeof(System.Windows.Media.FillRule), typeof(GeographicTileSeries), new PropertyMetadata(FillRule.Nonzero, (sender, e) =>
		{
			var series = (GeographicTileSeries)sender;
			series.RaisePropertyChanged("ClippingFillRule", e.OldValue, e.NewValue);
		}));

		#endregion //ClippingFillRule

		#endregion //Properties

		#region Methods

		#region Public methods

		/// <summary>
		/// Clears the tile cache from the <see cref="TileImagery" />
		/// </summary>
		public void ClearTileCache()
		{
			if(TileImagery != null)
			{
				TileImagery.ClearTileCache();
			}
		}

		#endregion // Public methods
		#region Protected methods
		/// <summary>
		/// A handler for when a property on the current instance is changed
		/// </summary>
		/// <param name="sender">The sender object that raised the event,
		/// which in this case is the current instance of this series</param>
		/// <param name="propertyName">The name of the property that was changed</param>
		/// <param name="oldValue">The old value of the property being updated</param>
		/// <param name="newValue">The new value that the property is being set to</param>
		protected override void PropertyUpdatedOverride( object sender, string propertyName, object oldValue, object newValue )
		{
			base.PropertyUpdatedOverride( sender, propertyName, oldValue, newValue );

			switch(propertyName)
			{
				case GeographicTileSeries.TileImageryPropertyName:
					// HostedSeries may not exist yet; OnHostedSeriesUpdated copies TileImagery
					// over once it is created.
					if(this.HostedSeries != null)
					{
						((TileSeries)this.HostedSeries).TileImagery = this.TileImagery;
					}
					break;
				case ClippingFillRulePropertyName:
					// Changes are forwarded only after the hosted series exists; a
					// ClippingFillRule set earlier is copied by OnHostedSeriesUpdated.
					if (this.HostedSeries != null)
					{
						((TileSeries)this.HostedSeries).ClippingFillRule = this.ClippingFillRule;
					}
					break;
			}
		}
		#endregion // Protected methods

		#region Overrides

		/// <summary>
		/// A virtual method called to notify that the Hosted Series has been created is updated
		/// </summary>
		protected override void OnHostedSeriesUpdated( )
		{
			base.OnHostedSeriesUpdated( );

			((TileSeries)this.HostedSeries).TileImagery = this.TileImagery;
			((TileSeries)this.HostedSeries).ClippingFillRule = this.ClippingFillRule;

			// The handler is detached from the previous hosted series so a replaced series neither
			// leaks nor raises duplicate events.
			if( this._tilesSoruce != null )
				this._tilesSoruce.ImageTilesReady -= this._tilesSoruce_ImageTilesReady;

			this._tilesSoruce = ( TileSeries )this.HostedSeries;

			if( this._tilesSoruce != null )
				this._tilesSoruce.ImageTilesReady += this._tilesSoruce_ImageTilesReady;
		}

		/// <summary>
		///  A virtual method to create and return the underlying series that
		///  will draw all the points
		/// </summary>
		/// <returns>Returns a new tile series to draw all the points.</returns>
		protected override Series CreateSeries( )
		{
			// OnHostedSeriesUpdated casts HostedSeries to TileSeries, so this must keep returning
			// a TileSeries.
			return new TileSeries( );
		} 

		#endregion // Overrides

		#region Event Handling

		#region _tilesSoruce_ImageTilesReady
		/// <summary>
		/// Handles the <see cref="E:_tilesSoruce_ImageTilesReady" /> event.
		/// </summary>
		/// <param name="sender">The source of the event.</param>
		/// <param name="e">The instance containing the event data.</param>
		private void _tilesSoruce_ImageTilesReady(object sender, EventArgs e)
		{
			// The event is raised again with this series as the sender, so subscribers never see
			// the inner TileSeries.
			if(ImageTilesReady != null)
			{
				ImageTilesReady(this, new EventArgs());
			}
		} 
		#endregion

		#endregion // Event Handling
		 
		#endregion // Methods
	}
}
