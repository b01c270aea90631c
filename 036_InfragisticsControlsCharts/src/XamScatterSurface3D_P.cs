/*
 * Declares the chart's data and appearance dependency properties and keeps them in two-way step
 * with a ScatterSurface3D implementation object. A value set on the control goes through its
 * change callback to XamChart3D.SetInnerProperty, together with a setter for the implementation
 * property of the same name. When the implementation reports a change,
 * OnImplementation_PropertyChanged copies its value back and raises OnPropertyChanged for that
 * name. The constructors create the implementation object, hand it to the base chart, and then
 * create the marker list used by the drawing code.
 */
namespace Infragistics.Controls.Charts
{
	public partial class XamScatterSurface3D : Infragistics.Controls.Charts.XamChart3D
	{
		#region Members

		#region ActualSeriesMaterial
		private static readonly System.Windows.DependencyPropertyKey ActualSeriesMaterialPropertyKey =
				Infragistics.DependencyPropertyUtilities.RegisterReadOnly("ActualSeriesMaterial", typeof(System.Windows.Media.Media3D.Material), typeof(XamScatterSurface3D), null, null);
	
		/// <summary>
		/// Identifies the <see cref="ActualSeriesMaterial"/> dependency property.
		/// </summary>
		public static readonly System.Windows.DependencyProperty ActualSeriesMaterialProperty = ActualSeriesMaterialPropertyKey.DependencyProperty;
		/// <summary>
		/// Gets the value of the <see cref="ActualSeriesMaterial"/> property.
		/// </summary>
		public System.Windows.Media.Media3D.Material ActualSeriesMaterial
		{
			// Registered read-only with no default or callback. Only this class writes it, through
			// the private setter from InitializeSeriesMaterial or through the key during
			// implementation sync.
			get
			{
				return  (System.Windows.Media.Media3D.Material)this.GetValue(ActualSeriesMaterialProperty);
			}
			private set { this.SetValue(ActualSeriesMaterialPropertyKey, value); }
		}
		#endregion //ActualSeriesMaterial
        #region FloorMaterial

		/// <summary>
		/// Identifies the <see cref="FloorMaterial"/> dependency property
		/// </summary>
		public static readonly System.Windows.DependencyProperty FloorMaterialProperty = Infragistics.DependencyPropertyUtilities.Register("FloorMaterial",  
            typeof(System.Windows.Media.Media3D.Material), 
			typeof(Infragistics.Controls.Charts.XamScatterSurface3D), 
			(System.Windows.Media.Media3D.Material)null,
			(d, e) => Infragistics.Controls.Charts.XamChart3D.SetInnerProperty((Infragistics.Controls.Charts.XamScatterSurface3D)d, e.NewValue, (c, v) => c.Implementation.FloorMaterial = (System.Windows.Media.Media3D.Material)v, "FloorMaterial"));

		/// <summary>
		/// Gets or sets the FloorMaterial value.
		/// </summary>
		public System.Windows.Media.Media3D.Material FloorMaterial
		{
			// Forwarded to Implementation.FloorMaterial. The same name is matched in
			// OnPropertyUpdated, which chooses the projection face again.
			get { return (System.Windows.Media.Media3D.Material)this.GetValue(XamScatterSurface3D.FloorMaterialProperty); }
			set { this.SetValue(XamScatterSurface3D.FloorMaterialProperty, value); }
		}
		#endregion //FloorMaterial
        #region Implementation

        internal Infragistics.Controls.Charts.ScatterSurface3D Implementation
        {
            // Casts the base field to ScatterSurface3D. Both constructors hand a ScatterSurface3D
            // to the base, which this cast depends on.
            get
            {
                return (Infragistics.Controls.Charts.ScatterSurface3D)this._implementation;
            }
        }
        #endregion //Implementation
        #region NormalizeTriangulation

		/// <summary>
		/// Identifies the <see cref="NormalizeTriangulation"/> dependency property
		/// </summary>
		public static readonly System.Windows.DependencyProperty NormalizeTriangulationProperty = Infragistics.DependencyPropertyUtilities.Register("NormalizeTriangulation",  
            typeof(bool), 
			typeof(Infragistics.Controls.Charts.XamScatterSurface3D), 
			false,
			(d, e) => Infragistics.Controls.Charts.XamChart3D.SetInnerProperty((Infragistics.Controls.Charts.XamScatterSurface3D)d, e.NewValue, (c, v) => c.Implementation.NormalizeTriangulation = (bool)v, "NormalizeTriangulation"));

		/// <summary>
		/// Gets or sets the NormalizeTriangulation value.
		/// </summary>
		public bool NormalizeTriangulation
		{
			// Defaults to false and is only forwarded to the implementation, whose Triangulation
			// is what RefreshSeriesMesh draws.
			get { return (bool)this.GetValue(XamScatterSurface3D.NormalizeTriangulationProperty); }
			set { this.SetValue(XamScatterSurface3D.NormalizeTriangulationProperty, value); }
		}
		#endregion //NormalizeTriangulation
        #region SamplingThreshold

		/// <summary>
		/// Identifies the <see cref="SamplingThreshold"/> dependency property
		/// </summary>
		public static readonly System.Windows.DependencyProperty SamplingThresholdProperty = Infragistics.DependencyPropertyUtilities.Register("SamplingThreshold",  
            typeof(int), 
			typeof(Infragistics.Controls.Charts.XamScatterSurface3D), 
			10000,
			(d, e) => Infragistics.Controls.Charts.XamChart3D.SetInnerProperty((Infragistics.Controls.Charts.XamScatterSurface3D)d, e.NewValue, (c, v) => c.Implementation.SamplingThreshold = (int)v, "SamplingThreshold"));

		/// <summary>
		/// Gets or sets the SamplingThreshold value.
		/// </summary>
		public int SamplingThreshold
		{
			// An integer defaulting to 10000, forwarded unchanged. The control's own drawing code
			// never reads it.
			get { return (int)this.GetValue(XamScatterSurface3D.SamplingThresholdProperty); }
			set { this.SetValue(XamScatterSurface3D.SamplingThresholdProperty, value); }
		}
		#endregion //SamplingThreshold
        #region SeriesColorInterpolation

		/// <summary>
		/// Identifies the <see cref="SeriesColorInterpolation"/> dependency property
		/// </summary>
		public static readonly System.Windows.DependencyProperty SeriesColorInterpolationProperty = Infragistics.DependencyPropertyUtilities.Register("SeriesColorInterpolation",  
            typeof(Infragistics.Controls.Charts.SeriesColorPaletteInterpolation), 
			typeof(Infragistics.Controls.Charts.XamScatterSurface3D), 
			Infragistics.Controls.Charts.SeriesColorPaletteInterpolation.ARGB,
			(d, e) => Infragistics.Controls.Charts.XamChart3D.SetInnerProperty((Infragistics.Controls.Charts.XamScatterSurface3D)d, e.NewValue, (c, v) => c.Implementation.SeriesColorInterpolation = (Infragistics.Controls.Charts.SeriesColorPaletteInterpolation)v, "SeriesColorInterpolation"));

		/// <summary>
		/// Gets or sets the SeriesColorInterpolation value.
		/// </summary>
		public Infragistics.Controls.Charts.SeriesColorPaletteInterpolation SeriesColorInterpolation
		{
			// Defaults to ARGB and is only forwarded to the implementation.
			get { return (Infragistics.Controls.Charts.SeriesColorPaletteInterpolation)this.GetValue(XamScatterSurface3D.SeriesColorInterpolationProperty); }
			set { this.SetValue(XamScatterSurface3D.SeriesColorInterpolationProperty, value); }
		}
		#endregion //SeriesColorInterpolation
        #region SeriesColors

		/// <summary>
		/// Identifies the <see cref="SeriesColors"/> dependency property
		/// </summary>
		public static readonly System.Windows.DependencyProperty SeriesColorsProperty = Infragistics.DependencyPropertyUtilities.Register("SeriesColors",  
            typeof(Infragistics.Controls.Charts.ColorCollection), 
			typeof(Infragistics.Controls.Charts.XamScatterSurface3D), 
			(Infragistics.Controls.Charts.ColorCollection)null,
			(d, e) => Infragistics.Controls.Charts.XamChart3D.SetInnerProperty((Infragistics.Controls.Charts.XamScatterSurface3D)d, e.NewValue, (c, v) => c.Implementation.SeriesColors = (Infragistics.Controls.Charts.ColorCollection)v, "SeriesColors"));

		/// <summary>
		/// Gets or sets the SeriesColors value.
		/// </summary>
		public Infragistics.Controls.Charts.ColorCollection SeriesColors
		{
			// Defaults to null and is only forwarded to the implementation.
			get { return (Infragistics.Controls.Charts.ColorCollection)this.GetValue(XamScatterSurface3D.SeriesColorsProperty); }
			set { this.SetValue(XamScatterSurface3D.SeriesColorsProperty, value); }
		}
		#endregion //SeriesColors
        #region SeriesMaterial

		/// <summary>
		/// Identifies the <see cref="SeriesMaterial"/> dependency property
		/// </summary>
		public static readonly System.Windows.DependencyProperty SeriesMaterialProperty = Infragistics.DependencyPropertyUtilities.Register("SeriesMaterial",  
            typeof(System.Windows.Media.Media3D.Material), 
			typeof(Infragistics.Controls.Charts.XamScatterSurface3D), 
			(System.Windows.Media.Media3D.Material)null,
			(d, e) => Infragistics.Controls.Charts.XamChart3D.SetInnerProperty((Infragistics.Controls.Charts.XamScatterSurface3D)d, e.NewValue, (c, v) => c.Implementation.SeriesMaterial = (System.Windows.Media.Media3D.Material)v, "SeriesMaterial"));

		/// <summary>
		/// Gets or sets the SeriesMaterial value.
		/// </summary>
		public System.Windows.Media.Media3D.Material SeriesMaterial
		{
			// A non-null value switches the drawing code to image mode: RefreshMaterial removes
			// the ramp brushes, and RefreshSeriesMesh writes (x, 1 - z) texture coordinates. The
			// value enters the material group only when InitializeSeriesMaterial runs.
			get { return (System.Windows.Media.Media3D.Material)this.GetValue(XamScatterSurface3D.SeriesMaterialProperty); }
			set { this.SetValue(XamScatterSurface3D.SeriesMaterialProperty, value); }
		}
		#endregion //SeriesMaterial
        #region Shininess

		/// <summary>
		/// Identifies the <see cref="Shininess"/> dependency property
		/// </summary>
		public static readonly System.Windows.DependencyProperty ShininessProperty = Infragistics.DependencyPropertyUtilities.Register("Shininess",  
            typeof(double), 
			typeof(Infragistics.Controls.Charts.XamScatterSurface3D), 
			0.5D,
			(d, e) => Infragistics.Controls.Charts.XamChart3D.SetInnerProperty((Infragistics.Controls.Charts.XamScatterSurface3D)d, e.NewValue, (c, v) => c.Implementation.Shininess = (double)v, "Shininess"));

		/// <summary>
		/// Gets or sets the Shininess value.
		/// </summary>
		public double Shininess
		{
			// Defaults to 0.5. Any double is accepted here, and RefreshMaterial clamps it to [0,
			// 1] when building the specular layer.
			get { return (double)this.GetValue(XamScatterSurface3D.ShininessProperty); }
			set { this.SetValue(XamScatterSurface3D.ShininessProperty, value); }
		}
		#endregion //Shininess
        #region ShowFloorProjection

		/// <summary>
		/// Identifies the <see cref="ShowFloorProjection"/> dependency property
		/// </summary>
		public static readonly System.Windows.DependencyProperty ShowFloorProjectionProperty = Infragistics.DependencyPropertyUtilities.Register("ShowFloorProjection",  
            typeof(bool), 
			typeof(Infragistics.Controls.Charts.XamScatterSurface3D), 
			true,
			(d, e) => Infragistics.Controls.Charts.XamChart3D.SetInnerProperty((Infragistics.Controls.Charts.XamScatterSurface3D)d, e.NewValue, (c, v) => c.Implementation.ShowFloorProjection = (bool)v, "ShowFloorProjection"));

		/// <summary>
		/// Gets or sets the ShowFloorProjection value.
		/// </summary>
		public bool ShowFloorProjection
		{
			// Defaults to true, in which case RefreshSeriesProjection flattens the series mesh
			// itself onto the floor; false shows a plain unit square instead.
			get { return (bool)this.GetValue(XamScatterSurface3D.ShowFloorProjectionProperty); }
			set { this.SetValue(XamScatterSurface3D.ShowFloorProjectionProperty, value); }
		}
		#endregion //ShowFloorProjection
        #region WireframeMaterial

		/// <summary>
		/// Identifies the <see cref="WireframeMaterial"/> dependency property
		/// </summary>
		public static readonly System.Windows.DependencyProperty WireframeMaterialProperty = Infragistics.DependencyPropertyUtilities.Register("WireframeMaterial",  
            typeof(System.Windows.Media.Media3D.Material), 
			typeof(Infragistics.Controls.Charts.XamScatterSurface3D), 
			(System.Windows.Media.Media3D.Material)null,
			(d, e) => Infragistics.Controls.Charts.XamChart3D.SetInnerProperty((Infragistics.Controls.Charts.XamScatterSurface3D)d, e.NewValue, (c, v) => c.Implementation.WireframeMaterial = (System.Windows.Media.Media3D.Material)v, "WireframeMaterial"));

		/// <summary>
		/// Gets or sets the WireframeMaterial value.
		/// </summary>
		public System.Windows.Media.Media3D.Material WireframeMaterial
		{
			// Defaults to null, and RefreshWireframe draws no wireframe while it is null, even
			// though WireframeThickness defaults to 0.002.
			get { return (System.Windows.Media.Media3D.Material)this.GetValue(XamScatterSurface3D.WireframeMaterialProperty); }
			set { this.SetValue(XamScatterSurface3D.WireframeMaterialProperty, value); }
		}
		#endregion //WireframeMaterial
        #region WireframeThickness

		/// <summary>
		/// Identifies the <see cref="WireframeThickness"/> dependency property
		/// </summary>
		public static readonly System.Windows.DependencyProperty WireframeThicknessProperty = Infragistics.DependencyPropertyUtilities.Register("WireframeThickness",  
            typeof(double), 
			typeof(Infragistics.Controls.Charts.XamScatterSurface3D), 
			0.002D,
			(d, e) => Infragistics.Controls.Charts.XamChart3D.SetInnerProperty((Infragistics.Controls.Charts.XamScatterSurface3D)d, e.NewValue, (c, v) => c.Implementation.WireframeThickness = (double)v, "WireframeThickness"));

		/// <summary>
		/// Gets or sets the WireframeThickness value.
		/// </summary>
		public double WireframeThickness
		{
			// Used as the edge radius. Exactly 0 hides the wireframe, and negative values are
			// clamped to a radius of 0.
			get { return (double)this.GetValue(XamScatterSurface3D.WireframeThicknessProperty); }
			set { this.SetValue(XamScatterSurface3D.WireframeThicknessProperty, value); }
		}
		#endregion //WireframeThickness
        #region XMemberPath

		/// <summary>
		/// Identifies the <see cref="XMemberPath"/> dependency property
		/// </summary>
		public static readonly System.Windows.DependencyProperty XMemberPathProperty = Infragistics.DependencyPropertyUtilities.Register("XMemberPath",  
            typeof(string), 
			typeof(Infragistics.Controls.Charts.XamScatterSurface3D), 
			(string)null,
			(d, e) => Infragistics.Controls.Charts.XamChart3D.SetInnerProperty((Infragistics.Controls.Charts.XamScatterSurface3D)d, e.NewValue, (c, v) => c.Implementation.XMemberPath = (string)v, "XMemberPath"));

		/// <summary>
		/// Gets or sets the XMemberPath value.
		/// </summary>
		public string XMemberPath
		{
			// The three member paths default to null and are only forwarded. The X, Y and Z
			// columns that RefreshSeriesMesh and RefreshMarker read come from the implementation.
			get { return (string)this.GetValue(XamScatterSurface3D.XMemberPathProperty); }
			set { this.SetValue(XamScatterSurface3D.XMemberPathProperty, value); }
		}
		#endregion //XMemberPath
        #region YMemberPath

		/// <summary>
		/// Identifies the <see cref="YMemberPath"/> dependency property
		/// </summary>
		public static readonly System.Windows.DependencyProperty YMemberPathProperty = Infragistics.DependencyPropertyUtilities.Register("YMemberPath",  
            typeof(string), 
			typeof(Infragistics.Controls.Charts.XamScatterSurface3D), 
			(string)null,
			(d, e) => Infragistics.Controls.Charts.XamChart3D.SetInnerProperty((Infragistics.Controls.Charts.XamScatterSurface3D)d, e.NewValue, (c, v) => c.Implementation.YMemberPath = (string)v, "YMemberPath"));

		/// <summary>
		/// Gets or sets the YMemberPath value.
		/// </summary>
		public string YMemberPath
		{
			get { return (string)this.GetValue(XamScatterSurface3D.YMemberPathProperty); }
			set { this.SetValue(XamScatterSurface3D.YMemberPathProperty, value); }
		}
		#endregion //YMemberPath
        #region ZMemberPath

		/// <summary>
		/// Identifies the <see cref="ZMemberPath"/> dependency property
		/// </summary>
		public static readonly System.Windows.DependencyProperty ZMemberPathProperty = Infragistics.DependencyPropertyUtilities.Register("ZMemberPath",  
            typeof(string), 
			typeof(Infragistics.Controls.Charts.XamScatterSurface3D), 
			(string)null,
			(d, e) => Infragistics.Controls.Charts.XamChart3D.SetInnerProperty((Infragistics.Controls.Charts.XamScatterSurface3D)d, e.NewValue, (c, v) => c.Implementation.ZMemberPath = (string)v, "ZMemberPath"));

		/// <summary>
		/// Gets or sets the ZMemberPath value.
		/// </summary>
		public string ZMemberPath
		{
			get { return (string)this.GetValue(XamScatterSurface3D.ZMemberPathProperty); }
			set { this.SetValue(XamScatterSurface3D.ZMemberPathProperty, value); }
		}
		#endregion //ZMemberPath
		#endregion //Members

		#region Constructor
		/// <summary>
		/// Initializes an instance of the XamScatterSurface3D class.
		/// </summary>
		public XamScatterSurface3D() : this(new Infragistics.Controls.Charts.ScatterSurface3D())
		{
		}
		/// <summary>
		/// OnCreateImplementation runs after the base constructor. RefreshMarkers iterates Markers
		/// without a null check, so the list has to exist before any refresh.
		/// </summary>
		internal XamScatterSurface3D(Infragistics.Controls.Charts.ScatterSurface3D impl)
			:
			base(impl)
		{
            this.OnCreateImplementation();

		}
		#endregion //Constructor



		#region Infrastructure
        
        #region OnCreateImplementation
        private void OnCreateImplementation()
        {
			// License validation runs on every construction, before the marker list is created.
			Infragistics.Windows.Utilities.ValidateLicense(typeof(Infragistics.Controls.Charts.XamScatterSurface3D), this);

			// The list is created once; afterwards RefreshMarkers only clears or resizes it.
			this.Markers = new System.Collections.Generic.List<System.Windows.Media.Media3D.Viewport2DVisual3D>();
        }
        #endregion //OnCreateImplementation

		#region OnImplementation_PropertyChanged
		internal override void OnImplementation_PropertyChanged(string propertyName)
		{
			// A null or empty name means any mirrored value may have changed, so all fourteen are
			// copied back; a specific name copies only that one.
			if (string.IsNullOrEmpty(propertyName))
			{
				// ActualSeriesMaterial is read-only, so it needs SetValue with the key. The others
				// use SetCurrentValue, which changes the effective value without replacing a
				// binding or other value source set on the control.
				this.SetValue(ActualSeriesMaterialPropertyKey, this.Implementation.ActualSeriesMaterial);
				this.SetCurrentValue(FloorMaterialProperty, this.Implementation.FloorMaterial);
				this.SetCurrentValue(NormalizeTriangulationProperty, this.Implementation.NormalizeTriangulation);
				this.SetCurrentValue(SamplingThresholdProperty, this.Implementation.SamplingThreshold);
				this.SetCurrentValue(SeriesColorInterpolationProperty, this.Implementation.SeriesColorInterpolation);
				this.SetCurrentValue(SeriesColorsProperty, this.Implementation.SeriesColors);
				this.SetCurrentValue(SeriesMaterialProperty, this.Implementation.SeriesMaterial);
				this.SetCurrentValue(ShininessProperty, this.Implementation.Shininess);
				this.SetCurrentValue(ShowFloorProjectionProperty, this.Implementation.ShowFloorProjection);
				this.SetCurrentValue(WireframeMaterialProperty, this.Implementation.WireframeMaterial);
				this.SetCurrentValue(WireframeThicknessProperty, this.Implementation.WireframeThickness);
				this.SetCurrentValue(XMemberPathProperty, this.Implementation.XMemberPath);
				this.SetCurrentValue(YMemberPathProperty, this.Implementation.YMemberPath);
				this.SetCurrentValue(ZMemberPathProperty, this.Implementation.ZMemberPath);
		    }
			else
			{
				switch(propertyName)
				{
					// Names of properties not mirrored here change nothing before the base call.
					default:
						break;
					case "ActualSeriesMaterial":
						// The series model's materials are bound to this property, so a new
						// implementation material reaches the surface through this write.
						this.SetValue(ActualSeriesMaterialPropertyKey, this.Implementation.ActualSeriesMaterial);
						break;
					case "FloorMaterial":
						this.SetCurrentValue(FloorMaterialProperty, this.Implementation.FloorMaterial);
						break;
					case "NormalizeTriangulation":
						this.SetCurrentValue(NormalizeTriangulationProperty, this.Implementation.NormalizeTriangulation);
						break;
					case "SamplingThreshold":
						this.SetCurrentValue(SamplingThresholdProperty, this.Implementation.SamplingThreshold);
						break;
					case "SeriesColorInterpolation":
						this.SetCurrentValue(SeriesColorInterpolationProperty, this.Implementation.SeriesColorInterpolation);
						break;
					case "SeriesColors":
						this.SetCurrentValue(SeriesColorsProperty, this.Implementation.SeriesColors);
						break;
					case "SeriesMaterial":
						this.SetCurrentValue(SeriesMaterialProperty, this.Implementation.SeriesMaterial);
						break;
					case "Shininess":
						this.SetCurrentValue(ShininessProperty, this.Implementation.Shininess);
						break;
					case "ShowFloorProjection":
						this.SetCurrentValue(ShowFloorProjectionProperty, this.Implementation.ShowFloorProjection);
						break;
					case "WireframeMaterial":
						this.SetCurrentValue(WireframeMaterialProperty, this.Implementation.WireframeMaterial);
						break;
					case "WireframeThickness":
						this.SetCurrentValue(WireframeThicknessProperty, this.Implementation.WireframeThickness);
						break;
					case "XMemberPath":
						this.SetCurrentValue(XMemberPathProperty, this.Implementation.XMemberPath);
						break;
					case "YMemberPath":
						this.SetCurrentValue(YMemberPathProperty, this.Implementation.YMemberPath);
						break;
					case "ZMemberPath":
						this.SetCurrentValue(ZMemberPathProperty, this.Implementation.ZMemberPath);
						break;
				}
			}
			// The base chart handles its own properties after these values are in place.
			base.OnImplementation_PropertyChanged(propertyName);

			// OnPropertyChanged is raised only for a specific mirrored name. A null or empty name
			// matches no case, so a full resync raises nothing here.
			switch (propertyName)
			{
				case "ActualSeriesMaterial":
				case "FloorMaterial":
				case "NormalizeTriangulation":
				case "SamplingThreshold":
				case "SeriesColorInterpolation":
				case "SeriesColors":
				case "SeriesMaterial":
				case "Shininess":
				case "ShowFloorProjection":
				case "WireframeMaterial":
				case "WireframeThickness":
				case "XMemberPath":
				case "YMemberPath":
				case "ZMemberPath":
					this.OnPropertyChanged(propertyName);
					break;
			}
		}
		#endregion //OnImplementation_PropertyChanged
    
        #endregion //Infrastructure
	}
}
