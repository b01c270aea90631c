using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Media;
using Infragistics;
using System.Windows.Shapes;

namespace Infragistics.Controls.Maps
{
    /// <summary>
    /// A <see cref="MapElement"/> object represents an arbitrary geographic surface element within the geographic <see cref="MapLayer">layer</see>.
    /// </summary>
    /// <remarks>
	/// <para class="body">
	/// One may consider the following when creating a SurfaceElement: 
	/// <list type="table">
	/// <listheader>
	/// <term>Consideration</term>
	/// <description>Description</description>
	/// </listheader>
	/// <item>
	/// <description>Geometry Type and Creation Mode</description>
	/// <description>
	/// GeographicPolyline objects are created from a <see cref="Polylines"/>, which represents a list of points comprising
	/// a geographic polygonal shape collection. 
	/// </description>
	/// </item>
	/// <item>
	/// <description>Surface shape style and color</description>
	/// <description>
	/// A SurfaceElement object has the following shape attributes: 
	/// <list type="bullet">
	/// <listheader>
	/// <term>Attribute</term>
	/// <description>Description</description>
	/// </listheader>
	/// <item>
	/// <term><see cref="NavigatedElement.Fill"/> and <see cref="DataLayers.GeographicMapElement.ActualFill"/> Properties:
	/// </term>
	/// <description>
	/// The <see cref="NavigatedElement.Fill"/> and <see cref="DataLayers.GeographicMapElement.ActualFill"/> are
	/// both <see cref="Brush"/> values that will determine the color of the shape that is filled in. The difference 
	/// being that the <see cref="DataLayers.GeographicMapElement.ActualFill"/> will not be specified in markup or code while
	/// the <see cref="NavigatedElement.Fill"/> will.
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
	/// <term><see cref="StrokeThickness"/> and <see cref="DataLayers.GeographicMapElement.ActualStrokeThickness"/> Properties:
	/// </term>
	/// <description>The <see cref="StrokeThickness"/> and <see cref="DataLayers.GeographicMapElement.ActualStrokeThickness"/> are
	/// both double values that will determine the width of the line that is drawn. The difference between the two is that
	/// the <see cref="DataLayers.GeographicMapElement.ActualStrokeThickness"/> will not be specified in markup or code while
	/// the <see cref="StrokeThickness"/> will.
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
	public class SurfaceElement : MapElement
    {

		#region Methods
        /// <summary>
        /// Gets the actual z-index of the <see cref="MapElement"/>
        /// </summary>
        public override int ActualZIndex
        {
            get { return ZIndex + SurfaceZIndexBase; }
        }

		/// <summary>
		/// Returns whether the specified geographic location is within the element.
		/// </summary>
		/// <param name="pt">The geographic position to hit test.</param>
		public override bool Contains( Point pt )
		{
			// first check if the point is in the bounding rectangle
			if ( base.Contains( pt ) )
			{
				// iterate through all "polygons" of the surface element
				foreach ( MapPolyline polyline in this.Polylines )
				{
					// check in the 2D space
					if (PolygonUtil.PolygonContainsPoint(polyline, pt))
						return true;
				}
			}

			return false;
		}

		// recalculates the label origins from the figures of the rendered geometry
		internal void RefreshTextBloksOrigins()
		{
			// Works from the geometry already rendered instead of clipping and flattening the
			// polylines again.
			if (!string.IsNullOrEmpty(this.ActualCaption) &&
				this.Visual != null && this.Visual.Shape != null)
			{
				// Duplicates are allowed only when the layer exists and permits them.
				var allowDuplicates = ((this.Layer != null) && this.Layer.CanHaveDuplicateInnerLabels);
				var pathGeometry = ((System.Windows.Shapes.Path)this.Visual.Shape).Data;
				Point[] textBlockOrigins;
				if (pathGeometry != null)
				{
					// Assumes the shape's data is a PathGeometry whose figures each hold a
					// PolyLineSegment first, as built by GetGeometry.
					var geometry = (PathGeometry)pathGeometry;
					textBlockOrigins = new Point[geometry.Figures.Count];
					var geometryInfos = new Tuple<PointCollection, Rect>[geometry.Figures.Count];
					int count = 0;
					int i = 0;
					foreach (var pathFigure in geometry.Figures)
					{
						var points = ((PolyLineSegment)(pathFigure.Segments[0])).Points;
						// Only figures larger than the layer's k1 area get a label or take part in
						// the duplicate test.
						if (PolygonUtil.GetPolygonArea(points) > this.Layer.k1)
						{
							var bounds = PointCollectionUtil.GetBounds(points);
							if (ShouldAddTextBlock(points, geometryInfos, i, bounds, allowDuplicates))
							{
								textBlockOrigins[count] = PolygonUtil.GetPolygonCentroid(points);
								count++;
							}
							// The figure is recorded even when not labelled, so later figures
							// lying inside it are also suppressed.
							geometryInfos[i] = new Tuple<PointCollection, Rect>(points, bounds);
							i++;
						}
					}
					this.RefreshTextBlocks(textBlockOrigins, count);
				}
			}
		}

		/// <summary>
		/// Gets the <see cref="PathGeometry"/> of a <see cref="SurfaceElement"/>
		/// </summary>
        /// <returns>Path geometry of the element.</returns>
		internal override Geometry GetGeometry()
		{
			return this.GetGeometry(false, false);
		}
		internal Geometry GetGeometry(bool isFullRender, bool refreshTextBlocksOrigins)
		{
			// Labels are recomputed on a full render only while no layer animation runs, or when
			// explicitly requested; the caption must be non-empty.
			bool calculateTextBlocksOrigins = !string.IsNullOrEmpty(this.ActualCaption) &&
				((isFullRender && !this.Layer.IsAnimationRunning) || refreshTextBlocksOrigins);
			var allowDuplicates = ((this.Layer != null) && this.Layer.CanHaveDuplicateInnerLabels);
			PathGeometry geometry = null;
			Point[] textBlockOrigins = null;
			Tuple<PointCollection, Rect>[] geometryInfos = null;
			if (calculateTextBlocksOrigins)
			{
				// Arrays are sized by polyline count because at most one figure, and so one label,
				// is produced per polyline.
				textBlockOrigins = new Point[this.Polylines.Count];
				geometryInfos = new Tuple<PointCollection, Rect>[this.Polylines.Count];
			}
			int count = 0;
			int i = 0;
			// Polylines culled by GetPointCollection make no figure, so the figure count can be
			// less than the polyline count.
			foreach (var points in this.GetPointCollection())
			{
				if (geometry == null)
					geometry = new PathGeometry();
				PolyLineSegment polySegment = new PolyLineSegment() { Points = points };
				PathFigure figure = new PathFigure();
				figure.IsFilled = true;
				// Figures are closed and filled so each polyline is drawn as a polygon.
				figure.IsClosed = true;
				figure.StartPoint = points[0];
				figure.Segments.Add(polySegment);
				geometry.Figures.Add(figure);
				
				if (calculateTextBlocksOrigins && 
					PolygonUtil.GetPolygonArea(points) > this.Layer.k1)
				{
					var bounds = PointCollectionUtil.GetBounds(points);
					if (ShouldAddTextBlock(points, geometryInfos, i, bounds, allowDuplicates))
					{
						textBlockOrigins[count] = PolygonUtil.GetPolygonCentroid(points);
						count++;
					}
					geometryInfos[i] = new Tuple<PointCollection, Rect>(points, bounds);
					i++;
				}
			}
			if (calculateTextBlocksOrigins)
				this.RefreshTextBlocks(textBlockOrigins, count, isFullRender);
			// Null is returned when no polygon survived culling.
			return geometry;
		}


		private bool ShouldAddTextBlock(PointCollection pointCollection, Tuple<PointCollection, Rect>[] pointsData, int index, Rect polygonBounds, bool allowDuplicates)
		{
			// With duplicates allowed every large enough polygon gets a label, so the overlap test
			// is skipped.
			if (allowDuplicates)
				return true;
			bool shouldAdd = true;
			// Only earlier recorded polygons are compared, so the first of a set of duplicates
			// keeps its label.
			for (int j = 0; j < index; j++)
			{
				var data = pointsData[j].Item2;
				// The bounds check is a cheap filter before the per-point containment test.
				if (PolygonUtil.RectIntersectsRect(polygonBounds, data))
				{
					bool allPointsSame = true;
					foreach (var p in pointCollection)
                    {
						if (!PolygonUtil.PolygonHoldsPoint(pointsData[j].Item1, p, data))
                        {
							allPointsSame = false;
							break;
                        }
                    }
					// Only a polygon whose every point lies in an earlier one is suppressed;
					// partial overlap still gets a label.
					if (allPointsSame)
					{
						shouldAdd = false;
						break;
					}				
				}
			}
			return shouldAdd;
		}

		private IEnumerable<PointCollection> GetPointCollection()
		{
			double dualDocumentUnit = this.ActualStrokeThickness / this.GetCurrentViewportScale();
			var clipRect = this.Layer.ClipRect;
			clipRect.Inflate(dualDocumentUnit, dualDocumentUnit);
			double flatteningError = FLATTENING_RESOLUTION / this.Layer.ViewportScale;

			for (int i = 0; i < this.Polylines.Count; i++)
			{
				var polyline = this.Polylines[i];
				// Bounds are computed on the unclipped polyline, so the size cull below uses the
				// full shape.
				var bounds = PointCollectionUtil.GetBounds(polyline);

				// cull based on size
				if (RectUtil.GetArea(bounds) < this.Layer.Resolution)
					continue;

				if (this.CullFlag == MapCullFlag.Clipped)
				{
					if (!clipRect.IntersectsWith(bounds))
						continue;

					if (!clipRect.Contains(bounds))
					{
                        var polygon = new MapPolyline();
						// Unlike paths, clipping keeps the result as a closed polygon along the
						// clip edge.
						PolygonUtil.ClipPolygonTo(polyline, polygon, bounds, clipRect);
                        polyline = polygon;
					}
				}

				// The area is tested again after clipping, since clipping can shrink a polygon
				// below Resolution.
				if (PolygonUtil.GetPolygonArea(polyline) < this.Layer.Resolution)
					continue;

				var pointsFlattened = new PointCollection();
				FlattenUtil.FlattenTo(polyline, pointsFlattened, flatteningError);
				// Fewer than three flattened points cannot enclose an area, and an empty list
				// would break the figure's start point.
				if (pointsFlattened.Count < 3)
					continue;
				
				// Results are produced lazily, so the clip rectangle and scale are read when
				// enumeration begins.
				yield return pointsFlattened;
			}
		}

		// updates/ adds text block labels
		private void RefreshTextBlocks(Point[] textBlocksOrigins, int textBlocksNumber, bool isFullRender = false)
		{
			if ( textBlocksNumber > 0 )
			{
				// create element visual if it does not already exist
				if ( null == this.Visual )
					this.Visual = new MapElementVisual();

				if ( null == this.Visual.TextBlocks )
				{
					// The first time, the array is sized exactly to the label count and every
					// label is created.
					this.Visual.TextBlocks = new SmartTextBlock[ textBlocksNumber ];
					this.AddTextBlocks(isFullRender, textBlocksOrigins, 0, textBlocksNumber);
				}
				else if ( this.Visual.TextBlocks.Length > textBlocksNumber )
				{
					// remove excess
					for ( int i = textBlocksNumber; i < this.Visual.TextBlocks.Length; i++ )
						this.DerenderTextBlock( this.Visual.TextBlocks[ i ] );

					// setup new collection
					var source = this.Visual.TextBlocks;
					this.Visual.TextBlocks = new SmartTextBlock[ textBlocksNumber ];
					// The first labels are kept and only moved, which avoids rebuilding their text
					// and style.
					Array.Copy( source, this.Visual.TextBlocks, textBlocksNumber );
					this.SetTextBlockOrigins(textBlocksOrigins, textBlocksNumber);
				}
				else if ( this.Visual.TextBlocks.Length < textBlocksNumber )
				{
				    var source = this.Visual.TextBlocks;
					this.Visual.TextBlocks = new SmartTextBlock[ textBlocksNumber ];
					// Existing labels are kept and only the extra slots get new text blocks.
					Array.Copy( source, this.Visual.TextBlocks, source.Length );
					this.AddTextBlocks(isFullRender, textBlocksOrigins, source.Length, textBlocksNumber);
				}
				else
				{
					// update origins of existing
					this.SetTextBlockOrigins(textBlocksOrigins, textBlocksNumber);
				}
			}
			else
			{
				// remove them all
				this.DerenderTextBlocks();
			}
		}

		private void SetTextBlockOrigins(Point[] textBlocksOrigins, int textBlocksNumber)
		{
			for (int i = 0; i < textBlocksNumber; i++)
			{
				this.Visual.TextBlocks[i].Origin = textBlocksOrigins[i];
                // Setting the position after Origin is what moves the label, since the position
                // setter places the element.
                this.Visual.TextBlocks[i].SmartPosition = SmartPosition.MiddleCenter;
			}
		}

		private void AddTextBlocks(bool isFullRender, Point[] textBlocksOrigins, 
			int startIndex, int endIndex)
		{
			string text = null;
			double scaleFactor = 0f;
			Point shadowOffset = new Point();
			Brush shadowBrush = null;

			// shadow options
			bool hasShadow = false;
			// On a full render labels are created but not styled or added to the canvas; a later
			// call with isFullRender false creates them in full.
			if (!isFullRender)
			{
				// shadow properties may also be changed separately,
				// so do not optimize in those cases 
				shadowOffset = this.ActualShadowOffset;
				shadowBrush = this.ActualShadowFill;
				text = StringFormatUtil.Format(this.ActualCaption, this, ElementPropertyValue);
				// The inverse viewport scale keeps text at a constant screen size; at scale 2 the
				// text is drawn at half size in world units.
				scaleFactor = 1.0f / this.GetCurrentViewportScale();
				// A shadow is drawn only for a finite, non-zero offset and a brush that is not
				// fully transparent.
				hasShadow = !double.IsNaN(shadowOffset.X) && !double.IsNaN(shadowOffset.Y) &&
					(shadowOffset.X != 0 || shadowOffset.Y != 0) && (shadowBrush != null &&
					shadowBrush.Opacity != 0);
			}

			// Labels kept from the old array only get new origins and positions.
			for (int i = 0; i < startIndex; i++)
			{
				this.Visual.TextBlocks[i].Origin = textBlocksOrigins[i];
				this.Visual.TextBlocks[i].SmartPosition = SmartPosition.MiddleCenter;
			}

			for (int i = startIndex; i < endIndex; i++)
			{
				var textBlock = new SmartTextBlock();
				this.Visual.TextBlocks[i] = textBlock;
				this.Visual.TextBlocks[i].Origin = textBlocksOrigins[i];

				if (!isFullRender)
				{
					// some properties rarely change
					textBlock.Element.Text = text;
					textBlock.Element.IsHitTestVisible = false;
					textBlock.Element.FontFamily = this.ActualFontFamily;
					textBlock.Element.FontWeight = this.ActualFontWeight;
					textBlock.Element.Foreground = this.ActualForeground;
					textBlock.Element.FontSize = this.ActualFontSize;

					// a scale transform is set on the text block. this is how "constant" scaling
					// is achieved when affected by layer scaling
					this.Layer.TextCanvas.Children.Add(textBlock.Element);
					var transform = new ScaleTransform();
					transform.ScaleX = transform.ScaleY = scaleFactor;
					var blockSize = textBlock.GetSmartElementSize();
					// Scaling about the centre keeps the label centred on its origin as the scale
					// changes.
					transform.CenterX = blockSize.Width / 2.0f;
					transform.CenterY = blockSize.Height / 2.0f;
					textBlock.Element.RenderTransform = transform;
					textBlock.Element.Visibility = this.ActualVisibility;
					// Labels are placed above the element's shape, and shadows just below the
					// labels.
					Panel.SetZIndex(textBlock.Element, this.ActualZIndex + 5);

					if (hasShadow)
					{
						// set up shadow
						textBlock.ShadowElement = new TextBlock();
						textBlock.ShadowElement.IsHitTestVisible = false;
						textBlock.ShadowElement.FontFamily = textBlock.Element.FontFamily;
						textBlock.ShadowElement.FontWeight = textBlock.Element.FontWeight;
						textBlock.ShadowElement.Text = textBlock.Element.Text;
						textBlock.ShadowElement.FontSize = textBlock.Element.FontSize;

						// The shadow shares the label's transform, so both scale identically.
						textBlock.ShadowElement.RenderTransform = textBlock.Element.RenderTransform;

						// shadow will always render beneath non-shadow
						this.Layer.TextCanvas.Children.Add(textBlock.ShadowElement);
						textBlock.ShadowOffset = new Point
						{
							X = shadowOffset.X * scaleFactor,
							Y = shadowOffset.Y * scaleFactor
						};
						textBlock.ShadowElement.Foreground = shadowBrush;
						textBlock.ShadowElement.Visibility = this.ActualVisibility;
						Panel.SetZIndex(textBlock.ShadowElement, this.ActualZIndex + 4);
					}

					// Positioning comes last, after the transform and shadow offset exist, because
					// the position setter uses both.
					this.Visual.TextBlocks[i].SmartPosition = SmartPosition.MiddleCenter;
				}
			}
		}

		/// <summary>
		/// Renders a <see cref="SurfaceElement"/>.
		/// </summary>
		internal override void RenderOverride()
		{
			Geometry geometry = this.GetGeometry( true, false );
			if ( null != geometry )
			{
				// create element visual if it does not already exist
				if (null == this.Visual)
					this.Visual = new MapElementVisual();

				// The visual is reused so labels attached by GetGeometry survive; only the shape
				// is replaced.
				this.Visual.Shape = new System.Windows.Shapes.Path { Data = geometry };
			}
		}
		#endregion // Methods

		#region Properties

		/// <summary>
		/// Gets or sets the <see cref="MapPolyline"/> values that represents a list of points comprising a geographic shape collection.
		/// </summary>
		public MapPolylineCollection Polylines
		{
			get;
			set;
		}


		/// <summary>
		/// Gets or sets the <see cref="Rect"/> world space bounds of the <see cref="SurfaceElement"/>.
		/// </summary>
		/// <value></value>
		public override Rect WorldRect
		{
			get;
			set;
		}

		#endregion // Properties
	}
}
