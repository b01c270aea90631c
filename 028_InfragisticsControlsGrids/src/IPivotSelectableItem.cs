/*
 * Contract for an item with a settable selected state and a separate SetSelected method.
 */
namespace Infragistics.Controls.Grids
{
    public interface IPivotSelectableItem
    {
        bool IsSelected { get; set;}

        void SetSelected(bool isSelected);
    }
}
