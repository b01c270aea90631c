/*
 * Holds one button text line's font settings: a sans-serif family list, size 10 and its own new
 * TextStyle.
 */
namespace Tortenix.Xperios.Client.TortenixImpressions;

public class ButtonLineStyle : IButtonLineStyle
{
    public ButtonLineStyle()
    {
        FontFamily = "Arial, Helvetica, sans-serif";
        TextStyle = new TextStyle();
        FontSize = 10;
    }

    public string FontFamily { get; set; }
    public int FontSize { get; set; }
    public ITextStyle TextStyle { get; set; }
}
