/*
 * Builds and refreshes the WPF 3D scene for a scatter surface chart. OnApplyTemplate creates the
 * series, wireframe, crosshair and floor projection GeometryModel3D objects once ChartModel
 * exists. The view interface members then rebuild those models from the implementation object's
 * triangulation, axes and X, Y and Z columns. RefreshSeriesMesh writes three separate vertices per
 * triangle scaled into the unit cube, and then has RefreshWireframe trace edges from that mesh.
 * The series material is a five-layer MaterialGroup that RefreshMaterial updates by slot index, so
 * InitializeSeriesMaterial has to run first. Point markers are Viewport2DVisual3D objects, one per
 * item, placed by copying the chart transform. Pick hit-tests the viewport and maps a hit back to
 * axis values.
 */
using System;

namespace Infragistics.Controls.Charts
{
	public partial class XamScatterSurface3D : Infragistics.Controls.Charts.XamChart3D, IScatterSurface3DView, IChart3DView
	{
		#region Members

        #region PointMarkerTemplate
	
		/// <summary>
		/// The same string names the dependency property, travels as the name in
		/// PropertyChangedEventArgs, and is matched in OnPropertyUpdated, which sends a change of
		/// this property to RefreshMarkers to rebuild every marker's ContentPresenter.
		/// </summary>
		private const string PointMarkerTemplatePropertyName = "PointMarkerTemplate";
	
		/// <summary>
		/// Identifies the <see cref="PointMarkerTemplate"/> dependency property.
		/// </summary>
		public static readonly System.Windows.DependencyProperty PointMarkerTemplateProperty = System.Windows.DependencyProperty.Register(PointMarkerTemplatePropertyName, typeof(System.Windows.DataTemplate), typeof(XamScatterSurface3D), new System.Windows.PropertyMetadata(
			(System.Windows.DataTemplate)null, (o, e) =>
			{
				((XamScatterSurface3D)o).OnPropertyUpdated(new global::Infragistics.Controls.PropertyChangedEventArgs<System.Windows.DataTemplate>(PointMarkerTemplatePropertyName, e.OldValue as System.Windows.DataTemplate, e.NewValue as System.Windows.DataTemplate));
			}));
		#endregion //PointMarkerTemplate

        #region PointMarkerMesh
	
		/// <summary>
		/// RefreshMarkers binds each marker's Geometry through a Binding built from this string, so
		/// it has to stay equal to the CLR property name. Pick also compares the hit mesh with this
		/// value to recognise a marker hit.
		/// </summary>
		private const string PointMarkerMeshPropertyName = "PointMarkerMesh";
	
		/// <summary>
		/// Identifies the <see cref="PointMarkerMesh"/> dependency property.
		/// </summary>
		public static readonly System.Windows.DependencyProperty PointMarkerMeshProperty = System.Windows.DependencyProperty.Register(PointMarkerMeshPropertyName, typeof(System.Windows.Media.Media3D.MeshGeometry3D), typeof(XamScatterSurface3D), new System.Windows.PropertyMetadata(
			(System.Windows.Media.Media3D.MeshGeometry3D)null, (o, e) =>
			{
				((XamScatterSurface3D)o).OnPropertyUpdated(new global::Infragistics.Controls.PropertyChangedEventArgs<System.Windows.Media.Media3D.MeshGeometry3D>(PointMarkerMeshPropertyName, e.OldValue as System.Windows.Media.Media3D.MeshGeometry3D, e.NewValue as System.Windows.Media.Media3D.MeshGeometry3D));
			}));
		#endregion //PointMarkerMesh

        #region PointMarkerMaterial
	
		/// <summary>
		/// Markers bind their Material through this name in the same way. While the value is null,
		/// RefreshMarkers returns at once, so markers are neither added, updated nor removed.
		/// </summary>
		private const string PointMarkerMaterialPropertyName = "PointMarkerMaterial";
	
		/// <summary>
		/// Identifies the <see cref="PointMarkerMaterial"/> dependency property.
		/// </summary>
		public static readonly System.Windows.DependencyProperty PointMarkerMaterialProperty = System.Windows.DependencyProperty.Register(PointMarkerMaterialPropertyName, typeof(System.Windows.Media.Media3D.Material), typeof(XamScatterSurface3D), new System.Windows.PropertyMetadata(
			(System.Windows.Media.Media3D.Material)null, (o, e) =>
			{
				((XamScatterSurface3D)o).OnPropertyUpdated(new global::Infragistics.Controls.PropertyChangedEventArgs<System.Windows.Media.Media3D.Material>(PointMarkerMaterialPropertyName, e.OldValue as System.Windows.Media.Media3D.Material, e.NewValue as System.Windows.Media.Media3D.Material));
			}));
		#endregion //PointMarkerMaterial
        #region ShowPointMarkers
	
		/// <summary>
		/// Defaults to false, so no markers exist until this is turned on and a PointMarkerMaterial
		/// is set.
		/// </summary>
		private const string ShowPointMarkersPropertyName = "ShowPointMarkers";
	
		/// <summary>
		/// Identifies the <see cref="ShowPointMarkers"/> dependency property.
		/// </summary>
		public static readonly System.Windows.DependencyProperty ShowPointMarkersProperty = System.Windows.DependencyProperty.Register(ShowPointMarkersPropertyName, typeof(bool), typeof(XamScatterSurface3D), new System.Windows.PropertyMetadata(
			(bool)false, (o, e) =>
			{
				((XamScatterSurface3D)o).OnPropertyUpdated(new global::Infragistics.Controls.PropertyChangedEventArgs<bool>(ShowPointMarkersPropertyName, (bool)e.OldValue, (bool)e.NewValue));
			}));
		#endregion //ShowPointMarkers
		#endregion //Members

		#region Ctor
		static XamScatterSurface3D()
		{
			// Overriding the default style key makes the control look up a style keyed by its own
			// type rather than the base chart's. The theme manager registration is done once per
			// type here.
			System.Windows.FrameworkElement.DefaultStyleKeyProperty.OverrideMetadata(typeof(XamScatterSurface3D), new System.Windows.FrameworkPropertyMetadata(typeof(XamScatterSurface3D)));
			Infragistics.Themes.ThemeManager.RegisterControl(typeof(XamScatterSurface3D));
		}
		#endregion //Ctor

		#region Overrides

		#region OnApplyTemplate

		/// <summary>
		/// Called when [apply template].
		/// </summary>
		public override void OnApplyTemplate()
		{
			// ChartModel is read only after the base call. If it is still null, none of the models
			// below are created, and every refresh method in this class returns early on its own
			// null check.
			base.OnApplyTemplate();   
			
			if (this.ChartModel != null)
			{
				// Material and BackMaterial both bind to ActualSeriesMaterial, so triangles are
				// drawn with the same layers whichever winding faces the camera.
				this.SeriesModel = new System.Windows.Media.Media3D.GeometryModel3D { Geometry = new System.Windows.Media.Media3D.MeshGeometry3D() };
				System.Windows.Data.BindingOperations.SetBinding(this.SeriesModel, System.Windows.Media.Media3D.GeometryModel3D.MaterialProperty, new System.Windows.Data.Binding("ActualSeriesMaterial") { Source = this });
				System.Windows.Data.BindingOperations.SetBinding(this.SeriesModel, System.Windows.Media.Media3D.GeometryModel3D.BackMaterialProperty, new System.Windows.Data.Binding("ActualSeriesMaterial") { Source = this });

				// The geometry starts empty. RefreshWireframe replaces it wholesale, or sets it to
				// null when no wireframe is wanted.
				this.SeriesWireframeModel = new System.Windows.Media.Media3D.GeometryModel3D { Geometry = new System.Windows.Media.Media3D.MeshGeometry3D() };
				System.Windows.Data.BindingOperations.SetBinding(this.SeriesWireframeModel, System.Windows.Media.Media3D.GeometryModel3D.MaterialProperty, new System.Windows.Data.Binding("WireframeMaterial") { Source = this });

				var material = new System.Windows.Media.Media3D.DiffuseMaterial();
				// The crosshair gets its own DiffuseMaterial whose Brush follows CrosshairBrush.
				// Pick ignores hits on this model, so the crosshair never hides the surface from
				// picking.
				System.Windows.Data.BindingOperations.SetBinding(material, System.Windows.Media.Media3D.DiffuseMaterial.BrushProperty, new System.Windows.Data.Binding("CrosshairBrush") { Source = this });
				this.CrosshairModel = new System.Windows.Media.Media3D.GeometryModel3D { Geometry = new System.Windows.Media.Media3D.MeshGeometry3D(), Material = material };

				// Has to run before RefreshMaterial below, which reads the five layers of
				// ActualSeriesMaterial by index and would find no MaterialGroup otherwise.
				this.InitializeSeriesMaterial();

				this.ChartModel.Children.Add(this.SeriesModel);
				this.ChartModel.Children.Add(this.SeriesWireframeModel);
				this.ChartModel.Children.Add(this.CrosshairModel);

				// A Z scale of 0 about the center (0, 0, 0.0001) maps every z to 0.0001. This
				// flattens whatever geometry the model shows onto a sheet just above the floor; a
				// vertex at (0.3, 0.6, 0.8) is drawn at (0.3, 0.6, 0.0001).
				this.SeriesProjectionModel = new System.Windows.Media.Media3D.GeometryModel3D { Transform = new System.Windows.Media.Media3D.ScaleTransform3D(1, 1, 0, 0, 0, 0.0001) };
				this.RefreshProjectionMaterial();
				// When ShowFloorProjection is true, this shares the still empty series mesh
				// object. RefreshSeriesMesh refills that same MeshGeometry3D in place, so the
				// projection follows each later rebuild without being refreshed again.
				this.RefreshSeriesProjection();
				this.ChartModel.Children.Add(this.SeriesProjectionModel);               

				this.RefreshMaterial();
				// Rebuilding the mesh also rebuilds the wireframe, so no separate wireframe call
				// is needed here.
				this.RefreshSeriesMesh();
			}
		}
		#endregion //OnApplyTemplate

		#region RefreshAxes
		/// <inheritdoc />
		public override void RefreshAxes()
		{
			base.RefreshAxes();
			// Axis inversion decides which face of the projection carries the floor material, so
			// the face is chosen again after every axis refresh.
			this.RefreshProjectionMaterial();
		} 
		#endregion //RefreshAxes

		#region RefreshProjectionMaterial
		private void RefreshProjectionMaterial()
		{
			if (this.SeriesProjectionModel != null)
			{
				// The condition is an exclusive or. If exactly one of the X and Y axes is
				// inverted, FloorMaterial goes on the back face only. If neither or both are
				// inverted, or either axis is missing, it goes on the front face only. For
				// example, X inverted and Y not gives BackMaterial; inverting Y as well gives
				// Material again.
				if (this.ActualXAxis != null && this.ActualYAxis != null &&
					(this.ActualXAxis.IsInverted && !this.ActualYAxis.IsInverted ||
					!this.ActualXAxis.IsInverted && this.ActualYAxis.IsInverted))
				{
					this.SeriesProjectionModel.BackMaterial = this.FloorMaterial;
					this.SeriesProjectionModel.Material = null;
				}
				else
				{
					this.SeriesProjectionModel.BackMaterial = null;
					this.SeriesProjectionModel.Material = this.FloorMaterial;
				}
			}
		} 
		#endregion //RefreshProjectionMaterial   
     
		#endregion //Overrides

		#region IScatterSurface3DView Membners

		#region InitializeSeriesMaterial
		/// <summary>
		/// The interface members only forward to private methods, so the view interface can trigger
		/// each refresh without the methods being public on the control.
		/// </summary>
		void IScatterSurface3DView.InitializeSeriesMaterial()
		{
			this.InitializeSeriesMaterial();
		}

		private void InitializeSeriesMaterial()
		{
			// Returns when there is no series model yet, that is, before OnApplyTemplate has found
			// a ChartModel.
			if (this.SeriesModel == null) 
				return;
			
			// The slot order is a contract with RefreshMaterial: 0 is SeriesMaterial or a blank
			// diffuse layer, 1 the value ramp, 2 the contour ramp, 3 the specular layer and 4 the
			// crosshair ramp. Slot 0 takes SeriesMaterial as it is when this runs, so a later
			// change to SeriesMaterial shows only after this runs again.
			var materialGroup = new System.Windows.Media.Media3D.MaterialGroup();
			materialGroup.Children.Add(this.SeriesMaterial ?? new System.Windows.Media.Media3D.DiffuseMaterial());
			materialGroup.Children.Add(new System.Windows.Media.Media3D.DiffuseMaterial());
			materialGroup.Children.Add(new System.Windows.Media.Media3D.DiffuseMaterial() { Brush = this.ContourRamp, Color = System.Windows.Media.Colors.White });
			materialGroup.Children.Add(new System.Windows.Media.Media3D.SpecularMaterial());
			materialGroup.Children.Add(new System.Windows.Media.Media3D.DiffuseMaterial());
			// The series model's Material and BackMaterial are bound to this property, so
			// assigning it is what puts the new group on the surface.
			this.ActualSeriesMaterial = materialGroup;
		} 
		#endregion //InitializeSeriesMaterial

		#region RefreshSeriesProjection
		void IScatterSurface3DView.RefreshSeriesProjection()
		{
			this.RefreshSeriesProjection();
		}

		internal void RefreshSeriesProjection()
		{
			if (this.SeriesProjectionModel == null) 
				return;

			if (this.SeriesProjectionModel != null)
			{
				// With projection on, the projection model reuses the series mesh object itself,
				// so its shape is the surface flattened by the zero Z scale. With projection off,
				// a single unit square built by MeshUtil.Face covers the whole floor instead.
				if (this.ShowFloorProjection)
				{
					this.SeriesProjectionModel.Geometry = this.SeriesModel.Geometry;
				}
				else
				{
					var mesh = new System.Windows.Media.Media3D.MeshGeometry3D();
					Infragistics.Controls.Charts.MeshUtil.Face(
						mesh,
						new System.Windows.Media.Media3D.Point3D(0, 1, 0),
						new System.Windows.Media.Media3D.Point3D(0, 0, 0),
						new System.Windows.Media.Media3D.Point3D(1, 0, 0),
						new System.Windows.Media.Media3D.Point3D(1, 1, 0)
					);

					this.SeriesProjectionModel.Geometry = mesh;
				}
			}
		} 
		#endregion //RefreshSeriesProjection

		#region RefreshMaterial
		void IScatterSurface3DView.RefreshMaterial()
		{
			this.RefreshMaterial();
		}

		private void RefreshMaterial()
		{
			// Returns before the template is applied. After that, it assumes SeriesModel.Material
			// holds the five-child group from InitializeSeriesMaterial, because the slots are read
			// by index.
			if (this.SeriesModel == null) 
				return;

			var materialGroup = this.SeriesModel.Material as System.Windows.Media.Media3D.MaterialGroup;
			var valueRamp = materialGroup.Children[1] as System.Windows.Media.Media3D.DiffuseMaterial;
			var contourRamp = materialGroup.Children[2] as System.Windows.Media.Media3D.DiffuseMaterial;
			var specular = materialGroup.Children[3] as System.Windows.Media.Media3D.SpecularMaterial;
			var crosshair = materialGroup.Children[4] as System.Windows.Media.Media3D.DiffuseMaterial;

			// With a SeriesMaterial, the ramp layers get no brush and slot 0 colours the surface.
			// Without one, the value and contour ramps are laid over the blank slot 0 and read
			// through the height-based texture coordinates set in RefreshSeriesMesh.
			valueRamp.Brush = (this.SeriesMaterial != null) ? null : this.ValueRamp;
			contourRamp.Brush = (this.SeriesMaterial != null) ? null : this.ContourRamp;
			// Shininess is clamped to [0, 1] and sets both the opacity of the white specular brush
			// and a SpecularPower that moves linearly from 32 at 0 to 4 at 1. The default 0.5
			// gives opacity 0.5 and power 16 + 2 = 18; a value of 3.0 is clamped to 1 and gives
			// power 4.
			var shininess = Math.Max(0, Math.Min(1, this.Shininess));
			specular.Brush = new System.Windows.Media.SolidColorBrush { Color = System.Windows.Media.Colors.White, Opacity = shininess };
			specular.SpecularPower = 32 * (1 - shininess) + 4 * shininess;
			crosshair.Brush = this.CrosshairRamp;
		} 
		#endregion //RefreshMaterial

		#region RefreshSeriesMesh
		void IScatterSurface3DView.RefreshSeriesMesh()
		{
			this.RefreshSeriesMesh();
		}

		/// <summary>
		/// Inclusive test against the unit cube, the space that all scaled axis values are drawn
		/// in.
		/// </summary>
		private bool InBounds(double x, double y, double z)
		{
			return x >= 0 && x <= 1 && y >= 0 && y <= 1 && z >= 0 && z <= 1;
		}

		private bool InBounds(System.Windows.Media.Media3D.Point3D point)
		{
			return this.InBounds(point.X, point.Y, point.Z);
		}

		private void RefreshSeriesMesh()
		{
			if (this.SeriesModel == null) 
				return;

			// The model is taken out of ChartModel while its collections change and added back at
			// the end, so it always ends up as the last child.
			this.ChartModel.Children.Remove(this.SeriesModel);

			// The existing MeshGeometry3D is cleared and refilled rather than replaced, which
			// keeps the floor projection that shares this object in step.
			var mesh = this.SeriesModel.Geometry as System.Windows.Media.Media3D.MeshGeometry3D;

			var positions = mesh.Positions;
			var normals = mesh.Normals;
			var indices = mesh.TriangleIndices;
			var textureCoordinates = mesh.TextureCoordinates;

			var xa = this.Implementation.ActualXAxis;
			var ya = this.Implementation.ActualYAxis;
			var za = this.Implementation.ActualZAxis;

			positions.Clear();
			normals.Clear();
			indices.Clear();
			textureCoordinates.Clear();

			// Without a triangulation the mesh stays empty, but the model is still put back and an
			// empty wireframe is still built.
			if (this.Implementation.Triangulation != null && this.Implementation.Triangulation.Triangles != null)
			{
				var zMinimum = za.GetScaledValue(this.Implementation.ZColumn.Minimum);
				var zMaximum = za.GetScaledValue(this.Implementation.ZColumn.Maximum);

				for (int i = 0; i < this.Implementation.Triangulation.Triangles.Count; i++)
				{
					// Each triangle holds three row indices into the X, Y and Z columns, and each
					// axis maps its coordinate into the 0..1 range.
					var indexv3 = this.Implementation.Triangulation.Triangles[i].V3;
					var indexv2 = this.Implementation.Triangulation.Triangles[i].V2;
					var indexv1 = this.Implementation.Triangulation.Triangles[i].V1;

					var v3x = xa.GetScaledValue(this.Implementation.XColumn[indexv3]);
					var v2x = xa.GetScaledValue(this.Implementation.XColumn[indexv2]);
					var v1x = xa.GetScaledValue(this.Implementation.XColumn[indexv1]);

					var v3y = ya.GetScaledValue(this.Implementation.YColumn[indexv3]);
					var v2y = ya.GetScaledValue(this.Implementation.YColumn[indexv2]);
					var v1y = ya.GetScaledValue(this.Implementation.YColumn[indexv1]);

					var v3z = za.GetScaledValue(this.Implementation.ZColumn[indexv3]);
					var v2z = za.GetScaledValue(this.Implementation.ZColumn[indexv2]);
					var v1z = za.GetScaledValue(this.Implementation.ZColumn[indexv1]);

					// A triangle is kept when at least one vertex lies inside the unit cube and
					// none of the nine values is NaN; its coordinates are then clamped into the
					// cube. For example, scaled X values 1.2, 0.5 and 0.4 keep the triangle, with
					// 1.2 drawn at 1. A triangle with all three vertices outside is dropped even
					// if it crosses the cube.
					if ((this.InBounds(v3x, v3y, v3z) || this.InBounds(v2x, v2y, v2z) || this.InBounds(v1x, v1y, v1z)) &&
						!Double.IsNaN(v3x) && !Double.IsNaN(v2x) && !Double.IsNaN(v1x) && !Double.IsNaN(v3y) && !Double.IsNaN(v2y) &&
						!Double.IsNaN(v1y) && !Double.IsNaN(v3z) && !Double.IsNaN(v2z) && !Double.IsNaN(v1z))
					{
						v3x = Math.Max(0, Math.Min(1, v3x));
						v2x = Math.Max(0, Math.Min(1, v2x));
						v1x = Math.Max(0, Math.Min(1, v1x));

						v3y = Math.Max(0, Math.Min(1, v3y));
						v2y = Math.Max(0, Math.Min(1, v2y));
						v1y = Math.Max(0, Math.Min(1, v1y));

						v3z = Math.Max(0, Math.Min(1, v3z));
						v2z = Math.Max(0, Math.Min(1, v2z));
						v1z = Math.Max(0, Math.Min(1, v1z));

						var v3 = new System.Windows.Media.Media3D.Point3D(v3x, v3y, v3z);
						var v2 = new System.Windows.Media.Media3D.Point3D(v2x, v2y, v2z);
						var v1 = new System.Windows.Media.Media3D.Point3D(v1x, v1y, v1z);

						// One flat normal, the cross product of two edges, is shared by all three
						// corners. It is not normalised, and since no vertices are shared between
						// triangles, each triangle shades as a flat facet.
						var nrm = System.Windows.Media.Media3D.Vector3D.CrossProduct(v3 - v2, v2 - v1);

						// Every corner gets its own position, and that position's index is added,
						// so triangle index i always equals position index i. Wireframe relies on
						// this when it reads Positions with a counter meant for TriangleIndices.
						indices.Add(positions.Count);
						positions.Add(v3);
						normals.Add(nrm);

						indices.Add(positions.Count);
						positions.Add(v2);
						normals.Add(nrm);

						indices.Add(positions.Count);
						positions.Add(v1);
						normals.Add(nrm);

						// With a SeriesMaterial, the image runs over X along u and over height
						// along v, where v = 1 - z puts the image top at the top of the cube.
						// Without one, u is the scaled height and v is 0, so the colour depends
						// only on height; z = 0.25 samples a quarter of the way along the ramp
						// brushes.
						if (this.SeriesMaterial != null)
						{
							textureCoordinates.Add(new System.Windows.Point(v3.X, 1 - v3z));
							textureCoordinates.Add(new System.Windows.Point(v2.X, 1 - v2z));
							textureCoordinates.Add(new System.Windows.Point(v1.X, 1 - v1z));
						}
						else
						{
							textureCoordinates.Add(new System.Windows.Point(v3z, 0));
							textureCoordinates.Add(new System.Windows.Point(v2z, 0));
							textureCoordinates.Add(new System.Windows.Point(v1z, 0));
						}
					}
				}
			}

			this.ChartModel.Children.Add(this.SeriesModel);
			// The wireframe is always derived from the mesh just built, so it has to follow the
			// mesh rebuild.
			this.RefreshWireframe();
		}
		#endregion //RefreshSeriesMesh

		#region Wireframe
		/// <summary>
		/// Hides the wireframe with a null geometry when WireframeThickness is exactly 0 or
		/// WireframeMaterial is null; otherwise it traces the edges of the current series mesh.
		/// Like the series model, this model is removed and re-added around the change.
		/// </summary>
		private void RefreshWireframe()
		{
            if (this.SeriesWireframeModel == null) 
                return;
			this.ChartModel.Children.Remove(this.SeriesWireframeModel);

			var mesh = this.SeriesModel.Geometry as System.Windows.Media.Media3D.MeshGeometry3D;

			if (this.WireframeThickness == 0.0 || this.WireframeMaterial == null)
				this.SeriesWireframeModel.Geometry = null;
			else            
				this.SeriesWireframeModel.Geometry = this.Wireframe(mesh);
			
			this.ChartModel.Children.Add(this.SeriesWireframeModel);
		}

		private System.Windows.Media.Media3D.MeshGeometry3D Wireframe(System.Windows.Media.Media3D.MeshGeometry3D input)
		{
			if (input == null)
				return null;

			var mesh = new System.Windows.Media.Media3D.MeshGeometry3D();
			var lines = new System.Collections.Generic.HashSet<Tuple<System.Windows.Media.Media3D.Point3D, System.Windows.Media.Media3D.Point3D>>();
			// A negative thickness is treated as a radius of 0.
			var radius = Math.Max(0.0, this.WireframeThickness);

			// Positions are read with the triangle-list counter, which is valid only because
			// RefreshSeriesMesh gives every index its own position. The same set of lines is
			// passed to every UniqueLine call, so it carries state across all edges of the mesh.
			for (int i = 0; i < input.TriangleIndices.Count; i += 3)
			{
				var v1 = input.Positions[i];
				var v2 = input.Positions[i + 1];
				var v3 = input.Positions[i + 2];

				Infragistics.Controls.Charts.MeshUtil.UniqueLine(mesh, v1, v2, radius, lines);
				Infragistics.Controls.Charts.MeshUtil.UniqueLine(mesh, v2, v3, radius, lines);
				Infragistics.Controls.Charts.MeshUtil.UniqueLine(mesh, v3, v1, radius, lines);
			}

			return mesh;
		}
		#endregion //Wireframe

		#endregion //IScatterSurface3DView Membners

		#region Hit Testing

		#region Pick
		/// <inheritdoc />
		protected override Infragistics.Controls.Charts.SurfaceChart3DMouseHit Pick(System.Windows.Point mousePosition)
		{
			var parameters = new System.Windows.Media.PointHitTestParameters(mousePosition);
			System.Windows.Media.Media3D.RayHitTestResult closestResult = null;
			// Every hit under the point is visited, and the one nearest the ray origin is kept,
			// skipping the crosshair model. Returning Continue makes the walk go through all hits.
			System.Windows.Media.VisualTreeHelper.HitTest(this.Viewport, null, (hit) =>
			{
				var rayHit = hit as System.Windows.Media.Media3D.RayHitTestResult;

				if (rayHit != null && rayHit.ModelHit != this.CrosshairModel &&
					(closestResult == null || closestResult.DistanceToRayOrigin > rayHit.DistanceToRayOrigin))
				{
					closestResult = rayHit;
				}

				return System.Windows.Media.HitTestResultBehavior.Continue;
			}, parameters);

			if (closestResult != null)
			{
				var meshResult = closestResult as System.Windows.Media.Media3D.RayMeshGeometry3DHitTestResult;
				// Only the series model or a marker counts. A nearest hit on the floor, the
				// projection, the wireframe or any other model makes the method return null.
				var hit = (meshResult.ModelHit == this.SeriesModel);
				System.Windows.Media.Media3D.Point3D point;

				if (!hit && meshResult.MeshHit == this.PointMarkerMesh)
				{
					hit = true;
					// A marker's hit point is in the marker mesh's own space, so the marker's
					// transform is applied first to bring it into the same space as a surface hit.
					point = meshResult.VisualHit.Transform.Transform(meshResult.PointHit);
				}
				else
				{
					point = meshResult.PointHit;
				}

				if (hit)
				{
					// The inverse chart transform takes the point back into the 0..1 cube that
					// GetScaledValue works in. Each axis then unscales its coordinate into data
					// units.
					if (this.ChartModel.Transform.Inverse != null)
						point = this.ChartModel.Transform.Inverse.Transform(point);

					var mh = new Infragistics.Controls.Charts.SurfaceChart3DMouseHit
					{
						HitScaled = point,
						HitUnscaled = new System.Windows.Media.Media3D.Point3D(
							this.Implementation.ActualXAxis.GetUnscaledValue(point.X),
							this.Implementation.ActualYAxis.GetUnscaledValue(point.Y), 
							this.Implementation.ActualZAxis.GetUnscaledValue(point.Z))
					};

					// Only marker hits carry an item, read from the ContentPresenter that
					// RefreshMarker sets as the marker's visual.
					var marker = meshResult.VisualHit as System.Windows.Media.Media3D.Viewport2DVisual3D;

					if (marker != null)
					{
						var presenter = marker.Visual as System.Windows.Controls.ContentPresenter;

						if (presenter != null)
						{
							mh.Item = presenter.Content;
						}
					}
					return mh;
				}
			}

			return null;
		} 
		#endregion //Pick

		#endregion Hit Testing

		#region Methods 

		#region RefreshChartTransform
		/// <inheritdoc />
		protected override void RefreshChartTransform()
		{
			base.RefreshChartTransform();
			// Markers copy the children of the chart transform rather than inheriting them, so
			// their transforms are rebuilt whenever the chart transform changes.
			this.RefreshMarkers();
		}
		#endregion //RefreshChartTransform

		#region OnPropertyUpdated
		protected internal override void OnPropertyUpdated(System.ComponentModel.PropertyChangedEventArgs e)
		{
			// Base handling runs first. Then a crosshair ramp change rebuilds the material layers,
			// any marker property change rebuilds the markers, and a FloorMaterial change chooses
			// its face on the projection again.
			base.OnPropertyUpdated(e);

			switch (e.PropertyName)
			{
				case CrosshairRampPropertyName:
					this.RefreshMaterial();
					break;
				case XamScatterSurface3D.ShowPointMarkersPropertyName:
				case XamScatterSurface3D.PointMarkerMaterialPropertyName:
				case XamScatterSurface3D.PointMarkerMeshPropertyName:
				case XamScatterSurface3D.PointMarkerTemplatePropertyName:
					this.RefreshMarkers();
					break;
				case "FloorMaterial":
					this.RefreshProjectionMaterial();
					break;
			}
		}
		#endregion //OnPropertyUpdated
		#region ValueRamp

		/// <summary>
		/// Holds the last ramp brush made by RefreshValueRamp. RefreshMaterial copies it into slot
		/// 1 only when it runs, so a new ramp is not shown until then.
		/// </summary>
		private System.Windows.Media.Brush ValueRamp { get; set; }

		private void RefreshValueRamp()
		{
			// The contour ramp is refreshed first. Both methods return without change, keeping
			// their previous brushes, when the Z axis is missing or its actual range is not
			// finite.
			this.RefreshContourRamp();
			var za = this.Implementation.ActualZAxis;
			
			if (za == null || !Chart3D.IsFinite(za.ActualMinimumValue) || !Chart3D.IsFinite(za.ActualMaximumValue))
				return;

			int width = 512;
			int height = 1;
			var visual = new System.Windows.Media.DrawingVisual();
			var dc = visual.RenderOpen();
			var rect = new System.Windows.Rect(0, 0, 1, height);

			// Draws a 512 by 1 bitmap with one column per colour step. Column i gets GetColor(i /
			// 511), so column 0 uses 0, column 511 uses 1 and column 255 uses about 0.499.
			for (int i = 0; i < width; i++)
			{
				var brush = new System.Windows.Media.SolidColorBrush(this.Implementation.GetColor((double)i / (width - 1)));
				rect.X = i;
				dc.DrawRectangle(brush, null, rect);
			}

			dc.Close();
			var bitmap = new System.Windows.Media.Imaging.RenderTargetBitmap(width, height, 0, 0, System.Windows.Media.PixelFormats.Default);
			bitmap.Render(visual);
			this.ValueRamp = new System.Windows.Media.ImageBrush(bitmap) { ViewportUnits = System.Windows.Media.BrushMappingMode.Absolute };
		}
		#endregion //ValueRamp
		#region Markers

		/// <summary>
		/// Holds one Viewport2DVisual3D per item of FastItemsSource, matched by index. The list is
		/// created in OnCreateImplementation and never replaced.
		/// </summary>
		private System.Collections.Generic.List<System.Windows.Media.Media3D.Viewport2DVisual3D> Markers { get; set; }

		private void RefreshMarkers()
		{
			if (this.ChartModel == null)
				return;

			// This check comes before the ShowPointMarkers test, so while PointMarkerMaterial is
			// null, existing markers are left untouched whatever the other properties say.
			if (this.PointMarkerMaterial == null)
				return;

			if (this.ShowPointMarkers == false)
			{
				// Turning markers off removes every marker from the viewport and empties the list.
				foreach (var marker in this.Markers)
				{
					this.Viewport.Children.Remove(marker);
				}

				this.Markers.Clear();
			}
			else
			{
				// The list is trimmed from the end, or grown, until it matches the item count: 5
				// markers for 3 items removes the last two, and 3 markers for 5 items adds two.
				// New markers bind Geometry and Material to this control by property name. Then
				// every marker is refreshed, not only the new ones.
				while (this.Markers.Count > this.Implementation.FastItemsSource.Count)
				{
					this.Viewport.Children.Remove(this.Markers[this.Markers.Count - 1]);
					this.Markers.RemoveAt(this.Markers.Count - 1);
				}

				while (this.Markers.Count < this.Implementation.FastItemsSource.Count)
				{
					var marker = new System.Windows.Media.Media3D.Viewport2DVisual3D();
					
					System.Windows.Data.BindingOperations.SetBinding(marker, System.Windows.Media.Media3D.Viewport2DVisual3D.GeometryProperty, new System.Windows.Data.Binding(Infragistics.Controls.Charts.XamScatterSurface3D.PointMarkerMeshPropertyName) { Source = this });
					System.Windows.Data.BindingOperations.SetBinding(marker, System.Windows.Media.Media3D.Viewport2DVisual3D.MaterialProperty, new System.Windows.Data.Binding(Infragistics.Controls.Charts.XamScatterSurface3D.PointMarkerMaterialPropertyName) { Source = this });

					this.Viewport.Children.Add(marker);
					this.Markers.Add(marker);
				}

				for (int i = 0; i < Markers.Count; i++)
				{
					this.RefreshMarker(i);
				}
			}
		}
		void IScatterSurface3DView.RefreshValueRamp()
		{
			this.RefreshValueRamp();
		}
		void IScatterSurface3DView.RefreshMarkers()
		{
			this.RefreshMarkers();
		}

		private void RefreshMarker(int index)
		{
			// Assumes the chart transform is a Transform3DGroup with at least three children. A
			// Transform3DGroup applies its children in order, so the marker mesh first goes
			// through the inverse of child 2, then has X and Y divided by ActualAspect, then moves
			// to its scaled data point, and finally takes children 0, 1 and 2 of the chart
			// transform. With an aspect of (2, 1), the X scale is 0.5.
			var transform = this.ChartModel.Transform as System.Windows.Media.Media3D.Transform3DGroup;
			var marker = this.Markers[index];
			var group = marker.Transform as System.Windows.Media.Media3D.Transform3DGroup;
			// A new ContentPresenter holding the row's item is made on every refresh and is
			// collapsed when no template is set. It is created even then because Pick reads the
			// item back from it.
			var content = new System.Windows.Controls.ContentPresenter { Content = this.Implementation.FastItemsSource[index], ContentTemplate = this.PointMarkerTemplate };
			marker.Visual = content;
			if (this.PointMarkerTemplate == null)
			{
				content.Visibility = System.Windows.Visibility.Collapsed;
			}

			group = new System.Windows.Media.Media3D.Transform3DGroup();
			marker.Transform = group;

			group.Children.Add((System.Windows.Media.Media3D.Transform3D)transform.Children[2].Inverse);
			group.Children.Add(new System.Windows.Media.Media3D.ScaleTransform3D(1 / this.ActualAspect.X, 1 / this.ActualAspect.Y, 1));

			var xAxis = this.Implementation.ActualXAxis;
			var yAxis = this.Implementation.ActualYAxis;
			var zAxis = this.Implementation.ActualZAxis;

			// Unless all three columns cover this index, no translation is added and the marker
			// stays at the cube origin.
			if (xAxis != null &&
				this.Implementation.XColumn != null && index < this.Implementation.XColumn.Count &&
				this.Implementation.YColumn != null && index < this.Implementation.YColumn.Count &&
				this.Implementation.ZColumn != null && index < this.Implementation.ZColumn.Count )
			{
				var x = xAxis.GetScaledValue(this.Implementation.XColumn[index]);
				var y = yAxis.GetScaledValue(this.Implementation.YColumn[index]);
				var z = zAxis.GetScaledValue(this.Implementation.ZColumn[index]);
				group.Children.Add(new System.Windows.Media.Media3D.TranslateTransform3D(x, y, z));
			}

			group.Children.Add(transform.Children[0]);
			group.Children.Add(transform.Children[1]);
			group.Children.Add(transform.Children[2]);
		}
		void IScatterSurface3DView.RefreshWireframe()
		{
			this.RefreshWireframe();
		}
		#endregion //Markers

		#endregion //Methods

		#region Properties
		/// <summary>
		/// Template for each marker's ContentPresenter; a null template collapses the presenter.
		/// </summary>
		public System.Windows.DataTemplate PointMarkerTemplate
		{
			get
			{
				return this.GetValue(PointMarkerTemplateProperty) as System.Windows.DataTemplate;
			}
			set
			{
				this.SetValue(PointMarkerTemplateProperty, value);
			}
		}

        /// <summary>
        /// Geometry shared by all markers through their bindings.
        /// </summary>
        public System.Windows.Media.Media3D.MeshGeometry3D PointMarkerMesh
		{
			get
			{
				return this.GetValue(PointMarkerMeshProperty) as System.Windows.Media.Media3D.MeshGeometry3D;
			}
			set
			{
				this.SetValue(PointMarkerMeshProperty, value);
			}
		}

        public System.Windows.Media.Media3D.Material PointMarkerMaterial
		{
			get
			{
				return this.GetValue(PointMarkerMaterialProperty) as System.Windows.Media.Media3D.Material;
			}
			set
			{
				this.SetValue(PointMarkerMaterialProperty, value);
			}
		}
		
		public bool ShowPointMarkers
		{
			get
			{
				return (bool)this.GetValue(ShowPointMarkersProperty);
			}
			set
			{
				this.SetValue(ShowPointMarkersProperty, value);
			}
		}
		#endregion //Properties

		#region ExportVisualData

		#region ExportVisualData
		/// <summary>
		/// Exports the visual data.
		/// </summary>
		/// <returns></returns>
		[System.Runtime.CompilerServices.JAVASuppressWidgetMember()]
		public Infragistics.Controls.Charts.VisualData.SurfaceChartVisualData ExportVisualData()
		{
			// Takes a snapshot of the rendered state: chart-wide settings, the series model's
			// materials and mesh collections, and only the material of each marker.
			var data = new Infragistics.Controls.Charts.VisualData.SurfaceChartVisualData();

			data.LightIntensity = this.LightIntensity;
			data.LightDirection = this.LightDirection;
			data.Scale = this.Scale;
			data.Aspect = this.Aspect;
			data.Shininess = this.Shininess;
			data.Perspective = this.Perspective;
			data.FloorMaterial = Infragistics.Controls.Charts.VisualData.VisualDataConverter.ToVisualData(this.FloorMaterial);
			data.WireframeMaterial = Infragistics.Controls.Charts.VisualData.VisualDataConverter.ToVisualData(this.WireframeMaterial);
			data.CubeMaterial = Infragistics.Controls.Charts.VisualData.VisualDataConverter.ToVisualData(this.CubeMaterial);
			data.Rotation = Infragistics.Controls.Charts.VisualData.VisualDataConverter.ToVisualData(this.Rotation);

			// Series data is exported only after OnApplyTemplate has created the series model;
			// before that, the series part keeps whatever SurfaceChartVisualData starts with.
			if (this.SeriesModel != null)
			{
				// This is the five-layer group, not SeriesMaterial itself.
				data.Series.Material = Infragistics.Controls.Charts.VisualData.VisualDataConverter.ToVisualData(this.SeriesModel.Material);
				data.Series.BackMaterial = Infragistics.Controls.Charts.VisualData.VisualDataConverter.ToVisualData(this.SeriesModel.BackMaterial);

				var mesh = this.SeriesModel.Geometry as System.Windows.Media.Media3D.MeshGeometry3D;

				if (mesh != null)
				{
					data.Series.Mesh.TextureCoordinates = Infragistics.Controls.Charts.VisualData.VisualDataConverter.ToVisualData(mesh.TextureCoordinates);
					data.Series.Mesh.TriangleIndices = Infragistics.Controls.Charts.VisualData.VisualDataConverter.ToVisualData(mesh.TriangleIndices);
					data.Series.Mesh.Positions = Infragistics.Controls.Charts.VisualData.VisualDataConverter.ToVisualData(mesh.Positions);
					data.Series.Mesh.Normals = Infragistics.Controls.Charts.VisualData.VisualDataConverter.ToVisualData(mesh.Normals);
					data.Series.Mesh.Bounds = mesh.Bounds;
				}
			}

			if (this.Markers != null)
			{
				foreach (var marker in this.Markers)
				{
					var mark = new Infragistics.Controls.Charts.VisualData.MarkerVisualData();
					mark.Material = Infragistics.Controls.Charts.VisualData.VisualDataConverter.ToVisualData(marker.Material);
					data.Markers.Add(mark);
				}
			}

			return data;
		} 
		#endregion //ExportVisualData 
		#endregion //ExportVisualData

	}
}
