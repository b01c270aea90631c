/*
 * Describes how a button is drawn: two line styles for its two text lines, border kind, colour and
 * thickness, background colour, corner roundness, and four margin and four padding values. Colours
 * are stored as integers.
 */
namespace Tortenix.Xperios.Client.TortenixImpressions
{
    public interface IButtonStyle
    {
        IButtonLineStyle ButtonLine1 { get; set; }
        IButtonLineStyle ButtonLine2 { get; set; }
        
        BorderStyleEnum BorderStyle { get; set; }
        int BorderColour { get; set; }
        int BackgroundColour { get; set; }
        int ResolvedBorderThickness { get; set; }

        int Margin1 { get; set; }
        int Margin2 { get; set; }
        int Margin3 { get; set; }
        int Margin4 { get; set; }

        int Padding1 { get; set; }
        int Padding2 { get; set; }
        int Padding3 { get; set; }
        int Padding4 { get; set; }

        int Roundness { get; set; }
    }
}
