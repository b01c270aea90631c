/*
 * Serves as the base for content placed in a column, such as images and buttons. It reaches the
 * impression by going from the parent column to its row, marks itself as content, and leaves the
 * type and position to subclasses.
 */
namespace Tortenix.Xperios.ClientServices.TortenixImpressions
{
    public abstract class ContentViewModel : ElementViewModel, IContentViewModel
    {
        #region Impression Properties

        public abstract override ContentTypeEnum ContentType { get; }

        public IColumnViewModel ParentColumnViewModel { get; set; }
        public override IImpressionViewModel ParentImpressionViewModel => this.ParentColumnViewModel.ParentRowViewModel.ImpressionViewModel;

        #endregion

        #region Calculated Properties

        public override bool isContentType => true;

        public abstract override double ResolvedTop { get; }

        public abstract override double ResolvedLeft { get; }

        #endregion
    }
}
