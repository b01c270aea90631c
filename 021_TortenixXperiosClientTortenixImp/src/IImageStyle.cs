/*
 * Border kind, integer colour index and thickness, plus four margins for an image.
 */
namespace Tortenix.Xperios.Client.TortenixImpressions
{
    public interface IImageStyle 
    {
        BorderStyleEnum BorderStyle { get; set; }
        int BorderColour { get; set; }
        int BorderThickness { get; set; }

        int Margin1 { get; set; }
        int Margin2 { get; set; }
        int Margin3 { get; set; }
        int Margin4 { get; set; }
    }
}
