/*
 * Models a block of text inside a column: it keeps the text, its area type and an optional style,
 * and resolves font, flags and colours through that style or the impression's default for its
 * type. Its position comes from the parent column and the content items listed before it, with a
 * 2-unit gap. ParentColumnViewModel must be set before ResolvedTop or ResolvedLeft is read.
 */
using System.Text.Json;

namespace Tortenix.Xperios.Client.TortenixImpressions
{
    public class TextAreaViewModel : ContentViewModel, ITextAreaViewModel, IContentViewModel, IElementViewModel
    {
        /// <summary>
        /// A fresh TextAreaStyle is created here, so the per-type defaults on the impression apply
        /// only once TextAreaStyle is set to null.
        /// </summary>
        public TextAreaViewModel(ColumnViewModel parentColumnViewModel, TextAreaTypeEnum textAreaType, string text)
        {
            ParentColumnViewModel = parentColumnViewModel;
            TextAreaType = textAreaType;
            Text = text;
            TextAreaStyle = new TextAreaStyle();
        }

        public override ContentTypeEnum ContentType
        {
            get { return ContentTypeEnum.TextArea; }
        }

        public TextAreaTypeEnum TextAreaType { get; set; }
        public ITextAreaStyle TextAreaStyle { get; set; }
            
        public string Text { get; set; }

        public ITextAreaStyle ResolvedTextAreaStyle 
        {
            get
            {
                // A null style falls back by type: Header, Title and Body map to their impression
                // styles, and any other value, Footer included, takes FooterTextStyle.
                if (TextAreaStyle == null)
                {
                    if (TextAreaType == TextAreaTypeEnum.Header)
                    {
                        return ParentImpressionViewModel.HeaderTextStyle;
                    }
                    else if (TextAreaType == TextAreaTypeEnum.Title)
                    {
                        return ParentImpressionViewModel.TitleTextStyle;
                    }
                    else if (TextAreaType == TextAreaTypeEnum.Body)
                    {
                        return ParentImpressionViewModel.BodyTextStyle;
                    }
                    return ParentImpressionViewModel.FooterTextStyle;
                }
                return TextAreaStyle;
            }
        }

        public string ResolvedFontFamily
        {
            get
            {
                return ResolvedTextAreaStyle.FontFamily;
            }
        }

        public int ResolvedFontSize
        {
            get
            {
                return ResolvedTextAreaStyle.FontSize;
            }
        }

        public string ResolvedBackgroundColour
        {
            get
            {
                // Reads the colour index from the resolved style's TextStyle, which must not be
                // null; 1 to 5 select palette Colour1 to Colour5 and anything else gives
                // "Transparent".
                switch (ResolvedTextAreaStyle.TextStyle.BackgroundColour)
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

        public string ResolvedForegroundColour
        {
            get
            {
                // Same mapping as the background colour; e.g. ForegroundColour 2 returns the
                // palette's Colour2 and 0 returns "Transparent".
                switch (ResolvedTextAreaStyle.TextStyle.ForegroundColour)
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

        public bool ResolvedBold
        {
            get
            {
                // Each flag reads straight from the resolved style's TextStyle, so a style
                // inherited from the impression carries its flags too.
                return ResolvedTextAreaStyle.TextStyle.Bold;
            }
        }

        public bool ResolvedItalic
        {
            get
            {
                return ResolvedTextAreaStyle.TextStyle.Italic;
            }
        }

        public bool ResolvedStrikeout
        {
            get
            {
                return ResolvedTextAreaStyle.TextStyle.Strikeout;
            }
        }

        public bool ResolvedUnderline
        {
            get
            {
                return ResolvedTextAreaStyle.TextStyle.Underline;
            }
        }
        
        public override double ResolvedTop
        {
            get
            {
                // Starts 2 below the column's top, then adds each earlier content item's
                // ActualHeight plus 2, stopping at this item by reference. A column top of 100
                // with earlier heights 30 and 40 gives 100 + 2 + 32 + 42 = 176. If this item is
                // missing from ContentList, every item is counted.
                double result = ParentColumnViewModel.ResolvedTop+2;
                foreach (IContentViewModel i in ParentColumnViewModel.ContentList)
                {
                    if (ReferenceEquals(i, this)) { break; }
                    result += i.ActualHeight+2;
                }
                return result;
            }
        }

        public override double ResolvedLeft
        {
            get
            {
                // Indents 2 from the column's left edge, matching the 2-unit vertical gap used in
                // ResolvedTop.
                return ParentColumnViewModel.ResolvedLeft+2;
            }
        }
    }
}
