/*
 * Holds the appearance settings for a button: two line styles, border, colours, margins, padding
 * and roundness. The colour fields are palette indexes that ButtonViewModel turns into palette
 * colours, where 1 to 5 select a colour and any other value yields "Transparent".
 */
namespace Tortenix.Xperios.ClientServices.TortenixImpressions
{
    public class ButtonStyle : IButtonStyle
    {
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

        public ButtonStyle()
        {
            ButtonLine1 = new ButtonLineStyle();
            ButtonLine2 = new ButtonLineStyle();
            BorderStyle = BorderStyleEnum.Solid;
            // Index 3 picks the palette's Colour3 for the border, and index 4 picks Colour4 for
            // the background.
            BorderColour = 3;
            BackgroundColour = 4;
            ResolvedBorderThickness = 0;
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
    }
}
