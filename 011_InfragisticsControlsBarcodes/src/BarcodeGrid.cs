/*
 * Lays out a barcode as a grid of star-sized and non-star rows and columns, drawing every bar
 * module as a rectangle inside one shared Path and placing text blocks in grid cells.
 * MeasureBarcodeGrid reads the label size, fits the requested size to the barcode's aspect ratio
 * and Stretch mode, and turns the row and column definitions into pixel lists in RowPixelHeights
 * and ColumnPixelWidths. Measuring also sets barsOffset and isTextLonger, which ArrangeBarcodeGrid
 * later reads, so arrange depends on a preceding measure. Arranging converts each Module's row,
 * column and spans into a rectangle from those pixel lists and positions each TextBlock from the
 * matching TextPositions entry. In EnsureEqualSize mode, measuring reports to the barcode when the
 * space is too small and clears that warning once it fits again.
 */
using System;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Media;
using System.Windows.Shapes;
using Infragistics.Controls.Barcodes.Implementation;

namespace Infragistics.Controls.Barcodes
{
    /// <summary>
    /// BarcodeGrid class.
    /// </summary>
    /// <notanalyzed/>
    public class BarcodeGrid : Panel
    {
        #region Constructors

        /// <summary>
        /// Initializes a new instance of BarcodeGrid class.
        /// </summary>
        public BarcodeGrid()
        {
            // All collections are created here so layout and Clear can enumerate them; the two
            // pixel lists stay null until the first measure, and the offset and size helpers check
            // for that.
            this.RowsDefinition = new Collection<RowDefinition>();
            this.ColumnsDefinition = new Collection<ColumnDefinition>();
            this.Modules = new List<Module>();
            this.TextSize = new Size(0, 0);
            this.TextPositions = new List<Module>();
            // Every bar becomes a child geometry of this single Path rather than its own element,
            // and a zero stroke keeps each rectangle exactly its computed size; the Canvas wrapper
            // makes the path a child of the panel.
            this.FiguresPath = new Path { StrokeThickness = 0 };
            Canvas canvas = new Canvas();
            canvas.Children.Add(this.FiguresPath);
            this.Children.Add(canvas);
            // Snapping to device pixels keeps the edges of adjacent bars crisp instead of
            // anti-aliased.
            this.SnapsToDevicePixels = true;
        }

        #endregion // Constructors

        #region Overrides

        /// <summary>
        /// Measures the size of BarcodeGrid and its Children.
        /// </summary>
        /// <param name="availableSize">Size that parent can give to this element</param>
        /// <returns>Final Size</returns>
        protected override Size MeasureOverride(Size availableSize)
        {
            // Measures barcodeGrid
            Size resultSize = this.MeasureBarcodeGrid(availableSize);

            // Only a valid barcode reports its own computed size; otherwise measurement falls back
            // to the base Panel behaviour.
            if (this.Barcode != null && this.Barcode.IsValid)
            {
                return resultSize;
            }
            else
            {
                return base.MeasureOverride(availableSize);
            }
        }

        /// <summary>
        /// Arranges the size of BarcodeGrid and its Children.
        /// </summary>
        /// <param name="finalSize">Final size</param>
        /// <returns>Size</returns>
        protected override Size ArrangeOverride(Size finalSize)
        {
            return this.ArrangeBarcodeGrid(finalSize);
        }

        #endregion //Overrides

        #region Properties
        /// <summary>
        /// Its Data is replaced on each arrange with a fresh group holding one rectangle per
        /// module.
        /// </summary>
        internal Path FiguresPath { get; set; }
        /// <summary>
        /// Grid cells that become bars; each one is turned into a rectangle during arrange.
        /// </summary>
        internal List<Module> Modules { get; set; }
        /// <summary>
        /// One entry per TextBlock child, paired by the order in which TextBlocks appear in
        /// Children.
        /// </summary>
        internal List<Module> TextPositions { get; set; }

        /// <summary>
        /// Returned by the size helpers when the pixel lists are missing or a span runs past the
        /// grid; callers map it to 0 or to the full width.
        /// </summary>
        private const int InvalidValue = -1;
        /// <summary>
        /// Shift applied to every bar rectangle, set during measure when the label is wider than
        /// the bars or the bars overflow the available space.
        /// </summary>
        private Point barsOffset;
        /// <summary>
        /// Set during measure when the label is wider than the bars; arrange then subtracts
        /// barsOffset.X from the text position so the text is not shifted along with the bars.
        /// </summary>
        private bool isTextLonger;

        #region TextSize Property

        private Size _textSize;

        /// <summary>
        /// Label size reported by the barcode view for the last TextBlock child; it is taken out of
        /// the star rows' height and handed to the non-star rows.
        /// </summary>
        private Size TextSize
        {
            get { return this._textSize; }
            set { this._textSize = value; }
        }

        #endregion //TextSize Property

        #region RowPixelHeights Property

        private List<double> _rowPixelHeights;

        /// <summary>
        /// Pixel height per row definition, rebuilt on every height calculation; star rows share
        /// the space left after the text, non-star rows share the text height.
        /// </summary>
        private List<double> RowPixelHeights
        {
            get { return this._rowPixelHeights; }
            set { this._rowPixelHeights = value; }
        }

        #endregion //RowPixelHeights Property

        #region ColumnPixelWidths Property

        private List<double> _columnPixelWidths;

        /// <summary>
        /// Pixel width per column definition, rebuilt on every width calculation; non-star columns
        /// get 0.
        /// </summary>
        private List<double> ColumnPixelWidths
        {
            get { return this._columnPixelWidths; }
            set { this._columnPixelWidths = value; }
        }

        #endregion //ColumnPixelWidths Property

        #region AutoRowsNumber Property

        private int _autoRowsNumber;

        /// <summary>
        /// Count of non-star rows from the last SaveRowHeights call that found star rows;
        /// CheckDoesFit requires at least one pixel of height for each.
        /// </summary>
        internal int AutoRowsNumber
        {
            get { return this._autoRowsNumber; }
            set { this._autoRowsNumber = value; }
        }

        #endregion //AutoRowsNumber Property

        /// <summary>
        /// Resource strings come from the owning barcode, so Barcode must be set before any error
        /// message is built.
        /// </summary>
        private Infragistics.Controls.Barcodes.Implementation.BarcodeSR SRP
        {
            get { return this.Barcode.SRP; }
        }

        #region Barcode Property

        private XamGridBarcode _barcode;

        /// <summary>
        /// Arrange returns early when this is null, while measure, text placement and error
        /// reporting all read its settings.
        /// </summary>
        internal XamGridBarcode Barcode
        {
            get { return this._barcode; }
            set { this._barcode = value; }
        }

        #endregion //Barcode Property

        #region ColumnsDefinition Property

        private Collection<ColumnDefinition> _columnsDefinition;

        /// <summary>
        /// Gets Column Definitions
        /// </summary>
        public Collection<ColumnDefinition> ColumnsDefinition
        {
            get { return this._columnsDefinition; }
            private set { this._columnsDefinition = value; }
        }

        #endregion //ColumnsDefinition Property

        #region RowsDefinition Property

        private Collection<RowDefinition> _rowsDefinition;

        /// <summary>
        /// Gets Row Definitions
        /// </summary>
        public Collection<RowDefinition> RowsDefinition
        {
            get { return this._rowsDefinition; }
            private set
            {
                this._rowsDefinition = value;
            }
        }

        #endregion //RowsDefinition Property

        #endregion //Properties

        #region Methods

        /// <summary>
        /// Arranges the BarcodeGrid.
        /// </summary>
        /// <param name="finalSize">Final size</param>
        /// <returns>Size</returns>
        internal Size ArrangeBarcodeGrid(Size finalSize)
        {
            // With no barcode there is nothing to draw, so the offered size is accepted unchanged.
            if (this.Barcode == null)
            {
                return finalSize;
            }

            // A zero width or height hides everything: no bar geometry is built and text blocks
            // are arranged with zero width.
            bool shouldHide = finalSize.Width == 0 || finalSize.Height == 0;
            GeometryGroup geometryGroup = new GeometryGroup();

            // Draws bars
            if (this.Barcode.IsValid && !shouldHide)
            {
                // Rectangles come from the pixel lists filled during measure, so they reflect the
                // last measured size.
                foreach (Module module in this.Modules)
                {
                    geometryGroup.Children.Add(this.GetBarGeomertry(module));
                }
            }

            // Draws text
            int i = 0;
            // The i-th TextBlock in Children takes the i-th TextPositions entry; the two must stay
            // in step or the index goes out of range.
            foreach (var item in this.Children)
            {
                TextBlock text = item as TextBlock;
                if (text != null)
                {
                    this.ArrangeTextBlock(text, finalSize, shouldHide, this.TextPositions[i]);
                    i++;
                }
            }

            // A fresh group drops the bars of the previous arrange; an invalid or hidden barcode
            // ends with an empty group.
            this.FiguresPath.Data = geometryGroup;
            this.FiguresPath.Arrange(new Rect(0, 0, finalSize.Width, finalSize.Height));
            // A valid barcode is clipped to the arranged rectangle so bars pushed past it by
            // barsOffset are cut off; an invalid one is left unclipped.
            if (this.Barcode.IsValid)
            {                
                Rect rect = new Rect(0, 0, finalSize.Width, finalSize.Height);
                this.Clip = new RectangleGeometry { Rect = rect };
            }
            else
            {
                this.Clip = null;
            }

            return finalSize;
        }

        /// <summary>
        /// Measures the BarcodeGrid.
        /// </summary>
        /// <param name="availableSize">Size that parent can give to this element</param>
        /// <returns>Size</returns>
        internal Size MeasureBarcodeGrid(Size availableSize)
        {
            // Measures text
            foreach (var item in this.Children)
            {
                TextBlock text = item as TextBlock;
                if (text != null)
                {
                    // With several TextBlocks, the size of the last one wins.
                    this.TextSize = this.Barcode.View.GetLabelSize(text);
                }
            }

            if (this.Barcode != null)
            {
                // Determines proper control size
                Size controlSize = this.CorrectControlSize(this.GetControlSize(availableSize), availableSize);

                // Checks valid settings
                if (this.Barcode.BarsFillMode == BarsFillMode.EnsureEqualSize)
                {
                    // Only EnsureEqualSize mode checks whether every column and non-star row can
                    // get whole pixels; problems are reported through the barcode rather than
                    // thrown.
                    this.AreEnsureEqualSizeValidSettings(availableSize);
                }

                if (this.Barcode.IsValid)
                {
                    return controlSize;
                }
            }

            return availableSize;
        }

        /// <summary>
        /// Clears data of BarcodeGrid.
        /// </summary>
        public void Clear()
        {
            // Definitions, modules and text are emptied and measure is invalidated, so the next
            // layout rebuilds the pixel lists from the new data.
            this.RowsDefinition.Clear();
            this.ColumnsDefinition.Clear();
            this.Modules.Clear();
            this.ClearTextBlock();
            this.FiguresPath.Data = null;
            this.InvalidateMeasure();
        }

        private void ClearTextBlock()
        {
            List<TextBlock> toDelete = new List<TextBlock>();

            // Items are collected into a separate list first because removing from Children while
            // enumerating it would throw.
            foreach (var item in this.Children)
            {
                TextBlock text = item as TextBlock;

                // clear texts
                toDelete.Add(text);
            }

            foreach (var item in toDelete)
            {
                this.Children.Remove(item);
            }

            // Emptying TextPositions with the text lets the index pairing used in arrange start
            // fresh.
            this.TextPositions.Clear();
        }

        private bool AreEnsureEqualSizeValidSettings(Size finalSize)
        {
            // With Stretch.None the barcode keeps its default size, so no fit check is needed.
            if (this.Barcode.Stretch == Stretch.None)
            {
                return true;
            }

            // Uses the pixel sums from the preceding CalculateHeight and CalculateWidth; a zero
            // sum means no star rows or columns received any pixels.
            Size controlSize = this.GetSumSize();
            string errorMessage;
            if (controlSize.Height == 0 || controlSize.Width == 0)
            {
                if (controlSize.Height == 0 && this.Barcode.IsValid)
                {
                    // Placeholders are filled with plain Replace: {0} with the row count and {1}
                    // with the available height; the width message uses the column count and
                    // width.
                    errorMessage = this.SRP.GetString("InvalidHeight").Replace("{0}", this.RowsDefinition.Count.ToString()).Replace("{1}", finalSize.Height.ToString());
                }
                else
                {
                    errorMessage = this.SRP.GetString("InvalidWidth").Replace("{0}", this.ColumnsDefinition.Count.ToString()).Replace("{1}", finalSize.Width.ToString());
                }

                // displays info when the control is not default
                if (this.Barcode.IsValid)
                {
                    // The exception is handed to the barcode instead of being thrown, so layout
                    // carries on and false is returned.
                    Exception exc = new ArgumentException(errorMessage);
                    this.Barcode.ErrorMessage(exc);
                    return false;
                }
            }

            // doesn't fit
            if (!this.CheckDoesFit(finalSize, controlSize))
            {
                // SmallSize receives the available width as {0} and height as {1}.
                errorMessage = this.SRP.GetString("SmallSize").Replace("{0}", finalSize.Width.ToString()).Replace("{1}", finalSize.Height.ToString());

                if (this.Barcode.IsValid)
                {
                    Exception exc = new ArgumentException(errorMessage);
                    this.Barcode.ErrorMessage(exc);
                    return false;
                }
            }

            // fits again, clears warnings
            if (!this.Barcode.IsValid && (this.CheckShouldClear(finalSize, controlSize)))
            {
                // Invalidating measure runs layout again now that the warning is gone, so the
                // barcode is sized normally on that pass.
                this.InvalidateMeasure();
                this.Barcode.ClearWarnings();
                return false;
            }

            return true;
        }

        private bool CheckDoesFit(Size finalSize, Size controlSize)
        {
            // Zero sums mean the grid has not been sized yet, which counts as fitting.
            if (controlSize.Width == 0 || controlSize.Height == 0)
            {
                return true;
            }

            // UniformToFill may overflow in one direction; with 20 columns and 3 non-star rows, 10
            // by 50 against a 40 by 60 grid has width 10 <= 40, so only 50 >= 3 is checked and it
            // fits.
            if (this.Barcode.Stretch == Stretch.UniformToFill)
            {
                if (finalSize.Width <= controlSize.Width)
                {
                    return finalSize.Height >= this.AutoRowsNumber;
                }
                else
                {
                    return finalSize.Height <= controlSize.Height ? (finalSize.Width >= this.ColumnsDefinition.Count) : true;
                }
            }

            // Otherwise every column needs at least one pixel of width and every non-star row one
            // pixel of height; 100 columns in 80 pixels does not fit.
            return finalSize.Width >= this.ColumnsDefinition.Count && finalSize.Height >= this.AutoRowsNumber;
        }

        private bool CheckShouldClear(Size finalSize, Size controlSize)
        {
            double height = controlSize.Height;
            double width = controlSize.Width;
            // Both sums must be positive before a warning may be cleared, showing the grid has
            // been sized.
            bool isInitializingCompleted = height > 0 && width > 0;

            if (this.Barcode.Stretch == Stretch.UniformToFill)
            {
                // UniformToFill needs only one dimension within the final size; the other modes
                // need both.
                return isInitializingCompleted && (width <= finalSize.Width || height <= finalSize.Height);
            }

            return isInitializingCompleted && (width <= finalSize.Width && height <= finalSize.Height);
        }

        private Geometry GetBarGeomertry(Module module)
        {
            // The rectangle starts at the summed sizes of the rows and columns before the module,
            // shifted by barsOffset, and covers the pixel sizes of its row and column span.
            double y = this.barsOffset.Y + this.GetTopOffset(module.Row);
            double x = this.barsOffset.X + this.GetLeftOffset(module.Column);
            double width = this.GetWidth(module.Column, module.ColSpan);
            double height = this.GetHeight(module.Row, module.RowSpan);

            Rect rect = new Rect(x, y, width, height);

            return new RectangleGeometry { Rect = rect };
        }

        private void ArrangeTextBlock(TextBlock text, Size finalSize, bool shouldHide, Module textPosition)
        {
            // The base position comes from the barcode's offset for the arranged size against the
            // summed grid size, then the pixel offsets of the text's row and column are added.
            Size controlSize = this.GetSumSize();
            Point pt = this.Barcode.CalculateOffset(finalSize, controlSize);

            // text hierarchy
            if (this.isTextLonger)
            {
                pt.X -= this.barsOffset.X;
            }

            int row = textPosition.Row;
            int column = textPosition.Column;
            int colspan = textPosition.ColSpan;
            double y = this.GetTopOffset(row) + pt.Y;
            double x = this.GetLeftOffset(column) + pt.X;
            double width = shouldHide ? 0 : this.GetWidth(column, colspan);

            // Text spanning every column may grow to the measured label width so a label longer
            // than the bars is not cut.
            if (colspan == this.ColumnsDefinition.Count)
            {
                if (width < this.TextSize.Width && this.Barcode.IsValid)
                {
                    width = this.TextSize.Width;
                }
            }

            // A span past the last column yields InvalidValue, and the text then takes the full
            // grid width.
            if (width == InvalidValue)
            {
                width = controlSize.Width;
            }

            // Every text block gets the measured label height, whatever the height of its row.
            double height = this.TextSize.Height;

            text.Arrange(new Rect(x, y, width, height));
        }

        private double GetLeftOffset(int columnNumber)
        {
            // Sums the widths of all columns left of columnNumber, e.g. widths 10, 10, 20 and
            // column 2 give 20; nothing is added unless at least one row is defined.
            double leftOffset = 0;

            if (this.ColumnPixelWidths == null)
            {
                return leftOffset;
            }

            if (this.RowsDefinition.Count > 0)
            {
                for (int i = 0; i < columnNumber; i++)
                {
                    leftOffset += this.ColumnPixelWidths[i];
                }
            }

            return leftOffset;
        }

        private double GetTopOffset(int rowNumber)
        {
            // Sums the heights of all rows above rowNumber, in the same way as GetLeftOffset;
            // nothing is added unless at least one column is defined.
            double topOffset = 0;

            if (this.RowPixelHeights == null)
            {
                return topOffset;
            }

            if (this.ColumnsDefinition.Count > 0)
            {
                for (int i = 0; i < rowNumber; i++)
                {
                    topOffset += this.RowPixelHeights[i];
                }
            }

            return topOffset;
        }

        private Size CorrectControlSize(Size controlSize, Size availableSize)
        {
            // isTextLonger and barsOffset are reset on every measure and read later by arrange.
            this.isTextLonger = false;

            // Bars narrower than the label but within the available width: the control takes the
            // label's width and the bars are shifted only horizontally.
            if (controlSize.Width < this.TextSize.Width && controlSize.Width <= availableSize.Width && controlSize.Width != 0)
            {
                // control will be wider that size of bars
                this.barsOffset = this.Barcode.CalculateOffset(this.TextSize, controlSize);
                this.barsOffset.Y = 0;
                controlSize.Width = this.TextSize.Width;
                this.isTextLonger = true;
            }
            else if (controlSize.Width > availableSize.Width || controlSize.Height > availableSize.Height)
            {
                // control will be bigger than space given in available size in width or height
                this.barsOffset = this.Barcode.CalculateOffset(availableSize, controlSize);

                // Only the dimension that overflows keeps its offset; a dimension that fits is not
                // shifted.
                if (controlSize.Width <= availableSize.Width)
                {
                    this.barsOffset.X = 0;
                }

                if (controlSize.Height <= availableSize.Height)
                {
                    this.barsOffset.Y = 0;
                }
            }
            else
            {
                // The bars fit as computed, so they are drawn unshifted.
                this.barsOffset = new Point();
            }

            // The reported size never exceeds the available size; bars beyond it are clipped in
            // arrange.
            if (controlSize.Width > availableSize.Width)
            {
                controlSize.Width = availableSize.Width;
            }

            if (controlSize.Height > availableSize.Height)
            {
                controlSize.Height = availableSize.Height;
            }

            return controlSize;
        }

        internal Size GetControlSize(Size availableSize)
        {
            // Aspect-ratio fitting runs before CalculateSize so the pixel rows and columns are
            // built from the fitted size.
            Size correctAspectRatio = this.CorrectAspectRatio(availableSize);
            return this.CalculateSize(correctAspectRatio);
        }

        private Size CorrectAspectRatio(Size size)
        {
            // A zero dimension passes through unchanged; CalculateSize then also returns it and no
            // pixel lists are rebuilt.
            if (size.Width == 0 || size.Height == 0)
            {
                return size;
            }

            double barcodeAspectRatio = this.Barcode.CalculateAspectRatio();
            double height = size.Height;
            bool isTextVisible = false;

            // if text is visible draws the barcode in the rest of space
            if (this.Barcode.TextBlock != null && this.Barcode.TextBlock.Visibility == Visibility.Visible)
            {
                // Text height is reserved only when the height is finite and larger than the text,
                // and it is added back after fitting.
                if (height > this.TextSize.Height && !Double.IsInfinity(height))
                {
                    height -= this.TextSize.Height;
                    isTextVisible = true;
                }
            }

            double width;
            switch (this.Barcode.Stretch)
            {
                // Fill ignores the aspect ratio, replaces an infinite dimension with the barcode's
                // minimum, and returns without the text adjustment or rounding below.
                case Stretch.Fill:
                    if (Double.IsInfinity(size.Width))
                    {
                        size.Width = this.Barcode.MinWidth;
                    }

                    if (Double.IsInfinity(size.Height))
                    {
                        size.Height = this.Barcode.MinHeight;
                    }

                    return new Size(size.Width, size.Height);
                case Stretch.None:
                    // None uses the barcode's own default size for its aspect ratio.
                    return this.Barcode.CalculateDefaultSize(barcodeAspectRatio);
                case Stretch.UniformToFill:
                    // UniformToFill takes the larger fit: for 300 by 200 with ratio 2, 200 * 2 =
                    // 400 exceeds 300, so width becomes 400 and height stays 200.
                    if (height * barcodeAspectRatio > size.Width)
                    {
                        if (Double.IsInfinity(height))
                        {
                            height = this.Barcode.MinHeight;
                        }

                        // resize to height
                        width = barcodeAspectRatio * height;
                    }
                    else
                    {
                        // use the width
                        if (Double.IsInfinity(size.Width))
                        {
                            size.Width = this.Barcode.MinWidth;
                        }

                        width = size.Width;
                        height = width / barcodeAspectRatio;
                    }

                    break;
                default:
                    // Uniform and any other mode take the smaller fit: for 300 by 200 with ratio
                    // 2, 400 exceeds 300, so width stays 300 and height becomes 150.
                    if (height * barcodeAspectRatio > size.Width)
                    {
                        // use the width
                        if (Double.IsInfinity(size.Width))
                        {
                            size.Width = this.Barcode.MinWidth;
                        }

                        width = size.Width;
                        height = width / barcodeAspectRatio;
                    }
                    else
                    {
                        // resize to height
                        if (Double.IsInfinity(height))
                        {
                            height = this.Barcode.MinHeight;
                        }

                        width = barcodeAspectRatio * height;
                    }
                    break;
            }

            if (isTextVisible)
            {
                height += this.TextSize.Height;
            }

            // Adding 0.5 before Floor rounds halves up, so 150.5 becomes 151.
            width = Math.Floor(width + 0.5);
            height = Math.Floor(height + 0.5);
            return new Size(width, height);
        }

        private Size CalculateSize(Size finalSize)
        {
            if (finalSize.Width == 0 || finalSize.Height == 0)
            {
                return finalSize;
            }

            // Height is computed first; CalculateWidth does not depend on it.
            double height = this.CalculateHeight(finalSize.Height);

            return new Size(this.CalculateWidth(finalSize.Width), height);
        }

        internal Size GetSumSize()
        {
            double width = this.GetSumOfColumnsWidth();
            // A missing pixel list counts as zero size.
            width = width == InvalidValue ? 0 : width;

            double height = this.GetSumOfRowsHeight();
            height = height == InvalidValue ? 0 : height;

            return new Size(width, height);
        }

        internal double GetSumOfColumnsWidth()
        {
            if (this.ColumnPixelWidths == null)
            {
                return InvalidValue;
            }

            return this.ColumnPixelWidths.Sum();
        }

        internal double GetSumOfRowsHeight()
        {
            if (this.RowPixelHeights == null)
            {
                return InvalidValue;
            }

            return this.RowPixelHeights.Sum();
        }

        private double CalculateHeight(double totalHeight)
        {
            if (totalHeight == 0)
            {
                return totalHeight;
            }

            // Rows are sized for the full height first; if rounding pushes their sum over it, the
            // target is lowered one pixel at a time until the sum fits.
            double starsNumber = GetRowsStarsNumber(this.RowsDefinition);
            this.SaveRowHeights(totalHeight, starsNumber);
            double sumOfRowsHeight;
            int count = 1;

            do
            {
                sumOfRowsHeight = this.GetSumOfRowsHeight();

                // A zero sum, as when there are no star rows, cannot be reduced further.
                if (sumOfRowsHeight <= 0)
                {
                    break;
                }

                // For 100.6 with one star row and no text, FillSpace rounds to 101, which is too
                // high; retrying with 99.6 gives 100, which fits.
                if (sumOfRowsHeight > totalHeight)
                {
                    double tempTotalHeight = totalHeight - count;

                    // Once the lowered target reaches zero the loop stops and the last sum is
                    // returned as it is.
                    if (tempTotalHeight <= 0)
                    {
                        break;
                    }

                    this.SaveRowHeights(tempTotalHeight, starsNumber);
                    count++;
                }
            }
            while (sumOfRowsHeight > totalHeight);

            return sumOfRowsHeight;
        }

        private void SaveRowHeights(double totalHeight, double rowStarsNumber)
        {
            this.RowPixelHeights = new List<double>();

            // Without star rows the list stays empty and AutoRowsNumber keeps its previous value.
            if (rowStarsNumber == 0)
            {
                return;
            }

            // Text height is taken out before the star rows are sized and later handed to the
            // non-star rows.
            totalHeight -= this.TextSize.Height;
            if (totalHeight < 0)
            {
                totalHeight = 0;
            }

            this.AutoRowsNumber = 0;
            double height = totalHeight / rowStarsNumber;
            double sumBeforeRounding = 0;
            double currentRowHeight = 0;
            List<int> autoRows = new List<int>();
            for (int k = 0; k < this.RowsDefinition.Count; k++)
            {
                RowDefinition rDef = this.RowsDefinition[k];
                double rowHeight;
                if (rDef.Height.IsStar)
                {
                    // FillSpace rounds the running total of star weights and takes the difference,
                    // so rounding errors do not add up: 100 pixels over three equal rows gives 33,
                    // 34, 33.
                    if (this.Barcode.BarsFillMode is BarsFillMode.FillSpace)
                    {
                        currentRowHeight = currentRowHeight + rDef.Height.Value;
                        double current = Math.Round(height * currentRowHeight);
                        rowHeight = current - sumBeforeRounding;
                        sumBeforeRounding = current;
                    }
                    else
                    {
                        // Other modes floor each row on its own, giving equal-weight rows equal
                        // heights: 33, 33, 33 for the same input, leaving one pixel unused.
                        rowHeight = Math.Floor(height * rDef.Height.Value);
                    }
                }
                else
                {
                    // Non-star rows get their height after the loop, once the final count is
                    // known.
                    rowHeight = 0;
                    this.AutoRowsNumber++;
                    autoRows.Add(k);
                }

                this.RowPixelHeights.Add(rowHeight);
            }

            for (int k = 0; k < this.AutoRowsNumber; k++)
            {
                // Non-star rows split the text height evenly: 20 pixels over two such rows gives
                // 10 each.
                this.RowPixelHeights[autoRows[k]] = this.TextSize.Height / this.AutoRowsNumber;
            }
        }

        private double CalculateWidth(double totalWidth)
        {
            if (totalWidth == 0)
            {
                return totalWidth;
            }

            double starsNumber = GetColumnsStarsNumber(this.ColumnsDefinition);
            double maxWidthOfColumns = totalWidth;
            // EnsureEqualSize first trims the width to a multiple of the column count so
            // equal-weight columns can all get the same whole width.
            if (this.Barcode.BarsFillMode is BarsFillMode.EnsureEqualSize && starsNumber > 0)
            {
                maxWidthOfColumns = this.GetMaxWidthForColumns(totalWidth);
            }

            this.SaveColumnsWidths(maxWidthOfColumns, starsNumber);

            return maxWidthOfColumns;
        }

        private double GetMaxWidthForColumns(double totalWidth)
        {
            // 205 pixels over 20 columns leaves remainder 5, giving 200, which is 10 pixels per
            // column.
            double remainder = totalWidth % this.ColumnsDefinition.Count;
            return totalWidth - remainder;
        }

        private void SaveColumnsWidths(double totalWidth, double columnStarsNumber)
        {
            this.ColumnPixelWidths = new List<double>();

            if (columnStarsNumber == 0)
            {
                return;
            }

            double sumBeforeRounding = 0;
            double currentColumnWidth = 0;
            double width = totalWidth / columnStarsNumber;
            foreach (ColumnDefinition cDef in this.ColumnsDefinition)
            {
                // Non-star columns stay at zero width.
                double columnWidth = 0;
                if (cDef.Width.IsStar)
                {
                    switch (this.Barcode.BarsFillMode)
                    {
                        // Cumulative rounding as in SaveRowHeights keeps the widths adding up to
                        // the rounded total.
                        case BarsFillMode.FillSpace:
                            currentColumnWidth = currentColumnWidth + cDef.Width.Value;
                            double current = Math.Round(width * currentColumnWidth);
                            columnWidth = current - sumBeforeRounding;
                            sumBeforeRounding = current;
                            break;
                        case BarsFillMode.EnsureEqualSize:
                        default:
                            // Each column is rounded on its own; with equal weights and a trimmed
                            // width, every column gets exactly the same value.
                            columnWidth = Math.Round(width * cDef.Width.Value);
                            break;
                    }
                }

                this.ColumnPixelWidths.Add(columnWidth);
            }
        }

        private double GetHeight(int row, int rowSpan)
        {
            if (this.RowPixelHeights == null)
            {
                return 0;
            }

            // Returns 0 before the first measure and InvalidValue when the span runs past the last
            // row.
            if (this.RowsDefinition.Count > 0 && row + rowSpan <= this.RowsDefinition.Count)
            {
                double height = 0;
                for (int i = 0; i < rowSpan; i++)
                {
                    height += this.RowPixelHeights[row + i];
                }

                return height;
            }
            else
            {
                return InvalidValue;
            }
        }

        private double GetWidth(int column, int colSpan)
        {
            if (this.ColumnPixelWidths == null)
            {
                return 0;
            }

            // With four columns, column 3 and span 2 runs past the end and gives InvalidValue.
            if (this.ColumnsDefinition.Count > 0 && column + colSpan <= this.ColumnsDefinition.Count)
            {
                double width = 0;
                for (int i = 0; i < colSpan; i++)
                {
                    width += this.ColumnPixelWidths[column + i];
                }

                return width;
            }
            else
            {
                return InvalidValue;
            }
        }

        private static double GetRowsStarsNumber(Collection<RowDefinition> rowDefinitionCollection)
        {
            // Sums the weights of star rows only, e.g. 1*, 2* and a non-star row give 3.
            return rowDefinitionCollection.Where(rDef => rDef.Height.IsStar).Sum(rDef => rDef.Height.Value);
        }

        private static double GetColumnsStarsNumber(Collection<ColumnDefinition> columnDefinitionCollection)
        {
            // Sums the weights of star columns only; non-star columns add nothing.
            return columnDefinitionCollection.Where(cDef => cDef.Width.IsStar).Sum(cDef => cDef.Width.Value);
        }
        #endregion //Methods
    }
    #region Module
    /// <summary>
    /// Module class.
    /// Blocks of bars or text.
    /// </summary>
    public class Module
    {
        /// <summary>
        /// Initializes a new instance of the <see cref="Module"/> class.
        /// </summary>
        public Module()
        {
        }

        /// <summary>
        /// Initializes a new instance of the <see cref="Module"/> class.
        /// </summary>
        /// <param name="row">Module row</param>
        /// <param name="column">Module column</param>
        /// <param name="rowSpan">Module rowSpan</param>
        /// <param name="colSpan">Module colSpan</param>
        public Module(int row, int column, int rowSpan, int colSpan)
        {
            // Row and column give the top-left grid cell; the spans give how many rows and columns
            // the bar or text covers.
            this.Row = row;
            this.Column = column;
            this.RowSpan = rowSpan;
            this.ColSpan = colSpan;
        }

        #region Properties

        /// <summary>
        /// Gets or sets Row property.
        /// </summary>
        public int Row { get; set; }

        /// <summary>
        /// Gets or sets Column property.
        /// </summary>
        public int Column { get; set; }

        /// <summary>
        /// Gets or sets RowSpan property.
        /// </summary>
        public int RowSpan { get; set; }

        /// <summary>
        /// Gets or sets ColSpan property.
        /// </summary>
        public int ColSpan { get; set; }

        #endregion // Properties
    }
    #endregion // Module

    #region DataChangedEventArgs
    /// <summary>
    /// DataChangedEventArgs class.
    /// </summary>
    /// <notanalyzed/>
    public class DataChangedEventArgs : EventArgs
    {
        /// <summary>
        /// Initializes a new instance of the <see cref="DataChangedEventArgs"/> class.
        /// </summary>
        /// <param name="newData">New data</param>
        public DataChangedEventArgs(string newData)
        {
            // NewData can only be set here, since its setter is private.
            this.NewData = newData;
        }

        #region NewData property
        private string _newData;
        /// <summary>
        /// Gets or sets NewData property.
        /// </summary>
        [System.Runtime.CompilerServices.DontObfuscateAttribute]
        public string NewData
        {
            get { return this._newData; }

            private set
            {
                this._newData = value;
            }
        }


        #endregion // NewData property
    }
    #endregion //DataChangedEventArgs
}
