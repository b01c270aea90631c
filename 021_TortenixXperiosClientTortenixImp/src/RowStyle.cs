/*
 * Default row style: no margin or padding, a hidden zero-thickness border, colour and back colour
 * 4, and Stack set. ColumnStyle derives from this and overwrites every value except Stack. Colours
 * are plain ints with no range check.
 */
namespace Tortenix.Xperios.Client.TortenixImpressions;

public class RowStyle : IRowStyle
{
    public RowStyle() {
        Margin1 = 0;
        Margin2 = 0; 
        Margin3 = 0; 
        Margin4 = 0; 
        Padding1 = 0; 
        Padding2 = 0; 
        Padding3 = 0; 
        Padding4 = 0; 
        BorderStyle = BorderStyleEnum.Hidden;
        BorderColour = 4; 
        BackColour = 4; 
        BorderThickness = 0;
        Stack = true;
    }
    public int Margin1 { get; set; }
    public int Margin2 { get; set; }
    public int Margin3 { get; set; }
    public int Margin4 { get; set; }
    public int Padding1 { get; set; }
    public int Padding2 { get; set; }
    public int Padding3 { get; set; }
    public int Padding4 { get; set; }
    public BorderStyleEnum BorderStyle { get; set; }
    public int BorderThickness { get; set; }
    public int BorderColour { get; set; }
    public int BackColour { get; set; }
    public bool Stack { get; set; }
}
