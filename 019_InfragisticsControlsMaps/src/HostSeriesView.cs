/*
 * A minimal SeriesView for GeographicMapSeriesHost that forwards canvas attachment to the hosted
 * series and ties that series' data and appearance to the host. AttachUI attaches the hosted
 * series' view to the same canvas after the base attach. OnHostedSeriesUpdated copies
 * LegendItemVisibility once and binds every other shared property to the host. The per-property
 * update methods have empty bodies.
 */
using Infragistics.Controls.Charts;
using System.ComponentModel;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Data;

namespace Infragistics.Controls.Maps
{
    /// <summary>
    /// This view is being used by the host series to make it's CreateView method work.
    /// </summary>
    [EditorBrowsable(EditorBrowsableState.Never)]
    public class HostSeriesView : SeriesView
    {
        private GeographicMapSeriesHost HostModel { get; set; }
        /// <inheritdoc />
        public HostSeriesView(GeographicMapSeriesHost model) : base(model)
        {
            // The model is kept with its concrete type so that HostedSeries and the host's
            // properties can be reached. The base constructor receives the same object.
            HostModel = model;
        }

        /// <inheritdoc />
        public override void AttachUI(Canvas rootCanvas)
        {
            base.AttachUI(rootCanvas);
            // The hosted view draws into the host's canvas. HostedSeries and its View must already
            // exist when this runs.
            HostModel.HostedSeries.View.AttachUI(rootCanvas);
        }

        #region Methods

        internal virtual void OnHostedSeriesUpdated()
        {
            // This value is assigned once and not bound, so later changes to the host's
            // LegendItemVisibility reach the hosted series only when this method runs again.
            HostModel.HostedSeries.LegendItemVisibility = HostModel.LegendItemVisibility;
            // Each binding has the host as Source and a path equal to the property name, so the
            // hosted series follows the host. The Actual brush, outline and thickness values are
            // bound from the host too.
            HostModel.HostedSeries.SetBinding(Series.ItemsSourceProperty, new Binding("ItemsSource") { Source = HostModel });
            HostModel.HostedSeries.SetBinding(Series.IndexProperty, new Binding("Index") {Source = HostModel});
            HostModel.HostedSeries.SetBinding(Series.BrushProperty, new Binding("Brush"){Source = HostModel});
            HostModel.HostedSeries.SetBinding(Series.OutlineProperty, new Binding("Outline"){Source = HostModel});
            HostModel.HostedSeries.SetBinding(Series.OutlineModeProperty, new Binding("OutlineMode"){Source = HostModel});
            HostModel.HostedSeries.SetBinding(Series.ThicknessProperty, new Binding("Thickness"){Source = HostModel});
            HostModel.HostedSeries.SetBinding(Series.ActualThicknessProperty, new Binding("ActualThickness"){Source = HostModel});
            HostModel.HostedSeries.SetBinding(Series.ActualBrushProperty, new Binding("ActualBrush"){Source = HostModel});
            HostModel.HostedSeries.SetBinding(Series.ActualOutlineProperty, new Binding("ActualOutline"){Source = HostModel});
            HostModel.HostedSeries.SetBinding(Series.AreaFillOpacityProperty, new Binding("AreaFillOpacity"){Source = HostModel});
            HostModel.HostedSeries.SetBinding(Series.MarkerFillOpacityProperty, new Binding("MarkerFillOpacity"){Source = HostModel});
            HostModel.HostedSeries.SetBinding(Series.ShowDefaultTooltipProperty, new Binding("ShowDefaultTooltip"){Source = HostModel});
            HostModel.HostedSeries.SetBinding(Series.LegendItemBadgeShapeProperty, new Binding("LegendItemBadgeShape"){Source = HostModel});
            HostModel.HostedSeries.SetBinding(Series.LegendItemBadgeModeProperty, new Binding("LegendItemBadgeMode"){Source = HostModel});
            HostModel.HostedSeries.SetBinding(Series.TransitionDurationProperty, new Binding("TransitionDuration"){Source = HostModel});
            HostModel.HostedSeries.SetBinding(Series.TransitionEasingFunctionProperty, new Binding("TransitionEasingFunction"){Source = HostModel});
            HostModel.HostedSeries.SetBinding(Series.ResolutionProperty, new Binding("Resolution"){Source = HostModel});
        }

        /// <summary>
        /// These handlers do nothing. The matching values reach the hosted series through the
        /// bindings set in OnHostedSeriesUpdated.
        /// </summary>
        internal void OnItemsSourceUpdated() { }
        internal void OnResolutionUpdated() { }
        internal void OnTransitionDurationUpdated() { }
        internal void OnOpacityUpdated() { }
        internal void OnThicknessUpdated() { }
        internal void OnBrushUpdated() { }
        internal void OnOutlineUpdated() { }
        internal void OnActualBrushUpdated() { }
        internal void OnActualOutlineUpdated() { }
        internal void OnLegendItemBadgeModeUpdated() { }
        internal void OnLegendItemBadgeShapeUpdated() { }
        internal void OnAreaFillOpacityUpdated() { }
        internal void OnMarkerFillOpacityUpdated() { }
        internal void OnOutlineModeUpdated() { }
        internal void OnShowDefaultTooltipUpdated() { }

        #endregion
    }
}
