/*
 * Models one column of a row in an impression layout: it holds its content items, its own column
 * style and a pixel width, and derives display values from them. Each resolved property falls back
 * from the column's style to the impression's shared column style, and maps colour indexes to the
 * impression's palette. Position is computed on demand from the parent row: the top is the row's
 * top, and the left is the sum of the widths of the columns before it. The impression's HTML
 * export reads WidthPercentage, ResolvedLayout and the resolved colours and spacing from here.
 */
using Tortenix.Xperios.Client.TortenixImpressions;

namespace Tortenix.Xperios.Client.TortenixImpressions
{
    public class ColumnViewModel : ElementViewModel, IColumnViewModel
    {
        #region Constructor
        /// <summary>
        /// The constructor gives the column an empty content list and its own default style, so
        /// ResolvedColumnStyle uses this column's style until ColumnStyle is set to null.
        /// </summary>
        public ColumnViewModel(IRowViewModel parentRowViewModel)
        {
            ParentRowViewModel = parentRowViewModel;
            ContentList = new List<IContentViewModel>();
            ColumnStyle = new ColumnStyle();
        }
        #endregion

        #region Properties
        public IRowViewModel ParentRowViewModel { get; set; }
        /// <summary>
        /// Reached through the parent row, so the row must be set, and linked to an impression,
        /// before any palette or fallback-style lookup runs.
        /// </summary>
        public override IImpressionViewModel ParentImpressionViewModel
        {
            get
            {
                return ParentRowViewModel.ImpressionViewModel;
            }
        }
        public IColumnStyle ColumnStyle { get; set; }

        private int m_Width;
        public int Width
        {
            get
            {
                return m_Width;
            }
            set
            {
                // ChangePropertyValue is called without a property name, so the notification is
                // raised here, once, and only when the stored width actually changes.
                if (ChangePropertyValue(ref m_Width, value))
                    RaisePropertyChanged(nameof(Width));
            }
        }

        public decimal WidthPercentage
        {
            get
            {
                // Width as a percentage of 800; for example, a width of 400 gives 50 and 200 gives
                // 25. The HTML export writes this value in vw units.
                return ((decimal)Width / 800) * 100;
            }
            
        }
        public List<IContentViewModel> ContentList { get; set; }
        #endregion

        #region Resolved Properties
        public IColumnStyle ResolvedColumnStyle
        {
            get
            {
                // A null ColumnStyle falls back to the impression's shared column style.
                if(ColumnStyle == null)
                {
                    return ParentImpressionViewModel.ColumnStyle;
                }
                else
                {
                    return ColumnStyle;
                }
            }
        }

        public string ResolvedBackColour
        {
            get
            {
                // Style colours are indexes 1 to 5 into the impression's palette; any other value,
                // including 0, gives the string Transparent.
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

        public string ResolvedMargin
        {
            get
            {
                // Joins the four margins with commas in Margin1 to Margin4 order, for example
                // 5,10,5,10.
                return $"{ResolvedColumnStyle.Margin1},{ResolvedColumnStyle.Margin2},{ResolvedColumnStyle.Margin3},{ResolvedColumnStyle.Margin4}";
            }
        }

        public string ResolvedPadding
        {
            get
            {
                return $"{ResolvedColumnStyle.Padding1},{ResolvedColumnStyle.Padding2},{ResolvedColumnStyle.Padding3},{ResolvedColumnStyle.Padding4}";
            }
        }

        public int ResolvedBorderThickness
        {
            get
            {
                return ResolvedColumnStyle.BorderThickness;
            }
        }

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

        public LayoutEnum ResolvedLayout
        {
            get
            {
                return ResolvedColumnStyle.Layout;
            }
        }
        #endregion

        public int MinColumnWidth
        {
            get
            {
                // Largest Width among image content items, or 0 when the column holds no images;
                // other content types do not count. An item that reports the Image content type
                // must be an ImageViewModel, or the cast fails.
                int result = 0;

                foreach(IContentViewModel contentViewModel in ContentList)
                {
                    if(contentViewModel.ContentType == ContentTypeEnum.Image)
                    {
                        if (((ImageViewModel)contentViewModel).Width > result)
                        {
                            result = ((ImageViewModel)contentViewModel).Width;
                        }
                    }    
                }

                return result;
            }
        }

        #region Measurement
        #region Resolved
        public override ContentTypeEnum ContentType
        {
            get
            {
                return ContentTypeEnum.Column;
            }
        }
        /// <summary>
        /// False marks a column as a container rather than content; ItemSelected uses this with
        /// ContentType to decide which parent to climb to.
        /// </summary>
        public override bool isContentType
        {
            get
            {
                return false;
            }
        }

        public override double ResolvedTop
        {
            get
            {
                return ParentRowViewModel.ResolvedTop;
            }
        }

        public override double ResolvedLeft
        {
            get
            {
                // Sums the ActualWidth of the columns before this one in the row's order; with
                // widths 200 and 300 ahead of it, the left is 500. The first column gets 0, and a
                // column missing from its row's list gets the total of all of them.
                double result = 0;

                foreach (IColumnViewModel columnViewModel in ParentRowViewModel.Columns)
                {
                    if (columnViewModel == this)
                    {
                        break;
                    }
                    else
                    {
                        result = result + columnViewModel.ActualWidth;
                    }
                }

                return result;
            }
        }
            #endregion
        #endregion
    }
}
