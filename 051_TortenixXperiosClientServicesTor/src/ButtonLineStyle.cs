/*
 * Holds the font family, size and text style for one line of button text, defaulting to a
 * sans-serif font list at size 10.
 */
namespace Tortenix.Xperios.ClientServices.TortenixImpressions
{
    public class ButtonLineStyle : IButtonLineStyle
    {
        public string FontFamily { get; set; }

        public int FontSize { get; set; }

        public ITextStyle TextStyle { get; set; }

        public ButtonLineStyle()
        {
            FontFamily = "Arial, Helvetica, sans-serif";
            TextStyle = new TextStyle();
            FontSize = 10;
        }
    }
}
