/*
 * Models an image placed in a column: its source URL, decoded picture, pixel size and resolved
 * style. Assigning Image copies the picture's dimensions into Width and Height. If the image plus
 * its margins and border would not fit the parent column's Width, both dimensions are scaled down
 * in proportion. Style values come from the image's own ImageStyle or from the impression's shared
 * one.
 */
using System;
using System.Drawing;
using System.Drawing.Imaging;

namespace Tortenix.Xperios.ClientServices.TortenixImpressions
{
    public class ImageViewModel : ContentViewModel, IImageViewModel
    {
        #region Private fields

        private Image image;
        private int m_Width;
        private int m_Height;
        private double actualHeight;

        #endregion

        #region Construction

        public ImageViewModel(ColumnViewModel parentColumnViewModel, string sourceURL)
        {
            ParentColumnViewModel = parentColumnViewModel;
            SourceURL = sourceURL;
        }

        #endregion

        #region Impression Properties

        public override ContentTypeEnum ContentType => ContentTypeEnum.Image;

        public string SourceURL { get; set; }

        public Image Image
        {
            get => image;
            set
            {
                // Width and Height are set before RequiredWidth is checked, because that check and
                // Resize both read the natural width. Assigning null leaves the previous Width and
                // Height unchanged.
                if (ChangePropertyValue<Image>(ref image, value))
                {
                    if (image != null)
                    {
                        Width = Image.Width;
                        Height = Image.Height;

                        if (RequiredWidth > ParentColumnViewModel.Width)
                            Resize();
                    }

                    RaisePropertyChanged("Image");
                }
            }
        }

        public int Width
        {
            get => m_Width;
            set
            {
                if (ChangePropertyValue<int>(ref m_Width, value))
                {
                    RaisePropertyChanged("Width");
                }
            }
        }

        /// <summary>
        /// Gives the horizontal space the image needs: its width plus the left and right margins
        /// plus the border on both sides. A 400 wide image with the default margins and thickness
        /// needs 400 + 20 + 2 = 422.
        /// </summary>
        public int RequiredWidth => Width + (ResolvedImageStyle.Margin1 + ResolvedImageStyle.Margin3) + ResolvedBorderThickness * 2;


        /// <summary>
        /// Uses the same scale as the column: a width of 400 gives 50.
        /// </summary>
        public decimal WidthPercentage => Convert.ToDecimal(m_Width) / Convert.ToDecimal(800) * 100; 

        public int Height
        {
            get => m_Height;
            set
            {
                if (ChangePropertyValue<int>(ref m_Height, value))
                {
                    RaisePropertyChanged("Height");
                }
            }
        }

        #endregion

        #region Image Styling

        public IImageStyle ImageStyle { get; set; }

        public IImageStyle ResolvedImageStyle
        {
            get
            {
                if (ImageStyle == null)
                    return ParentImpressionViewModel.ImageStyle;

                return ImageStyle;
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

        public string ResolvedMargin => $"{ResolvedImageStyle.Margin1},{ResolvedImageStyle.Margin2},{ResolvedImageStyle.Margin3},{ResolvedImageStyle.Margin4}";

        public int ResolvedBorderThickness => ResolvedImageStyle.BorderThickness;

        #endregion

        #region Calculated Properties

        /// <summary>
        /// Fits the image into the column width left after margins and border; a 200 wide column
        /// leaves 200 - (10 + 10 + 2) = 178. A 400 by 300 image then gets a ratio of 0.445, a width
        /// of 178 and a height of 133, because the cast truncates 133.5.
        /// </summary>
        private void Resize()
        {
            var resizedWidth = ParentColumnViewModel.Width - (ResolvedImageStyle.Margin1 + ResolvedImageStyle.Margin3 + ResolvedBorderThickness * 2);

            // The ratio must be taken before Width is overwritten, since it divides by the old
            // width.
            var ratio = resizedWidth / (double)Width;

            Width = resizedWidth;
            Height = (int)(Height * ratio);
        }

        #endregion

        #region Overrides

        /// <summary>
        /// Starts two below the column top, adds each earlier content's ActualHeight plus two,
        /// stops at this image, then adds Margin2. A column top of 0 with one earlier item of
        /// height 50 gives 2 + 52 + 10 = 64.
        /// </summary>
        public override double ResolvedTop
        {
            get
            {
                double position = ParentColumnViewModel.ResolvedTop + 2;
                foreach (var content in ParentColumnViewModel.ContentList)
                {
                    if (content == this)
                        break;

                    position += content.ActualHeight + 2;
                }

                return position + ResolvedImageStyle.Margin2;
            }
        }

        /// <summary>
        /// Column left plus Margin1 plus three, so the defaults put the image 13 units in from the
        /// column's edge.
        /// </summary>
        public override double ResolvedLeft => ParentColumnViewModel.ResolvedLeft + (ResolvedImageStyle.Margin1) + 3;

        /// <summary>
        /// Stored rather than computed; later content in the same column adds this value into its
        /// ResolvedTop.
        /// </summary>
        public override double ActualHeight
        {
            get => actualHeight;
            set
            {
                if (ChangePropertyValue<double>(ref actualHeight, value))
                {
                    RaisePropertyChanged("ActualHeight");
                }
            }
        }


        #endregion
    }
}
