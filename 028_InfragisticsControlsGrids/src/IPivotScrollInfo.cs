/*
 * Exposes a control's scroll bars; the grid automation peer scrolls through them.
 */
using System.Windows.Controls.Primitives;

namespace Infragistics.Controls.Grids
{
    public interface IPivotScrollInfo
    {
        ScrollBar VerticalScrollBar { get; }
        ScrollBar HorizontalScrollBar { get; }
    }
}
