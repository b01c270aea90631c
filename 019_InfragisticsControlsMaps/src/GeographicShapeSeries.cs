using Infragistics.Controls.Charts;
using System.Runtime.CompilerServices;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Media;
using System.Windows.Shapes;

namespace Infragistics.Controls.Maps
{
	/// <summary>
	/// Represents a data series based on geographic data using a polygon or linear shape representation.
	/// </summary>
	[TSWidgetIncludeDepends("Infragistics.Controls.Charts.ScatterPolygonSeries")]
	[TSEmitModuleDefinitions("IgxScatterPolygonSeriesDynamicModule:igniteui-charts/igx-scatter-polygon-series-dynamic-module")]
	[WidgetModule("GeographicMap")]
	[StyleTypedProperty(Property = "ShapeStyle", StyleTargetType = typeof(Path))]
	public class GeographicShapeSeries : 
        GeographicShapeSeriesBase
	{
		/// <summary>
		/// Each name constant must equal the name its dependency property is registered under.
		/// PropertyUpdatedOverride switches on these strings, so a mismatch silently drops the
		/// update. The three Actual* names are also compared against names reported by the hosted
		/// series, so they must match that series' property names too.
		/// </summary>
		internal const string ShapeStyleSelectorPropertyName = "ShapeStyleSelector";
		internal const string ShapeStylePropertyName = "ShapeStyle";
		internal const string MarkerTypePropertyName = "MarkerType";
		internal const string MarkerOutlineModePropertyName = "MarkerOutlineMode";
		internal const string MarkerFillModePropertyName = "MarkerFillMode";
		internal const string MarkerTemplatePropertyName = "MarkerTemplate";
		internal const string MarkerBrushPropertyName = "MarkerBrush";
		internal const string MarkerOutlinePropertyName = "MarkerOutline";
		internal const string MarkerStylePropertyName = "MarkerStyle";
		internal const string MarkerThicknessPropertyName = "MarkerThickness";
		internal const string MarkerCollisionAvoidancePropertyName = "MarkerCollisionAvoidance";
		internal const string ActualMarkerTemplatePropertyName = "ActualMarkerTemplate";
		internal const string ActualMarkerBrushPropertyName = "ActualMarkerBrush";
		internal const string ActualMarkerOutlinePropertyName = "ActualMarkerOutline";
		#region Overrides
		/// <summary>
		/// Gets a value that indicates whether the geographic shape series should use polygon representation or linear representation.
		/// </summary>
		public override bool IsPolygon
		{
			// This series always draws closed, filled polygons, never lines.
			get
			{
				return true;
			}
		}
		/// <summary>
		/// Instantiates a new instance of the <see cref="GeographicShapeSeries"/> class.
		/// </summary>
		public GeographicShapeSeries()
			: base()
		{
			// Sets the style key to this type so the default template is looked up for
			// GeographicShapeSeries rather than for the base type.
			this.DefaultStyleKey = typeof(GeographicShapeSeries);
		}

		/// <summary>
		/// Returns a new instance of a <see cref="GeographicShapeSeriesView"/>
		/// </summary>
		/// <returns></returns>
		protected override SeriesView CreateView()
		{
			// OnViewCreated casts the created view to GeographicShapeSeriesView, so this must keep
			// returning that type.
			return new GeographicShapeSeriesView(this);
		}

		[TSSuppressSynthesizedInitializer]
		internal GeographicShapeSeriesView ShapeView
		{
			get;
			set;
		}

		/// <summary>
		/// Gets called when the view for this series has been created.
		/// </summary>
		/// <param name="view"></param>
		protected override void OnViewCreated(SeriesView view)
		{
			base.OnViewCreated(view);
			// The cast relies on CreateView returning a GeographicShapeSeriesView. ShapeView stays
			// null until this runs.
			this.ShapeView = (GeographicShapeSeriesView)view;
		}

		protected override Series CreateSeries()
		{
            var result = new ScatterPolygonSeries();
			// Subscribing here keeps ActualMarkerTemplate, ActualMarkerOutline and
			// ActualMarkerBrush mirrored from the hosted series. Their setters are internal, so
			// this handler is the only path shown that updates them.
			result.PropertyUpdated += this.OnHostedSeriesPropertyUpdated;
			return result;
		}

		private void OnHostedSeriesPropertyUpdated(object sender, Charts.PropertyUpdatedEventArgs e)
		{
			// If the hosted series is not a ScatterPolygonSeries, the notification is ignored and
			// the Actual* values keep their previous state.
			if (!(this.HostedSeries is ScatterPolygonSeries series))
			{
				return;
			}

			// Only these three resolved values are copied back. Any other property reported by the
			// hosted series is ignored here.
			if (e.PropertyName == ActualMarkerTemplatePropertyName)
			{
				this.ActualMarkerTemplate = series.ActualMarkerTemplate;
			}
			else if (e.PropertyName == ActualMarkerOutlinePropertyName)
			{
				this.ActualMarkerOutline = series.ActualMarkerOutline;
			}
			else if (e.PropertyName == ActualMarkerBrushPropertyName)
			{
				this.ActualMarkerBrush = series.ActualMarkerBrush;
			}
		}
		#endregion

		#region ShapeStyleSelector Property
		[TSSuppressWidgetMember]
		[JsonAPITreatAsRef]
		public StyleSelector ShapeStyleSelector
		{
			get
			{
				return (StyleSelector)this.GetValue(ShapeStyleSelectorProperty);
			}
			set
			{
				this.SetValue(ShapeStyleSelectorProperty, value);
			}
		}
		#endregion

		/// <summary>
		/// The style and the selector are separate properties, and each change is forwarded to the
		/// view through its own notification.
		/// </summary>
		public Style ShapeStyle
		{
			get
			{
				return (Style)this.GetValue(ShapeStyleProperty);
			}
			set
			{
				this.SetValue(ShapeStyleProperty, value);
			}
		}

        #region MarkerType Property
        /// <summary>
        /// Gets/sets the marker type for the markers in this series.
        /// </summary>
        [WidgetDefaultString("automatic")]
        public MarkerType MarkerType
        {
            get
            {
                return (MarkerType)this.GetValue(MarkerTypeProperty);
            }
            set
            {
                this.SetValue(MarkerTypeProperty, value);
            }
        }
        #endregion

        [WidgetDefaultString("auto")]
        public MarkerOutlineMode MarkerOutlineMode
        {
            get
            {
                return (MarkerOutlineMode)this.GetValue(MarkerOutlineModeProperty);
            }
            set
            {
                this.SetValue(MarkerOutlineModeProperty, value);
            }
        }
         
        [WidgetDefaultString("auto")]
        public MarkerFillMode MarkerFillMode
        {
            get
            {
                return (MarkerFillMode)this.GetValue(MarkerFillModeProperty);
            }
            set
            {
                this.SetValue(MarkerFillModeProperty, value);
            }
        }

        #region MarkerTemplate Property
        /// <summary>
        /// Gets/sets the DataTemplate to use for markers for this series.
        /// </summary>
        [WidgetDefaultString("none")]
        public DataTemplate MarkerTemplate
        {
            get
            {
                return (DataTemplate)this.GetValue(MarkerTemplateProperty);
            }
            set
            {
                this.SetValue(MarkerTemplateProperty, value);
            }
        }
        #endregion

        #region MarkerBrush Property
        /// <summary>
        /// Gets/sets the Brush to use for markers in this series.
        /// </summary>
        public Brush MarkerBrush
        {
            get
            {
                return (Brush)this.GetValue(MarkerBrushProperty);
            }
            set
            {
                this.SetValue(MarkerBrushProperty, value);
            }
        }
        #endregion

        #region MarkerOutline Property
        /// <summary>
        /// Gets/sets the Brush to use for outlines on markers in this series.
        /// </summary>
        public Brush MarkerOutline
        {
            get
            {
                return (Brush)this.GetValue(MarkerOutlineProperty);
            }
            set
            {
                this.SetValue(MarkerOutlineProperty, value);
            }
        }
        #endregion

        #region MarkerStyle Property
        /// <summary>
        /// Gets/sets the Style to use for markers in this series.
        /// </summary>
        [SuppressWidgetMember]
        public Style MarkerStyle
        {
            get
            {
                return (Style)this.GetValue(MarkerStyleProperty);
            }
            set
            {
                this.SetValue(MarkerStyleProperty, value);
            }
        }
        #endregion

        #region MarkerThickness Property
        /// <summary>
        /// Gets or sets the thickness for the marker outlines in this series
        /// </summary>
        public double MarkerThickness
        {
            get
            {
                return (double)this.GetValue(MarkerThicknessProperty);
            }
            set
            {
                this.SetValue(MarkerThicknessProperty, value);
            }
        }

        /// <summary>
        /// No theme or fallback resolution is applied; the set value, which defaults to 2.0
        /// converted by DeviceUtils.ToPixelUnits, is used as is.
        /// </summary>
        protected override double GetActualMarkerThickness()
        {
            return this.MarkerThickness;

        }

        #endregion

        /// <summary>
        /// Gets the currently used brush for the markers
        /// </summary>
        /// <returns></returns>
        public override Brush GetActualMarkerBrush()
        {
            // This returns the value mirrored from the hosted series. It stays at its default
            // until the hosted series reports ActualMarkerBrush.
            return this.ActualMarkerBrush;
        }

        /// <summary>
        /// Gets the currently used brush for the marker outline
        /// </summary>
        /// <returns></returns>
        public override Brush GetActualMarkerOutlineBrush()
        {
            // This is mirrored from the hosted series in the same way as ActualMarkerBrush.
            return this.ActualMarkerOutline;
        }

        /// <summary>
        /// Gets the currently used marker template
        /// </summary>
        /// <returns></returns>
        public override DataTemplate GetActualMarkerTemplate()
        {
            // This is mirrored from the hosted series in the same way as ActualMarkerBrush.
            return this.ActualMarkerTemplate;
        }

        /// <summary>
        /// Gets the currently used marker shape
        /// </summary>
        /// <returns></returns>
        public override string GetActualMarkerShape()
        {
            // "Unknown" is returned instead of delegating whenever no ScatterPolygonSeries is
            // hosted.
            if (!(this.HostedSeries is ScatterPolygonSeries scatterPolygonSeries))
                return "Unknown";

            // The resolved shape comes from the hosted series, because that series performs the
            // marker rendering.
            return scatterPolygonSeries.GetActualMarkerShape();
        }

        #region MarkerCollisionAvoidance Property
        /// <summary>
        /// Gets/sets whether the series provides collision avoidance for markers.
        /// </summary>
        [WidgetDefaultString("none")]
        public CollisionAvoidanceType MarkerCollisionAvoidance
        {
            get
            {
                return (CollisionAvoidanceType)this.GetValue(MarkerCollisionAvoidanceProperty);
            }
            set
            {
                this.SetValue(MarkerCollisionAvoidanceProperty, value);
            }
        }
        #endregion

        /// <summary>
        /// The base handler runs first, so shared state is updated before the view-specific
        /// reactions below. Every view case uses ShapeView, which is assigned only in
        /// OnViewCreated, so these cases depend on the view already existing.
        /// </summary>
        protected override void PropertyUpdatedOverride(object sender, string propertyName, object oldValue, object newValue)
		{
			base.PropertyUpdatedOverride(sender, propertyName, oldValue, newValue);

            // Property names not listed here get no extra handling beyond the base call.
            switch (propertyName)
            {
				case ShapeStyleSelectorPropertyName:
					this.ShapeView.ShapeStyleSelectorUpdated();
					break;
				case ShapeStylePropertyName:
					this.ShapeView.ShapeStyleUpdated();
					break;
				case MarkerTypePropertyName:
					this.ShapeView.MarkerTypeUpdated();
					break;
				// Outline and fill modes are written straight to the hosted series rather than
				// routed through the view. The cast assumes the hosted series is the
				// ScatterPolygonSeries built in CreateSeries; any other type throws here.
				case MarkerOutlineModePropertyName:
					((ScatterPolygonSeries)this.HostedSeries).MarkerOutlineMode = this.MarkerOutlineMode;
					break;
				case MarkerFillModePropertyName:
					((ScatterPolygonSeries)this.HostedSeries).MarkerFillMode = this.MarkerFillMode;
					break;
				case MarkerTemplatePropertyName:
					this.ShapeView.MarkerTemplatePropertyUpdated();
					break;
				case MarkerBrushPropertyName:
					this.ShapeView.MarkerBrushUpdated();
					break;
				case MarkerOutlinePropertyName:
					this.ShapeView.MarkerOutlineUpdated();
					break;
				case MarkerStylePropertyName:
					this.ShapeView.MarkerStyleUpdated();
					break;
				case MarkerThicknessPropertyName:
					this.ShapeView.OnMarkerThicknessUpdated();
					break;
				case MarkerCollisionAvoidancePropertyName:
					this.ShapeView.MarkerCollisionAvoidanceUpdated();
					break;
            }

		}

        /// <summary>
        /// Markers on this series are filled at 70% opacity by default, letting the polygons
        /// beneath show through.
        /// </summary>
        protected override double ResolveDefaultMarkerFillOpacity()
		{
			return 0.7;
		}
		#region ActualMarkerTemplate Property
		/// <summary>
		/// Gets the DataTemplate being used for markers in this series.
		/// </summary>
		[WFSuppressWidgetMember]
		[JAVASuppressWidgetMember]
		[XamSuppressWidgetMember]
		[UwpSuppressWidgetMember]
		public DataTemplate ActualMarkerTemplate
		{
			get
			{
				return (DataTemplate)this.GetValue(ActualMarkerTemplateProperty);
			}
			internal set
			{
				this.SetValue(ActualMarkerTemplateProperty, value);
			}
		}
		#endregion

		#region ActualMarkerBrush Property
		/// <summary>
		/// Gets the Brush being used for markers in this series.
		/// </summary>
		public Brush ActualMarkerBrush
		{
			get
			{
				return (Brush)this.GetValue(ActualMarkerBrushProperty);
			}
			internal set
			{
				this.SetValue(ActualMarkerBrushProperty, value);
			}
		}
		#endregion

		#region ActualMarkerOutline Property
		/// <summary>
		/// Gets the Brush being used for outlines on markers in this series.
		/// </summary>
		public Brush ActualMarkerOutline
		{
			get
			{
				return (Brush)this.GetValue(ActualMarkerOutlineProperty);
			}
			internal set
			{
				this.SetValue(ActualMarkerOutlineProperty, value);
			}
		}

		#endregion

		#region ShapeStyleSelectorProperty dependency property
		/// <summary>
		/// Identifies the <see cref="ShapeStyleSelector"/> dependency property.
		/// </summary>
		/// <value></value><returns>The identifier for the <see cref="ShapeStyleSelector"/> dependency property.</returns>
		public readonly static DependencyProperty ShapeStyleSelectorProperty = DependencyProperty.Register(ShapeStyleSelectorPropertyName,
			typeof(StyleSelector), typeof(GeographicShapeSeries),
			new PropertyMetadata(null,
				(sender, e) =>
				{
					((GeographicShapeSeries)sender).RaisePropertyChanged(ShapeStyleSelectorPropertyName, e.OldValue, e.NewValue);
				}));
		#endregion
		#region ShapeStyle Property
		/// <summary>
		/// Identifies the <see cref="ShapeStyle"/> dependency property.
		/// </summary>
		/// <value></value><returns>The identifier for the <see cref="ShapeStyle"/> dependency property.</returns>
		public readonly static DependencyProperty ShapeStyleProperty = DependencyProperty.Register(ShapeStylePropertyName,
			typeof(Style), typeof(GeographicShapeSeries),
			new PropertyMetadata(null,
				(sender, e) =>
				{
					((GeographicShapeSeries)sender).RaisePropertyChanged(ShapeStylePropertyName, e.OldValue, e.NewValue);
				}));
		#endregion

		/// <summary>
		/// Identifies the <see cref="MarkerType" /> dependency property.
		/// </summary>
		/// <value></value><returns>The identifier for the <see cref="MarkerType" /> dependency property.</returns>
		public readonly static DependencyProperty MarkerTypeProperty = DependencyProperty.Register(MarkerTypePropertyName,
           typeof(MarkerType), typeof(GeographicShapeSeries),
           new PropertyMetadata(MarkerType.Automatic,
           (sender, e) =>
           {
               ((GeographicShapeSeries)sender).RaisePropertyChanged(MarkerTypePropertyName, e.OldValue, e.NewValue);
           }));


		/// <summary>
		/// Like the other registrations, this change callback passes the old and new values under
		/// the same name constant that PropertyUpdatedOverride switches on. Changing the registered
		/// name without changing the constant breaks forwarding to the hosted series.
		/// </summary>
		public readonly static DependencyProperty MarkerOutlineModeProperty = DependencyProperty.Register(MarkerOutlineModePropertyName,
		    typeof(MarkerOutlineMode), typeof(GeographicShapeSeries),
		    new PropertyMetadata(MarkerOutlineMode.Auto,
		    (sender, e) =>
		    {
			    ((GeographicShapeSeries)sender).RaisePropertyChanged(MarkerOutlineModePropertyName, e.OldValue, e.NewValue);
		    }));

		/// <summary>
		/// A fill mode change reaches the hosted series only through the MarkerFillModePropertyName
		/// case in PropertyUpdatedOverride.
		/// </summary>
		public readonly static DependencyProperty MarkerFillModeProperty = DependencyProperty.Register(MarkerFillModePropertyName,
		    typeof(MarkerFillMode), typeof(GeographicShapeSeries),
		    new PropertyMetadata(MarkerFillMode.Auto,
		    (sender, e) =>
		    {
			    ((GeographicShapeSeries)sender).RaisePropertyChanged(MarkerFillModePropertyName, e.OldValue, e.NewValue);
		    }));
		#region MarkerTemplateProperty dependency property
		/// <summary>
		/// Identifies the <see cref="MarkerTemplate"/> dependency property.
		/// </summary>
		/// <value></value><returns>The identifier for the <see cref="MarkerTemplate"/> dependency property.</returns>
		public readonly static DependencyProperty MarkerTemplateProperty = DependencyProperty.Register(MarkerTemplatePropertyName,
			typeof(DataTemplate), typeof(GeographicShapeSeries),
			new PropertyMetadata(null,
				(sender, e) =>
				{
					((GeographicShapeSeries)sender).RaisePropertyChanged(MarkerTemplatePropertyName, e.OldValue, e.NewValue);
				}));
		#endregion

		#region MarkerBrushProperty dependency property
		/// <summary>
		/// Identifies the <see cref="MarkerBrush"/> dependency property.
		/// </summary>
		/// <value></value><returns>The identifier for the <see cref="MarkerBrush"/> dependency property.</returns>
		public readonly static DependencyProperty MarkerBrushProperty = DependencyProperty.Register(MarkerBrushPropertyName,
			typeof(Brush), typeof(GeographicShapeSeries),
			new PropertyMetadata((sender, e) =>
				{
					((GeographicShapeSeries)sender).RaisePropertyChanged(MarkerBrushPropertyName, e.OldValue, e.NewValue);
				}));
		#endregion

		#region MarkerOutlineProperty dependency property
		/// <summary>
		/// Identifies the <see cref="MarkerOutline"/> dependency property.
		/// </summary>
		/// <value></value><returns>The identifier for the <see cref="MarkerOutline"/> dependency property.</returns>
		public readonly static DependencyProperty MarkerOutlineProperty = DependencyProperty.Register(MarkerOutlinePropertyName,
			typeof(Brush), typeof(GeographicShapeSeries),
			new PropertyMetadata((sender, e) =>
				{
					((GeographicShapeSeries)sender).RaisePropertyChanged(MarkerOutlinePropertyName, e.OldValue, e.NewValue);
				}));
		#endregion

		#region MarkerStyleProperty dependency property
		/// <summary>
		/// Identifies the <see cref="MarkerStyle"/> dependency property.
		/// </summary>
		/// <value></value><returns>The identifier for the <see cref="MarkerStyle"/> dependency property.</returns>
		public readonly static DependencyProperty MarkerStyleProperty = DependencyProperty.Register(MarkerStylePropertyName,
			typeof(Style), typeof(GeographicShapeSeries),
			new PropertyMetadata(
				(sender, e) =>
				{
					((GeographicShapeSeries)sender).RaisePropertyChanged(MarkerStylePropertyName, e.OldValue, e.NewValue);
				}));
		#endregion

		#region MarkerThicknessProperty dependency property
		/// <summary>
		/// Identifies the <see cref="MarkerThickness"/> dependency property.
		/// </summary>
		/// <value></value><returns>The identifier for the <see cref="MarkerThickness"/> dependency property.</returns>
		public readonly static DependencyProperty MarkerThicknessProperty = DependencyProperty.Register(MarkerThicknessPropertyName,
			typeof(double), typeof(GeographicShapeSeries),
			new PropertyMetadata(DeviceUtils.ToPixelUnits(2.0d),
				(sender, e) =>
				{
					((GeographicShapeSeries)sender).RaisePropertyChanged(MarkerThicknessPropertyName, e.OldValue, e.NewValue);
				}));
		#endregion

		#region MarkerCollisionAvoidanceProperty dependency property
		/// <summary>
		/// Identifies the <see cref="MarkerCollisionAvoidance"/> dependency property.
		/// </summary>
		/// <value></value><returns>The identifier for the <see cref="MarkerCollisionAvoidance"/> dependency property.</returns>
		public readonly static DependencyProperty MarkerCollisionAvoidanceProperty = DependencyProperty.Register(MarkerCollisionAvoidancePropertyName,
			typeof(CollisionAvoidanceType), typeof(GeographicShapeSeries),
			new PropertyMetadata(CollisionAvoidanceType.None,
				(sender, e) =>
				{
					((GeographicShapeSeries)sender).RaisePropertyChanged(MarkerCollisionAvoidancePropertyName, e.OldValue, e.NewValue);
				}));
		#endregion

		#region ActualMarkerTemplateProperty dependency property
		/// <summary>
		/// Identifies the <see cref="ActualMarkerTemplate"/> dependency property.
		/// </summary>
		/// <value></value><returns>The identifier for the <see cref="ActualMarkerTemplate"/> dependency property.</returns>
		public readonly static DependencyProperty ActualMarkerTemplateProperty = DependencyProperty.Register(ActualMarkerTemplatePropertyName,
			typeof(DataTemplate), typeof(GeographicShapeSeries),
			new PropertyMetadata(null,
				(sender, e) =>
				{
					((GeographicShapeSeries)sender).RaisePropertyChanged(ActualMarkerTemplatePropertyName, e.OldValue, e.NewValue);
				}));
		#endregion

		#region ActualMarkerBrushProperty dependency property
		/// <summary>
		/// Identifies the <see cref="ActualMarkerBrush"/> dependency property.
		/// </summary>
		/// <value></value><returns>The identifier for the <see cref="ActualMarkerBrush"/> dependency property.</returns>
		public readonly static DependencyProperty ActualMarkerBrushProperty = DependencyProperty.Register(ActualMarkerBrushPropertyName,
			typeof(Brush), typeof(GeographicShapeSeries),
			new PropertyMetadata((sender, e) =>
				{
					((GeographicShapeSeries)sender).RaisePropertyChanged(ActualMarkerBrushPropertyName, e.OldValue, e.NewValue);
				}));
		#endregion

		#region ActualMarkerOutlineProperty dependency property
		/// <summary>
		/// Identifies the <see cref="ActualMarkerOutline"/> dependency property.
		/// </summary>
		/// <value></value><returns>The identifier for the <see cref="ActualMarkerOutline"/> dependency property.</returns>
		public readonly static DependencyProperty ActualMarkerOutlineProperty = DependencyProperty.Register(ActualMarkerOutlinePropertyName,
			typeof(Brush), typeof(GeographicShapeSeries),
			new PropertyMetadata((sender, e) =>
				{
					((GeographicShapeSeries)sender).RaisePropertyChanged(ActualMarkerOutlinePropertyName, e.OldValue, e.NewValue);
				}));
		#endregion


	}
}
