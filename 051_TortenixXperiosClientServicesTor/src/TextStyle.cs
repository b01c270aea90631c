/*
 * Holds internal text formatting defaults: no bold, italic, strikeout or underline, foreground
 * palette index 3 and background index 1. ButtonViewModel maps the foreground index to a palette
 * colour.
 */
namespace Tortenix.Xperios.ClientServices.TortenixImpressions
{
    internal class TextStyle : ITextStyle
    {
        public bool Bold { get; set; }
        public bool Italic { get; set; }
        public bool Strikeout { get; set; }
        public bool Underline { get; set; }
        public int ForegroundColour { get; set; }
        public int BackgroundColour { get; set; }

        public TextStyle()
        {
            Bold = false;
            Italic = false;
            Strikeout = false;
            Underline = false;
            ForegroundColour = 3;
            BackgroundColour = 1;
        }
    }
}
