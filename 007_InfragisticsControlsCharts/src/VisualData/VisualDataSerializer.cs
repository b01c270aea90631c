/*
 * Formats a Rect as brace-wrapped text listing its left, top, width and height.
 */
using System.Windows;

namespace Infragistics.Controls.Charts.VisualData
{
        internal static class VisualDataSerializer
        {
                public static string Serialize(this Rect rect)
                {
                        // Each number uses the default ToString, so its format follows the current
                        // culture.
                        return "{ left: " + rect.Left.ToString() + ", top: " + rect.Top.ToString() + ", width: " + rect.Width.ToString() + ", height: " + rect.Height.ToString() + " }";
                }
        }
}
