/*
 * Default image style: a hidden border in colour 4 with thickness 1, and a margin of 10 on every
 * side. Callers may change any property after construction.
 */
namespace Tortenix.Xperios.Client.TortenixImpressions;

public class ImageStyle : IImageStyle
{
    public ImageStyle() {
        BorderStyle = BorderStyleEnum.Hidden;
        BorderColour = 4;
        BorderThickness = 1;
        Margin1 = 10;
        Margin2 = 10;
        Margin3 = 10;
        Margin4 = 10;
    }
    public BorderStyleEnum BorderStyle { get; set; }
    public int BorderColour { get; set; }
    public int BorderThickness { get; set; }
    public int Margin1 { get; set; }
    public int Margin2 { get; set; }
    public int Margin3 { get; set; }
    public int Margin4 { get; set; }
}
