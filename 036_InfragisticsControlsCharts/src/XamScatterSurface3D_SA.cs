/*
 * Holds the three GeometryModel3D slots that OnApplyTemplate fills, plus the contour-line brush.
 * RefreshContourRamp draws a 512 by 1 bitmap with a thin black line at each major Z axis value,
 * and InitializeSeriesMaterial and RefreshMaterial place it in the contour slot.
 */
namespace Infragistics.Controls.Charts
{
	public partial class XamScatterSurface3D : Infragistics.Controls.Charts.XamChart3D
	{
		#region SeriesModel
		private System.Windows.Media.Media3D.GeometryModel3D SeriesModel { get; set; }
		#endregion //SeriesModel

		#region SeriesWireframeModel
		private System.Windows.Media.Media3D.GeometryModel3D SeriesWireframeModel { get; set; }
		#endregion //SeriesWireframeModel

		#region SeriesProjectionModel
		private System.Windows.Media.Media3D.GeometryModel3D SeriesProjectionModel { get; set; }
		#endregion //SeriesProjectionModel

		#region RefreshContourRamp

        protected void RefreshContourRamp()
		{
			var za = this.Implementation.ActualZAxis;

			// Returns without change, keeping the old brush, when there is no Z axis or its actual
			// range is not finite.
			if (za == null || !Chart3D.IsFinite(za.ActualMinimumValue) || !Chart3D.IsFinite(za.ActualMaximumValue))
				return;

			int width = 512;
			int height = 1;
			var visual = new System.Windows.Media.DrawingVisual();
			var dc = visual.RenderOpen();
			var rect = new System.Windows.Rect(0, 0, 1, height);
			var fill = new System.Windows.Media.SolidColorBrush(System.Windows.Media.Colors.Transparent);
			var stroke = new System.Windows.Media.Pen(new System.Windows.Media.SolidColorBrush(System.Windows.Media.Colors.Black), 0.5);

			dc.DrawRectangle(fill, null, new System.Windows.Rect(0, 0, width, height));

			// Each major value is scaled to 0..1 and drawn at x = 512 × v, so v = 0.25 puts a 0.5
			// pixel line at column 128. Values scaled outside 0..1 fall off the bitmap, and the
			// rest of the bitmap stays transparent.
			foreach (var value in za.MajorValues())
			{
				var v = za.GetScaledValue(value);
				var x = width * v;
				dc.DrawLine(stroke, new System.Windows.Point(x, 0), new System.Windows.Point(x, height));
			}

			dc.Close();
			var bitmap = new System.Windows.Media.Imaging.RenderTargetBitmap(width, height, 0, 0, System.Windows.Media.PixelFormats.Default);
			bitmap.Render(visual);
			this.ContourRamp = new System.Windows.Media.ImageBrush(bitmap) { ViewportUnits = System.Windows.Media.BrushMappingMode.Absolute };
		}
		void IScatterSurface3DView.RefreshContourRamp()
		{
			this.RefreshContourRamp();
		}
		private System.Windows.Media.Brush ContourRamp { get; set; }
		#endregion //RefreshContourRamp
	}
}
