/*
 * Internal default text style: no bold, italic, strikeout or underline, with foreground colour 3
 * and background 1. ButtonViewModel maps ForegroundColour through palette slots 1 to 5.
 */
namespace Tortenix.Xperios.Client.TortenixImpressions;

internal class TextStyle : ITextStyle
{
    public TextStyle()
    {
        Bold = false;
        Italic = false;
        Strikeout = false;
        Underline = false;
        ForegroundColour = 3;
        BackgroundColour = 1;
    }

    public bool Bold { get; set; }
    public bool Italic { get; set; }
    public bool Strikeout { get; set; }
    public bool Underline { get; set; }
    public int ForegroundColour { get; set; }
    public int BackgroundColour { get; set; }
}
