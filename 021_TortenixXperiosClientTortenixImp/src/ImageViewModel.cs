/*
 * Models an image placed in a column: its source, pixel size and image style, with values resolved
 * against the impression's shared image style and palette. Horizontal space is counted as Width
 * plus the left and right margins (Margin1 and Margin3) plus the border on both sides. Its top is
 * stacked below the earlier items in the parent column's content list, and its left is offset from
 * the column's left. The impression's HTML export reads SourceURL, WidthPercentage and the
 * resolved margins and border.
 */
using Tortenix.Xperios.Client.TortenixImpressions;
using System.Drawing;

namespace Tortenix.Xperios.Client.TortenixImpressions
{
    public class ImageViewModel : ContentViewModel, IImageViewModel
    {
        #region Constructor
        /// <summary>
        /// Takes a concrete ColumnViewModel and stores it as the parent column; it does not add
        /// itself to that column's ContentList.
        /// </summary>
        public ImageViewModel(ColumnViewModel parentColumnViewModel, string sourceURL)
        {
            ParentColumnViewModel = parentColumnViewModel;
            SourceURL = sourceURL;
            ImageStyle = new ImageStyle();
        }
        #endregion

        #region Properties
        public override ContentTypeEnum ContentType
        {
            get
            {
                return ContentTypeEnum.Image;
            }
        }
        public string SourceURL { get; set; }

        private int m_Width;
        public int Width
        {
            get
            {
                return m_Width;
            }
            set
            {
                if (ChangePropertyValue(ref m_Width, value))
                    RaisePropertyChanged(nameof(Width));
            }
        }

        public int RequiredWidth
        {
            get
            {
                // For example, a width of 300 with margins of 10 on each side and a border of 2
                // needs 300 + 10 + 10 + 4 = 324.
                return Width + ResolvedImageStyle.Margin1 + ResolvedImageStyle.Margin3 + (ResolvedBorderThickness * 2);
            }
        }

        public decimal WidthPercentage
        {
            get
            {
                // Same scale as the column: a width of 400 gives 50, written in vw by the HTML
                // export.
                return ((decimal)m_Width / 800) * 100;
            }  
        }

        private int m_Height;
        public int Height
        {
            get
            {
                return m_Height;
            }
            set
            {
                if (ChangePropertyValue(ref m_Height, value))
                    RaisePropertyChanged(nameof(Height));
            }
        }
        public IImageStyle ImageStyle { get; set; }
        #endregion

        #region Resolved Properties
        public IImageStyle ResolvedImageStyle
        {
            get
            {
                if (ImageStyle == null)
                {
                    return ParentImpressionViewModel.ImageStyle;
                }
                else
                {
                    return ImageStyle;
                }
            }
        }

        public string ResolvedBorderColour
        {
            get
            {
                switch (ResolvedImageStyle.BorderColour)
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
                return $"{ResolvedImageStyle.Margin1},{ResolvedImageStyle.Margin2},{ResolvedImageStyle.Margin3},{ResolvedImageStyle.Margin4}";
            }
        }


        public int ResolvedBorderThickness
        {
            get
            {
                return ResolvedImageStyle.BorderThickness;
            }
        }

        #endregion

        #region Methods
        private void Resize()
        {
            // Fits the image to the column's width minus its margins and both borders, then scales
            // the height by the same ratio. For a column of 400, margins of 10, a border of 2 and
            // a 752 by 500 image, the new width is 376, the scale is 0.5 and the height becomes
            // 250.
            int newWidth = ParentColumnViewModel.Width - (ResolvedImageStyle.Margin1 + ResolvedImageStyle.Margin3 + (ResolvedBorderThickness * 2));

            double scale = (double)newWidth / (double)this.Width;

            this.Width = newWidth;
            // The cast to int truncates, so a scaled height of 250.7 becomes 250.
            this.Height = (int)(this.Height * scale);
        }

        #endregion

        #region Measurement
            #region Resolved
        public override double ResolvedTop
        {
            get
            {
                // Starts 2 below the column top, adds each earlier item's ActualHeight plus a gap
                // of 2, then adds the top margin Margin2. With a column top of 100, one earlier
                // item 50 high and a margin of 5, the result is 100 + 2 + 52 + 5 = 159.
                double result = ParentColumnViewModel.ResolvedTop + 2;

                foreach (IContentViewModel contentViewModel in ParentColumnViewModel.ContentList)
                {
                    if(contentViewModel == this)
                    {
                        break;
                    }
                    else
                    {
                        result = result + contentViewModel.ActualHeight + 2;
                    } 
                }

                return result + ResolvedImageStyle.Margin2;
            }
        }

        public override double ResolvedLeft
        {
            get
            {
                return ParentColumnViewModel.ResolvedLeft + ResolvedImageStyle.Margin1 + 3;
            }
        }

        private double actualHeight;
        /// <summary>
        /// Keeps its own backing field, so a height set on an image is not stored in the base
        /// class's field.
        /// </summary>
        public override double ActualHeight
        {
            get
            {
                return actualHeight;
            }
            set
            {
                if (ChangePropertyValue(ref actualHeight, value))
                    RaisePropertyChanged(nameof(ActualHeight));
            }
        }
        #endregion
        #endregion
    }
}
