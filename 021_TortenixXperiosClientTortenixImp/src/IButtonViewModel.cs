/*
 * Describes a button content item: its destination link, its two text lines and the style set on
 * it, next to read-only resolved values the view binds to. Resolved colours and border style come
 * out as strings, while thickness and roundness stay integers.
 */
namespace Tortenix.Xperios.Client.TortenixImpressions
{
    public interface IButtonViewModel : IContentViewModel, IElementViewModel
    {
        IButtonStyle ButtonStyle { get; set; }
        IButtonLineStyle ButtonLineStyle { get; set; }

        string DestinationURL { get; set; }
        string ButtonLine1 { get; set; }
        string ButtonLine2 { get; set; }

        IButtonStyle ResolvedButtonStyle { get; }
        IButtonLineStyle ResolvedButtonLine1Style { get; }
        IButtonLineStyle ResolvedButtonLine2Style { get; }
        ITextStyle ResolvedTextStyle1 { get; }
        ITextStyle ResolvedTextStyle2 { get; }
        string ResolvedLine1Colour { get; }
        string ResolvedLine2Colour { get; }
        string ResolvedBackgroundColour { get; }
        int ResolvedBorderThickness { get; }
        int ResolvedRoundness { get; }
        string ResolvedBorderStyle { get; }
    }
}
