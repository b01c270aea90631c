using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Windows;
using System.Windows.Media;
using Infragistics;
using System.Windows.Shapes;

namespace Infragistics.Controls.Maps
{
    /// <summary>
    /// A <see cref="MapElement"/> object represents an arbitrary geographic path element within the geographic <see cref="MapLayer">layer</see>.
    /// </summary>
    /// <remarks>
	/// <para class="body">
	/// One may consider the following when creating a PathElement: 
	/// <list type="table">
	/// <listheader>
	/// <term>Consideration</term>
	/// <description>Description</description>
	/// </listheader>
	/// <item>
	/// <description>Geometry Type and Creation Mode</description>
	/// <description>
	/// GeographicPolylineElement objects are created from a <see cref="Polylines"/>, which represents a list of points comprising
	/// a geographic shape collection. 
	/// </description>
	/// </item>
	/// <item>
	/// <description>Path style and color</description>
	/// <description>
	/// A GeographicPolylineElement object has the following shape attributes: 
	/// <list type="bullet">
	/// <listheader>
	/// <term>Attribute</term>
	/// <description>Description</description>
	/// </listheader>
	/// <item>
	/// <term><see cref="StrokeThickness"/> and <see cref="DataLayers.GeographicMapElement.ActualStrokeThickness"/> Properties:
	/// </term>
	/// <description>The <see cref="StrokeThickness"/> and <see cref="DataLayers.GeographicMapElement.ActualStrokeThickness"/> are
	/// both double values that will determine the width of the line that is drawn. The difference between the two is that
	/// the <see cref="DataLayers.GeographicMapElement.ActualStrokeThickness"/> will not be specified in markup or code while
	/// the <see cref="StrokeThickness"/> will.
	/// </description>
	/// </item>
	/// <item>
	/// <term><see cref="Stroke"/> and <see cref="DataLayers.GeographicMapElement.ActualStroke"/> Properties:
	/// </term>
	/// <description>The <see cref="Stroke"/> and <see cref="DataLayers.GeographicMapElement.ActualStroke"/> are
	/// both <see cref="Brush"/> values that will determine the color of the line that is drawn. The difference between the two is that
	/// the <see cref="DataLayers.GeographicMapElement.ActualStroke"/> will not be specified in markup or code while
	/// the <see cref="Stroke"/> will.
	/// </description>
	/// </item>
	/// <item>
	/// <term><see cref="Caption"/> and <see cref="DataLayers.GeographicMapElement.ActualCaption"/> Properties:
	/// </term>
	/// <description>The <see cref="Caption"/> and <see cref="DataLayers.GeographicMapElement.ActualCaption"/> are
	/// the default caption value that will be used in a <see cref="System.Windows.Controls.ToolTip"/> when the 
	/// <see cref="DataLayers.XamGeographicMap.ShowToolTips"/> is set to the appropriate <see cref="MapToolTipType"/>.
	/// If the <see cref="Caption"/> property is null or an empty string the <see cref="MapElement.Name"/> property
	/// is displayed instead.
	/// </description>
	/// </item>
	/// </list>
	/// </description>
	/// </item>
	/// </list>
	/// </para> 
	/// </remarks>
	public class PathElement : MapElement
	{
		// collection of MapPolyline objects

		/// <summary>
		/// Gets or sets the <see cref="MapPolyline"/> objects defining this <see cref="PathElement"/>.
		/// </summary>
		public MapPolylineCollection Polylines
		{
			get;
			set;
		}


		/// <summary>
		/// Gets or sets the <see cref="Rect"/> world space bounds of the <see cref="PathElement"/>.
		/// </summary>
		/// <value></value>
		public override Rect WorldRect
		{
			get;
			set;
		}

		#region Methods
		/// <summary>
		/// Gets the <see cref="PathGeometry"/> of a <see cref="PathElement"/>
		/// </summary>
		/// <returns>Path geometry of the element.</returns>
		internal override Geometry GetGeometry()
		{
			var pointCollections = new List<PointCollection>();
			// The flattening tolerance is divided by the viewport scale so it stays roughly
			// constant on screen; at scale 4 the world-space tolerance is a quarter of
			// FLATTENING_RESOLUTION.
			double flatteningError = FLATTENING_RESOLUTION / this.Layer.ViewportScale;
			// The stroke thickness converted to world units enlarges the clip rectangle so thick
			// strokes are not cut off at its edge.
			double dualDocumentUnit = this.ActualStrokeThickness / this.GetCurrentViewportScale();
			var clipRect = this.Layer.ClipRect;
			clipRect.Inflate(dualDocumentUnit, dualDocumentUnit);

			for (int i = 0; i < this.Polylines.Count; i++)
			{
				var polyline = this.Polylines[i];
				var polylineBounds = PointCollectionUtil.GetBounds(polyline);

				// Only elements flagged as Clipped are tested against the clip rectangle; other
				// elements keep their polylines whole.
				if (this.CullFlag == MapCullFlag.Clipped)
				{
					// Polylines wholly outside the enlarged clip area are skipped without
					// clipping.
					if (!clipRect.IntersectsWith(polylineBounds))
						continue;

					// Clipping is done only for polylines that cross the edge; polylines fully
					// inside are used unchanged.
					if (!clipRect.Contains(polylineBounds))
					{
						var newPolyline = new MapPolyline();
						PolylineUtil.ClipPolylineTo(polyline, newPolyline, polylineBounds, clipRect);
						polyline = newPolyline;
						// A clipped result with no points is dropped so the figure start below
						// never indexes an empty list.
						if (polyline.Count == 0)
							continue;
					}
				}

				// Polylines no longer than the layer's k2 threshold are omitted.
				if (!PolylineUtil.PolylineLengthExceeds(polyline, this.Layer.k2))
					continue;

				var pointsFlattened = new PointCollection();
				FlattenUtil.FlattenTo(polyline, pointsFlattened, flatteningError);

				pointCollections.Add(pointsFlattened);
			}

			// When every polyline was culled the method returns null, and RenderOverride then
			// leaves the visual unchanged.
			if (pointCollections.Count > 0)
			{
				PathGeometry geometry = new PathGeometry();
				
				foreach (var pointsFlattened in pointCollections)
				{
					PolyLineSegment segment = new PolyLineSegment();
					segment.Points = pointsFlattened;
					PathFigure figure = new PathFigure();
					// Paths are drawn as open, unfilled strokes, unlike surface elements.
					figure.IsFilled = false;
					figure.IsClosed = false;
					// The start point is repeated as the first segment point, so each figure
					// begins with a zero-length segment.
					figure.StartPoint = pointsFlattened[0];
					figure.Segments.Add(segment);
					geometry.Figures.Add(figure);
				}
				return geometry;
			}

			return null;
		}

		/// <summary>
		/// Renders a <see cref="PathElement"/>
		/// </summary>
		internal override void RenderOverride()
		{
			Geometry geometry = this.GetGeometry();
			if (null != geometry)
			{
				// A new visual replaces any previous one on every render in which geometry is
				// produced.
				this.Visual = new MapElementVisual();
				this.Visual.Shape = new System.Windows.Shapes.Path { Data = geometry };
			}
		}
		#endregion // Methods

		/// <summary>
		/// Gets the actual z-index of the <see cref="MapElement"/>
		/// </summary>
		public override int ActualZIndex
		{
			get { return ZIndex + PathZIndexBase; }
		}
	} // class PathElement
} // namespace Infragistics.Controls.Maps
