/*
 * Contract for a drop separator that is shown at a mouse position in a parent control, with a
 * template and a drop index.
 */
using System.Windows;
using System.ComponentModel;

namespace Infragistics.Controls.Grids
{
    public interface IItemSeparator : INotifyPropertyChanged
    {
        void Show(FrameworkElement parentControl, Point mousePosition);
        void Hide();

        DataTemplate SeparatorTemplate { get; set; }
        int DropIndex { get; }
    }
}
