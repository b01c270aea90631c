/*
 * Contract for an element resized by dragging: a cursor check at a mouse position, start, ongoing
 * resize, stop or cancel, double click, and the starting value.
 */
using System.Windows;

namespace Infragistics.Controls.Grids
{
    public interface IResizable
    {
        bool DeterminateCursor(Point mousePosition);
        bool ResizingStarting();
        void ResizeStarted();
        void ResizeStoped(double resizeValue, bool userCanceled);
        void Resizing(double resizeValue);
        void DoubleClick(double resizeValue);

        double ResizingStartValue { get; }
    }
}
