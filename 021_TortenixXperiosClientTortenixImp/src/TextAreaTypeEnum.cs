/*
 * Role of a text area, choosing which impression-wide default style it inherits.
 */
namespace Tortenix.Xperios.Client.TortenixImpressions
{
    public enum TextAreaTypeEnum
    {
        Header = 0,
        Title = 1,
        Body = 2,
        Footer = 3
    }
}
