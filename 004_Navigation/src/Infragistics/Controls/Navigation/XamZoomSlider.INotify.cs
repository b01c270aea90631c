/*
 * Connects the XamZoomSlider control to its ZoomSlider implementation object in both directions.
 * Lifecycle, layout and container calls are handed straight to Implementation. When Implementation
 * raises PropertyChanged, the change flows through OnImplementation_PropertyChangedImpl into the
 * control's dependency properties, then out through the control's own PropertyChanged event.
 * SetInnerProperty and the shared _innerPropertyBeingSet field suppress the echo when a value the
 * control pushes into Implementation comes back as a notification. The ResolvingAxisValue and
 * WindowRectChanged events hold a subscription on Implementation only while the control itself has
 * at least one handler.
 */
namespace Infragistics.Controls.Navigation
{
    public partial class XamZoomSlider
    {
        /// <summary>
        /// Internal call.
        /// </summary>
        public void Flush()
        {
            // Hands the call straight to Implementation, so the effect of a flush depends entirely
            // on the implementation object; the control keeps no flush state of its own.
            this.Implementation.Flush();
        }
        /// <summary>
        /// Internal call.
        /// </summary>
        public void OnAttachedToUI()
        {
            // Passed to Implementation unchanged; the control adds no attach-time work of its own
            // here.
            this.Implementation.OnAttachedToUI();
        }
        /// <summary>
        /// Internal handler hookup
        /// </summary>
        private void OnCreateImplementation()
        {
            // Called from the constructor only after _implementation is assigned, so
            // XamZoomSlider_SizeChanged can reach Implementation without a null check. Only
            // SizeChanged is hooked at this point.
            this.SizeChanged += new System.Windows.SizeChangedEventHandler(this.XamZoomSlider_SizeChanged);
        }
        /// <summary>
        /// Internal call.
        /// </summary>
        public void OnDetachedFromUI()
        {
            // Passed to Implementation unchanged; the control adds no detach-time work of its own
            // here.
            this.Implementation.OnDetachedFromUI();
        }
        /// <summary>
        /// Subscribed in the constructor to Implementation's PropertyChanged. A name equal to
        /// _innerPropertyBeingSet means the change was caused by SetInnerProperty pushing a control
        /// value into Implementation, so it is dropped rather than copied back. Example: while
        /// SetInnerProperty runs for "BarBrush", a "BarBrush" notification stops here, but a
        /// "BarExtent" notification raised during the same call is still processed.
        /// </summary>
        private void OnImplementation_PropertyChangedImpl(object sender, System.ComponentModel.PropertyChangedEventArgs e)
        {
            // A null or empty name while nothing is being set falls through to the full refresh
            // below.
            if (this._innerPropertyBeingSet != null && e.PropertyName == this._innerPropertyBeingSet)
            {
                // Returning here skips both the copy into the dependency property and the outgoing
                // PropertyChanged for this echoed change.
                return;
            }
            // Every other notification, including one with a null or empty name, reaches the
            // virtual overload, which derived classes in the assembly can extend.
            this.OnImplementation_PropertyChanged(e.PropertyName);
        }
        /// <summary>
        /// Internal call.
        /// </summary>
        internal virtual void OnImplementation_PropertyChanged(string propertyName)
        {
            // Phase one copies values from Implementation into the control's dependency
            // properties. A null or empty name means any property may have changed, so every
            // mapped property is refreshed in one pass; otherwise only the named one is.
            if ( string.IsNullOrEmpty(propertyName) )
            {
                // reset all properties
                this.SetCurrentValue(XamZoomSlider.AreThumbCalloutsEnabledProperty, this.Implementation.AreThumbCalloutsEnabled);
                // SetCurrentValue changes the effective value without replacing its value source,
                // so a binding, style setter or local value on the control survives this refresh.
                this.SetCurrentValue(XamZoomSlider.BarBrushProperty, this.Implementation.BarBrush);
                this.SetCurrentValue(XamZoomSlider.BarExtentProperty, this.Implementation.BarExtent);
                this.SetCurrentValue(XamZoomSlider.BarOutlineProperty, this.Implementation.BarOutline);
                this.SetCurrentValue(XamZoomSlider.BarStrokeThicknessProperty, this.Implementation.BarStrokeThickness);
                this.SetCurrentValue(XamZoomSlider.EndInsetProperty, this.Implementation.EndInset);
                this.SetCurrentValue(XamZoomSlider.HigherCalloutBrushProperty, this.Implementation.HigherCalloutBrush);
                this.SetCurrentValue(XamZoomSlider.HigherCalloutOutlineProperty, this.Implementation.HigherCalloutOutline);
                this.SetCurrentValue(XamZoomSlider.HigherCalloutStrokeThicknessProperty, this.Implementation.HigherCalloutStrokeThickness);
                this.SetCurrentValue(XamZoomSlider.HigherCalloutTextColorProperty, this.Implementation.HigherCalloutTextColor);
                this.SetCurrentValue(XamZoomSlider.HigherShadeBrushProperty, this.Implementation.HigherShadeBrush);
                this.SetCurrentValue(XamZoomSlider.HigherShadeOutlineProperty, this.Implementation.HigherShadeOutline);
                this.SetCurrentValue(XamZoomSlider.HigherShadeStrokeThicknessProperty, this.Implementation.HigherShadeStrokeThickness);
                this.SetCurrentValue(XamZoomSlider.HigherThumbBrushProperty, this.Implementation.HigherThumbBrush);
                this.SetCurrentValue(XamZoomSlider.HigherThumbHeightProperty, this.Implementation.HigherThumbHeight);
                this.SetCurrentValue(XamZoomSlider.HigherThumbOutlineProperty, this.Implementation.HigherThumbOutline);
                this.SetCurrentValue(XamZoomSlider.HigherThumbRidgesBrushProperty, this.Implementation.HigherThumbRidgesBrush);
                this.SetCurrentValue(XamZoomSlider.HigherThumbStrokeThicknessProperty, this.Implementation.HigherThumbStrokeThickness);
                this.SetCurrentValue(XamZoomSlider.HigherThumbWidthProperty, this.Implementation.HigherThumbWidth);
                // The IsCustom*Provided properties are read-only and can only be written through
                // their private DependencyPropertyKey. That is why they use SetValue, because
                // SetCurrentValue takes a DependencyProperty and no key.
                this.SetValue(XamZoomSlider.IsCustomBarProvidedPropertyKey, this.Implementation.IsCustomBarProvided);
                this.SetValue(XamZoomSlider.IsCustomRangeThumbProvidedPropertyKey, this.Implementation.IsCustomRangeThumbProvided);
                this.SetValue(XamZoomSlider.IsCustomShadeProvidedPropertyKey, this.Implementation.IsCustomShadeProvided);
                this.SetValue(XamZoomSlider.IsCustomThumbProvidedPropertyKey, this.Implementation.IsCustomThumbProvided);
                this.SetCurrentValue(XamZoomSlider.LowerCalloutBrushProperty, this.Implementation.LowerCalloutBrush);
                this.SetCurrentValue(XamZoomSlider.LowerCalloutOutlineProperty, this.Implementation.LowerCalloutOutline);
                this.SetCurrentValue(XamZoomSlider.LowerCalloutStrokeThicknessProperty, this.Implementation.LowerCalloutStrokeThickness);
                this.SetCurrentValue(XamZoomSlider.LowerCalloutTextColorProperty, this.Implementation.LowerCalloutTextColor);
                this.SetCurrentValue(XamZoomSlider.LowerShadeBrushProperty, this.Implementation.LowerShadeBrush);
                this.SetCurrentValue(XamZoomSlider.LowerShadeOutlineProperty, this.Implementation.LowerShadeOutline);
                this.SetCurrentValue(XamZoomSlider.LowerShadeStrokeThicknessProperty, this.Implementation.LowerShadeStrokeThickness);
                this.SetCurrentValue(XamZoomSlider.LowerThumbBrushProperty, this.Implementation.LowerThumbBrush);
                this.SetCurrentValue(XamZoomSlider.LowerThumbHeightProperty, this.Implementation.LowerThumbHeight);
                this.SetCurrentValue(XamZoomSlider.LowerThumbOutlineProperty, this.Implementation.LowerThumbOutline);
                this.SetCurrentValue(XamZoomSlider.LowerThumbRidgesBrushProperty, this.Implementation.LowerThumbRidgesBrush);
                this.SetCurrentValue(XamZoomSlider.LowerThumbStrokeThicknessProperty, this.Implementation.LowerThumbStrokeThickness);
                this.SetCurrentValue(XamZoomSlider.LowerThumbWidthProperty, this.Implementation.LowerThumbWidth);
                this.SetCurrentValue(XamZoomSlider.MaxZoomWidthProperty, this.Implementation.MaxZoomWidth);
                this.SetCurrentValue(XamZoomSlider.MinZoomWidthProperty, this.Implementation.MinZoomWidth);
                // OrientationProperty holds a ZoomSliderOrientation (its getter casts to that
                // type), so the implementation's value is converted with an explicit cast before
                // it is stored.
                this.SetCurrentValue(XamZoomSlider.OrientationProperty, (Infragistics.Controls.Navigation.ZoomSliderOrientation)this.Implementation.Orientation);
                this.SetCurrentValue(XamZoomSlider.PanTransitionDurationProperty, this.Implementation.PanTransitionDuration);
                this.SetCurrentValue(XamZoomSlider.RangeThumbBrushProperty, this.Implementation.RangeThumbBrush);
                this.SetCurrentValue(XamZoomSlider.RangeThumbOutlineProperty, this.Implementation.RangeThumbOutline);
                this.SetCurrentValue(XamZoomSlider.RangeThumbRidgesBrushProperty, this.Implementation.RangeThumbRidgesBrush);
                this.SetCurrentValue(XamZoomSlider.RangeThumbStrokeThicknessProperty, this.Implementation.RangeThumbStrokeThickness);
                this.SetCurrentValue(XamZoomSlider.StartInsetProperty, this.Implementation.StartInset);
                this.SetCurrentValue(XamZoomSlider.TrackEndInsetProperty, this.Implementation.TrackEndInset);
                this.SetCurrentValue(XamZoomSlider.TrackStartInsetProperty, this.Implementation.TrackStartInset);
                // This updates WindowRect as a property value only. The WindowRectChanged event is
                // forwarded separately, and only while the control has handlers.
                this.SetCurrentValue(XamZoomSlider.WindowRectProperty, this.Implementation.WindowRect);
            }
            else
            {
                // reset specific properties
                switch (propertyName)
                {
                    // Labels are built with nameof against the implementation type, so renaming a
                    // member there breaks compilation instead of silently skipping it. A name that
                    // matches no label leaves every dependency property untouched.
                    case (nameof(Infragistics.Controls.Navigation.Implementation.ZoomSlider.AreThumbCalloutsEnabled)):
                        this.SetCurrentValue(XamZoomSlider.AreThumbCalloutsEnabledProperty, this.Implementation.AreThumbCalloutsEnabled);
                        break;
                    case (nameof(Infragistics.Controls.Navigation.Implementation.ZoomSlider.BarBrush)):
                        this.SetCurrentValue(XamZoomSlider.BarBrushProperty, this.Implementation.BarBrush);
                        break;
                    case (nameof(Infragistics.Controls.Navigation.Implementation.ZoomSlider.BarExtent)):
                        this.SetCurrentValue(XamZoomSlider.BarExtentProperty, this.Implementation.BarExtent);
                        break;
                    case (nameof(Infragistics.Controls.Navigation.Implementation.ZoomSlider.BarOutline)):
                        this.SetCurrentValue(XamZoomSlider.BarOutlineProperty, this.Implementation.BarOutline);
                        break;
                    case (nameof(Infragistics.Controls.Navigation.Implementation.ZoomSlider.BarStrokeThickness)):
                        this.SetCurrentValue(XamZoomSlider.BarStrokeThicknessProperty, this.Implementation.BarStrokeThickness);
                        break;
                    case (nameof(Infragistics.Controls.Navigation.Implementation.ZoomSlider.EndInset)):
                        this.SetCurrentValue(XamZoomSlider.EndInsetProperty, this.Implementation.EndInset);
                        break;
                    case (nameof(Infragistics.Controls.Navigation.Implementation.ZoomSlider.HigherCalloutBrush)):
                        this.SetCurrentValue(XamZoomSlider.HigherCalloutBrushProperty, this.Implementation.HigherCalloutBrush);
                        break;
                    case (nameof(Infragistics.Controls.Navigation.Implementation.ZoomSlider.HigherCalloutOutline)):
                        this.SetCurrentValue(XamZoomSlider.HigherCalloutOutlineProperty, this.Implementation.HigherCalloutOutline);
                        break;
                    case (nameof(Infragistics.Controls.Navigation.Implementation.ZoomSlider.HigherCalloutStrokeThickness)):
                        this.SetCurrentValue(XamZoomSlider.HigherCalloutStrokeThicknessProperty, this.Implementation.HigherCalloutStrokeThickness);
                        break;
                    case (nameof(Infragistics.Controls.Navigation.Implementation.ZoomSlider.HigherCalloutTextColor)):
                        this.SetCurrentValue(XamZoomSlider.HigherCalloutTextColorProperty, this.Implementation.HigherCalloutTextColor);
                        break;
                    case (nameof(Infragistics.Controls.Navigation.Implementation.ZoomSlider.HigherShadeBrush)):
                        this.SetCurrentValue(XamZoomSlider.HigherShadeBrushProperty, this.Implementation.HigherShadeBrush);
                        break;
                    case (nameof(Infragistics.Controls.Navigation.Implementation.ZoomSlider.HigherShadeOutline)):
                        this.SetCurrentValue(XamZoomSlider.HigherShadeOutlineProperty, this.Implementation.HigherShadeOutline);
                        break;
                    case (nameof(Infragistics.Controls.Navigation.Implementation.ZoomSlider.HigherShadeStrokeThickness)):
                        this.SetCurrentValue(XamZoomSlider.HigherShadeStrokeThicknessProperty, this.Implementation.HigherShadeStrokeThickness);
                        break;
                    case (nameof(Infragistics.Controls.Navigation.Implementation.ZoomSlider.HigherThumbBrush)):
                        this.SetCurrentValue(XamZoomSlider.HigherThumbBrushProperty, this.Implementation.HigherThumbBrush);
                        break;
                    case (nameof(Infragistics.Controls.Navigation.Implementation.ZoomSlider.HigherThumbHeight)):
                        this.SetCurrentValue(XamZoomSlider.HigherThumbHeightProperty, this.Implementation.HigherThumbHeight);
                        break;
                    case (nameof(Infragistics.Controls.Navigation.Implementation.ZoomSlider.HigherThumbOutline)):
                        this.SetCurrentValue(XamZoomSlider.HigherThumbOutlineProperty, this.Implementation.HigherThumbOutline);
                        break;
                    case (nameof(Infragistics.Controls.Navigation.Implementation.ZoomSlider.HigherThumbRidgesBrush)):
                        this.SetCurrentValue(XamZoomSlider.HigherThumbRidgesBrushProperty, this.Implementation.HigherThumbRidgesBrush);
                        break;
                    case (nameof(Infragistics.Controls.Navigation.Implementation.ZoomSlider.HigherThumbStrokeThickness)):
                        this.SetCurrentValue(XamZoomSlider.HigherThumbStrokeThicknessProperty, this.Implementation.HigherThumbStrokeThickness);
                        break;
                    case (nameof(Infragistics.Controls.Navigation.Implementation.ZoomSlider.HigherThumbWidth)):
                        this.SetCurrentValue(XamZoomSlider.HigherThumbWidthProperty, this.Implementation.HigherThumbWidth);
                        break;
                    case (nameof(Infragistics.Controls.Navigation.Implementation.ZoomSlider.IsCustomBarProvided)):
                        // The read-only flags go through their keys here as well, for the same
                        // reason as in the full refresh.
                        this.SetValue(XamZoomSlider.IsCustomBarProvidedPropertyKey, this.Implementation.IsCustomBarProvided);
                        break;
                    case (nameof(Infragistics.Controls.Navigation.Implementation.ZoomSlider.IsCustomRangeThumbProvided)):
                        this.SetValue(XamZoomSlider.IsCustomRangeThumbProvidedPropertyKey, this.Implementation.IsCustomRangeThumbProvided);
                        break;
                    case (nameof(Infragistics.Controls.Navigation.Implementation.ZoomSlider.IsCustomShadeProvided)):
                        this.SetValue(XamZoomSlider.IsCustomShadeProvidedPropertyKey, this.Implementation.IsCustomShadeProvided);
                        break;
                    case (nameof(Infragistics.Controls.Navigation.Implementation.ZoomSlider.IsCustomThumbProvided)):
                        this.SetValue(XamZoomSlider.IsCustomThumbProvidedPropertyKey, this.Implementation.IsCustomThumbProvided);
                        break;
                    case (nameof(Infragistics.Controls.Navigation.Implementation.ZoomSlider.LowerCalloutBrush)):
                        this.SetCurrentValue(XamZoomSlider.LowerCalloutBrushProperty, this.Implementation.LowerCalloutBrush);
                        break;
                    case (nameof(Infragistics.Controls.Navigation.Implementation.ZoomSlider.LowerCalloutOutline)):
                        this.SetCurrentValue(XamZoomSlider.LowerCalloutOutlineProperty, this.Implementation.LowerCalloutOutline);
                        break;
                    case (nameof(Infragistics.Controls.Navigation.Implementation.ZoomSlider.LowerCalloutStrokeThickness)):
                        this.SetCurrentValue(XamZoomSlider.LowerCalloutStrokeThicknessProperty, this.Implementation.LowerCalloutStrokeThickness);
                        break;
                    case (nameof(Infragistics.Controls.Navigation.Implementation.ZoomSlider.LowerCalloutTextColor)):
                        this.SetCurrentValue(XamZoomSlider.LowerCalloutTextColorProperty, this.Implementation.LowerCalloutTextColor);
                        break;
                    case (nameof(Infragistics.Controls.Navigation.Implementation.ZoomSlider.LowerShadeBrush)):
                        this.SetCurrentValue(XamZoomSlider.LowerShadeBrushProperty, this.Implementation.LowerShadeBrush);
                        break;
                    case (nameof(Infragistics.Controls.Navigation.Implementation.ZoomSlider.LowerShadeOutline)):
                        this.SetCurrentValue(XamZoomSlider.LowerShadeOutlineProperty, this.Implementation.LowerShadeOutline);
                        break;
                    case (nameof(Infragistics.Controls.Navigation.Implementation.ZoomSlider.LowerShadeStrokeThickness)):
                        this.SetCurrentValue(XamZoomSlider.LowerShadeStrokeThicknessProperty, this.Implementation.LowerShadeStrokeThickness);
                        break;
                    case (nameof(Infragistics.Controls.Navigation.Implementation.ZoomSlider.LowerThumbBrush)):
                        this.SetCurrentValue(XamZoomSlider.LowerThumbBrushProperty, this.Implementation.LowerThumbBrush);
                        break;
                    case (nameof(Infragistics.Controls.Navigation.Implementation.ZoomSlider.LowerThumbHeight)):
                        this.SetCurrentValue(XamZoomSlider.LowerThumbHeightProperty, this.Implementation.LowerThumbHeight);
                        break;
                    case (nameof(Infragistics.Controls.Navigation.Implementation.ZoomSlider.LowerThumbOutline)):
                        this.SetCurrentValue(XamZoomSlider.LowerThumbOutlineProperty, this.Implementation.LowerThumbOutline);
                        break;
                    case (nameof(Infragistics.Controls.Navigation.Implementation.ZoomSlider.LowerThumbRidgesBrush)):
                        this.SetCurrentValue(XamZoomSlider.LowerThumbRidgesBrushProperty, this.Implementation.LowerThumbRidgesBrush);
                        break;
                    case (nameof(Infragistics.Controls.Navigation.Implementation.ZoomSlider.LowerThumbStrokeThickness)):
                        this.SetCurrentValue(XamZoomSlider.LowerThumbStrokeThicknessProperty, this.Implementation.LowerThumbStrokeThickness);
                        break;
                    case (nameof(Infragistics.Controls.Navigation.Implementation.ZoomSlider.LowerThumbWidth)):
                        this.SetCurrentValue(XamZoomSlider.LowerThumbWidthProperty, this.Implementation.LowerThumbWidth);
                        break;
                    case (nameof(Infragistics.Controls.Navigation.Implementation.ZoomSlider.MaxZoomWidth)):
                        this.SetCurrentValue(XamZoomSlider.MaxZoomWidthProperty, this.Implementation.MaxZoomWidth);
                        break;
                    case (nameof(Infragistics.Controls.Navigation.Implementation.ZoomSlider.MinZoomWidth)):
                        this.SetCurrentValue(XamZoomSlider.MinZoomWidthProperty, this.Implementation.MinZoomWidth);
                        break;
                    case (nameof(Infragistics.Controls.Navigation.Implementation.ZoomSlider.Orientation)):
                        // The cast to ZoomSliderOrientation is needed here too, matching the
                        // full-refresh branch.
                        this.SetCurrentValue(XamZoomSlider.OrientationProperty, (Infragistics.Controls.Navigation.ZoomSliderOrientation)this.Implementation.Orientation);
                        break;
                    case (nameof(Infragistics.Controls.Navigation.Implementation.ZoomSlider.PanTransitionDuration)):
                        this.SetCurrentValue(XamZoomSlider.PanTransitionDurationProperty, this.Implementation.PanTransitionDuration);
                        break;
                    case (nameof(Infragistics.Controls.Navigation.Implementation.ZoomSlider.RangeThumbBrush)):
                        this.SetCurrentValue(XamZoomSlider.RangeThumbBrushProperty, this.Implementation.RangeThumbBrush);
                        break;
                    case (nameof(Infragistics.Controls.Navigation.Implementation.ZoomSlider.RangeThumbOutline)):
                        this.SetCurrentValue(XamZoomSlider.RangeThumbOutlineProperty, this.Implementation.RangeThumbOutline);
                        break;
                    case (nameof(Infragistics.Controls.Navigation.Implementation.ZoomSlider.RangeThumbRidgesBrush)):
                        this.SetCurrentValue(XamZoomSlider.RangeThumbRidgesBrushProperty, this.Implementation.RangeThumbRidgesBrush);
                        break;
                    case (nameof(Infragistics.Controls.Navigation.Implementation.ZoomSlider.RangeThumbStrokeThickness)):
                        this.SetCurrentValue(XamZoomSlider.RangeThumbStrokeThicknessProperty, this.Implementation.RangeThumbStrokeThickness);
                        break;
                    case (nameof(Infragistics.Controls.Navigation.Implementation.ZoomSlider.StartInset)):
                        this.SetCurrentValue(XamZoomSlider.StartInsetProperty, this.Implementation.StartInset);
                        break;
                    case (nameof(Infragistics.Controls.Navigation.Implementation.ZoomSlider.TrackEndInset)):
                        this.SetCurrentValue(XamZoomSlider.TrackEndInsetProperty, this.Implementation.TrackEndInset);
                        break;
                    case (nameof(Infragistics.Controls.Navigation.Implementation.ZoomSlider.TrackStartInset)):
                        this.SetCurrentValue(XamZoomSlider.TrackStartInsetProperty, this.Implementation.TrackStartInset);
                        break;
                    case (nameof(Infragistics.Controls.Navigation.Implementation.ZoomSlider.WindowRect)):
                        this.SetCurrentValue(XamZoomSlider.WindowRectProperty, this.Implementation.WindowRect);
                        break;
                }
            }
            // Phase two runs only after the dependency properties are updated, so a listener that
            // reads the control property inside its handler already sees the new value.
            if ( string.IsNullOrEmpty(propertyName) )
            {
                // An empty name follows the INotifyPropertyChanged convention that all properties
                // changed. An incoming null name is reported as empty as well.
                this.OnPropertyChanged("");
                return;
            }
            // On this path only listed names are raised again, so an unknown name from
            // Implementation is neither copied nor reported. Example: "WindowRect" copies
            // WindowRect in phase one and then raises PropertyChanged("WindowRect"), while an
            // unlisted name does neither.
            switch (propertyName)
            {
                case (nameof(Infragistics.Controls.Navigation.Implementation.ZoomSlider.AreThumbCalloutsEnabled)):
                case (nameof(Infragistics.Controls.Navigation.Implementation.ZoomSlider.BarBrush)):
                case (nameof(Infragistics.Controls.Navigation.Implementation.ZoomSlider.BarExtent)):
                case (nameof(Infragistics.Controls.Navigation.Implementation.ZoomSlider.BarOutline)):
                case (nameof(Infragistics.Controls.Navigation.Implementation.ZoomSlider.BarStrokeThickness)):
                case (nameof(Infragistics.Controls.Navigation.Implementation.ZoomSlider.EndInset)):
                case (nameof(Infragistics.Controls.Navigation.Implementation.ZoomSlider.HigherCalloutBrush)):
                case (nameof(Infragistics.Controls.Navigation.Implementation.ZoomSlider.HigherCalloutOutline)):
                case (nameof(Infragistics.Controls.Navigation.Implementation.ZoomSlider.HigherCalloutStrokeThickness)):
                case (nameof(Infragistics.Controls.Navigation.Implementation.ZoomSlider.HigherCalloutTextColor)):
                case (nameof(Infragistics.Controls.Navigation.Implementation.ZoomSlider.HigherShadeBrush)):
                case (nameof(Infragistics.Controls.Navigation.Implementation.ZoomSlider.HigherShadeOutline)):
                case (nameof(Infragistics.Controls.Navigation.Implementation.ZoomSlider.HigherShadeStrokeThickness)):
                case (nameof(Infragistics.Controls.Navigation.Implementation.ZoomSlider.HigherThumbBrush)):
                case (nameof(Infragistics.Controls.Navigation.Implementation.ZoomSlider.HigherThumbHeight)):
                case (nameof(Infragistics.Controls.Navigation.Implementation.ZoomSlider.HigherThumbOutline)):
                case (nameof(Infragistics.Controls.Navigation.Implementation.ZoomSlider.HigherThumbRidgesBrush)):
                case (nameof(Infragistics.Controls.Navigation.Implementation.ZoomSlider.HigherThumbStrokeThickness)):
                case (nameof(Infragistics.Controls.Navigation.Implementation.ZoomSlider.HigherThumbWidth)):
                case (nameof(Infragistics.Controls.Navigation.Implementation.ZoomSlider.IsCustomBarProvided)):
                case (nameof(Infragistics.Controls.Navigation.Implementation.ZoomSlider.IsCustomRangeThumbProvided)):
                case (nameof(Infragistics.Controls.Navigation.Implementation.ZoomSlider.IsCustomShadeProvided)):
                case (nameof(Infragistics.Controls.Navigation.Implementation.ZoomSlider.IsCustomThumbProvided)):
                case (nameof(Infragistics.Controls.Navigation.Implementation.ZoomSlider.LowerCalloutBrush)):
                case (nameof(Infragistics.Controls.Navigation.Implementation.ZoomSlider.LowerCalloutOutline)):
                case (nameof(Infragistics.Controls.Navigation.Implementation.ZoomSlider.LowerCalloutStrokeThickness)):
                case (nameof(Infragistics.Controls.Navigation.Implementation.ZoomSlider.LowerCalloutTextColor)):
                case (nameof(Infragistics.Controls.Navigation.Implementation.ZoomSlider.LowerShadeBrush)):
                case (nameof(Infragistics.Controls.Navigation.Implementation.ZoomSlider.LowerShadeOutline)):
                case (nameof(Infragistics.Controls.Navigation.Implementation.ZoomSlider.LowerShadeStrokeThickness)):
                case (nameof(Infragistics.Controls.Navigation.Implementation.ZoomSlider.LowerThumbBrush)):
                case (nameof(Infragistics.Controls.Navigation.Implementation.ZoomSlider.LowerThumbHeight)):
                case (nameof(Infragistics.Controls.Navigation.Implementation.ZoomSlider.LowerThumbOutline)):
                case (nameof(Infragistics.Controls.Navigation.Implementation.ZoomSlider.LowerThumbRidgesBrush)):
                case (nameof(Infragistics.Controls.Navigation.Implementation.ZoomSlider.LowerThumbStrokeThickness)):
                case (nameof(Infragistics.Controls.Navigation.Implementation.ZoomSlider.LowerThumbWidth)):
                case (nameof(Infragistics.Controls.Navigation.Implementation.ZoomSlider.MaxZoomWidth)):
                case (nameof(Infragistics.Controls.Navigation.Implementation.ZoomSlider.MinZoomWidth)):
                case (nameof(Infragistics.Controls.Navigation.Implementation.ZoomSlider.Orientation)):
                case (nameof(Infragistics.Controls.Navigation.Implementation.ZoomSlider.PanTransitionDuration)):
                case (nameof(Infragistics.Controls.Navigation.Implementation.ZoomSlider.RangeThumbBrush)):
                case (nameof(Infragistics.Controls.Navigation.Implementation.ZoomSlider.RangeThumbOutline)):
                case (nameof(Infragistics.Controls.Navigation.Implementation.ZoomSlider.RangeThumbRidgesBrush)):
                case (nameof(Infragistics.Controls.Navigation.Implementation.ZoomSlider.RangeThumbStrokeThickness)):
                case (nameof(Infragistics.Controls.Navigation.Implementation.ZoomSlider.StartInset)):
                case (nameof(Infragistics.Controls.Navigation.Implementation.ZoomSlider.TrackEndInset)):
                case (nameof(Infragistics.Controls.Navigation.Implementation.ZoomSlider.TrackStartInset)):
                case (nameof(Infragistics.Controls.Navigation.Implementation.ZoomSlider.WindowRect)):
                {
                    // The incoming name is passed through unchanged. This works because every
                    // label is the implementation member's name, and the control exposes
                    // properties with those same names.
                    this.OnPropertyChanged(propertyName);
                    break;
                }
            }
        }
        /// <summary>
        /// Internal call.
        /// </summary>
        public void ProvideContainer(System.Windows.Controls.Canvas canvas)
        {
            // The canvas is passed to Implementation unchanged; this code keeps no reference of
            // its own to it.
            this.Implementation.ProvideContainer(canvas);
        }
        /// <summary>
        /// Internal call.
        /// </summary>
        internal static void SetInnerProperty<T>(T d, object newValue, System.Action<T, object> setter, string propertyName)
            where T : Infragistics.Controls.Navigation.XamZoomSlider
        {
            // The previous marker is saved so nested calls restore the outer name instead of
            // clearing it. Example: if the setter for "BarBrush" leads to SetInnerProperty for
            // "BarExtent", the marker is "BarExtent" during the inner call. Afterwards it returns
            // to "BarBrush", then to whatever it held before the outer call.
            string originalPropName = d._innerPropertyBeingSet;
            // While this marker is set, OnImplementation_PropertyChangedImpl ignores notifications
            // with exactly this name. The string == comparison is ordinal, so the case must match.
            d._innerPropertyBeingSet = propertyName;
            try
            {
                // Only notifications that Implementation raises synchronously during this call are
                // suppressed. A notification raised after the marker is restored is processed
                // normally.
                setter(d, newValue);
            }
            finally
            {
                // The finally block restores the marker even when the setter throws. Without it, a
                // leftover name would keep suppressing that property's notifications from
                // Implementation.
                d._innerPropertyBeingSet = originalPropName;
            }
        }

        /// <summary>
        /// Internal call.
        /// </summary>
        public void TrackDirty()
        {
            // Passed to Implementation unchanged; dirty tracking lives entirely in the
            // implementation object.
            this.Implementation.TrackDirty();
        }
        /// <summary>
        /// Raises the PropertyChanged event with the supplied property name.
        /// </summary>    
        protected virtual void OnPropertyChanged(string propertyName)
        {
            // The control is the sender. The args object is created only when at least one handler
            // is attached; with none, nothing happens.
            if (this._propertyChanged != null)
                this._propertyChanged(this, 
                                        new System.ComponentModel.PropertyChangedEventArgs(propertyName));
        }
        
        /// <summary>
        /// Holds only the control's own subscribers. It is separate from the constructor's
        /// subscription to Implementation's PropertyChanged, which feeds
        /// OnImplementation_PropertyChangedImpl instead.
        /// </summary>
        private System.ComponentModel.PropertyChangedEventHandler _propertyChanged;
        /// <summary>
        /// Event fired when a property has changed.
        /// </summary>
        public event System.ComponentModel.PropertyChangedEventHandler PropertyChanged
        {
            // Uses ordinary delegate combining, so adding the same handler twice makes it run
            // twice per notification until it is removed twice.
            add
            {
                this._propertyChanged += value;
            }
            remove
            {
                this._propertyChanged -= value;
            }
        }
        
        /// <summary>
        /// Bridges from Implementation's event. The internal args are converted to the public
        /// ZoomSliderResolvingAxisValueEventArgs through WidgetUtilities.ToExternalObject and then
        /// cast, and the original sender is not passed on.
        /// </summary>
        private void OnResolvingAxisValue(object sender, Infragistics.Controls.Navigation.Implementation.ZoomSliderResolvingAxisValueEventArgs args)
        {
            this.OnResolvingAxisValue(
                (Infragistics.Controls.Navigation.ZoomSliderResolvingAxisValueEventArgs)(System.Runtime.CompilerServices.WidgetUtilities.ToExternalObject(args)));
        }
        /// <summary>
        /// Called when the ZoomSlider needs to convert the numeric value to an alternative axis value
        /// that should be used instead.
        /// </summary>
        protected virtual void OnResolvingAxisValue(Infragistics.Controls.Navigation.ZoomSliderResolvingAxisValueEventArgs e)
        {
            // Handlers receive the control as sender along with the converted args. From the
            // bridge this method is reached only while the add accessor below has subscribed, that
            // is, while at least one handler exists.
            if (this._resolvingAxisValue != null)
            {
                this._resolvingAxisValue(this, e);
            }
        }
        
        private Infragistics.Controls.Navigation.ZoomSliderResolvingAxisValueEventHandler _resolvingAxisValue;
        /// <summary>
        /// Event that is raised when a numeric value needs to be resolved to an alternative axis value.
        /// </summary>
        public event Infragistics.Controls.Navigation.ZoomSliderResolvingAxisValueEventHandler ResolvingAxisValue
        {
            add
            {
                // The list is captured before combining, so the code can tell whether this is the
                // first handler. Example: adding A (list empty before) hooks Implementation once;
                // adding B (list non-empty before) does not hook it again. That keeps at most one
                // bridge subscription at a time.
                Infragistics.Controls.Navigation.ZoomSliderResolvingAxisValueEventHandler handler = this._resolvingAxisValue;
                this._resolvingAxisValue += value;
                if (this._resolvingAxisValue != null && handler == null)
                {
                    this.Implementation.ResolvingAxisValue += new Infragistics.Controls.Navigation.Implementation.ZoomSliderResolvingAxisValueEventHandler(this.OnResolvingAxisValue);
                }
            }
            remove
            {
                // Captured before removal for the same first-or-last comparison as in add.
                Infragistics.Controls.Navigation.ZoomSliderResolvingAxisValueEventHandler handler = this._resolvingAxisValue;
                this._resolvingAxisValue -= value;
                // Unhooks only when the last handler leaves. Continuing the example: removing A
                // leaves B and keeps the subscription, while removing B then unhooks. Removing a
                // handler that was never added leaves both the list and the subscription
                // unchanged.
                if (this._resolvingAxisValue == null && handler != null)
                {
                    // A new delegate for the same method on the same instance compares equal to
                    // the one added earlier, so this removes that earlier subscription.
                    this.Implementation.ResolvingAxisValue -= new Infragistics.Controls.Navigation.Implementation.ZoomSliderResolvingAxisValueEventHandler(this.OnResolvingAxisValue);
                }
            }
        }
        
        /// <summary>
        /// The same RectChangedEventArgs instance is passed on unchanged; only the sender changes,
        /// from the implementation object to the control.
        /// </summary>
        private void OnWindowRectChanged(object sender, RectChangedEventArgs e)
        {
            this.OnWindowRectChanged(
                (RectChangedEventArgs)(e));
        }
        /// <summary>
        /// Called when the view window has changed.
        /// </summary>
        protected virtual void OnWindowRectChanged(RectChangedEventArgs e)
        {
            // Handlers run with the control as sender, and only while the add accessor below holds
            // the subscription on Implementation.
            if (this._windowRectChanged != null)
            {
                this._windowRectChanged(this, e);
            }
        }
        
        private RectChangedEventHandler _windowRectChanged;
        /// <summary>
        /// Event that is raised when the view window is changed, this allows for custom refreshing.
        /// </summary>
        public event RectChangedEventHandler WindowRectChanged
        {
            add
            {
                // Follows the same first-handler pattern as ResolvingAxisValue:
                // Implementation.WindowRectChanged is hooked only when the list goes from empty to
                // non-empty.
                RectChangedEventHandler handler = this._windowRectChanged;
                this._windowRectChanged += value;
                if (this._windowRectChanged != null && handler == null)
                {
                    this.Implementation.WindowRectChanged += new RectChangedEventHandler(this.OnWindowRectChanged);
                }
            }
            remove
            {
                // Unhooks only when the list goes from non-empty to empty; removing a handler that
                // was not added changes nothing.
                RectChangedEventHandler handler = this._windowRectChanged;
                this._windowRectChanged -= value;
                if (this._windowRectChanged == null && handler != null)
                {
                    this.Implementation.WindowRectChanged -= new RectChangedEventHandler(this.OnWindowRectChanged);
                }
            }
        }
        
        /// <summary>
        /// Popup and content host for the lower tooltip. Both are replaced on every size change, so
        /// an instance read before a resize is not the one held after it.
        /// </summary>
        private System.Windows.Controls.Primitives.Popup LowerTooltip { get;set; }
        private System.Windows.Controls.ContentControl LowerTooltipContent { get; set; }
        
        /// <summary>
        /// Popup and content host for the higher tooltip, rebuilt at the same moments as the lower
        /// pair.
        /// </summary>
        private System.Windows.Controls.Primitives.Popup HigherTooltip { get;set; }
        private System.Windows.Controls.ContentControl HigherTooltipContent { get; set; }

        #region Route Event Handler
        /// <summary>
        /// Runs on every SizeChanged, including the first layout pass. Implementation is notified
        /// before the tooltip popups are rebuilt.
        /// </summary>
        private void XamZoomSlider_SizeChanged(object sender, System.Windows.SizeChangedEventArgs e)
        {
            this.Implementation.NotifySizeChanged();

            // Each call creates a new Popup that starts closed and sets a fresh ContentControl as
            // its Child. The popup and content objects these properties held before are replaced.
            this.LowerTooltip = new System.Windows.Controls.Primitives.Popup();
            this.LowerTooltip.IsOpen = false;
            this.LowerTooltipContent = new System.Windows.Controls.ContentControl();
            this.LowerTooltip.Child = this.LowerTooltipContent;

            // The higher tooltip is rebuilt in the same way as the lower one, so both pairs are
            // always replaced together.
            this.HigherTooltip = new System.Windows.Controls.Primitives.Popup();
            this.HigherTooltip.IsOpen = false;
            this.HigherTooltipContent = new System.Windows.Controls.ContentControl();
            this.HigherTooltip.Child = this.HigherTooltipContent;
        }

        #endregion
    }
}
