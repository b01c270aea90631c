/*
 * Base for items placed inside a column, such as images: it holds the parent column link, reaches
 * the impression through the column and then the row, and reports itself as content. Concrete
 * items supply their content type and position.
 */
using Tortenix.Xperios.Client.TortenixImpressions;

namespace Tortenix.Xperios.Client.TortenixImpressions
{
    public abstract class ContentViewModel : ElementViewModel, IContentViewModel
    {
        #region Constructors
        protected ContentViewModel()
        {
        }
        #endregion

        #region Properties

        public IColumnViewModel ParentColumnViewModel { get; set; }
        public override IImpressionViewModel ParentImpressionViewModel
        {
            // Null when no parent column is set; otherwise the column's row must be set.
            get {return ParentColumnViewModel?.ParentRowViewModel.ImpressionViewModel; }
        }
        #endregion

        #region Resolved Properties
        #endregion

        #region Measurement
            #region Resolved
        public override bool isContentType
        {
            get
            {
                return true;
            }
        }

        abstract public override ContentTypeEnum ContentType { get; }
        abstract public override double ResolvedTop { get; }
        abstract public override double ResolvedLeft { get; }
        #endregion
        #endregion
    }
}
