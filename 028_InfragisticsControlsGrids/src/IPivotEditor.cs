/*
 * Contract for an editor whose value is read and written as an object.
 */
namespace Infragistics.Controls.Grids
{
    public interface IPivotEditor
    {
        object Value { get; set; }
    }
}
