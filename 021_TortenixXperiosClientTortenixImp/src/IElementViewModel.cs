/*
 * Common surface for rows, columns and content: selection, change notification, content kind, and
 * the computed position and size used for layout.
 */
namespace Tortenix.Xperios.Client.TortenixImpressions
{
    public interface IElementViewModel 
    {
        bool IsSelected { get; set; }
        void RaisePropertyChanged(string PropertyName);
        IImpressionViewModel ParentImpressionViewModel { get; }
            
        ContentTypeEnum ContentType { get; }
        bool isContentType { get; }
            
        double ResolvedTop { get; }
        double ResolvedLeft { get; }
        double ActualWidth { get; }
        double ActualHeight { get; }
    }
}
