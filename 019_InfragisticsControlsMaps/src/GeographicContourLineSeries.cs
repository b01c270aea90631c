/*
 * Puts a ScatterContourSeries inside a geographic series so that contour lines can be drawn on a
 * map. CreateSeries builds the hosted contour series and subscribes to its triangulation-status
 * and property-updated events. OnHostedSeriesUpdated then binds the hosted series' ValueMemberPath
 * and FillScale to this object. Property changes raised by the dependency-property callbacks are
 * matched by name in PropertyUpdatedOverride, which either notifies the view made by CreateView or
 * copies the value onto the hosted series. ActualFillScale flows the other way: it is read back
 * from the hosted series whenever that series reports a change to it.
 */
using System.Windows;
using System.Windows.Media.Animation;
using System.Windows.Controls;
using System.Windows.Data;
using Infragistics.Controls.Charts;

namespace Infragistics.Controls.Maps
{
    /// <summary>
    /// A contour line series for geographic maps.
    /// </summary>
    [WidgetModule("GeographicMap")]
    [TSWidgetIncludeDepends("Infragistics.Controls.Charts.ScatterContourSeries")]
    [TSEmitModuleDefinitions("IgxScatterContourSeriesDynamicModule:igniteui-charts/igx-scatter-contour-series-dynamic-module")]
    public class GeographicContourLineSeries : GeographicXYTriangulatingSeries
    {
        /// <summary>
        /// These names serve as binding paths and as the keys the PropertyUpdatedOverride switch
        /// matches, so they must equal the registered property names exactly.
        /// ActualFillScalePropertyName is compared against the hosted series' PropertyUpdated name.
        /// </summary>
        private const string ValueMemberPathPropertyName = "ValueMemberPath";
        private const string FillScalePropertyName = "FillScale";
        internal const string ActualFillScalePropertyName = "ActualFillScale";
        private const string ValueResolverPropertyName = "ValueResolver";

        /// <inheritdoc />
        public override bool IsLineContour { get { return true; } }

        /// <summary>
        /// Creates a new <see cref="GeographicContourLineSeries"/> instance.
        /// </summary>
        public GeographicContourLineSeries()
        {
            // Makes style lookup use this type's default style instead of the base series' style.
            this.DefaultStyleKey = typeof(GeographicContourLineSeries);
        }

        /// <inheritdoc />
        protected override void OnHostedSeriesUpdated()
        {
            base.OnHostedSeriesUpdated();
            // Each binding uses this series as its Source, so later changes here reach the hosted
            // contour series without manual copying. The bindings are set again each time the
            // hosted series is updated.
            this.HostedSeries.SetBinding(ScatterContourSeries.ValueMemberPathProperty, new Binding(ValueMemberPathPropertyName) { Source = this });
            this.HostedSeries.SetBinding(ScatterContourSeries.FillScaleProperty, new Binding(FillScalePropertyName) { Source = this });
        }

        [TSSuppressSynthesizedInitializer]
        internal ScatterContourSeries HostedContourLineSeries { get; set; }

        #region Create Hosted Series

        /// <inheritdoc />
        protected override Series CreateSeries()
        {
            // The instance is kept in HostedContourLineSeries so that PropertyUpdatedOverride can
            // assign the unbound settings directly. The same object is handed back as the hosted
            // series.
            this.HostedContourLineSeries = new ScatterContourSeries();
            this.HostedContourLineSeries.TriangulationStatusChanged += new TriangulationStatusEventHandler(this.HostedContourLineSeries_TriangulationStatusChanged);
            this.HostedContourLineSeries.PropertyUpdated += new PropertyUpdatedEventHandler(this.OnHostedSeriesPropertyUpdated);
            return this.HostedContourLineSeries;
        }

        private void HostedContourLineSeries_TriangulationStatusChanged(object sender, TriangulationStatusEventArgs args)
        {
            // With no subscribers the event is null and nothing is raised. Otherwise the hosted
            // series' args are re-raised with this series as sender, so handlers see the map
            // series.
            if (this.TriangulationStatusChanged != null)
            {
                this.TriangulationStatusChanged(this, args);
            }
        }

        private void OnHostedSeriesPropertyUpdated(object sender, PropertyUpdatedEventArgs e)
        {
            // The as-cast yields null when the hosted series is missing or is not a
            // ScatterContourSeries, and the method then ignores the notification.
            var hostedSeries = this.HostedSeries as ScatterContourSeries;
            if (hostedSeries == null)
            {
                return;
            }

            // Only ActualFillScale is mirrored back; all other hosted property changes are ignored
            // here.
            if (e.PropertyName == ActualFillScalePropertyName)
            {
                this.ActualFillScale = hostedSeries.ActualFillScale;
            }
        }

        #endregion

        #region ValueMemberPath

        /// <summary>
        /// Gets or sets a value path for the series.
        /// </summary>
        public string ValueMemberPath
        {
            // The metadata default is "Value", so data items are read from a member named Value
            // until this is set. The change callback raises a change named ValueMemberPath, which
            // the PropertyUpdatedOverride switch matches.
            get { return (string)this.GetValue(ValueMemberPathProperty); }
            set { this.SetValue(ValueMemberPathProperty, value); }
        }

        /// <summary>
        /// Identifies the <see cref="ValueMemberPath"/> dependency property.
        /// </summary>
        public static readonly DependencyProperty ValueMemberPathProperty = DependencyProperty.Register("ValueMemberPath", typeof(string), typeof(GeographicContourLineSeries), new PropertyMetadata("Value", (sender, e) =>
        {
            ((GeographicContourLineSeries)sender).RaisePropertyChanged("ValueMemberPath", e.OldValue, e.NewValue);
        }));

        #endregion

        #region FillScale

        /// <summary>
        /// Gets or sets a <see cref="ValueBrushScale"/> instance that provides coloring for the region between lines.
        /// </summary>
        /// <remarks>
        /// This is a dependency property.
        /// </remarks>
        public ValueBrushScale FillScale
        {
            // Defaults to null. A change raises FillScale, which PropertyUpdatedOverride forwards
            // to the view.
            get { return (ValueBrushScale)this.GetValue(FillScaleProperty); }
            set { this.SetValue(FillScaleProperty, value); }
        }

        /// <summary>
        /// Identifies the <see cref="FillScale"/> dependency property.
        /// </summary>
        /// <seealso cref="FillScale"/>
        public static readonly DependencyProperty FillScaleProperty = DependencyProperty.Register("FillScale", typeof(ValueBrushScale), typeof(GeographicContourLineSeries), new PropertyMetadata(null, (sender, e) =>
        {
            ((GeographicContourLineSeries)sender).RaisePropertyChanged("FillScale", e.OldValue, e.NewValue);
        }));

        /// <summary>
        /// Gets the current <see cref="ValueBrushScale"/> used for the region between lines.
        /// </summary>
        [WFSuppressWidgetMember]
        [JAVASuppressWidgetMember]
        [XamSuppressWidgetMember]
        [UwpSuppressWidgetMember]
        public ValueBrushScale ActualFillScale
        {
            // The setter is internal and is only written by OnHostedSeriesPropertyUpdated, so the
            // value tracks the hosted series' resolved scale.
            get { return (ValueBrushScale)this.GetValue(ActualFillScaleProperty); }
            internal set { this.SetValue(ActualFillScaleProperty, value); }
        }

        /// <summary>
        /// Identifies the <see cref="ActualFillScale"/> dependency property.
        /// </summary>
        public static readonly DependencyProperty ActualFillScaleProperty = DependencyProperty.Register("ActualFillScale", typeof(ValueBrushScale),
            typeof(GeographicContourLineSeries), new PropertyMetadata(null, (sender, e) =>{
                ((GeographicContourLineSeries)sender).RaisePropertyChanged("ActualFillScale", e.OldValue, e.NewValue);
            }));

        #endregion

        #region UpdateIndexedProperties
        /// <inheritdoc />
        protected override void UpdateIndexedProperties()
        {
            // Adds nothing beyond the base behaviour.
            base.UpdateIndexedProperties();
        }
        #endregion

        #region View

        /// <inheritdoc />
        protected override SeriesView CreateView()
        {
            // OnViewCreated casts this view back to its concrete type, so any override returning
            // another view type would cause an InvalidCastException there.
            return new GeographicContourLineSeriesView(this);
        }

        /// <inheritdoc />
        protected override void OnViewCreated(SeriesView view)
        {
            base.OnViewCreated(view);

            // The cached view is what PropertyUpdatedOverride calls for ValueMemberPath and
            // FillScale changes.
            this.GeographicContourLineSeriesView = (GeographicContourLineSeriesView)view;
        }

        [TSSuppressSynthesizedInitializer]
        internal GeographicContourLineSeriesView GeographicContourLineSeriesView { get; set; }
        #endregion

        #region ValueResolver
        /// <summary>
        /// Gets or sets a value that controls how contour line positions are computed.
        /// </summary>
        public ContourValueResolver ValueResolver
        {
            // Defaults to null. It is not bound; PropertyUpdatedOverride assigns it to the hosted
            // series on each change.
            get { return (ContourValueResolver)this.GetValue(ValueResolverProperty); }
            set { this.SetValue(ValueResolverProperty, value); }
        }
        /// <summary>
        /// Identifies the <see cref="ValueResolver"/> dependency property.
        /// </summary>
        public static readonly DependencyProperty ValueResolverProperty = DependencyProperty.Register("ValueResolver", typeof(ContourValueResolver), typeof(GeographicContourLineSeries), new PropertyMetadata(null, (sender, e) =>
        {
            ((GeographicContourLineSeries)sender).RaisePropertyChanged("ValueResolver", e.OldValue, e.NewValue);
        }));
        #endregion


        #region PropretyUpdatedOverride
        /// <inheritdoc />
        protected override void PropertyUpdatedOverride(object sender, string propertyName, object oldValue, object newValue)
        {
            // The base runs first, so shared properties are handled before the contour-specific
            // cases below.
            base.PropertyUpdatedOverride(sender, propertyName, oldValue, newValue);

            // Copy our properties to the scatter contour line series & update the view
            switch (propertyName)
            {
                case ValueMemberPathPropertyName:
                    // ValueMemberPath and FillScale already reach the hosted series through
                    // bindings, so these cases only tell the view to refresh.
                    this.GeographicContourLineSeriesView.ValueMemberPathUpdated();
                    break;
                case FillScalePropertyName:
                    this.GeographicContourLineSeriesView.FillScaleUpdated();  
                    break;
                case ValueResolverPropertyName:
                    // ValueResolver and the dash and line settings below have no binding and are
                    // copied by hand. These cases need HostedContourLineSeries to be set, which
                    // happens in CreateSeries.
                    this.HostedContourLineSeries.ValueResolver = this.ValueResolver;
                    break;
                // Inherited properties with no local name constant are matched by string literal.
                case "DashArray":
                    this.HostedContourLineSeries.DashArray = this.DashArray;
                    break;
                case "DashCap":
                    this.HostedContourLineSeries.DashCap = this.DashCap;
                    break;
                case "MiterLimit":
                    this.HostedContourLineSeries.MiterLimit = this.MiterLimit;
                    break;
                case "LineJoin":
                    this.HostedContourLineSeries.LineJoin = this.LineJoin;
                    break;
            }
        }
        #endregion

        #region TriangulationStatusChanged

        /// <summary>
        /// Occurs when the triangulation status of the series has changed.
        /// </summary>
        public event TriangulationStatusEventHandler TriangulationStatusChanged;
        #endregion
    }
}
