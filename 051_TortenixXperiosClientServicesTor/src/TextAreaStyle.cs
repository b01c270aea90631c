/*
 * Sets text area defaults: a sans-serif font list at size 10, with separate TextStyle instances
 * for body text and links, so changing one does not alter the other.
 */
namespace Tortenix.Xperios.ClientServices.TortenixImpressions
{
    public class TextAreaStyle : ITextAreaStyle
    {
        public string FontFamily { get; set; }

        public int FontSize { get; set; }

        public ITextStyle TextStyle { get; set; }

        public ITextStyle LinkStyle { get; set; }

        public TextAreaStyle()
        {
            FontFamily = "Arial, Helvetica, sans-serif";
            FontSize = 10;
            TextStyle = new TextStyle();
            LinkStyle = new TextStyle();
        }
    }
}
