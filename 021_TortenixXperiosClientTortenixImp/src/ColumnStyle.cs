/*
 * Column defaults built on RowStyle. The base constructor runs first and these assignments
 * override it, so only Stack keeps its row value.
 */
namespace Tortenix.Xperios.Client.TortenixImpressions;

public class ColumnStyle : RowStyle, IColumnStyle
{
    public ColumnStyle()
    {
        Layout = LayoutEnum.Top;
        Margin1 = 0;
        Margin2 = 0;
        Margin3 = 0;
        Margin4 = 0;
        Padding1 = 0;
        Padding2 = 0;
        Padding3 = 0;
        Padding4 = 0;
        BorderStyle = BorderStyleEnum.Solid;
        BorderColour = 4;
        BackColour = 1;
        BorderThickness = 0;
    }
    public LayoutEnum Layout { get; set; }
}
