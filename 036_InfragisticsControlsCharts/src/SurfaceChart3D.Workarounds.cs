using System.Windows;
using System.Windows.Controls;
using System.Windows.Media;
using System.Windows.Media.Media3D;

namespace Infragistics.Controls.Charts
{
	// Resharper disable once InconsistentNaming
	internal class SurfaceChartMatrixUtil
	{
		/// <summary>
		/// Converts a model-space location to a screen location (pixel-based from the upper-left of the viewport).
		/// </summary>
		/// <param name="matrix">The projection matrix.</param>
		/// <param name="point">The model-space location specified.</param>
		/// <returns>The location in viewport space, in pixels.</returns>
		public static Point ModelToViewport(Matrix3D matrix, Point3D point)
		{
			// Using a 4D point here because of how these projection matrices
			// operate.  A perspective projection has a 4th component (W) which
			// scales the model location to give it some "perspective".  Therefore,
			// all X, Y, and Z components need to be divided by W.  If the projection
			// is orthogonal (no perspective), then W will always be one.
			var transformed = matrix.Transform(new Point4D(point.X, point.Y, point.Z, 1));
			// An orthographic projection keeps W at 1; with perspective the X and Y division by W
			// gives the foreshortened screen position.
			return new Point(transformed.X / transformed.W, transformed.Y / transformed.W);
		}

		public static Point3D ModelToViewport3(Matrix3D matrix, Point3D point)
		{
			var transformed = matrix.Transform(new Point4D(point.X, point.Y, point.Z, 1));
			// Also keeps the divided Z as a depth value, which Initialize uses to compare which
			// face is nearer.
			return new Point3D(transformed.X / transformed.W, transformed.Y / transformed.W, transformed.Z / transformed.W);
		}

		/// <summary>
		/// Converts a model-space location to a screen location (pixel-based from the upper-left of the viewport).
		/// </summary>
		/// <param name="matrix">The projection matrix.</param>
		/// <param name="x">The model-space location X,</param>
		/// <param name="y">The model-space location Y,</param>
		/// <param name="z">The model-space location Z,</param>
		/// <returns>The location in viewport space, in pixels.</returns>
		public static Point ModelToViewport(Matrix3D matrix, double x, double y, double z)
		{
			// Using a 4D point here because of how these projection matrices
			// operate.  A perspective projection has a 4th component (W) which
			// scales the model location to give it some "perspective".  Therefore,
			// all X, Y, and Z components need to be divided by W.  If the projection
			// is orthogonal (no perspective), then W will always be one.
			var transformed = matrix.Transform(new Point4D(x, y, z, 1));
			// Same projection as the Point3D overload, for callers holding separate coordinates.
			return new Point(transformed.X / transformed.W, transformed.Y / transformed.W);
		}
	}

	/// <summary>
	/// Data context for the chart tooltip; it holds only the model-space point under the pointer.
	/// </summary>
	public class SurfaceChartToolTipDataContext
	{
		// Location - Model-relative location of the tooltip point.
		public Point3D Location { get; set; }	
	}
}
