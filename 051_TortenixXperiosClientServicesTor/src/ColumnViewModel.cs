/*
 * Models one column of a row: its width, its ordered list of contents and its resolved style
 * values. Style comes from the column's own ColumnStyle or, when that is null, from the
 * impression's shared column style, and colour indexes are looked up in the impression's palette.
 * Adding an image content downloads and decodes the picture at once, and that sizes the image
 * against this column's Width. The horizontal position is the total ActualWidth of the row's
 * earlier columns, and content view models compute their own tops from ContentList order.
 */
using System.Collections.Generic;
using System.Drawing;
using System.IO;
using System.Net;

namespace Tortenix.Xperios.ClientServices.TortenixImpressions
{
    public class ColumnViewModel : ElementViewModel, IColumnViewModel
    {
        private int m_Width;

        public ColumnViewModel(IRowViewModel parentRowViewModel)
        {
            ParentRowViewModel = parentRowViewModel;
            ContentList = new List<IContentViewModel>();
        }

        #region Impression Properties

        public IRowViewModel ParentRowViewModel { get; set; }
        public override IImpressionViewModel ParentImpressionViewModel => ParentRowViewModel.ImpressionViewModel;

        public IColumnStyle ColumnStyle { get; set; }

        /// <summary>
        /// Raises the change notification only when ChangePropertyValue reports that the stored
        /// value changed.
        /// </summary>
        public int Width
        {
            get { return m_Width; }
            set
            {
                if (
                    ChangePropertyValue<int>(ref m_Width, value))
                {
                    RaisePropertyChanged("Width");
                }
            }
        }

        /// <summary>
        /// Casting to decimal keeps the fraction; a Width of 200 gives 200 / 800 * 100 = 25.
        /// </summary>
        public decimal WidthPercentage => (decimal)Width / (decimal)800 * 100;

        public List<IContentViewModel> ContentList { get; set; }

        #endregion

        #region Calculated Properties

        /// <summary>
        /// A null ColumnStyle means the impression's shared column style applies; every Resolved
        /// member below reads through this.
        /// </summary>
        public IColumnStyle ResolvedColumnStyle
        {
            get
            {
                if (ColumnStyle == null)
                    return ParentImpressionViewModel.ColumnStyle;

                return ColumnStyle;
            }
        }

        /// <summary>
        /// Palette indexes 1 to 5 select Colour1 to Colour5, and any other value gives
        /// "Transparent"; the ColumnStyle default of 1 yields Colour1.
        /// </summary>
        public string ResolvedBackColour
        {
            get
            {
                switch (ResolvedColumnStyle.BackColour)
                {
                    case 1:
                        return ParentImpressionViewModel.PalleteViewModel.Colour1;
                    case 2:
                        return ParentImpressionViewModel.PalleteViewModel.Colour2;
                    case 3:
                        return ParentImpressionViewModel.PalleteViewModel.Colour3;
                    case 4:
                        return ParentImpressionViewModel.PalleteViewModel.Colour4;
                    case 5:
                        return ParentImpressionViewModel.PalleteViewModel.Colour5;
                    default:
                        return "Transparent";
                }
            }
        }

        public string ResolvedMargin => $"{ResolvedColumnStyle.Margin1},{ResolvedColumnStyle.Margin2},{ResolvedColumnStyle.Margin3},{ResolvedColumnStyle.Margin4}";

        public string ResolvedPadding => $"{ResolvedColumnStyle.Padding1},{ResolvedColumnStyle.Padding2},{ResolvedColumnStyle.Padding3},{ResolvedColumnStyle.Padding4}";

        public int ResolvedBorderThickness => ResolvedColumnStyle.BorderThickness;

        public string ResolvedBorderColour
        {
            get
            {
                switch (ResolvedColumnStyle.BorderColour)
                {
                    case 1:
                        return ParentImpressionViewModel.PalleteViewModel.Colour1;
                    case 2:
                        return ParentImpressionViewModel.PalleteViewModel.Colour2;
                    case 3:
                        return ParentImpressionViewModel.PalleteViewModel.Colour3;
                    case 4:
                        return ParentImpressionViewModel.PalleteViewModel.Colour4;
                    case 5:
                        return ParentImpressionViewModel.PalleteViewModel.Colour5;
                    default:
                        return "Transparent";
                }
            }
        }

        public LayoutEnum ResolvedLayout => ResolvedColumnStyle.Layout;

        #endregion

        #region Methods

        /// <summary>
        /// The content is appended before any download, so the list order, which drives vertical
        /// positions, is the order of these calls.
        /// </summary>
        public void AddContentViewModel(IContentViewModel contentViewModel)
        {
            ContentList.Add(contentViewModel);

            // The image bytes are fetched synchronously from SourceURL and decoded. Assigning
            // Image sets the image's size and shrinks it if it is wider than this column's Width
            // at this moment. A download or decode error is thrown from this call after the
            // content is already in ContentList.
            if (contentViewModel.ContentType == ContentTypeEnum.Image)
            {
                ImageViewModel imageViewModel = contentViewModel as ImageViewModel;

                using WebClient webClient = new WebClient();
                var stream = new MemoryStream(webClient.DownloadData(imageViewModel.SourceURL));
                imageViewModel.Image = Image.FromStream(stream);
            }
        }

        #endregion

        /// <summary>
        /// Returns the largest Width among image contents, or 0 when the column holds no images;
        /// other content types are ignored.
        /// </summary>
        public int MinColumnWidth
        {
            get
            {
                var minColumnWidth = 0;

                foreach (var contentImage in ContentList)
                {
                    if (contentImage.ContentType == ContentTypeEnum.Image && ((ImageViewModel)contentImage).Width > minColumnWidth)
                        minColumnWidth = ((ImageViewModel)contentImage).Width;
                }

                return minColumnWidth;
            }
        }

        #region Overrides

        public override ContentTypeEnum ContentType => ContentTypeEnum.Column;
        public override bool isContentType => false;
        public override double ResolvedTop => ParentRowViewModel.ResolvedTop;

        /// <summary>
        /// Sums the ActualWidth of the columns before this one in the row, starting at 0; columns
        /// of widths 300 and 200 put the third column at 500.
        /// </summary>
        public override double ResolvedLeft
        {
            get
            {
                double position = 0;
                foreach (var column in ParentRowViewModel.Columns)
                {
                    if (column == this)
                        break;

                    position += column.ActualWidth;
                }

                return position;
            }
        }

        #endregion
    }
}
