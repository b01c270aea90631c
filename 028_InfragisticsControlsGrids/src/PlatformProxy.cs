/*
 * Finds the top-level UIElement for an element: it uses the element's Window when that window
 * shares a visual ancestor with it, and otherwise climbs the visual tree.
 */
using System.Windows;
using System.Windows.Controls;
using System.Windows.Media;

namespace Infragistics.Controls.Grids
{
    internal static class PlatformProxy
    {
        public static UIElement GetRootVisual(DependencyObject dependencyObject)
        {
            UIElement window = Window.GetWindow(dependencyObject);

            Visual visual = null;
            if (window != null)
            {
                visual = window.FindCommonVisualAncestor(dependencyObject) as Visual;
            }

            if (window == null || visual == null)
            {
                DependencyObject parent;
                // Each step overwrites window, so the loop ends with the topmost visual ancestor
                // cast to UIElement. If the element has no parent, the earlier value is kept.
                for (parent = VisualTreeHelper.GetParent(dependencyObject); parent != null; parent = VisualTreeHelper.GetParent(parent))
                {
                    window = parent as UIElement;
                }
            }

            return window;
        }
    }
}
