/*
 * Kind of element, from structural rows and columns to content items.
 */
namespace Tortenix.Xperios.Client.TortenixImpressions
{
    public enum ContentTypeEnum
    {
        Row = 0,
        Column = 1,
        Content = 2,
        TextArea = 3,
        Image = 4,
        Button = 5
    }
}
