/*
 * Default look of a button: two separately created line styles, a solid border and a rounded box.
 * BorderColour and BackgroundColour are palette slots; ButtonViewModel maps 1 to 5 onto the
 * palette's colours and any other number to "Transparent".
 */
namespace Tortenix.Xperios.Client.TortenixImpressions;

public class ButtonStyle : IButtonStyle
{
    public ButtonStyle()
    {
        ButtonLine1 = new ButtonLineStyle();
        ButtonLine2 = new ButtonLineStyle();

        BorderStyle = BorderStyleEnum.Solid;
        BorderColour = 3;
        BackgroundColour = 4;
        ResolvedBorderThickness = 0;
        // ButtonViewModel adds Margin1 to the left position and Margin2 to the top, and joins all
        // four in order for ResolvedMargin.
        Margin1 = 10;
        Margin2 = 10;
        Margin3 = 10;
        Margin4 = 10;

        Padding1 = 10;
        Padding2 = 0;
        Padding3 = 10;
        Padding4 = 0;

        Roundness = 10;
    }
    public IButtonLineStyle ButtonLine1 { get; set; }
    public IButtonLineStyle ButtonLine2 { get; set; }
    public BorderStyleEnum BorderStyle { get; set; }
    public int BorderColour { get; set; }
    public int BackgroundColour { get; set; }
    public int ResolvedBorderThickness { get; set; }
    public int Margin1 { get; set; }
    public int Margin2 { get; set; }
    public int Margin3 { get; set; }
    public int Margin4 { get; set; }
    public int Padding1 { get; set; }
    public int Padding2 { get; set; }
    public int Padding3 { get; set; }
    public int Padding4 { get; set; }
    public int Roundness { get; set; }
}
