/*
 * Bold, italic, strikeout and underline flags with foreground and background colour indices into
 * the palette.
 */
namespace Tortenix.Xperios.Client.TortenixImpressions
{
    public interface ITextStyle
    {
        bool Bold { get; set; }
        bool Italic { get; set; }
        bool Strikeout { get; set; }
        bool Underline { get; set; }

        int ForegroundColour { get; set; }
        int BackgroundColour { get; set; }
    }
}
