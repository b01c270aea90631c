/*
 * Describes a text content item: its text, area type and optional style, plus resolved font,
 * colour and flag values. In TextAreaViewModel a null style makes the area type choose the
 * impression's default style.
 */
namespace Tortenix.Xperios.Client.TortenixImpressions
{
    public interface ITextAreaViewModel : IContentViewModel, IElementViewModel
    {
        TextAreaTypeEnum TextAreaType { get; set; }
        ITextAreaStyle TextAreaStyle { get; set; }
        string Text { get; set; }

        #region Resolved Properties

        ITextAreaStyle ResolvedTextAreaStyle { get; }
        string ResolvedFontFamily { get; }
        int ResolvedFontSize { get; }
        
        string ResolvedBackgroundColour { get; }
        string ResolvedForegroundColour { get; }
        bool ResolvedBold { get; }
        bool ResolvedItalic { get; }
        bool ResolvedStrikeout { get; }
        bool ResolvedUnderline { get; }

        #endregion
    }
}
