/*
 * Wraps a Chart3D implementation object in a WPF control and keeps their values in step in both
 * directions. When a public dependency property changes, its callback calls SetInnerProperty,
 * which pushes the value into the implementation. While it does so, it records the property's name
 * in _innerPropertyBeingSet so that the implementation's echo of that same name is ignored.
 * Changes made inside the implementation arrive through its PropertyChanged event.
 * OnImplementation_PropertyChanged copies them into the dependency properties, either through the
 * read-only keys or with SetCurrentValue, and then re-raises them on this control's own
 * PropertyChanged event. The constructor must wire the back-link and the subscription before
 * OnCreateImplementation reads the implementation's axes and hands it this control as its View.
 */
namespace Infragistics.Controls.Charts
{
    using System;
    using System.Collections;
    using System.Collections.Generic;
    using System.ComponentModel;
    using System.Runtime.CompilerServices;
    using System.Windows;
    using System.Windows.Controls;
    using System.Windows.Controls.Primitives;
    using System.Windows.Media;
    
    using Media3D = System.Windows.Media.Media3D;

    public abstract partial class XamChart3D : IWidgetExternalObject
    {
        #region Fields and Constants

        /// <summary>
        /// ActualAspect is registered read-only with a default of (1, 1, 1). Only code that holds
        /// the key can write it, which happens when the implementation reports a new aspect. The
        /// rim-thickness and chart-scale code elsewhere divides or scales by its components.
        /// </summary>
        private static readonly DependencyPropertyKey ActualAspectPropertyKey = DependencyPropertyUtilities.RegisterReadOnly("ActualAspect", typeof(Media3D.Vector3D), typeof(XamChart3D), new Media3D.Vector3D(1.0, 1.0, 1.0));
        /// <summary>
        /// The default backingfield for the ActualAspect property.
        /// </summary>
        public static readonly DependencyProperty ActualAspectProperty = ActualAspectPropertyKey.DependencyProperty;


        /// <summary>
        /// The three actual-axis properties start as null and are filled from the implementation in
        /// OnCreateImplementation. Unlike XAxis, YAxis and ZAxis, they have no change callback, so
        /// writing them never reaches the implementation.
        /// </summary>
        private static readonly DependencyPropertyKey ActualXAxisPropertyKey = DependencyPropertyUtilities.RegisterReadOnly("ActualXAxis", typeof(SurfaceChartAxis), typeof(XamChart3D), null);
        /// <summary>
        /// The default backingfield for the ActualXAxis property.
        /// </summary>
        public static readonly DependencyProperty ActualXAxisProperty = ActualXAxisPropertyKey.DependencyProperty;


        private static readonly DependencyPropertyKey ActualYAxisPropertyKey = DependencyPropertyUtilities.RegisterReadOnly("ActualYAxis", typeof(SurfaceChartAxis), typeof(XamChart3D), null);
        /// <summary>
        /// The default backingfield for the ActualYAxis property.
        /// </summary>
        public static readonly DependencyProperty ActualYAxisProperty = ActualYAxisPropertyKey.DependencyProperty;


        private static readonly DependencyPropertyKey ActualZAxisPropertyKey = DependencyPropertyUtilities.RegisterReadOnly("ActualZAxis", typeof(SurfaceChartAxis), typeof(XamChart3D), null);
        /// <summary>
        /// The default backingfield for the ActualZAxis property.
        /// </summary>
        public static readonly DependencyProperty ActualZAxisProperty = ActualZAxisPropertyKey.DependencyProperty;


        /// <summary>
        /// The default backingfield for the Aspect property.
        /// </summary>
        public static readonly DependencyProperty AspectProperty = DependencyPropertyUtilities.Register("Aspect", typeof(Media3D.Vector3D), typeof(XamChart3D), new Media3D.Vector3D(0.0, 0.0, 0.0),
            (object d, DependencyPropertyChangedEventArgs e) => SetInnerProperty<XamChart3D>((XamChart3D)d, e.NewValue, (c, v) => c.Implementation.Aspect = (Media3D.Vector3D)v, "Aspect"));


        /// <summary>
        /// The default backingfield for the CrosshairBrush property.
        /// </summary>
        public static readonly DependencyProperty CrosshairBrushProperty = DependencyPropertyUtilities.Register("CrosshairBrush", typeof(System.Windows.Media.Brush), typeof(XamChart3D), null,
            (object d, DependencyPropertyChangedEventArgs e) => SetInnerProperty<XamChart3D>((XamChart3D)d, e.NewValue, (c, v) => c.Implementation.CrosshairBrush = (System.Windows.Media.Brush)v, "CrosshairBrush"));


        /// <summary>
        /// The default backingfield for the CrosshairThickness property.
        /// </summary>
        public static readonly DependencyProperty CrosshairThicknessProperty = DependencyPropertyUtilities.Register("CrosshairThickness", typeof(double), typeof(XamChart3D), 1.0,
            (object d, DependencyPropertyChangedEventArgs e) => SetInnerProperty<XamChart3D>((XamChart3D)d, e.NewValue, (c, v) => c.Implementation.CrosshairThickness = (double)v, "CrosshairThickness"));


        /// <summary>
        /// The default backingfield for the CubeMaterial property.
        /// </summary>
        public static readonly DependencyProperty CubeMaterialProperty = DependencyPropertyUtilities.Register("CubeMaterial", typeof(Media3D.Material), typeof(XamChart3D), null,
            (object d, DependencyPropertyChangedEventArgs e) => SetInnerProperty<XamChart3D>((XamChart3D)d, e.NewValue, (c, v) => c.Implementation.CubeMaterial = (Media3D.Material)v, "CubeMaterial"));


        /// <summary>
        /// The default backingfield for the ItemsSource property.
        /// </summary>
        public static readonly DependencyProperty ItemsSourceProperty = DependencyPropertyUtilities.Register("ItemsSource", typeof(IEnumerable), typeof(XamChart3D), null,
            (object d, DependencyPropertyChangedEventArgs e) => SetInnerProperty<XamChart3D>((XamChart3D)d, e.NewValue, (c, v) => c.Implementation.ItemsSource = (IEnumerable)v, "ItemsSource"));


        /// <summary>
        /// The default backingfield for the LightDirection property.
        /// </summary>
        public static readonly DependencyProperty LightDirectionProperty = DependencyPropertyUtilities.Register("LightDirection", typeof(Media3D.Vector3D), typeof(XamChart3D), new Media3D.Vector3D(0.0, 0.0, -1.0),
            (object d, DependencyPropertyChangedEventArgs e) => SetInnerProperty<XamChart3D>((XamChart3D)d, e.NewValue, (c, v) => c.Implementation.LightDirection = (Media3D.Vector3D)v, "LightDirection"));


        /// <summary>
        /// The default backingfield for the LightIntensity property.
        /// </summary>
        public static readonly DependencyProperty LightIntensityProperty = DependencyPropertyUtilities.Register("LightIntensity", typeof(double), typeof(XamChart3D), 0.5,
            (object d, DependencyPropertyChangedEventArgs e) => SetInnerProperty<XamChart3D>((XamChart3D)d, e.NewValue, (c, v) => c.Implementation.LightIntensity = (double)v, "LightIntensity"));


        /// <summary>
        /// The default backingfield for the Perspective property.
        /// </summary>
        public static readonly DependencyProperty PerspectiveProperty = DependencyPropertyUtilities.Register("Perspective", typeof(double), typeof(XamChart3D), 0.5,
            (object d, DependencyPropertyChangedEventArgs e) => SetInnerProperty<XamChart3D>((XamChart3D)d, e.NewValue, (c, v) => c.Implementation.Perspective = (double)v, "Perspective"));


        /// <summary>
        /// The default backingfield for the Rotation property.
        /// </summary>
        public static readonly DependencyProperty RotationProperty = DependencyPropertyUtilities.Register("Rotation", typeof(Media3D.Rotation3D), typeof(XamChart3D), null,
            (object d, DependencyPropertyChangedEventArgs e) => SetInnerProperty<XamChart3D>((XamChart3D)d, e.NewValue, (c, v) => c.Implementation.Rotation = (Media3D.Rotation3D)v, "Rotation"));


        /// <summary>
        /// The default backingfield for the Scale property.
        /// </summary>
        public static readonly DependencyProperty ScaleProperty = DependencyPropertyUtilities.Register("Scale", typeof(double), typeof(XamChart3D), 0.8,
            (object d, DependencyPropertyChangedEventArgs e) => SetInnerProperty<XamChart3D>((XamChart3D)d, e.NewValue, (c, v) => c.Implementation.Scale = (double)v, "Scale"));


        /// <summary>
        /// The default backingfield for the XAxis property.
        /// </summary>
        public static readonly DependencyProperty XAxisProperty = DependencyPropertyUtilities.Register("XAxis", typeof(SurfaceChartAxis), typeof(XamChart3D), null,
            (object d, DependencyPropertyChangedEventArgs e) => SetInnerProperty<XamChart3D>((XamChart3D)d, e.NewValue, (c, v) => c.Implementation.XAxis = (SurfaceChartAxis)v, "XAxis"));


        /// <summary>
        /// The default backingfield for the YAxis property.
        /// </summary>
        public static readonly DependencyProperty YAxisProperty = DependencyPropertyUtilities.Register("YAxis", typeof(SurfaceChartAxis), typeof(XamChart3D), null,
            (object d, DependencyPropertyChangedEventArgs e) => SetInnerProperty<XamChart3D>((XamChart3D)d, e.NewValue, (c, v) => c.Implementation.YAxis = (SurfaceChartAxis)v, "YAxis"));


        /// <summary>
        /// The default backingfield for the ZAxis property.
        /// </summary>
        public static readonly DependencyProperty ZAxisProperty = DependencyPropertyUtilities.Register("ZAxis", typeof(SurfaceChartAxis), typeof(XamChart3D), null,
            (object d, DependencyPropertyChangedEventArgs e) => SetInnerProperty<XamChart3D>((XamChart3D)d, e.NewValue, (c, v) => c.Implementation.ZAxis = (SurfaceChartAxis)v, "ZAxis"));


        /// <summary>
        /// Set once, in the constructor. Every dependency-property callback writes through this
        /// object, and every read in OnImplementation_PropertyChanged comes from it.
        /// </summary>
        internal readonly Chart3D _implementation;

        /// <summary>
        /// Holds the name of the property that SetInnerProperty is currently pushing into the
        /// implementation, or null. OnImplementation_PropertyChangedImpl drops notifications with
        /// this name so that a value does not bounce back.
        /// </summary>
        protected string _innerPropertyBeingSet;
        /// <summary>
        /// Backing delegate for the custom PropertyChanged event accessors; OnPropertyChanged
        /// invokes it.
        /// </summary>
        private PropertyChangedEventHandler _propertyChanged;

        static XamChart3D()
        {

            // Overriding the default style key makes WPF apply the theme style keyed by
            // XamChart3D. That style supplies the named template parts that OnApplyTemplate looks
            // up.
            FrameworkElement.DefaultStyleKeyProperty.OverrideMetadata(typeof(XamChart3D), new FrameworkPropertyMetadata(typeof(XamChart3D)));
        }

        #endregion 

        #region Constructors

        internal XamChart3D(Chart3D impl)
        {
            // The back-link comes first, so the implementation can reach this control from any
            // notification it raises once the subscription below is in place.
            this._implementation = impl;
            this._implementation.ExternalObject = this;
            // The implementation is only observed if it implements INotifyPropertyChanged.
            // Otherwise, changes made inside it never flow back into this control's dependency
            // properties.
            INotifyPropertyChanged notifier = this._implementation as INotifyPropertyChanged;
            if (notifier != null)
            {
                notifier.PropertyChanged += this.OnImplementation_PropertyChangedImpl;
            }
            // This runs inside the constructor, before any template is applied, so Viewport,
            // ChartModel and the other template parts are still null at this point.
            this.OnCreateImplementation();
        }
        #endregion //Constructors

        #region Properties
        #region Public Properties

        /// <summary>
        /// Returns the actual proportions of the axes.
        /// </summary>
        public Media3D.Vector3D ActualAspect
        {
            get
            {
                return (Media3D.Vector3D)this.GetValue(ActualAspectProperty);
            }
            // The private setter is used by OnCreateImplementation.
            // OnImplementation_PropertyChanged writes through the key directly instead.
            private set
            {
                this.SetValue(ActualAspectPropertyKey, value);
            }
        }


        /// <summary>
        /// Returns the actual SurfaceChartAxis used for the X axis.
        /// </summary>
        public SurfaceChartAxis ActualXAxis
        {
            get
            {
                return (SurfaceChartAxis)this.GetValue(ActualXAxisProperty);
            }
            private set
            {
                this.SetValue(ActualXAxisPropertyKey, value);
            }
        }


        /// <summary>
        /// Returns the actual SurfaceChartAxis used for the Y axis.
        /// </summary>
        public SurfaceChartAxis ActualYAxis
        {
            get
            {
                return (SurfaceChartAxis)this.GetValue(ActualYAxisProperty);
            }
            private set
            {
                this.SetValue(ActualYAxisPropertyKey, value);
            }
        }


        /// <summary>
        /// Returns the actual SurfaceChartAxis used for the Z axis.
        /// </summary>
        public SurfaceChartAxis ActualZAxis
        {
            get
            {
                return (SurfaceChartAxis)this.GetValue(ActualZAxisProperty);
            }
            private set
            {
                this.SetValue(ActualZAxisPropertyKey, value);
            }
        }


        /// <summary>
        /// Obtains or changes the relative proportions of the axes.
        /// </summary>
        public Media3D.Vector3D Aspect
        {
            get
            {
                return (Media3D.Vector3D)this.GetValue(AspectProperty);
            }
            set
            {
                this.SetValue(AspectProperty, value);
            }
        }


        /// <summary>
        /// Obtains or changes a Brush for the crosshairs axes.
        /// </summary>
        public Brush CrosshairBrush
        {
            get
            {
                return (Brush)this.GetValue(CrosshairBrushProperty);
            }
            set
            {
                this.SetValue(CrosshairBrushProperty, value);
            }
        }


        /// <summary>
        /// Obtains or changes the width of the crosshairs.
        /// </summary>
        public double CrosshairThickness
        {
            get
            {
                return (double)this.GetValue(CrosshairThicknessProperty);
            }
            set
            {
                this.SetValue(CrosshairThicknessProperty, value);
            }
        }


        /// <summary>
        /// Obtains or changes the material used when drawing the sides of the cube.
        /// </summary>
        public Media3D.Material CubeMaterial
        {
            get
            {
                return (Media3D.Material)this.GetValue(CubeMaterialProperty);
            }
            set
            {
                this.SetValue(CubeMaterialProperty, value);
            }
        }


        internal Chart3D Implementation
        {
            get
            {
                return this._implementation;
            }
        }


        /// <summary>
        /// Obtains or changes the data source of the chart.
        /// </summary>
        public IEnumerable ItemsSource
        {
            get
            {
                return (IEnumerable)this.GetValue(ItemsSourceProperty);
            }
            set
            {
                this.SetValue(ItemsSourceProperty, value);
            }
        }

        /// <summary>
        /// Returns the wrapped Chart3D, pairing with the ExternalObject link that the constructor
        /// sets on it.
        /// </summary>
        object IWidgetExternalObject.InternalObject
        {
            get { return this.Implementation; }
        }

        /// <summary>
        /// Obtains or changes the direction of the light used when lighting the chart.
        /// </summary>
        public Media3D.Vector3D LightDirection
        {
            get
            {
                return (Media3D.Vector3D)this.GetValue(LightDirectionProperty);
            }
            set
            {
                this.SetValue(LightDirectionProperty, value);
            }
        }


        /// <summary>
        /// Obtains or changes the intensity of the light used when lighting the chart.
        /// </summary>
        public double LightIntensity
        {
            get
            {
                return (double)this.GetValue(LightIntensityProperty);
            }
            set
            {
                this.SetValue(LightIntensityProperty, value);
            }
        }


        /// <summary>
        /// Obtains or changes the perspective distortion of the chart on a scale from zero to one.
        /// </summary>
        public double Perspective
        {
            get
            {
                return (double)this.GetValue(PerspectiveProperty);
            }
            set
            {
                this.SetValue(PerspectiveProperty, value);
            }
        }


        /// <summary>
        /// Obtains or changes the orientation of the chart in 3D space.
        /// </summary>
        public Media3D.Rotation3D Rotation
        {
            get
            {
                return (Media3D.Rotation3D)this.GetValue(RotationProperty);
            }
            set
            {
                this.SetValue(RotationProperty, value);
            }
        }


        /// <summary>
        /// Obtains or changes the zoom scale of the chart.
        /// </summary>
        public double Scale
        {
            get
            {
                return (double)this.GetValue(ScaleProperty);
            }
            set
            {
                this.SetValue(ScaleProperty, value);
            }
        }


        /// <summary>
        /// X Axis
        /// </summary>
        public SurfaceChartAxis XAxis
        {
            get
            {
                return (SurfaceChartAxis)this.GetValue(XAxisProperty);
            }
            set
            {
                this.SetValue(XAxisProperty, value);
            }
        }


        /// <summary>
        /// Y Axis
        /// </summary>
        public SurfaceChartAxis YAxis
        {
            get
            {
                return (SurfaceChartAxis)this.GetValue(YAxisProperty);
            }
            set
            {
                this.SetValue(YAxisProperty, value);
            }
        }


        /// <summary>
        /// Z Axis
        /// </summary>
        public SurfaceChartAxis ZAxis
        {
            get
            {
                return (SurfaceChartAxis)this.GetValue(ZAxisProperty);
            }
            set
            {
                this.SetValue(ZAxisProperty, value);
            }
        }

        #endregion Public Properties

        #endregion //Properties

        #region Methods

        #region Private/Internal Methods

        
        private void OnCreateImplementation()
        {
            // Copies the axes the implementation already created, so the read-only properties are
            // non-null before anything binds to them.
            this.ActualXAxis = Implementation.ActualXAxis;
            this.ActualYAxis = Implementation.ActualYAxis;
            this.ActualZAxis = Implementation.ActualZAxis;

            // Setting View lets the implementation call back through IChart3DView, for example to
            // RefreshAxes or RefreshCamera, whenever its state changes.
            Implementation.View = this;
            // Adding the axes as logical children puts them in this control's logical tree. The
            // LogicalChildren override lists the same three, and IChart3DView.OnAxisUpdated swaps
            // them when an axis is replaced.
            this.AddLogicalChild(ActualXAxis);
            this.AddLogicalChild(ActualYAxis);
            this.AddLogicalChild(ActualZAxis);

            // Puts the control into one state in each of the CommonStates, DraggingStates and
            // FocusStates groups, with false so that no transition animation plays.
            VisualStateManager.GoToState(this, NormalStateName, false);
            VisualStateManager.GoToState(this, IdleStateName, false);
            VisualStateManager.GoToState(this, UnfocusedStateName, false);

            // An all-NaN quaternion marks "no trackball rotation captured yet". MoveTrackball
            // compares Trackball against it and, on a match, seeds Trackball from the current
            // Rotation.
            this.DefaultQuaternion = new Media3D.Quaternion(double.NaN, double.NaN, double.NaN, double.NaN);
            this.Trackball = DefaultQuaternion;
            // The camera looks down negative Z with positive Y up. RefreshCamera only uses these
            // two vectors when it has to create a new PerspectiveCamera.
            this.LookDirection = new Media3D.Vector3D(0, 0, -1);
            this.UpDirection = new Media3D.Vector3D(0, 1, 0);

            // Derives the per-axis rim sizes from the current ActualAspect. With the default (1,
            // 1, 1) and a RimThickness of 0.015, each rim size is 0.015.
            this.UpdateActualRimThickness();
        }

        
        private void OnImplementation_PropertyChangedImpl(object sender, PropertyChangedEventArgs e)
        {
            // Skips the notification only when its name matches the property being pushed right
            // now. Other names raised during the same set still pass, for example an ActualAspect
            // change caused by setting Aspect.
            if (this._innerPropertyBeingSet != null && e.PropertyName == this._innerPropertyBeingSet)
            {
                return;
            }

            this.OnImplementation_PropertyChanged(e.PropertyName);
        }

        
        /// <summary>
        /// A null or empty name means the implementation changed in some unspecified way, so every
        /// property is re-read. A specific name refreshes only that property. Unknown names are
        /// ignored by the first switch but still reach OnImplementation_PropertyChangedInternal.
        /// </summary>
        internal virtual void OnImplementation_PropertyChanged(string propertyName)
        {
            if (String.IsNullOrEmpty(propertyName))
            {
                // Read-only properties can only be written through their keys. SetValue with a key
                // cannot affect the writable properties below.
                this.SetValue(XamChart3D.ActualAspectPropertyKey, this.Implementation.ActualAspect);
                this.SetValue(XamChart3D.ActualXAxisPropertyKey, this.Implementation.ActualXAxis);
                this.SetValue(XamChart3D.ActualYAxisPropertyKey, this.Implementation.ActualYAxis);
                this.SetValue(XamChart3D.ActualZAxisPropertyKey, this.Implementation.ActualZAxis);
                // SetCurrentValue changes the effective value without replacing a binding or local
                // value the user set. When the value differs, the property's callback runs and
                // goes through SetInnerProperty. The implementation then receives its own value
                // back with the echo filter active.
                this.SetCurrentValue(XamChart3D.AspectProperty, this.Implementation.Aspect);
                this.SetCurrentValue(XamChart3D.CrosshairBrushProperty, this.Implementation.CrosshairBrush);
                this.SetCurrentValue(XamChart3D.CrosshairThicknessProperty, this.Implementation.CrosshairThickness);
                this.SetCurrentValue(XamChart3D.CubeMaterialProperty, this.Implementation.CubeMaterial);
                this.SetCurrentValue(XamChart3D.ItemsSourceProperty, this.Implementation.ItemsSource);
                this.SetCurrentValue(XamChart3D.LightDirectionProperty, this.Implementation.LightDirection);
                this.SetCurrentValue(XamChart3D.LightIntensityProperty, this.Implementation.LightIntensity);
                this.SetCurrentValue(XamChart3D.PerspectiveProperty, this.Implementation.Perspective);
                this.SetCurrentValue(XamChart3D.RotationProperty, this.Implementation.Rotation);
                this.SetCurrentValue(XamChart3D.ScaleProperty, this.Implementation.Scale);
                this.SetCurrentValue(XamChart3D.XAxisProperty, this.Implementation.XAxis);
                this.SetCurrentValue(XamChart3D.YAxisProperty, this.Implementation.YAxis);
                this.SetCurrentValue(XamChart3D.ZAxisProperty, this.Implementation.ZAxis);
            }
            else
            { 
                switch (propertyName)
                {
                    case "ActualAspect":
                        this.SetValue(XamChart3D.ActualAspectPropertyKey, this.Implementation.ActualAspect);
                        break;
                    case "ActualXAxis":
                        this.SetValue(XamChart3D.ActualXAxisPropertyKey, this.Implementation.ActualXAxis);
                        break;
                    case "ActualYAxis":
                        this.SetValue(XamChart3D.ActualYAxisPropertyKey, this.Implementation.ActualYAxis);
                        break;
                    case "ActualZAxis":
                        this.SetValue(XamChart3D.ActualZAxisPropertyKey, this.Implementation.ActualZAxis);
                        break;
                    case "Aspect":
                        this.SetCurrentValue(XamChart3D.AspectProperty, this.Implementation.Aspect);
                        break;
                    case "CrosshairBrush":
                        this.SetCurrentValue(XamChart3D.CrosshairBrushProperty, this.Implementation.CrosshairBrush);
                        break;
                    case "CrosshairThickness":
                        this.SetCurrentValue(XamChart3D.CrosshairThicknessProperty, this.Implementation.CrosshairThickness);
                        break;
                    case "CubeMaterial":
                        this.SetCurrentValue(XamChart3D.CubeMaterialProperty, this.Implementation.CubeMaterial);
                        break;
                    case "ItemsSource":
                        this.SetCurrentValue(XamChart3D.ItemsSourceProperty, this.Implementation.ItemsSource);
                        break;
                    case "LightDirection":
                        this.SetCurrentValue(XamChart3D.LightDirectionProperty, this.Implementation.LightDirection);
                        break;
                    case "LightIntensity":
                        this.SetCurrentValue(XamChart3D.LightIntensityProperty, this.Implementation.LightIntensity);
                        break;
                    case "Perspective":
                        this.SetCurrentValue(XamChart3D.PerspectiveProperty, this.Implementation.Perspective);
                        break;
                    case "Rotation":
                        this.SetCurrentValue(XamChart3D.RotationProperty, this.Implementation.Rotation);
                        break;
                    case "Scale":
                        this.SetCurrentValue(XamChart3D.ScaleProperty, this.Implementation.Scale);
                        break;
                    case "XAxis":
                        this.SetCurrentValue(XamChart3D.XAxisProperty, this.Implementation.XAxis);
                        break;
                    case "YAxis":
                        this.SetCurrentValue(XamChart3D.YAxisProperty, this.Implementation.YAxis);
                        break;
                    case "ZAxis":
                        this.SetCurrentValue(XamChart3D.ZAxisProperty, this.Implementation.ZAxis);
                        break;
                }
            }


            // Runs the extra reactions, such as the rim and axis refresh on ActualAspect, after
            // the dependency properties already hold the new values, so those reactions read
            // current data.
            this.OnImplementation_PropertyChangedInternal(propertyName);
            if (String.IsNullOrEmpty(propertyName))
            {
                // Re-raises an empty name, which INotifyPropertyChanged listeners treat as "all
                // properties changed", and stops so that no single-name event follows.
                OnPropertyChanged("");
                return;
            }

            // Only the seventeen names mirrored above are forwarded to this control's listeners.
            // Any other implementation property name is not re-raised.
            switch (propertyName)
            {
                case "ActualAspect":
                case "ActualXAxis":
                case "ActualYAxis":
                case "ActualZAxis":
                case "Aspect":
                case "CrosshairBrush":
                case "CrosshairThickness":
                case "CubeMaterial":
                case "ItemsSource":
                case "LightDirection":
                case "LightIntensity":
                case "Perspective":
                case "Rotation":
                case "Scale":
                case "XAxis":
                case "YAxis":
                case "ZAxis":
                    OnPropertyChanged(propertyName);
                    break;
            }
        }

        
        private void OnImplementation_PropertyChangedInternal(string propertyName)
        {
            if (propertyName == "ActualAspect")
            {
                this.UpdateActualRimThickness();
                this.RefreshAxes();
            }
        }

        
        /// <summary>
        /// Sets a CLR property on an XamChart3D without raising the Framework 
        /// change notification. The property must be a DependencyProperty on 
        /// the XamChart3D. This should be called when setting the property 
        /// in response to a change notification from the object; otherwise 
        /// the change would echo back.
        /// </summary>
        
        internal static void SetInnerProperty<T>(T d, object newValue, Action<T, object> setter, string propertyName) where T : XamChart3D
        {
            // The previous name is saved and restored rather than cleared, so a nested
            // SetInnerProperty call leaves the outer name in place. For example, setting Scale
            // stores "Scale", and a "Scale" echo from the implementation is dropped while it
            // lasts.
            string currentPropertyBeingSet = d._innerPropertyBeingSet;
            d._innerPropertyBeingSet = propertyName;
            try
            {
                setter(d, newValue);
            }
            finally
            {
                // Restoring in finally keeps the filter from staying stuck on a name if the setter
                // throws. A stuck name would silently drop later real changes of that property.
                d._innerPropertyBeingSet = currentPropertyBeingSet;
            }
        }
        #endregion //Private/Internal Methods

        #endregion //Methods

        #region Event raising and OnXXX methods
        #region Public and Internal Members
        /// <summary>
        /// Raised when a value is changed on the Implementation.
        /// </summary>
        
        public event PropertyChangedEventHandler PropertyChanged
        {
            // The event stores handlers in _propertyChanged instead of a field-like event, so
            // OnPropertyChanged and derived classes raise it through a single path.
            add { this._propertyChanged += value; }
            remove { this._propertyChanged -= value; }
        }
        #endregion //Public and Internal Members

        #region Protected Members
        /// <summary>
        /// Called when a value is changed on the Implementation.
        /// </summary>
        /// <param name="propertyName">Name of the property that changed.</param>
        protected virtual void OnPropertyChanged(string propertyName)
        {
            // The null check makes raising a no-op when nobody has subscribed.
            if (this._propertyChanged != null)
                this._propertyChanged(this, new PropertyChangedEventArgs(propertyName));
        }
        #endregion //Protected Members
        #endregion //Event raising and OnXXX methods
    }
}
