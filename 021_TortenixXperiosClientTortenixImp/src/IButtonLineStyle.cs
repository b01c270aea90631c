/*
 * Font family, size and text style for one line of button text.
 */
namespace Tortenix.Xperios.Client.TortenixImpressions
{
    public interface IButtonLineStyle
    {
        string FontFamily { get; set; }

        int FontSize { get; set; }

        ITextStyle TextStyle { get; set; }
    }
}
