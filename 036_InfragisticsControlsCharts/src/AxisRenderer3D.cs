using System;
using System.Collections.Generic;
using System.Windows;
using System.Windows.Data;
using System.Windows.Media;
using System.Windows.Media.Media3D;
using System.Windows.Controls;
using System.Linq;
using Infragistics.Controls.Charts;

namespace Infragistics.Controls.Charts
{
	/// <summary>
	/// Projects one axis of the surface chart onto a 2D overlay: gridlines, labels and title. Call
	/// Initialize before RenderAxis, since RenderAxis reads LabelLocation, LabelRimward and the rim
	/// vectors that Initialize sets.
	/// </summary>
	internal class AxisRenderer3D
	{
		/// <summary>
		/// Gets or sets the <see cref="SurfaceChartAxis"/> to be rendered.
		/// </summary>
		public SurfaceChartAxis Scale { get; set; }

		/// <summary>
		/// Gets or sets the <see cref="Point3D"/> to be used as the origin for gridline and label rendering.
		/// </summary>
		public Point3D Origin { get; set; }

		/// <summary>
		/// Gets or sets the <see cref="Vector3D"/> representing the direction of movement along this axis.
		/// </summary>
		public Vector3D AxisDirection { get; set; }

		/// <summary>
		/// Gets or sets the projection matrix.
		/// </summary>
		public Matrix3D Projection { get; set; }

		/// <summary>
		/// Gets or sets the <see cref="Vector3D"/> representing the direction of movement along the direction perpendicular to the Axis and the viewpoint.
		/// </summary>
		public Vector3D GridlineDirection0 { get; set; }

		/// <summary>
		/// Gets or sets the <see cref="Vector3D"/> representing the direction of movement along the direction perpendicular to the Axis and the viewpoint.
		/// </summary>
		public Vector3D GridlineDirection1 { get; set; }

		/// <summary>
		/// Gets or sets the <see cref="Vector3D"/> representing the <see cref="Axis"/>'s rim relative to <see cref="GridlineDirection0"/>.
		/// </summary>
		public Vector3D Rimward0 { get; set; }

		/// <summary>
		/// Gets or sets the <see cref="Vector3D"/> representing the <see cref="Axis"/>'s rim relative to <see cref="GridlineDirection1"/>.
		/// </summary>
		public Vector3D Rimward1 { get; set; }

		/// <summary>
		/// Gets or sets the <see cref="GeometryGroup"/> representing the <see cref="Axis"/>'s line.
		/// </summary>
		public GeometryGroup AxesGeometry { get; set; }

		/// <summary>
		/// Gets or sets the <see cref="GeometryGroup"/> representing the <see cref="Axis"/>'s gridlines.
		/// </summary>
		public GeometryGroup GridGeometry { get; set; }

		/// <summary>
		/// Gets or sets the <see cref="Vector3D"/> representing the <see cref="Axis"/>'s rim relative to the <see cref="LabelLocation"/>.
		/// </summary>
		public Vector3D LabelRimward { get; set; }

		/// <summary>
		/// Gets or sets a <see cref="Point3D"/> representing the location of the first <see cref="RenderAxisGridline">gridline</see> when viewing the <see cref="XamSurfaceChart3D"/> from the <see cref="SurfaceChartView"/>.
		/// </summary>
		public Point3D LabelLocation { get; set; }

		/// <summary>
		/// Gets or sets which 2D side of the <see cref="SurfaceChart"/> the <see cref="Axis"/> lies on as determined by the position of the <see cref="SurfaceChartView"/>.
		/// </summary>
		public Side2D AxisSide { get; set; }

		/// <summary>
		/// Gets or sets the widest <see cref="Axis.LabelVisibility"/> as rendered.
		/// </summary>
		public double WidestLabel { get; set; }

		/// <summary>
		/// Gets or sets the tallest <see cref="Axis.LabelVisibility"/> as rendered.
		/// </summary>
		public double TallestLabel { get; set; }

		/// <summary>
		/// Gets or sets the angle of the <see cref="Axis"/> as a 2D line in relation to the 2D plane of the viewport's screen space.
		/// </summary>
		public double AxisAngle { get; set; }

		/// <summary>
		/// Gets or sets the angle perpendicular to the <see cref="AxisAngle"/>.
		/// </summary>
		public double AxisPerpendicular { get; set; }

		/// <summary>
		/// Gets or sets the LabelFormat used for this <see cref="Axis"/>.
		/// </summary>
		public string LabelFormat { get; set; }

		/// <summary>
		/// Gets or sets the overlay on which to draw.
		/// </summary>
		public Panel Overlay { get; set; }

		/// <summary>
		/// Gets or sets the RenderSize of the viewport.
		/// </summary>
		public Size RenderSize { get; set; }

		/// <summary>
		/// Gets or sets the actual thickness of the rims.
		/// </summary>
		public Vector3D ActualRimThickness { get; set; }

		/// <summary>
		/// Draws a line.
		/// </summary>
		/// <param name="geometry">The geometry.</param>
		/// <param name="startPoint">Start point.</param>
		/// <param name="endPoint">End point.</param>
		private void RenderLine(GeometryGroup geometry, Point3D startPoint, Point3D endPoint)
		{
			AxisRenderer3D.RenderLine(geometry, startPoint, endPoint, this.Projection);
		}

		/// <summary>
		/// Draws a line.
		/// </summary>
		/// <param name="geometry">The geometry.</param>
		/// <param name="startPoint">Start point.</param>
		/// <param name="endPoint">End point.</param>
		/// <param name="projection">The projection.</param>
		private static void RenderLine(GeometryGroup geometry, Point3D startPoint, Point3D endPoint, Matrix3D projection)
		{
			geometry.Children.Add(new LineGeometry(SurfaceChartMatrixUtil.ModelToViewport(projection, startPoint), SurfaceChartMatrixUtil.ModelToViewport(projection, endPoint)));
		}

		/// <summary>
		/// Draws a gridline perpendicular to the <see cref="AxisDirection"/>.
		/// </summary>
		/// <param name="p">The current distance along <see cref="AxisDirection"/>.</param>
		private void RenderAxisGridline(double p, double unscaledValue, bool firstTick)
		{
			// Render two lines per gridline, 90 degress apart.
			var pointA = this.Origin + this.AxisDirection * p;
			// Each gridline is two L-shaped strokes: along one wall face to the edge, then outward
			// across the rim by that rim's thickness.
			var pointB = pointA + this.GridlineDirection0;
			var pointC = pointB + this.Rimward0 * this.GetRimThickness(this.Rimward0);

			this.RenderLine(this.GridGeometry, pointA, pointB);
			this.RenderLine(this.GridGeometry, pointB, pointC);

			// The second stroke pair runs along the other wall face, so the gridline shows on both
			// faces that meet at the axis.
			var pointD = pointA + this.GridlineDirection1;
			var pointE = pointD + this.Rimward1 * this.GetRimThickness(this.Rimward1);
			this.RenderLine(this.GridGeometry, pointA, pointD);
			this.RenderLine(this.GridGeometry, pointD, pointE);
		}

		/// <summary>
		/// Determines whether an axis line is shown on the given side or edge.
		/// </summary>
		/// <param name="side">The side the line lies on when the axis does not sit at an edge.</param>
		/// <param name="edge">The edge the line lies on when the axis sits at an edge.</param>
		/// <param name="atEdge">Whether the axis sits at an edge.</param>
		/// <param name="visibleSides">Which sides are visible.</param>
		/// <returns>True if the line is shown, otherwise False.</returns>
		private static bool ShowAxisLine(Side3D side, Side3D edge, bool atEdge, Side3D visibleSides)
		{
			// Without a crossing value the line follows the chart's edges, so the edge mask is
			// tested; with one it lies inside a face, so only that face's side is tested.
			return !atEdge && (visibleSides & side) > 0 || atEdge && (visibleSides & edge) > 0;
		}
		
		/// <summary>
		/// Render lines for axes.
		/// </summary>
		/// <param name="chart">The <see cref="Chart3D"/>.</param>
		/// <param name="projection">The projection matrix.</param>
		/// <param name="visibleSides">Which sides are visible.</param>
		internal static void RenderAxisLines(XamChart3D chart, Matrix3D projection, Side3D visibleSides)
		{
			// A NaN crossing value means the axis has no crossing and sits on the chart's edges.
			var atXEdge = double.IsNaN(chart.ActualXAxis.CrossingValue);
			var atYEdge = double.IsNaN(chart.ActualYAxis.CrossingValue);
			var atZEdge = double.IsNaN(chart.ActualZAxis.CrossingValue);

			// XAxisLine
			var xLine = new Vector3D(1, 0, 0);

			var geom1 = chart.XAxisPath.Data as GeometryGroup;

			// Each block draws the line along one face of the unit cube; the start point is the
			// corner of that face and the other-axis vector gives the direction a crossing value
			// moves the line.
			if (ShowAxisLine(Side3D.Bottom, Side3D.Bottom | Side3D.Front, atXEdge, visibleSides))
			{
				RenderAxisLine(geom1, chart.ActualYAxis, new(0, 1, 0), new(0, 0, 0), xLine, projection, chart.ActualXAxis.CrossingValue);
			}

			if (ShowAxisLine(Side3D.Top, Side3D.Top | Side3D.Back, atXEdge, visibleSides))
			{
				RenderAxisLine(geom1, chart.ActualYAxis, new(0, -1, 0), new(0, 1, 1), xLine, projection, chart.ActualXAxis.CrossingValue);
			}

			if (ShowAxisLine(Side3D.Front, Side3D.Top | Side3D.Front, atXEdge, visibleSides))
			{
				RenderAxisLine(geom1, chart.ActualZAxis, new(0, 0, -1), new(0, 0, 1), xLine, projection, chart.ActualXAxis.CrossingValue);
			}

			if (ShowAxisLine(Side3D.Back, Side3D.Bottom | Side3D.Back, atXEdge, visibleSides))
			{
				RenderAxisLine(geom1, chart.ActualZAxis, new(0, 0, 1), new(0, 1, 0), xLine, projection, chart.ActualXAxis.CrossingValue);
			}

			// YAxisLine
			var yLine = new Vector3D(0, 1, 0);

			var geom2 = chart.YAxisPath.Data as GeometryGroup;

			if (ShowAxisLine(Side3D.Bottom, Side3D.Left | Side3D.Bottom, atYEdge, visibleSides))
			{
				RenderAxisLine(geom2, chart.ActualXAxis, new(1, 0, 0), new(0, 0, 0), yLine, projection, chart.ActualYAxis.CrossingValue);
			}

			if (ShowAxisLine(Side3D.Top, Side3D.Right | Side3D.Top, atYEdge, visibleSides))
			{
				RenderAxisLine(geom2, chart.ActualXAxis, new(-1, 0, 0), new(1, 0, 1), yLine, projection, chart.ActualYAxis.CrossingValue);
			}

			if (ShowAxisLine(Side3D.Right, Side3D.Right | Side3D.Bottom, atYEdge, visibleSides))
			{
				RenderAxisLine(geom2, chart.ActualZAxis, new(0, 0, 1), new(1, 0, 0), yLine, projection, chart.ActualYAxis.CrossingValue);
			}

			if (ShowAxisLine(Side3D.Left, Side3D.Left | Side3D.Top, atYEdge, visibleSides))
			{
				RenderAxisLine(geom2, chart.ActualZAxis, new(0, 0, -1), new(0, 0, 1), yLine, projection, chart.ActualYAxis.CrossingValue);
			}

			// ZAxisLine
			var zLine = new Vector3D(0, 0, 1);
			var geom3 = chart.ZAxisPath.Data as GeometryGroup;

			if (ShowAxisLine(Side3D.Front, Side3D.Left | Side3D.Front, atZEdge, visibleSides))
			{
				RenderAxisLine(geom3, chart.ActualXAxis, new(1, 0, 0), new(0, 0, 0), zLine, projection, chart.ActualZAxis.CrossingValue);
			}

			if (ShowAxisLine(Side3D.Back, Side3D.Right | Side3D.Back, atZEdge, visibleSides))
			{
				RenderAxisLine(geom3, chart.ActualXAxis, new(-1, 0, 0), new(1, 1, 0), zLine, projection, chart.ActualZAxis.CrossingValue);
			}

			if (ShowAxisLine(Side3D.Left, Side3D.Left | Side3D.Back, atZEdge, visibleSides))
			{
				RenderAxisLine(geom3, chart.ActualYAxis, new(0, -1, 0), new(0, 1, 0), zLine, projection, chart.ActualZAxis.CrossingValue);
			}

			if (ShowAxisLine(Side3D.Right, Side3D.Right | Side3D.Front, atZEdge, visibleSides))
			{
				RenderAxisLine(geom3, chart.ActualYAxis, new(0, 1, 0), new(1, 0, 0), zLine, projection, chart.ActualZAxis.CrossingValue);
			}
		}

		/// <summary>
		/// Draws an axis line.
		/// </summary>
		/// <param name="axisGeometry">The geometry receiving the axis line.</param>
		/// <param name="otherAxis">The other axis in the scene to use in potentially rendering a line.</param>
		/// <param name="otherAxisVector">The unit vector of the other axis.</param>
		/// <param name="startPoint">The start of the line in 3D space.</param>
		/// <param name="lineVector">The unit vector of the line to draw.</param>
		/// <param name="projection">The projection of the 3D scene.</param>
		/// <param name="crossingValue">The value at which the axis line would cross the other axis line.</param>
		internal static void RenderAxisLine(GeometryGroup axisGeometry, SurfaceChartAxis otherAxis, Vector3D otherAxisVector, Point3D startPoint, Vector3D lineVector, Matrix3D projection, double crossingValue)
		{
			// A crossing value moves the start point along the other axis; for example a scaled
			// value of 0.25 on a negative vector becomes 0.75, measured from the far corner back
			// towards the origin.
			if (!double.IsNaN(crossingValue))
			{
				double value = crossingValue;
				// Clamped to 0..1 so a crossing value outside the other axis's range keeps the
				// line on the cube's faces.
				var scaledValue = Math.Max(0, Math.Min(1, otherAxis.GetScaledValue(value)));

				if (otherAxisVector.X < 0 || otherAxisVector.Y < 0 || otherAxisVector.Z < 0)
					scaledValue = 1 - scaledValue;

				// Adding a negative vector from a corner at 1 still lands inside the unit cube,
				// because the value was flipped above.
				startPoint += scaledValue * otherAxisVector;
			}

			// The line spans the full unit length of the cube along its own axis.
			Point3D endPoint = startPoint + (lineVector);

			RenderLine(axisGeometry, startPoint, endPoint, projection);
		}

		/// <summary>
		/// Gets a label element displaying <paramref name="text"/>, with its appearance bound to the <see cref="Scale"/>.
		/// </summary>
		/// <param name="text">The text to display.</param>
		/// <param name="template">The template to use, or null for a plain <see cref="TextBlock"/>.</param>
		/// <returns>A <see cref="FrameworkElement"/> displaying the text.</returns>
		private FrameworkElement GetLabel(string text, DataTemplate template, string labelOpacityPropertyName, string labelVisibilityPropertyName, string labelFontSizePropertyName, string labelFontFamilyPropertyName, string labelFontWeightPropertyName, string labelForegroundPropertyName, string labelBackgroundPropertyName)
		{
			FrameworkElement label;
			DependencyProperty fontSizeProperty, fontFamilyProperty, fontWeightProperty, foregroundProperty, backgroundProperty;
			if (template == null)
			{
				var textBlock = new TextBlock() { Text = text };
				label = textBlock;
				fontSizeProperty = TextBlock.FontSizeProperty;
				fontFamilyProperty = TextBlock.FontFamilyProperty;
				fontWeightProperty = TextBlock.FontWeightProperty;
				foregroundProperty = TextBlock.ForegroundProperty;
				backgroundProperty = TextBlock.BackgroundProperty;
			}
			else
			{
				var contentControl = new ContentControl() { Content = text, ContentTemplate = template };
				label = contentControl;
				fontSizeProperty = TextBlock.FontSizeProperty;
				fontFamilyProperty = TextBlock.FontFamilyProperty;
				fontWeightProperty = TextBlock.FontWeightProperty;
				foregroundProperty = TextBlock.ForegroundProperty;
				backgroundProperty = Control.BackgroundProperty;
			}

			// Bindings use Scale as the source so later changes to the axis's label or title
			// properties update labels that have already been placed.
			label.SetBinding(FrameworkElement.OpacityProperty, new Binding(labelOpacityPropertyName) { Source = Scale });
			label.SetBinding(FrameworkElement.VisibilityProperty, new Binding(labelVisibilityPropertyName) { Source = Scale });
			label.SetBinding(fontSizeProperty, new Binding(labelFontSizePropertyName) { Source = Scale });
			label.SetBinding(fontFamilyProperty, new Binding(labelFontFamilyPropertyName) { Source = Scale });
			label.SetBinding(fontWeightProperty, new Binding(labelFontWeightPropertyName) { Source = Scale });
			label.SetBinding(foregroundProperty, new Binding(labelForegroundPropertyName) { Source = Scale });
			label.SetBinding(backgroundProperty, new Binding(labelBackgroundPropertyName) { Source = Scale });
			return label;
		}

		private FrameworkElement GetAxisLabel(double p, double unscaledValue)
		{
			var labelLocation = this.LabelLocation + this.AxisDirection * p;
			// Labels sit outside the rim, so they are pushed outward by the rim thickness along
			// LabelRimward.
			labelLocation += this.LabelRimward * this.GetRimThickness(this.LabelRimward);

			// The offset is applied per component as a sign of the rim vector, so it is added
			// along whichever unit axis the rim points along, in model units.
			if (!double.IsNaN(Scale.LabelOffset))
				labelLocation = labelLocation + new Vector3D(Math.Sign(LabelRimward.X), Math.Sign(LabelRimward.Y), Math.Sign(LabelRimward.Z)) * Scale.LabelOffset;

			var point = SurfaceChartMatrixUtil.ModelToViewport(Projection, labelLocation);
			var label = string.Format(LabelFormat, unscaledValue);
			var textBlock = GetLabel(label, Scale.LabelTemplate, nameof(SurfaceChartAxis.LabelOpacity), nameof(SurfaceChartAxis.LabelVisibility), nameof(SurfaceChartAxis.LabelFontSize), nameof(SurfaceChartAxis.LabelFontFamily), nameof(SurfaceChartAxis.LabelFontWeight), nameof(SurfaceChartAxis.LabelForeground), nameof(SurfaceChartAxis.LabelBackground));

			// Measured with unbounded size so DesiredSize is the natural text size; the title
			// placement reads WidestLabel and TallestLabel later.
			textBlock.Measure(new Size(double.PositiveInfinity, double.PositiveInfinity));
			this.WidestLabel = Math.Max(this.WidestLabel, textBlock.DesiredSize.Width);
			this.TallestLabel = Math.Max(this.TallestLabel, textBlock.DesiredSize.Height);

			double halfWidth;
			// On left or right sides a label's width extends away from the axis; on top or bottom
			// its height does.
			switch (this.AxisSide)
			{
				case Side2D.Right:
				case Side2D.Left:
					halfWidth = 0.5 * textBlock.DesiredSize.Width;
					break;
				case Side2D.Bottom:
				case Side2D.Top:
				default:
					halfWidth = 0.5 * textBlock.DesiredSize.Height;
					break;
			}

			// Shifts the label's center half its extent away from the axis along the outward
			// perpendicular, so its near edge touches the anchor point.
			point = Infragistics.GeometryUtil.FindRadialPoint(point, this.AxisPerpendicular, halfWidth);

			// A projection that gives a non-finite point leaves the label at its default Canvas
			// position.
			if (point.IsPlottable())
			{
				// Now set to center the text block at this location
				Canvas.SetLeft(textBlock, point.X - 0.5 * textBlock.DesiredSize.Width);
				Canvas.SetTop(textBlock, point.Y - 0.5 * textBlock.DesiredSize.Height);
			}
			return textBlock;
		}

		public void Initialize()
		{
			// Leaves everything unset when the scale has no finite range or the projection has a
			// NaN determinant.
			if (this.Scale == null || !Chart3D.IsFinite(this.Scale.ActualMinimumValue) || !Chart3D.IsFinite(this.Scale.ActualMaximumValue) || double.IsNaN(this.Projection.Determinant))
				return;

			// Each rim vector is the negation of the other gridline direction: gridlines along
			// face 0 turn outward opposite to face 1.
			this.Rimward0 = this.GetRimVector(this.GridlineDirection1);
			this.Rimward1 = this.GetRimVector(this.GridlineDirection0);

			var projectedWithGridline1 = SurfaceChartMatrixUtil.ModelToViewport3(this.Projection, this.Origin + this.GridlineDirection0 + this.AxisDirection);
			var projectedWithGridline2 = SurfaceChartMatrixUtil.ModelToViewport3(this.Projection, this.Origin + this.GridlineDirection1 + this.AxisDirection);
			Vector3D gridlineDirection;
			// Labels go on the face whose far corner projects with the smaller depth, which is the
			// one treated as nearer to the viewer.
			if (projectedWithGridline1.Z < projectedWithGridline2.Z)
			{
				gridlineDirection = this.GridlineDirection0;
				this.LabelRimward = this.Rimward0;
			}
			else
			{
				gridlineDirection = this.GridlineDirection1;
				this.LabelRimward = this.Rimward1;
			}
			this.LabelLocation = this.Origin + gridlineDirection;
		}

		public void RenderAxis()
		{
			if (this.Scale == null || !Chart3D.IsFinite(this.Scale.ActualMinimumValue) || !Chart3D.IsFinite(this.Scale.ActualMaximumValue) || double.IsNaN(this.Projection.Determinant))
				return;

			// A "{precision}" placeholder in the format is replaced by the axis precision before
			// values are formatted.
			this.LabelFormat = this.Scale.LabelFormat != null ? this.Scale.LabelFormat.Replace("{precision}", this.Scale.GetPrecision().ToString()) : null;

			// The axis midpoint on the label edge decides which screen side the axis lies on,
			// measured from the viewport center.
			var point = this.LabelLocation + this.AxisDirection * 0.5;
			var view = SurfaceChartMatrixUtil.ModelToViewport(Projection, point);

			// Angle in relation to the 2D viewport
			var sceneAxisAngle = Infragistics.GeometryUtil.SimplifyAngle(Math.Atan2(view.Y - RenderSize.Height / 2, view.X - RenderSize.Width / 2).Degrees());

			// Angle of the Axis in relation to the 2D screen space
			AxisAngle = Infragistics.GeometryUtil.SimplifyAngle(Infragistics.GeometryUtil.AngleFromSlope(Infragistics.GeometryUtil.Slope(SurfaceChartMatrixUtil.ModelToViewport(Projection, this.LabelLocation), SurfaceChartMatrixUtil.ModelToViewport(Projection, this.LabelLocation + AxisDirection))).Degrees());
			this.AxisSide = GetSide(sceneAxisAngle);
			// Of the two perpendiculars to the axis's screen line, the one closer to the direction
			// from the center is kept, so labels move away from the chart rather than over it.
			this.AxisPerpendicular = this.InvertToNearest(sceneAxisAngle, Infragistics.GeometryUtil.SimplifyAngle(AxisAngle + 90));

			var firstTick = true;
			var labels = new List<FrameworkElement>();

			IEnumerable<FrameworkElement> renderedLabels;
			foreach (var unscaledValue in this.Scale.MajorValues())
			{
				var val = this.Scale.GetScaledValue(unscaledValue);
				// Only major values whose scaled position lies in 0..1 get a gridline and label;
				// values outside the range are skipped.
				if (val >= 0 && val <= 1)
				{
					this.RenderAxisGridline(val, unscaledValue, firstTick);
					labels.Add(this.GetAxisLabel(val, unscaledValue));
				}
				firstTick = false;
			}

			renderedLabels = labels;

			// GetCollisions yields each label that overlaps an earlier non-colliding label.
			var collisions = GetCollisions(labels);
			if (collisions != null && collisions.Any())
			{
				// IndexOf matches by reference, which holds here because each label is a distinct
				// element.
				var collisionsIndices = new List<int>(collisions.Select(label => labels.IndexOf(label)));

				if (collisionsIndices != null && collisionsIndices.Any())
				{
					// If every collision is at an even index, hiding the evens removes them; the
					// same applies to odds. When collisions fall on both parities, every label
					// stays visible.
					if (collisionsIndices.All(ii => ii % 2 == 0))
					{
						// All collisions occur on even labels, so render the odd ones.
						renderedLabels = labels.Where((label, ii) => ii % 2 == 1);
					}
					else if (collisionsIndices.All(ii => ii % 2 == 1))
					{
						// All collisions occur on odd labels, so render the even ones.
						renderedLabels = labels.Where((label, ii) => ii % 2 == 0);
					}
				}
			}

			foreach (var label in renderedLabels)
			{
				this.Overlay.Children.Add(label);
			}

			this.RenderAxisTitle();
		}

		private void RenderAxisTitle()
		{
			// The title is only created when it has non-whitespace text.
			if (!string.IsNullOrWhiteSpace(this.Scale.Title))
			{
				var point = this.LabelLocation + this.AxisDirection * 0.5;

				// give room for the axis labels
				point += this.LabelRimward * this.GetRimThickness(this.LabelRimward);

				// Applies the same offsets as the labels, then the title offset, so the title
				// stays outside the labels.
				if (!double.IsNaN(Scale.LabelOffset))
					point = point + new Vector3D(Math.Sign(LabelRimward.X), Math.Sign(LabelRimward.Y), Math.Sign(LabelRimward.Z)) * Scale.LabelOffset;

				if (!double.IsNaN(Scale.TitleOffset))
					point = point + new Vector3D(Math.Sign(LabelRimward.X), Math.Sign(LabelRimward.Y), Math.Sign(LabelRimward.Z)) * Scale.TitleOffset;

				var startPoint = SurfaceChartMatrixUtil.ModelToViewport(this.Projection, point);
				var textBlock = GetLabel(this.Scale.Title, this.Scale.TitleTemplate, nameof(SurfaceChartAxis.TitleOpacity), nameof(SurfaceChartAxis.TitleVisibility), nameof(SurfaceChartAxis.TitleFontSize), nameof(SurfaceChartAxis.TitleFontFamily), nameof(SurfaceChartAxis.TitleFontWeight), nameof(SurfaceChartAxis.TitleForeground), nameof(SurfaceChartAxis.TitleBackground));

				// Insert the title at the start of the overlay's children.
				this.Overlay.Children.Insert(0, textBlock);

				textBlock.Measure(new Size(double.PositiveInfinity, double.PositiveInfinity));

				double distanceFromCenter;
				switch (AxisSide)
				{
					case Side2D.Right:
					case Side2D.Left:
						// 1.5 times the largest label extent plus the title height, so the title
						// clears the label column; for example labels 40 px wide and a 16 px title
						// give 76 px.
						distanceFromCenter = 1.5 * WidestLabel;
						break;
					case Side2D.Bottom:
					case Side2D.Top:
					default:
						distanceFromCenter = 1.5 * TallestLabel;
						break;
				}

				distanceFromCenter += textBlock.DesiredSize.Height;
				startPoint = Infragistics.GeometryUtil.FindRadialPoint(startPoint, AxisPerpendicular, distanceFromCenter);

				Canvas.SetLeft(textBlock, startPoint.X - 0.5 * textBlock.DesiredSize.Width);
				Canvas.SetTop(textBlock, startPoint.Y - 0.5 * textBlock.DesiredSize.Height);

				// keep labels rightside up.
				if (this.AxisAngle > 180 && this.AxisAngle < 270)
					AxisAngle -= 180;

				// Rotates the title about its own center so the centering set above is kept.
				textBlock.RenderTransform = new RotateTransform(this.AxisAngle, 0.5 * textBlock.DesiredSize.Width, 0.5 * textBlock.DesiredSize.Height);
			}
		}

		private Vector3D GetRimVector(Vector3D tt)
		{
			var dir = tt;
			dir.Negate();
			return dir;
		}

		/// <summary>
		/// Gets the absolute difference in degrees between the angles <paramref name="a"/> and <paramref name="b"/>.
		/// </summary>
		/// <param name="a">The first angle, in degrees.</param>
		/// <param name="b">The second angle, in degrees.</param>
		private double AngularDifference(double a, double b)
		{
			var angle1 = Infragistics.MathUtil.Radians(a);
			var angle2 = Infragistics.MathUtil.Radians(b);
			// Atan2 of sine and cosine wraps the difference into -180..180, so 350 and 10 differ
			// by 20 degrees, not 340.
			var difference = Infragistics.MathUtil.Degrees(Math.Atan2(Math.Sin(angle1 - angle2), Math.Cos(angle1 - angle2)));
			return Math.Abs(difference);
		}

		/// <summary>
		/// Takes some value <paramref name="original"/> and uses it to determine which of two directions (clockwise or counter-clockwise) is closer to the <paramref name="toInvert"/> angle.
		/// </summary>
		/// <param name="original">The original angle.</param>
		/// <param name="toInvert">The angle to check for being closer to <paramref name="original"/> going in the clockwise or counter-clockwise direction.</param>
		private double InvertToNearest(double original, double toInvert)
		{
			var  orig = this.AngularDifference(original, toInvert);
			var  inv = this.AngularDifference(original, toInvert + 180);
			// A tie keeps the unflipped angle.
			return orig <= inv ? toInvert : toInvert + 180;
		}

		private static Side2D GetSide(double angle)
		{
			// Screen Y grows downward, so 45..135 degrees points to the bottom of the viewport.
			if (angle > 315 || angle <= 45)
				return Side2D.Right;
			if (angle > 45 && angle <= 135)
				return Side2D.Bottom;
			if (angle > 135 && angle <= 225)
				return Side2D.Left;
			return Side2D.Top;
		}

		private double GetRimThickness(Vector3D tt)
		{
			// Rim vectors are unit axis vectors, so the nonzero component selects the thickness;
			// any vector that is not a unit X or Y vector falls back to Z.
			if (tt.X == 1 || tt.X == -1)
				return this.ActualRimThickness.X;
			else if (tt.Y == 1 || tt.Y == -1)
				return this.ActualRimThickness.Y;
			else
				return this.ActualRimThickness.Z;
		}

		/// <summary>
		/// Iterates over the provided <paramref name="labels"/> to find the ones that overlap to form a collection of collided labels.
		/// </summary>
		/// <param name="labels">The labels to check for collision.</param>
		internal static IEnumerable<FrameworkElement> GetCollisions(IEnumerable<FrameworkElement> labels)
		{
			var textBlockBounds = new List<Rect>();

			// First come wins: a label is only tested against labels already kept, so the earlier
			// one of an overlapping pair is never reported.
			foreach (var label in labels)
			{
				var bounds = TextBlockBounds(label);
				if (textBlockBounds.Any(existingBounds => existingBounds.IntersectsWith(bounds)))
					yield return label;
				else
					textBlockBounds.Add(bounds);
			}
		}

		private static Rect TextBlockBounds(FrameworkElement tt)
		{
			// Uses the Canvas position and measured size, so it is only valid after GetAxisLabel
			// has measured and placed the label.
			return new Rect(Canvas.GetLeft(tt), Canvas.GetTop(tt), tt.DesiredSize.Width, tt.DesiredSize.Height);
		}
	}
}
