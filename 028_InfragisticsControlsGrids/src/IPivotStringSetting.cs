/*
 * Contract for an object that carries a settable PivotStringSettings value.
 */
namespace Infragistics.Controls.Grids
{
    public interface IPivotStringSetting
    {
        PivotStringSettings StringSetting { get; set; }
    }
}
