/*
 * Marks an element that sits inside a column and links back to it.
 */
namespace Tortenix.Xperios.Client.TortenixImpressions
{
    public interface IContentViewModel : IElementViewModel
    {
        IColumnViewModel ParentColumnViewModel { get; set; }
    }
}
