/*
 * Presents one button inside a column, giving its URL, its two text lines and a set of resolved
 * values for rendering. Each style value is read from the button's own ButtonStyle when one is
 * set, and otherwise from the impression's shared ButtonStyle. Palette indexes are turned into
 * colour strings from the impression's palette. Position comes from the parent column: the top
 * stacks after the contents listed before this button, and the left adds the left margin to the
 * column's left edge. The parent column must already be linked to a row and an impression before
 * any resolved value is read.
 */
namespace Tortenix.Xperios.ClientServices.TortenixImpressions
{
    public class ButtonViewModel : ContentViewModel, IButtonViewModel
    {
        /// <summary>
        /// ButtonStyle is left null here, so every resolved value starts from the impression's
        /// shared button style until a style is assigned.
        /// </summary>
        public ButtonViewModel(ColumnViewModel parentColumnViewModel, string destinationURL, string buttonLine1, string buttonLine2)
        {
            ParentColumnViewModel = parentColumnViewModel;
            DestinationURL = destinationURL;
            ButtonLine1 = buttonLine1;
            ButtonLine2 = buttonLine2;
        }

        #region Impression Properties

        public override ContentTypeEnum ContentType => ContentTypeEnum.Button;

        public IButtonStyle ButtonStyle { get; set; }
        public IButtonLineStyle ButtonLineStyle { get; set; }
        public string DestinationURL { get; set; }

        public string ButtonLine1 { get; set; }

        public string ButtonLine2 { get; set; }

        #endregion

        #region Calculated Properties

        /// <summary>
        /// Falls back to the impression's ButtonStyle when this button has none; every other
        /// Resolved member reads through this.
        /// </summary>
        public IButtonStyle ResolvedButtonStyle
        {
            get
            {
                if (ButtonStyle == null)
                    return ParentImpressionViewModel.ButtonStyle;

                return ButtonStyle;
            }
        }

        /// <summary>
        /// A button style that lacks a ButtonLine1 borrows the impression's first line style, so a
        /// partial style still yields fonts and text colours.
        /// </summary>
        public IButtonLineStyle ResolvedButtonLine1Style
        {
            get
            {
                if (ResolvedButtonStyle.ButtonLine1 == null)
                    return ParentImpressionViewModel.ButtonStyle.ButtonLine1;

                return ResolvedButtonStyle.ButtonLine1;
            }
        }

        public IButtonLineStyle ResolvedButtonLine2Style
        {
            get
            {
                if (ResolvedButtonStyle.ButtonLine2 == null)
                    return ParentImpressionViewModel.ButtonStyle.ButtonLine2;

                return ResolvedButtonStyle.ButtonLine2;
            }
        }

        public ITextStyle ResolvedTextStyle1 => ResolvedButtonLine1Style.TextStyle;

        public ITextStyle ResolvedTextStyle2 => ResolvedButtonLine2Style.TextStyle;

        /// <summary>
        /// Maps palette indexes 1 to 5 to Colour1 through Colour5; zero, negatives and anything
        /// above 5 give "Transparent". With the default index 4 the result is the palette's
        /// Colour4.
        /// </summary>
        public string ResolvedBackgroundColour
        {
            get
            {
                switch (ResolvedButtonStyle.BackgroundColour)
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

        public string ResolvedBorderColour
        {
            get
            {
                switch (ResolvedButtonStyle.BorderColour)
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

        public int ResolvedBorderThickness => ResolvedButtonStyle.ResolvedBorderThickness;

        public int ResolvedRoundness => ResolvedButtonStyle.Roundness;

        /// <summary>
        /// Hidden and any enum value not listed here both give "hidden", so only Dot, Dash and
        /// Solid draw a visible border.
        /// </summary>
        public string ResolvedBorderStyle
        {
            get
            {
                switch (ResolvedButtonStyle.BorderStyle)
                {
                    case BorderStyleEnum.Dot:
                        return "dotted";
                    case BorderStyleEnum.Dash:
                        return "dashed";
                    case BorderStyleEnum.Solid:
                        return "solid";
                    default:
                        return "hidden";
                }
            }
        }

        /// <summary>
        /// Joins the four margins with commas in Margin1 to Margin4 order. The defaults give
        /// "10,10,10,10", and the padding defaults below give "10,0,10,0".
        /// </summary>
        public string ResolvedMargin => $"{ResolvedButtonStyle.Margin1},{ResolvedButtonStyle.Margin2},{ResolvedButtonStyle.Margin3},{ResolvedButtonStyle.Margin4}";

        public string ResolvedPadding => $"{ResolvedButtonStyle.Padding1},{ResolvedButtonStyle.Padding2},{ResolvedButtonStyle.Padding3},{ResolvedButtonStyle.Padding4}";

        public string ResolvedLine1Colour
        {
            get
            {
                switch (ResolvedTextStyle1.ForegroundColour)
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
        public int ResolvedLine1FontSize => ResolvedButtonLine1Style.FontSize;

        public string ResolvedLine1FontFamily => ResolvedButtonLine1Style.FontFamily;

        public string ResolvedLine2Colour
        {
            get
            {
                switch (ResolvedTextStyle2.ForegroundColour)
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
        public int ResolvedLine2FontSize => ResolvedButtonLine2Style.FontSize;

        public string ResolvedLine2FontFamily => ResolvedButtonLine2Style.FontFamily;

        /// <summary>
        /// Starts two units below the column top, adds each earlier content's ActualHeight plus
        /// two, stops at this button, then adds Margin2. Example: a column top of 100, earlier
        /// heights of 40 and 30 and a Margin2 of 10 give 102, 144, 176 and finally 186. If the
        /// button is not in the list, every item is summed.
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

                return position + ResolvedButtonStyle.Margin2;
            }
        }

        /// <summary>
        /// Column left plus Margin1 plus two; a column at 200 with the default margin of 10 gives
        /// 212.
        /// </summary>
        public override double ResolvedLeft => ParentColumnViewModel.ResolvedLeft + ResolvedButtonStyle.Margin1 + 2;

        #endregion
    }
}
