/*
 * Resolves a button's display values for rendering. Its own ButtonStyle supplies borders, margins,
 * padding and line fonts, or the parent impression's style does when its own is null. Colour
 * numbers 1 to 5 pick the matching colour of the parent impression's palette, and any other number
 * gives "Transparent". Position comes from the parent column: left adds Margin1, and top stacks
 * the heights of the contents listed before this one. Every getter recomputes on each read, so a
 * style change shows at the next read.
 */
namespace Tortenix.Xperios.Client.TortenixImpressions;

public class ButtonViewModel : ContentViewModel, IButtonViewModel
{
    /// <summary>
    /// A new ButtonStyle is always created here, so the parent's style is used only after
    /// ButtonStyle is set to null.
    /// </summary>
    public ButtonViewModel(ColumnViewModel parentColumnViewModel, string destinationURL, string buttonLine1, string buttonLine2)
    {
        ParentColumnViewModel = parentColumnViewModel;
        DestinationURL = destinationURL;
        ButtonLine1 = buttonLine1;
        ButtonLine2 = buttonLine2;
        ButtonStyle = new ButtonStyle();
        ButtonLineStyle = new ButtonLineStyle();
    }
    public override ContentTypeEnum ContentType
    {
        get
        {
            return ContentTypeEnum.Button;
        }
    }
    public IButtonStyle? ButtonStyle { get; set; }
    public IButtonLineStyle? ButtonLineStyle { get; set; }

    public string DestinationURL { get; set; }
    public string ButtonLine1 { get; set; }
    public string ButtonLine2 { get; set; }

    /// <summary>
    /// Every other Resolved property goes through this one, so setting ButtonStyle to null switches
    /// all of them to the parent impression's button style.
    /// </summary>
    public IButtonStyle ResolvedButtonStyle
    {
        get
        {
            return ButtonStyle ?? ParentImpressionViewModel.ButtonStyle;
        }
    }
    public IButtonLineStyle ResolvedButtonLine1Style
    {
        get
        {
            if (ResolvedButtonStyle.ButtonLine1 is null)
            {
                return ParentImpressionViewModel.ButtonStyle.ButtonLine1;
            }
            else
            {
                return ResolvedButtonStyle.ButtonLine1;
            }
        }
    }
    public IButtonLineStyle ResolvedButtonLine2Style
    {
        get
        {
            if (ResolvedButtonStyle.ButtonLine2 is null)
            {
                return ParentImpressionViewModel.ButtonStyle.ButtonLine2;
            }
            else
            {
                return ResolvedButtonStyle.ButtonLine2;
            }
        }
    }
    public ITextStyle ResolvedTextStyle1
    {
        get
        {
            return ResolvedButtonLine1Style.TextStyle;
        }
    }
    public ITextStyle ResolvedTextStyle2
    {
        get
        {
            return ResolvedButtonLine2Style.TextStyle;
        }
    }
    public string ResolvedBackgroundColour
    {
        get
        {
            // Example: the default BackgroundColour 4 returns the palette's Colour4, while 0 or 6
            // returns "Transparent".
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
            // Same palette mapping as the background; the default BorderColour 3 gives Colour3.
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
    public int ResolvedBorderThickness
    {
        get
        {
            return ResolvedButtonStyle.ResolvedBorderThickness;
        }
    }
    public int ResolvedRoundness
    {
        get
        {
            return ResolvedButtonStyle.Roundness;
        }
    }
    public string ResolvedBorderStyle
    {
        get
        {
            // Maps to CSS border-style keywords; any enum value other than Dot, Dash and Solid
            // renders as "hidden".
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
    public string ResolvedMargin
    {
        get
        {
            // Joined in Margin1 to Margin4 order with commas and no spaces; the defaults give
            // "10,10,10,10".
            return $"{ResolvedButtonStyle.Margin1},{ResolvedButtonStyle.Margin2},{ResolvedButtonStyle.Margin3},{ResolvedButtonStyle.Margin4}";
        }
    }
    public string ResolvedPadding
    {
        get
        {
            // Same layout as ResolvedMargin; the defaults give "10,0,10,0".
            return $"{ResolvedButtonStyle.Padding1},{ResolvedButtonStyle.Padding2},{ResolvedButtonStyle.Padding3},{ResolvedButtonStyle.Padding4}";
        }
    }
    public string ResolvedLine1Colour
    {
        get
        {
            // This reads ButtonLine1 through ResolvedButtonLine1Style, with the same parent fallback
            // that the font lookups use.
            switch (ResolvedButtonLine1Style.TextStyle.ForegroundColour)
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
    public int ResolvedLine1FontSize
    {
        get
        {
            return ResolvedButtonLine1Style.FontSize;
        }
    }
    public string ResolvedLine1FontFamily
    {
        get
        {
            return ResolvedButtonLine1Style.FontFamily;
        }
    }
    public string ResolvedLine2Colour
    {
        get
        {
            switch (ResolvedButtonLine2Style.TextStyle.ForegroundColour)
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

    public int ResolvedLine2FontSize
    {
        get
        {
            return ResolvedButtonLine2Style.FontSize;
        }
    }
    public string ResolvedLine2FontFamily
    {
        get
        {
            return ResolvedButtonLine2Style.FontFamily;
        }
    }

    /// <summary>
    /// Starts 2 below the column's top, adds each earlier content's ActualHeight plus 2, then adds
    /// this button's Margin2. Example: a column top of 100 and earlier items 30 and 40 high give
    /// 102, 134 and 176, then 186 with margin 10. If this button is not in ContentList, every item
    /// is counted.
    /// </summary>
    public override double ResolvedTop
    {
        get
        {
            double top = ParentColumnViewModel.ResolvedTop + 2;

            foreach (IContentViewModel content in ParentColumnViewModel.ContentList)
            {
                if (content == this)
                    break;

                top = top + content.ActualHeight + 2;
            }

            return top + ResolvedButtonStyle.Margin2;
        }
    }
    /// <summary>
    /// Column left plus Margin1 plus 2; a column at 50 with the default margin gives 62.
    /// </summary>
    public override double ResolvedLeft
    {
        get
        {
            return ParentColumnViewModel.ResolvedLeft + ResolvedButtonStyle.Margin1 + 2;
        }
    }
}
