/*
 * Font family and size plus separate text and link styles for a text area.
 */
namespace Tortenix.Xperios.Client.TortenixImpressions
{
    public interface ITextAreaStyle  
    {
        string FontFamily { get; set; }
        int FontSize { get; set; }

        ITextStyle TextStyle { get; set; }
        ITextStyle LinkStyle { get; set; }
    }
}
