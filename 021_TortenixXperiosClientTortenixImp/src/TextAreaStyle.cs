/*
 * Text area defaults: sans-serif at size 10, with separate TextStyle objects for body and link
 * text, so editing one leaves the other alone.
 */
namespace Tortenix.Xperios.Client.TortenixImpressions;

public class TextAreaStyle : ITextAreaStyle
{
    public TextAreaStyle()
    {
        FontFamily = "Arial, Helvetica, sans-serif";
        FontSize = 10;
        TextStyle = new TextStyle();
        LinkStyle = new TextStyle();
    }

    public string FontFamily { get; set; }
    public int FontSize { get; set; }
    public ITextStyle TextStyle { get; set; }
    public ITextStyle LinkStyle { get; set; }
}
