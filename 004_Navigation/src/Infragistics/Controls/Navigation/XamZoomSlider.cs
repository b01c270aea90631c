namespace Infragistics.Controls.Navigation
{
    /// <summary>
    /// Creates an <c>XamZoomSlider</c> control.
    /// </summary>
    [System.Windows.TemplatePartAttribute(Name = "RootCanvas", Type = typeof(System.Windows.Controls.Canvas))]
    public partial class XamZoomSlider
    {
        /// <summary>
        /// Initializer
        /// </summary>
        public XamZoomSlider() : 
                this(new Infragistics.Controls.Navigation.Implementation.ZoomSlider())
        {
        }
        
        /// <summary>
        /// Returns the object that is providing implementation for the current control.
        /// </summary>
        internal Infragistics.Controls.Navigation.Implementation.ZoomSlider Implementation
        {
            // Returns the engine passed to the constructor; it is never null unless a null engine
            // was passed in, in which case the constructor itself would already fail when it sets
            // ExternalObject.
            get
            {
                return this._implementation;
            }
        }
        
        /// <summary>
        /// Internal constructor.
        /// </summary>
        internal XamZoomSlider(Infragistics.Controls.Navigation.Implementation.ZoomSlider impl)
        {
            // The wrapper keeps a reference to this implementation for its whole life; the field
            // is readonly, so the engine can never be swapped after construction.
            this._implementation = impl;
            // The engine is given a back-reference to this control before any handler is hooked,
            // so anything it raises during later setup can already reach the wrapper.
            this._implementation.ExternalObject = this;
            // The subscription is conditional: an engine that does not implement
            // INotifyPropertyChanged never pushes its changes back into the dependency properties,
            // and only values set from this side stay in sync.
            if ((this._implementation is System.ComponentModel.INotifyPropertyChanged))
            {
                ((System.ComponentModel.INotifyPropertyChanged)this._implementation).PropertyChanged += new System.ComponentModel.PropertyChangedEventHandler(this.OnImplementation_PropertyChangedImpl);
            }
            // OnCreateImplementation runs last, after the engine and its change handler are wired,
            // so the SizeChanged hookup it adds can rely on Implementation being set.
            this.OnCreateImplementation();
        }

        /// <summary>
        /// Both the public and the internal constructors assign this field, and every property
        /// callback and event hookup in the control reads it.
        /// </summary>
        internal readonly Infragistics.Controls.Navigation.Implementation.ZoomSlider _implementation;

        /// <summary>
        /// Name of the inner property currently being pushed to the implementation.
        /// </summary>
        protected string _innerPropertyBeingSet;

        /// <summary>
        /// Explicit interface member, so InternalObject is only visible through
        /// IWidgetExternalObject; it hands out the same engine as Implementation.
        /// </summary>
        object System.Runtime.CompilerServices.IWidgetExternalObject.InternalObject
        {
            get
            {
                // Returns the engine, forming the inner side of the pair whose outer side is set
                // through ExternalObject in the constructor.
                return this.Implementation;
            }
        }

        /// <summary>Identifies the AreThumbCalloutsEnabled dependency property.</summary>
        public static readonly System.Windows.DependencyProperty AreThumbCalloutsEnabledProperty;
        /// <summary>Identifies the BarBrush dependency property.</summary>
        public static readonly System.Windows.DependencyProperty BarBrushProperty;
        /// <summary>Identifies the BarExtent dependency property.</summary>
        public static readonly System.Windows.DependencyProperty BarExtentProperty;
        /// <summary>Identifies the BarOutline dependency property.</summary>
        public static readonly System.Windows.DependencyProperty BarOutlineProperty;
        /// <summary>Identifies the BarStrokeThickness dependency property.</summary>
        public static readonly System.Windows.DependencyProperty BarStrokeThicknessProperty;
        /// <summary>Identifies the EndInset dependency property.</summary>
        public static readonly System.Windows.DependencyProperty EndInsetProperty;
        /// <summary>Identifies the HigherCalloutBrush dependency property.</summary>
        public static readonly System.Windows.DependencyProperty HigherCalloutBrushProperty;
        /// <summary>Identifies the HigherCalloutOutline dependency property.</summary>
        public static readonly System.Windows.DependencyProperty HigherCalloutOutlineProperty;
        /// <summary>Identifies the HigherCalloutStrokeThickness dependency property.</summary>
        public static readonly System.Windows.DependencyProperty HigherCalloutStrokeThicknessProperty;
        /// <summary>Identifies the HigherCalloutTextColor dependency property.</summary>
        public static readonly System.Windows.DependencyProperty HigherCalloutTextColorProperty;
        /// <summary>Identifies the HigherShadeBrush dependency property.</summary>
        public static readonly System.Windows.DependencyProperty HigherShadeBrushProperty;
        /// <summary>Identifies the HigherShadeOutline dependency property.</summary>
        public static readonly System.Windows.DependencyProperty HigherShadeOutlineProperty;
        /// <summary>Identifies the HigherShadeStrokeThickness dependency property.</summary>
        public static readonly System.Windows.DependencyProperty HigherShadeStrokeThicknessProperty;
        /// <summary>Identifies the HigherThumbBrush dependency property.</summary>
        public static readonly System.Windows.DependencyProperty HigherThumbBrushProperty;
        /// <summary>Identifies the HigherThumbHeight dependency property.</summary>
        public static readonly System.Windows.DependencyProperty HigherThumbHeightProperty;
        /// <summary>Identifies the HigherThumbOutline dependency property.</summary>
        public static readonly System.Windows.DependencyProperty HigherThumbOutlineProperty;
        /// <summary>Identifies the HigherThumbRidgesBrush dependency property.</summary>
        public static readonly System.Windows.DependencyProperty HigherThumbRidgesBrushProperty;
        /// <summary>Identifies the HigherThumbStrokeThickness dependency property.</summary>
        public static readonly System.Windows.DependencyProperty HigherThumbStrokeThicknessProperty;
        /// <summary>Identifies the HigherThumbWidth dependency property.</summary>
        public static readonly System.Windows.DependencyProperty HigherThumbWidthProperty;
        /// <summary>
        /// The key is kept private so only this class can write IsCustomBarProvided; outside code
        /// sees the public read-only property and can bind to it but not set it.
        /// </summary>
        private static readonly System.Windows.DependencyPropertyKey IsCustomBarProvidedPropertyKey;
        /// <summary>Identifies the IsCustomBarProvided dependency property.</summary>
        public static readonly System.Windows.DependencyProperty IsCustomBarProvidedProperty;
        /// <summary>
        /// Private write key; only the engine-to-wrapper sync in OnImplementation_PropertyChanged
        /// sets this value.
        /// </summary>
        private static readonly System.Windows.DependencyPropertyKey IsCustomRangeThumbProvidedPropertyKey;
        /// <summary>Identifies the IsCustomRangeThumbProvided dependency property.</summary>
        public static readonly System.Windows.DependencyProperty IsCustomRangeThumbProvidedProperty;
        /// <summary>
        /// Private write key; IsCustomShadeProvided has no change callback, so it is never pushed
        /// into the engine and flows one way only.
        /// </summary>
        private static readonly System.Windows.DependencyPropertyKey IsCustomShadeProvidedPropertyKey;
        /// <summary>Identifies the IsCustomShadeProvided dependency property.</summary>
        public static readonly System.Windows.DependencyProperty IsCustomShadeProvidedProperty;
        /// <summary>
        /// Private write key, same one-way rule as the other IsCustom flags: the engine is the
        /// source, and this control only mirrors the value.
        /// </summary>
        private static readonly System.Windows.DependencyPropertyKey IsCustomThumbProvidedPropertyKey;
        /// <summary>Identifies the IsCustomThumbProvided dependency property.</summary>
        public static readonly System.Windows.DependencyProperty IsCustomThumbProvidedProperty;
        /// <summary>Identifies the LowerCalloutBrush dependency property.</summary>
        public static readonly System.Windows.DependencyProperty LowerCalloutBrushProperty;
        /// <summary>Identifies the LowerCalloutOutline dependency property.</summary>
        public static readonly System.Windows.DependencyProperty LowerCalloutOutlineProperty;
        /// <summary>Identifies the LowerCalloutStrokeThickness dependency property.</summary>
        public static readonly System.Windows.DependencyProperty LowerCalloutStrokeThicknessProperty;
        /// <summary>Identifies the LowerCalloutTextColor dependency property.</summary>
        public static readonly System.Windows.DependencyProperty LowerCalloutTextColorProperty;
        /// <summary>Identifies the LowerShadeBrush dependency property.</summary>
        public static readonly System.Windows.DependencyProperty LowerShadeBrushProperty;
        /// <summary>Identifies the LowerShadeOutline dependency property.</summary>
        public static readonly System.Windows.DependencyProperty LowerShadeOutlineProperty;
        /// <summary>Identifies the LowerShadeStrokeThickness dependency property.</summary>
        public static readonly System.Windows.DependencyProperty LowerShadeStrokeThicknessProperty;
        /// <summary>Identifies the LowerThumbBrush dependency property.</summary>
        public static readonly System.Windows.DependencyProperty LowerThumbBrushProperty;
        /// <summary>Identifies the LowerThumbHeight dependency property.</summary>
        public static readonly System.Windows.DependencyProperty LowerThumbHeightProperty;
        /// <summary>Identifies the LowerThumbOutline dependency property.</summary>
        public static readonly System.Windows.DependencyProperty LowerThumbOutlineProperty;
        /// <summary>Identifies the LowerThumbRidgesBrush dependency property.</summary>
        public static readonly System.Windows.DependencyProperty LowerThumbRidgesBrushProperty;
        /// <summary>Identifies the LowerThumbStrokeThickness dependency property.</summary>
        public static readonly System.Windows.DependencyProperty LowerThumbStrokeThicknessProperty;
        /// <summary>Identifies the LowerThumbWidth dependency property.</summary>
        public static readonly System.Windows.DependencyProperty LowerThumbWidthProperty;
        /// <summary>Identifies the MaxZoomWidth dependency property.</summary>
        public static readonly System.Windows.DependencyProperty MaxZoomWidthProperty;
        /// <summary>Identifies the MinZoomWidth dependency property.</summary>
        public static readonly System.Windows.DependencyProperty MinZoomWidthProperty;
        /// <summary>Identifies the Orientation dependency property.</summary>
        public static readonly System.Windows.DependencyProperty OrientationProperty;
        /// <summary>Identifies the PanTransitionDuration dependency property.</summary>
        public static readonly System.Windows.DependencyProperty PanTransitionDurationProperty;
        /// <summary>Identifies the RangeThumbBrush dependency property.</summary>
        public static readonly System.Windows.DependencyProperty RangeThumbBrushProperty;
        /// <summary>Identifies the RangeThumbOutline dependency property.</summary>
        public static readonly System.Windows.DependencyProperty RangeThumbOutlineProperty;
        /// <summary>Identifies the RangeThumbRidgesBrush dependency property.</summary>
        public static readonly System.Windows.DependencyProperty RangeThumbRidgesBrushProperty;
        /// <summary>Identifies the RangeThumbStrokeThickness dependency property.</summary>
        public static readonly System.Windows.DependencyProperty RangeThumbStrokeThicknessProperty;
        /// <summary>Identifies the StartInset dependency property.</summary>
        public static readonly System.Windows.DependencyProperty StartInsetProperty;
        /// <summary>Identifies the TrackEndInset dependency property.</summary>
        public static readonly System.Windows.DependencyProperty TrackEndInsetProperty;
        /// <summary>Identifies the TrackStartInset dependency property.</summary>
        public static readonly System.Windows.DependencyProperty TrackStartInsetProperty;
        /// <summary>Identifies the WindowRect dependency property.</summary>
        public static readonly System.Windows.DependencyProperty WindowRectProperty;

        /// <summary>Gets or sets whether the thumb callouts are shown.</summary>
        public bool AreThumbCalloutsEnabled
        {
            // Reads the dependency property value, which mirrors the engine after sync; its
            // default is false, so callouts are off until enabled.
            get { return (bool)this.GetValue(XamZoomSlider.AreThumbCalloutsEnabledProperty); }
            // Setting the value fires the registered callback, which copies it into the engine
            // under SetInnerProperty.
            set { this.SetValue(XamZoomSlider.AreThumbCalloutsEnabledProperty, value); }
        }
        /// <summary>Gets or sets the brush of the bar.</summary>
        public System.Windows.Media.Brush BarBrush
        {
            get { return (System.Windows.Media.Brush)this.GetValue(XamZoomSlider.BarBrushProperty); }
            set { this.SetValue(XamZoomSlider.BarBrushProperty, value); }
        }
        /// <summary>Gets or sets the extent of the bar.</summary>
        public double BarExtent
        {
            // The default is 16 as registered in the static constructor; the value is passed to
            // the engine as is, with no clamping here.
            get { return (double)this.GetValue(XamZoomSlider.BarExtentProperty); }
            set { this.SetValue(XamZoomSlider.BarExtentProperty, value); }
        }
        /// <summary>Gets or sets the outline of the bar.</summary>
        public System.Windows.Media.Brush BarOutline
        {
            get { return (System.Windows.Media.Brush)this.GetValue(XamZoomSlider.BarOutlineProperty); }
            set { this.SetValue(XamZoomSlider.BarOutlineProperty, value); }
        }
        /// <summary>Gets or sets the stroke thickness of the bar.</summary>
        public double BarStrokeThickness
        {
            get { return (double)this.GetValue(XamZoomSlider.BarStrokeThicknessProperty); }
            set { this.SetValue(XamZoomSlider.BarStrokeThicknessProperty, value); }
        }
        /// <summary>Gets or sets the end inset.</summary>
        public double EndInset
        {
            get { return (double)this.GetValue(XamZoomSlider.EndInsetProperty); }
            set { this.SetValue(XamZoomSlider.EndInsetProperty, value); }
        }
        /// <summary>Gets or sets the brush of the higher callout.</summary>
        public System.Windows.Media.Brush HigherCalloutBrush
        {
            get { return (System.Windows.Media.Brush)this.GetValue(XamZoomSlider.HigherCalloutBrushProperty); }
            set { this.SetValue(XamZoomSlider.HigherCalloutBrushProperty, value); }
        }
        /// <summary>Gets or sets the outline of the higher callout.</summary>
        public System.Windows.Media.Brush HigherCalloutOutline
        {
            get { return (System.Windows.Media.Brush)this.GetValue(XamZoomSlider.HigherCalloutOutlineProperty); }
            set { this.SetValue(XamZoomSlider.HigherCalloutOutlineProperty, value); }
        }
        /// <summary>Gets or sets the stroke thickness of the higher callout.</summary>
        public double HigherCalloutStrokeThickness
        {
            get { return (double)this.GetValue(XamZoomSlider.HigherCalloutStrokeThicknessProperty); }
            set { this.SetValue(XamZoomSlider.HigherCalloutStrokeThicknessProperty, value); }
        }
        /// <summary>Gets or sets the text color of the higher callout.</summary>
        public System.Windows.Media.Brush HigherCalloutTextColor
        {
            get { return (System.Windows.Media.Brush)this.GetValue(XamZoomSlider.HigherCalloutTextColorProperty); }
            set { this.SetValue(XamZoomSlider.HigherCalloutTextColorProperty, value); }
        }
        /// <summary>Gets or sets the brush of the higher shade.</summary>
        public System.Windows.Media.Brush HigherShadeBrush
        {
            get { return (System.Windows.Media.Brush)this.GetValue(XamZoomSlider.HigherShadeBrushProperty); }
            set { this.SetValue(XamZoomSlider.HigherShadeBrushProperty, value); }
        }
        /// <summary>Gets or sets the outline of the higher shade.</summary>
        public System.Windows.Media.Brush HigherShadeOutline
        {
            get { return (System.Windows.Media.Brush)this.GetValue(XamZoomSlider.HigherShadeOutlineProperty); }
            set { this.SetValue(XamZoomSlider.HigherShadeOutlineProperty, value); }
        }
        /// <summary>Gets or sets the stroke thickness of the higher shade.</summary>
        public double HigherShadeStrokeThickness
        {
            get { return (double)this.GetValue(XamZoomSlider.HigherShadeStrokeThicknessProperty); }
            set { this.SetValue(XamZoomSlider.HigherShadeStrokeThicknessProperty, value); }
        }
        /// <summary>Gets or sets the brush of the higher thumb.</summary>
        public System.Windows.Media.Brush HigherThumbBrush
        {
            get { return (System.Windows.Media.Brush)this.GetValue(XamZoomSlider.HigherThumbBrushProperty); }
            set { this.SetValue(XamZoomSlider.HigherThumbBrushProperty, value); }
        }
        /// <summary>Gets or sets the height of the higher thumb.</summary>
        public double HigherThumbHeight
        {
            get { return (double)this.GetValue(XamZoomSlider.HigherThumbHeightProperty); }
            set { this.SetValue(XamZoomSlider.HigherThumbHeightProperty, value); }
        }
        /// <summary>Gets or sets the outline of the higher thumb.</summary>
        public System.Windows.Media.Brush HigherThumbOutline
        {
            get { return (System.Windows.Media.Brush)this.GetValue(XamZoomSlider.HigherThumbOutlineProperty); }
            set { this.SetValue(XamZoomSlider.HigherThumbOutlineProperty, value); }
        }
        /// <summary>Gets or sets the ridges brush of the higher thumb.</summary>
        public System.Windows.Media.Brush HigherThumbRidgesBrush
        {
            get { return (System.Windows.Media.Brush)this.GetValue(XamZoomSlider.HigherThumbRidgesBrushProperty); }
            set { this.SetValue(XamZoomSlider.HigherThumbRidgesBrushProperty, value); }
        }
        /// <summary>Gets or sets the stroke thickness of the higher thumb.</summary>
        public double HigherThumbStrokeThickness
        {
            get { return (double)this.GetValue(XamZoomSlider.HigherThumbStrokeThicknessProperty); }
            set { this.SetValue(XamZoomSlider.HigherThumbStrokeThicknessProperty, value); }
        }
        /// <summary>Gets or sets the width of the higher thumb.</summary>
        public double HigherThumbWidth
        {
            get { return (double)this.GetValue(XamZoomSlider.HigherThumbWidthProperty); }
            set { this.SetValue(XamZoomSlider.HigherThumbWidthProperty, value); }
        }
        /// <summary>Gets whether a custom bar is provided.</summary>
        public bool IsCustomBarProvided
        {
            get { return (bool)this.GetValue(XamZoomSlider.IsCustomBarProvidedProperty); }
            // The setter is private and goes through the key; a public setter would let callers
            // overwrite a flag the engine owns.
            private set { this.SetValue(XamZoomSlider.IsCustomBarProvidedPropertyKey, value); }
        }
        /// <summary>Gets whether a custom range thumb is provided.</summary>
        public bool IsCustomRangeThumbProvided
        {
            get { return (bool)this.GetValue(XamZoomSlider.IsCustomRangeThumbProvidedProperty); }
            private set { this.SetValue(XamZoomSlider.IsCustomRangeThumbProvidedPropertyKey, value); }
        }
        /// <summary>Gets whether a custom shade is provided.</summary>
        public bool IsCustomShadeProvided
        {
            get { return (bool)this.GetValue(XamZoomSlider.IsCustomShadeProvidedProperty); }
            private set { this.SetValue(XamZoomSlider.IsCustomShadeProvidedPropertyKey, value); }
        }
        /// <summary>Gets whether a custom thumb is provided.</summary>
        public bool IsCustomThumbProvided
        {
            get { return (bool)this.GetValue(XamZoomSlider.IsCustomThumbProvidedProperty); }
            private set { this.SetValue(XamZoomSlider.IsCustomThumbProvidedPropertyKey, value); }
        }
        /// <summary>Gets or sets the brush of the lower callout.</summary>
        public System.Windows.Media.Brush LowerCalloutBrush
        {
            get { return (System.Windows.Media.Brush)this.GetValue(XamZoomSlider.LowerCalloutBrushProperty); }
            set { this.SetValue(XamZoomSlider.LowerCalloutBrushProperty, value); }
        }
        /// <summary>Gets or sets the outline of the lower callout.</summary>
        public System.Windows.Media.Brush LowerCalloutOutline
        {
            get { return (System.Windows.Media.Brush)this.GetValue(XamZoomSlider.LowerCalloutOutlineProperty); }
            set { this.SetValue(XamZoomSlider.LowerCalloutOutlineProperty, value); }
        }
        /// <summary>Gets or sets the stroke thickness of the lower callout.</summary>
        public double LowerCalloutStrokeThickness
        {
            get { return (double)this.GetValue(XamZoomSlider.LowerCalloutStrokeThicknessProperty); }
            set { this.SetValue(XamZoomSlider.LowerCalloutStrokeThicknessProperty, value); }
        }
        /// <summary>Gets or sets the text color of the lower callout.</summary>
        public System.Windows.Media.Brush LowerCalloutTextColor
        {
            get { return (System.Windows.Media.Brush)this.GetValue(XamZoomSlider.LowerCalloutTextColorProperty); }
            set { this.SetValue(XamZoomSlider.LowerCalloutTextColorProperty, value); }
        }
        /// <summary>Gets or sets the brush of the lower shade.</summary>
        public System.Windows.Media.Brush LowerShadeBrush
        {
            get { return (System.Windows.Media.Brush)this.GetValue(XamZoomSlider.LowerShadeBrushProperty); }
            set { this.SetValue(XamZoomSlider.LowerShadeBrushProperty, value); }
        }
        /// <summary>Gets or sets the outline of the lower shade.</summary>
        public System.Windows.Media.Brush LowerShadeOutline
        {
            get { return (System.Windows.Media.Brush)this.GetValue(XamZoomSlider.LowerShadeOutlineProperty); }
            set { this.SetValue(XamZoomSlider.LowerShadeOutlineProperty, value); }
        }
        /// <summary>Gets or sets the stroke thickness of the lower shade.</summary>
        public double LowerShadeStrokeThickness
        {
            get { return (double)this.GetValue(XamZoomSlider.LowerShadeStrokeThicknessProperty); }
            set { this.SetValue(XamZoomSlider.LowerShadeStrokeThicknessProperty, value); }
        }
        /// <summary>Gets or sets the brush of the lower thumb.</summary>
        public System.Windows.Media.Brush LowerThumbBrush
        {
            get { return (System.Windows.Media.Brush)this.GetValue(XamZoomSlider.LowerThumbBrushProperty); }
            set { this.SetValue(XamZoomSlider.LowerThumbBrushProperty, value); }
        }
        /// <summary>Gets or sets the height of the lower thumb.</summary>
        public double LowerThumbHeight
        {
            get { return (double)this.GetValue(XamZoomSlider.LowerThumbHeightProperty); }
            set { this.SetValue(XamZoomSlider.LowerThumbHeightProperty, value); }
        }
        /// <summary>Gets or sets the outline of the lower thumb.</summary>
        public System.Windows.Media.Brush LowerThumbOutline
        {
            get { return (System.Windows.Media.Brush)this.GetValue(XamZoomSlider.LowerThumbOutlineProperty); }
            set { this.SetValue(XamZoomSlider.LowerThumbOutlineProperty, value); }
        }
        /// <summary>Gets or sets the ridges brush of the lower thumb.</summary>
        public System.Windows.Media.Brush LowerThumbRidgesBrush
        {
            get { return (System.Windows.Media.Brush)this.GetValue(XamZoomSlider.LowerThumbRidgesBrushProperty); }
            set { this.SetValue(XamZoomSlider.LowerThumbRidgesBrushProperty, value); }
        }
        /// <summary>Gets or sets the stroke thickness of the lower thumb.</summary>
        public double LowerThumbStrokeThickness
        {
            get { return (double)this.GetValue(XamZoomSlider.LowerThumbStrokeThicknessProperty); }
            set { this.SetValue(XamZoomSlider.LowerThumbStrokeThicknessProperty, value); }
        }
        /// <summary>Gets or sets the width of the lower thumb.</summary>
        public double LowerThumbWidth
        {
            get { return (double)this.GetValue(XamZoomSlider.LowerThumbWidthProperty); }
            set { this.SetValue(XamZoomSlider.LowerThumbWidthProperty, value); }
        }
        /// <summary>Gets or sets the maximum zoom width.</summary>
        public double MaxZoomWidth
        {
            // The default is 1; together with MinZoomWidth this bounds how wide the window can
            // get, and the two values are not checked against each other here.
            get { return (double)this.GetValue(XamZoomSlider.MaxZoomWidthProperty); }
            set { this.SetValue(XamZoomSlider.MaxZoomWidthProperty, value); }
        }
        /// <summary>Gets or sets the minimum zoom width.</summary>
        public double MinZoomWidth
        {
            // The default is 0.00001; it is forwarded as is, so a value larger than MaxZoomWidth
            // is left for the engine to resolve.
            get { return (double)this.GetValue(XamZoomSlider.MinZoomWidthProperty); }
            set { this.SetValue(XamZoomSlider.MinZoomWidthProperty, value); }
        }
        /// <summary>Gets or sets the orientation of the slider.</summary>
        public Infragistics.Controls.Navigation.ZoomSliderOrientation Orientation
        {
            // The public enum value is cast to the engine's own ZoomSliderOrientation in the
            // callback, so the two enums must keep matching numeric values.
            get { return (Infragistics.Controls.Navigation.ZoomSliderOrientation)this.GetValue(XamZoomSlider.OrientationProperty); }
            set { this.SetValue(XamZoomSlider.OrientationProperty, value); }
        }
        /// <summary>Gets or sets the duration of pan transitions in milliseconds.</summary>
        public int PanTransitionDuration
        {
            // Counted in milliseconds with a default of 500; the int is passed to the engine
            // unchanged, so zero or negative values are not filtered here.
            get { return (int)this.GetValue(XamZoomSlider.PanTransitionDurationProperty); }
            set { this.SetValue(XamZoomSlider.PanTransitionDurationProperty, value); }
        }
        /// <summary>Gets or sets the brush of the range thumb.</summary>
        public System.Windows.Media.Brush RangeThumbBrush
        {
            get { return (System.Windows.Media.Brush)this.GetValue(XamZoomSlider.RangeThumbBrushProperty); }
            set { this.SetValue(XamZoomSlider.RangeThumbBrushProperty, value); }
        }
        /// <summary>Gets or sets the outline of the range thumb.</summary>
        public System.Windows.Media.Brush RangeThumbOutline
        {
            get { return (System.Windows.Media.Brush)this.GetValue(XamZoomSlider.RangeThumbOutlineProperty); }
            set { this.SetValue(XamZoomSlider.RangeThumbOutlineProperty, value); }
        }
        /// <summary>Gets or sets the ridges brush of the range thumb.</summary>
        public System.Windows.Media.Brush RangeThumbRidgesBrush
        {
            get { return (System.Windows.Media.Brush)this.GetValue(XamZoomSlider.RangeThumbRidgesBrushProperty); }
            set { this.SetValue(XamZoomSlider.RangeThumbRidgesBrushProperty, value); }
        }
        /// <summary>Gets or sets the stroke thickness of the range thumb.</summary>
        public double RangeThumbStrokeThickness
        {
            get { return (double)this.GetValue(XamZoomSlider.RangeThumbStrokeThicknessProperty); }
            set { this.SetValue(XamZoomSlider.RangeThumbStrokeThicknessProperty, value); }
        }
        /// <summary>Gets or sets the start inset.</summary>
        public double StartInset
        {
            get { return (double)this.GetValue(XamZoomSlider.StartInsetProperty); }
            set { this.SetValue(XamZoomSlider.StartInsetProperty, value); }
        }
        /// <summary>Gets or sets the end inset of the track.</summary>
        public double TrackEndInset
        {
            get { return (double)this.GetValue(XamZoomSlider.TrackEndInsetProperty); }
            set { this.SetValue(XamZoomSlider.TrackEndInsetProperty, value); }
        }
        /// <summary>Gets or sets the start inset of the track.</summary>
        public double TrackStartInset
        {
            get { return (double)this.GetValue(XamZoomSlider.TrackStartInsetProperty); }
            set { this.SetValue(XamZoomSlider.TrackStartInsetProperty, value); }
        }
        /// <summary>Gets or sets the current view window.</summary>
        public System.Windows.Rect WindowRect
        {
            // The default is Rect(0, 0, 1, 1), which covers the whole range. Both directions sync,
            // so a value set by the engine comes back through SetCurrentValue and does not replace
            // a local binding.
            get { return (System.Windows.Rect)this.GetValue(XamZoomSlider.WindowRectProperty); }
            set { this.SetValue(XamZoomSlider.WindowRectProperty, value); }
        }
    }
}
