/*
 * Describes an image content item: its source link, size and style, plus resolved border and
 * margin values and width figures for layout.
 */
namespace Tortenix.Xperios.Client.TortenixImpressions
{
    public interface IImageViewModel : IContentViewModel, IElementViewModel
    {
        IImageStyle ImageStyle { get; set; }

        string SourceURL { get; set; }
        int Width { get; set; }
        int Height { get; set; }

        IImageStyle ResolvedImageStyle { get; }
        string ResolvedBorderColour { get; }
        string ResolvedMargin { get; }
        int ResolvedBorderThickness { get; }

        int RequiredWidth { get; }

        decimal WidthPercentage { get; }
    }
}
