/*
 * Reads character, paragraph, table, row and cell property elements into the settings objects of
 * the document model while a part is loaded. Most loaders fetch the settings object they target
 * from the part manager's context stack and return when there is none. Otherwise a WordMain reader
 * pulls the element's attributes out as typed values, which are converted through DocXUtilities or
 * the shared ParseBorderValues, ParseColorInfoValues, ParseTableExtentValuesAsExtent and
 * CreateIndentation helpers. The settings object that is on the stack therefore decides where a
 * value is stored. Border loaders inside a table cell can also add frame bits to the cell's border
 * resolution flags.
 */
namespace Infragistics.Documents.RichText.Docx.PartManagers
{
    using System.Windows;
    using Infragistics.Documents.Core.PartSystem;
    using Infragistics.Documents.OfficeOpenXml.Core;
    using Infragistics.Documents.OfficeOpenXml.Core.PartManagers;
    using Infragistics.Documents.OfficeOpenXml.VariantTypes;
    using Infragistics.Documents.OfficeOpenXml.Word;
    using Infragistics.Documents.OfficeOpenXml.Word.NamespaceDefinitions;
    using Infragistics.Documents.RichText.Serialization;
    using WordMain = Infragistics.Documents.OfficeOpenXml.Word.NamespaceDefinitions.WordProcessingMLMain;

    /// <summary>
    /// Provides static helper logic used when loading an existing part.
    /// </summary>
    internal static partial class RichTextCommonPartHelpers
    {
        /// <summary>
        /// Stores a run-level border in CharacterSettings.Border. The BorderInfo passes side Top
        /// with the table-cell flag false, and the out flag from ParseBorderValues is kept only in
        /// dummy because no cell flags apply here.
        /// </summary>
        private static void LoadBdrElement(XmlPartManagerBase partManager)
        {
            CharacterSettings characterSettings = partManager.ContextStack.Get<CharacterSettings>();
            // With no CharacterSettings on the stack the method returns before ReadBdrElement, so
            // this method does not read the element's attributes.
            if (characterSettings == null)
                return;

            ST_Border border;
            ST_HexColor? color;
            ST_ThemeColor? themeColor;
            ST_UcharHexNumber? themeTint;
            ST_UcharHexNumber? themeShade;
            ST_EighthPointMeasure? width;
            ST_PointMeasure? space;
            bool? shadow;
            bool? frame;
            WordMain.ReadBdrElement(partManager, out border, out color,
                out themeColor, out themeTint, out themeShade,
                out width, out space, out shadow, out frame);
            bool dummy;
            characterSettings.Border = ParseBorderValues(partManager,
                new BorderInfo(BorderSide.Top, false), border, color,
                themeColor, themeTint, themeShade, width, space, out dummy);
        }

        private static void LoadBCsElement(XmlPartManagerBase partManager)
        {
            CharacterSettings characterSettings = partManager.ContextStack.Get<CharacterSettings>();
            if (characterSettings == null)
                return;

            bool complexScriptBold;
            WordMain.ReadBCsElement(partManager, out complexScriptBold);
            // Stored apart from Bold, which LoadBElement sets, so a complex-script bold element
            // leaves the ordinary bold flag as it was.
            characterSettings.ComplexScriptBold = complexScriptBold;
        }

        private static void LoadBElement(XmlPartManagerBase partManager)
        {
            CharacterSettings characterSettings = partManager.ContextStack.Get<CharacterSettings>();
            if (characterSettings == null)
                return;

            bool bold;
            WordMain.ReadBElement(partManager, out bold);
            characterSettings.Bold = bold;
        }

        /// <summary>
        /// Reads the border drawn between paragraphs into ParagraphBorderSettings.Between, passing
        /// BorderSide.InsideHorizontal with the table-cell flag false; the out flag is discarded.
        /// </summary>
        private static void LoadBetweenElement(XmlPartManagerBase partManager)
        {
            ParagraphBorderSettings borderSettings = partManager.ContextStack.Get<ParagraphBorderSettings>();
            if (borderSettings == null)
                return;

            ST_Border border;
            ST_HexColor? color;
            ST_ThemeColor? themeColor;
            ST_UcharHexNumber? themeTint;
            ST_UcharHexNumber? themeShade;
            ST_EighthPointMeasure? width;
            ST_PointMeasure? space;
            bool? shadow;
            bool? frame;
            WordMain.ReadBetweenElement(partManager, out border, out color,
                out themeColor, out themeTint, out themeShade,
                out width, out space, out shadow, out frame);
            bool dummy;
            borderSettings.Between = ParseBorderValues(partManager,
                new BorderInfo(BorderSide.InsideHorizontal, false), border, color,
                themeColor, themeTint, themeShade, width, space, out dummy);
        }

        private static void LoadBidiElement(XmlPartManagerBase partManager)
        {
            ParagraphSettings paragraphSettings = partManager.ContextStack.Get<ParagraphSettings>();
            if (paragraphSettings == null)
                return;

            bool isRightToLeft;
            WordMain.ReadBidiElement(partManager, out isRightToLeft);
            // The boolean maps straight onto ParagraphSettings.RightToLeft, so false is stored as
            // an explicit left-to-right value.
            paragraphSettings.RightToLeft = isRightToLeft;
        }

        private static void LoadBidiVisualElement(XmlPartManagerBase partManager)
        {
            TableSettings tableSettings = partManager.ContextStack.Get<TableSettings>();
            if (tableSettings == null)
                return;

            bool isRightToLeft;
            WordMain.ReadBidiVisualElement(partManager, out isRightToLeft);
            // Both outcomes set FlowDirection: true gives RightToLeft and false gives LeftToRight,
            // so once the element is read the value is never left unset.
            tableSettings.FlowDirection = isRightToLeft ? FlowDirection.RightToLeft : FlowDirection.LeftToRight;
        }

        /// <summary>
        /// Handles two meanings of the bottom element. A BorderSettingsBase on the stack makes it a
        /// border; otherwise a TableCellMargins makes it a cell margin. If neither is present
        /// nothing is read or stored.
        /// </summary>
        private static void LoadBottomElement(XmlPartManagerBase partManager)
        {
            BorderSettingsBase borderSettings = partManager.ContextStack.Get<BorderSettingsBase>();
            if (borderSettings != null)
            {
                // The presence of a TableCellNode decides both the BorderInfo handed to
                // ParseBorderValues and whether a frame bit may be recorded on the cell.
                bool isParentTableCellNode = partManager.ContextStack.Get<TableCellNode>() != null;

                ST_Border border;
                ST_HexColor? color;
                ST_ThemeColor? themeColor;
                ST_UcharHexNumber? themeTint;
                ST_UcharHexNumber? themeShade;
                ST_EighthPointMeasure? width;
                ST_PointMeasure? space;
                bool? shadow;
                bool? frame;
                WordMain.ReadBottomElement(partManager, out border, out color,
                    out themeColor, out themeTint, out themeShade,
                    out width, out space, out shadow, out frame);
                bool hasFrame;
                borderSettings.Bottom = ParseBorderValues(partManager,
                    new BorderInfo(BorderSide.Bottom, isParentTableCellNode), border, color,
                    themeColor, themeTint, themeShade, width, space, out hasFrame);
                // The non-short-circuit & is harmless because both bools are already computed. The
                // compound OR keeps bits set by other sides: a cell that already has EndFrame ends
                // with EndFrame and BottomFrame.
                if (isParentTableCellNode & hasFrame)
                {
                    TableCellSettings cellSettings = partManager.ContextStack.Get<TableCellSettings>();
                    if (cellSettings == null)
                        return;
                    cellSettings.BorderResolutionFlags |= TableCellBorderResolutionFlags.BottomFrame;
                }
                return;
            }

            // Reached only when no BorderSettingsBase was found, so a border context takes
            // precedence when both kinds of object are on the stack. Here the reader overload
            // returns a width and a width type, not border attributes.
            TableCellMargins cellMargins = partManager.ContextStack.Get<TableCellMargins>();
            if (cellMargins != null)
            {
                ST_MeasurementOrPercent width;
                ST_TblWidth type;
                WordMain.ReadBottomElement(partManager, out width, out type);
                cellMargins.Bottom = ParseTableExtentValuesAsExtent(width, type);
                return;
            }
        }

        private static void LoadCantSplitElement(XmlPartManagerBase partManager)
        {
            TableRowSettingsBase tableRowSettingsBase = partManager.ContextStack.Get<TableRowSettingsBase>();
            if (tableRowSettingsBase == null)
                return;

            bool cantSplit;
            WordMain.ReadCantSplitElement(partManager, out cantSplit);
            // The element states that a row may not split, while the model stores the opposite, so
            // the value is inverted: cantSplit true gives AllowSplit false.
            tableRowSettingsBase.AllowSplit = !cantSplit;
        }

        private static void LoadCapsElement(XmlPartManagerBase partManager)
        {
            CharacterSettings characterSettings = partManager.ContextStack.Get<CharacterSettings>();
            if (characterSettings == null)
                return;

            bool allCaps;
            WordMain.ReadCapsElement(partManager, out allCaps);
            characterSettings.AllCaps = allCaps;
        }

        private static void LoadColorElement(XmlPartManagerBase partManager)
        {
            CharacterSettings characterSettings = partManager.ContextStack.Get<CharacterSettings>();
            if (characterSettings == null)
                return;

            ST_HexColor? color;
            ST_ThemeColor? themeColor;
            ST_UcharHexNumber? themeTint;
            ST_UcharHexNumber? themeShade;
            WordMain.ReadColorElement(partManager, out color, out themeColor, out themeTint, out themeShade);
            // ParseColorInfoValues combines the explicit hex color with the theme color, tint and
            // shade into one value for CharacterSettings.Color.
            characterSettings.Color = ParseColorInfoValues(partManager, color, themeColor, themeTint, themeShade);
        }

        private static void LoadContextualSpacingElement(XmlPartManagerBase partManager)
        {
            ParagraphSettings paragraphSettings = partManager.ContextStack.Get<ParagraphSettings>();
            if (paragraphSettings == null)
                return;

            bool omitSpaceBetweenSamePS;
            WordMain.ReadContextualSpacingElement(partManager, out omitSpaceBetweenSamePS);
            // When true, the spacing between paragraphs that share the same style is omitted, as
            // the reader's variable name states.
            paragraphSettings.ContextualSpacing = omitSpaceBetweenSamePS;
        }

        private static void LoadCsElement(XmlPartManagerBase partManager)
        {
            CharacterSettings characterSettings = partManager.ContextStack.Get<CharacterSettings>();
            if (characterSettings == null)
                return;

            bool val;
            WordMain.ReadCsElement(partManager, out val);
            characterSettings.UseComplexScriptFormatting = val;
        }

        private static void LoadDStrikeElement(XmlPartManagerBase partManager)
        {
            CharacterSettings characterSettings = partManager.ContextStack.Get<CharacterSettings>();
            if (characterSettings == null)
                return;

            bool val;
            WordMain.ReadDstrikeElement(partManager, out val);
            characterSettings.DoubleStrikeThrough = val;
        }

        private static void LoadEmbossElement(XmlPartManagerBase partManager)
        {
            CharacterSettings characterSettings = partManager.ContextStack.Get<CharacterSettings>();
            if (characterSettings == null)
                return;

            bool val;
            WordMain.ReadEmbossElement(partManager, out val);
            characterSettings.Emboss = val;
        }

        private static void LoadEmElement(XmlPartManagerBase partManager)
        {
            CharacterSettings characterSettings = partManager.ContextStack.Get<CharacterSettings>();
            if (characterSettings == null)
                return;

            ST_Em val;
            WordMain.ReadEmElement(partManager, out val);
            // ST_Em is mapped through DocXUtilities instead of being stored directly, because the
            // model holds its own emphasis-mark type.
            characterSettings.Emphasis = DocXUtilities.ToCharacterEmphasisMark(val);
        }

        /// <summary>
        /// Default entry point. It passes verifyElementName as true, so the reader performs its
        /// element-name check.
        /// </summary>
        private static void LoadEndElement(XmlPartManagerBase partManager)
        {
            LoadEndElement(partManager, verifyElementName: true);
        }

        /// <summary>
        /// Works like LoadBottomElement for the end side, but it looks up TableBorderSettingsBase
        /// instead of BorderSettingsBase. verifyElementName is forwarded to both reader overloads
        /// so a caller can turn the reader's name check off.
        /// </summary>
        private static void LoadEndElement(XmlPartManagerBase partManager, bool verifyElementName)
        {
            TableBorderSettingsBase tableBorderSettingsBase = partManager.ContextStack.Get<TableBorderSettingsBase>();
            if (tableBorderSettingsBase != null)
            {
                bool isParentTableCellNode = partManager.ContextStack.Get<TableCellNode>() != null;
                ST_Border border;
                ST_HexColor? color;
                ST_ThemeColor? themeColor;
                ST_UcharHexNumber? themeTint;
                ST_UcharHexNumber? themeShade;
                ST_EighthPointMeasure? width;
                ST_PointMeasure? space;
                bool? shadow;
                bool? frame;
                WordMain.ReadEndElement(partManager, out border, out color,
                    out themeColor, out themeTint, out themeShade,
                    out width, out space, out shadow, out frame, verifyElementName);
                bool hasFrame;
                tableBorderSettingsBase.End = ParseBorderValues(partManager,
                    new BorderInfo(BorderSide.End, isParentTableCellNode), border, color,
                    themeColor, themeTint, themeShade, width, space, out hasFrame);
                // Adds EndFrame to the cell's flags only when the border belongs to a table cell
                // and ParseBorderValues set its out flag. Bits already set for other sides are
                // kept.
                if (isParentTableCellNode & hasFrame)
                {
                    TableCellSettings cellSettings = partManager.ContextStack.Get<TableCellSettings>();
                    if (cellSettings == null)
                        return;
                    cellSettings.BorderResolutionFlags |= TableCellBorderResolutionFlags.EndFrame;
                }
                return;
            }

            // Fallback when no table border settings are on the stack. The end element is then
            // read as a cell margin width and type.
            TableCellMargins cellMargins = partManager.ContextStack.Get<TableCellMargins>();
            if (cellMargins != null)
            {
                ST_MeasurementOrPercent width;
                ST_TblWidth type;
                WordMain.ReadEndElement(partManager, out width, out type, verifyElementName);
                cellMargins.End = ParseTableExtentValuesAsExtent(width, type);
                return;
            }
        }

        /// <summary>
        /// Builds a complete TextFrameSettings from the frame properties and attaches it to the
        /// paragraph. Each attribute goes through a DocXUtilities converter, and the nullable
        /// outputs let absent attributes stay absent.
        /// </summary>
        private static void LoadFramePrElement(XmlPartManagerBase partManager)
        {
            ParagraphSettings paragraphSettings = partManager.ContextStack.Get<ParagraphSettings>();
            if (paragraphSettings == null)
                return;

            ST_DropCap? dCap;
            ST_DecimalNumber? lines;
            ST_TwipsMeasure? width;
            ST_TwipsMeasure? height;
            ST_TwipsMeasure? hSpace;
            ST_TwipsMeasure? vSpace;
            ST_Wrap? wrap;
            ST_HAnchor? hAnchor;
            ST_VAnchor? vAnchor;
            ST_SignedTwipsMeasure? x;
            ST_XAlign? xAlign;
            ST_SignedTwipsMeasure? y;
            ST_YAlign? yAlign;
            ST_HeightRule? hRule;
            bool? anchorLock;
            WordMain.ReadFramePrElement(partManager, out dCap, out lines, out width,
                out height, out vSpace, out hSpace, out wrap, out hAnchor,
                out vAnchor, out x, out xAlign, out y, out yAlign, out hRule, out anchorLock);

            // A new object is built for every element, so values from a frame previously set on
            // the paragraph are not carried over.
            TextFrameSettings frame = new TextFrameSettings();

            frame.AnchorLock = anchorLock;
            frame.DropCap = DocXUtilities.ToTextFrameDropCap(dCap);
            // The explicit conversion of the nullable ST_DecimalNumber keeps a missing lines
            // attribute as null instead of zero.
            frame.DropCapLines = (int?)lines;
            frame.HorizontalAlignment = DocXUtilities.ToTextFrameHorizontalAlignment(xAlign);
            frame.HorizontalAnchor = DocXUtilities.ToTextFrameAnchor(hAnchor);
            frame.HorizontalPadding = DocXUtilities.ToExtent(hSpace);
            frame.VerticalAlignment = DocXUtilities.ToTextFrameVerticalAlignment(yAlign);
            frame.VerticalAnchor = DocXUtilities.ToTextFrameAnchor(vAnchor);
            frame.VerticalPadding = DocXUtilities.ToExtent(vSpace);
            frame.Width = DocXUtilities.ToExtent(width);
            frame.Wrap = DocXUtilities.ToTextFrameWrap(wrap);
            frame.X = DocXUtilities.ToExtent(x);
            frame.Y = DocXUtilities.ToExtent(y);
            Extent? extent = DocXUtilities.ToExtent(height);
            ExtentRule? extentRule = DocXUtilities.ToExtentRule(hRule);
            // Height is set only when a height value or a height rule was read; otherwise
            // frame.Height keeps whatever value the new object starts with.
            if (extent.HasValue || extentRule.HasValue)
            {
                // A missing rule defaults to NoSpecifiedHeight, and that rule discards any height.
                // Example: height 720 with no hRule gives TextFrameHeight(null,
                // NoSpecifiedHeight). A rule with no height keeps the rule with a null extent.
                ExtentRule rule = extentRule ?? ExtentRule.NoSpecifiedHeight;
                if (rule == ExtentRule.NoSpecifiedHeight)
                    extent = null;

                frame.Height = new TextFrameHeight(extent, rule);
            }

            paragraphSettings.Frame = frame;
        }

        private static void LoadGridAfterElement(XmlPartManagerBase partManager)
        {
            TableRowSettings rowSettings = partManager.ContextStack.Get<TableRowSettings>();
            if (rowSettings == null)
                return;

            ST_DecimalNumber val;
            WordMain.ReadGridAfterElement(partManager, out val);
            // The grid-unit count is cast to int. A row that ends three grid columns early stores
            // 3 as TrailingEmptyCellCount.
            rowSettings.TrailingEmptyCellCount = (int)val;
        }

        private static void LoadGridBeforeElement(XmlPartManagerBase partManager)
        {
            TableRowSettings rowSettings = partManager.ContextStack.Get<TableRowSettings>();
            if (rowSettings == null)
                return;

            ST_DecimalNumber val;
            WordMain.ReadGridBeforeElement(partManager, out val);
            // Same cast as for the trailing count, but for grid columns skipped before the row's
            // first cell.
            rowSettings.LeadingEmptyCellCount = (int)val;
        }

        private static void LoadGridSpanElement(XmlPartManagerBase partManager)
        {
            TableCellSettings cellSettings = partManager.ContextStack.Get<TableCellSettings>();
            if (cellSettings == null)
                return;

            ST_DecimalNumber val;
            WordMain.ReadGridSpanElement(partManager, out val);
            // The number of grid columns this cell covers. A value of 2 merges the cell across two
            // columns of the table grid.
            cellSettings.ColumnSpan = (int)val;
        }

        /// <summary>
        /// Each header element adds one header-cell id to a comma-separated list, so a cell that
        /// has several header elements accumulates all of them.
        /// </summary>
        private static void LoadHeaderElement(XmlPartManagerBase partManager)
        {
            TableCellSettings cellSettings = partManager.ContextStack.Get<TableCellSettings>();
            if (cellSettings == null)
                return;

            string val;
            WordMain.ReadHeaderElement(partManager, out val);
            string currentVal = cellSettings.AssociatedHeaderCellIds;
            // An empty or null list takes the value as is; otherwise the value is appended.
            // Example: existing "h1" and read "h2" give "h1,h2".
            if (string.IsNullOrEmpty(currentVal))
                currentVal = val;
            else
                currentVal = currentVal + "," + val;
            cellSettings.AssociatedHeaderCellIds = currentVal;
        }

        private static void LoadHeadersElement(XmlPartManagerBase partManager)
        {
        }

        /// <summary>
        /// Unlike the other loaders, this one reads the element before it checks the context stack,
        /// so the attribute is consumed even when no target is found.
        /// </summary>
        private static void LoadHiddenElement(XmlPartManagerBase partManager)
        {
            bool hidden;
            WordMain.ReadHiddenElement(partManager, out hidden);

            // Row settings take precedence. Only when no TableRowSettings is on the stack is the
            // flag applied to a style.
            TableRowSettings rowSettings = partManager.ContextStack.Get<TableRowSettings>();
            if (rowSettings != null)
                rowSettings.Hidden = hidden;
            else
            {
                RichTextStyleBase baseStyle = partManager.ContextStack.Get<RichTextStyleBase>();
                // For a style only a true value changes anything, and it sets DisplayMode to
                // Hidden. A false value leaves the style's current display mode as it was.
                if (baseStyle != null)
                    if (hidden)
                        baseStyle.DisplayMode = StyleDisplayMode.Hidden;
                return;
            }
        }

        private static void LoadHideMarkElement(XmlPartManagerBase partManager)
        {
            TableCellSettings cellSettings = partManager.ContextStack.Get<TableCellSettings>();
            if (cellSettings == null)
                return;

            bool val;
            WordMain.ReadHideMarkElement(partManager, out val);
            cellSettings.HideMark = val;
        }

        private static void LoadHighlightElement(XmlPartManagerBase partManager)
        {
            CharacterSettings characterSettings = partManager.ContextStack.Get<CharacterSettings>();
            if (characterSettings == null)
                return;

            ST_HighlightColor val;
            WordMain.ReadHighlightElement(partManager, out val);
            // The highlight enumeration is converted by DocXUtilities into the model's highlight
            // color type.
            characterSettings.HighlightColor = DocXUtilities.ToHighlightColor(val);
        }

        private static void LoadICsElement(XmlPartManagerBase partManager)
        {
            CharacterSettings characterSettings = partManager.ContextStack.Get<CharacterSettings>();
            if (characterSettings == null)
                return;

            bool complexScriptItalics;
            WordMain.ReadICsElement(partManager, out complexScriptItalics);
            // Kept separate from Italics, which LoadIElement sets, in the same way that
            // complex-script bold is kept separate from bold.
            characterSettings.ComplexScriptItalics = complexScriptItalics;
        }

        private static void LoadIElement(XmlPartManagerBase partManager)
        {
            CharacterSettings characterSettings = partManager.ContextStack.Get<CharacterSettings>();
            if (characterSettings == null)
                return;

            bool italics;
            WordMain.ReadIElement(partManager, out italics);
            characterSettings.Italics = italics;
        }

        private static void LoadIlvlElement(XmlPartManagerBase partManager)
        {
            ParagraphSettings paragraphSettings = partManager.ContextStack.Get<ParagraphSettings>();
            if (paragraphSettings == null)
                return;

            ST_DecimalNumber val;
            WordMain.ReadIlvlElement(partManager, out val);
            // The list level is cast to int and stored on the paragraph; this method does not
            // check its range.
            paragraphSettings.ListLevel = (int)val;
        }

        private static void LoadImprintElement(XmlPartManagerBase partManager)
        {
            CharacterSettings characterSettings = partManager.ContextStack.Get<CharacterSettings>();
            if (characterSettings == null)
                return;

            bool val;
            WordMain.ReadImprintElement(partManager, out val);
            // The imprint element maps onto the model's Engrave property.
            characterSettings.Engrave = val;
        }

        /// <summary>
        /// Builds a new ParagraphIndentationSettings for each element, so indentation values from
        /// an earlier element are not merged in.
        /// </summary>
        private static void LoadIndElement(XmlPartManagerBase partManager)
        {
            ParagraphSettings paragraphSettings = partManager.ContextStack.Get<ParagraphSettings>();
            if (paragraphSettings == null)
                return;

            ST_SignedTwipsMeasure? start;
            ST_DecimalNumber? startChars;
            ST_SignedTwipsMeasure? end;
            ST_DecimalNumber? endChars;
            ST_TwipsMeasure? hanging;
            ST_DecimalNumber? hangingChars;
            ST_TwipsMeasure? firstLine;
            ST_DecimalNumber? firstLineChars;
            WordMain.ReadIndElement(partManager, out start, out startChars, out end,
                out endChars, out hanging, out hangingChars, out firstLine, out firstLineChars);

            ParagraphIndentationSettings indentation = new ParagraphIndentationSettings();
            paragraphSettings.Indentation = indentation;

            // Start and End are assigned even when their attributes are missing. The result of
            // CreateIndentation is stored as it is, whether the value comes from twips, from a
            // character count or is null.
            indentation.Start = CreateIndentation(start, (int?)startChars);
            indentation.End = CreateIndentation(end, (int?)endChars);
            // Hanging values take precedence over first-line values. If hanging or hangingChars is
            // present, firstLine and firstLineChars are ignored. Example: hanging 360 together
            // with firstLine 720 yields a hanging first-line indent built from 360. FirstLine is
            // set only when CreateIndentation returns a value.
            if (hanging != null || hangingChars != null)
            {
                Indentation? val = CreateIndentation(hanging, (int?)hangingChars);
                if (val.HasValue)
                    indentation.FirstLine = new FirstLineIndentation(val.Value, isHanging: true);
            }
            else if (firstLine != null | firstLineChars != null)
            {
                Indentation? val = CreateIndentation(firstLine, (int?)firstLineChars);
                if (val.HasValue)
                    indentation.FirstLine = new FirstLineIndentation(val.Value, isHanging: false);
            }
        }

        /// <summary>
        /// Reads the horizontal border between table rows into InsideHorizontal. The TableCellNode
        /// check goes into BorderInfo, but no frame bit is recorded for inside borders.
        /// </summary>
        private static void LoadInsideHElement(XmlPartManagerBase partManager)
        {
            TableBorderSettingsBase tableBorderSettingsBase = partManager.ContextStack.Get<TableBorderSettingsBase>();
            if (tableBorderSettingsBase == null)
                return;

            bool isParentTableCellNode = partManager.ContextStack.Get<TableCellNode>() != null;
            ST_Border border;
            ST_HexColor? color;
            ST_ThemeColor? themeColor;
            ST_UcharHexNumber? themeTint;
            ST_UcharHexNumber? themeShade;
            ST_EighthPointMeasure? width;
            ST_PointMeasure? space;
            bool? shadow;
            bool? frame;
            WordMain.ReadInsideHElement(partManager, out border, out color,
                out themeColor, out themeTint, out themeShade,
                out width, out space, out shadow, out frame);
            bool dummy;
            tableBorderSettingsBase.InsideHorizontal = ParseBorderValues(partManager,
                new BorderInfo(BorderSide.InsideHorizontal, isParentTableCellNode), border, color,
                themeColor, themeTint, themeShade, width, space, out dummy);
        }

        /// <summary>
        /// Counterpart of LoadInsideHElement for the vertical border between columns. It is stored
        /// in InsideVertical, and the out flag is again discarded.
        /// </summary>
        private static void LoadInsideVElement(XmlPartManagerBase partManager)
        {
            TableBorderSettingsBase tableBorderSettingsBase = partManager.ContextStack.Get<TableBorderSettingsBase>();
            if (tableBorderSettingsBase == null)
                return;

            bool isParentTableCellNode = partManager.ContextStack.Get<TableCellNode>() != null;
            ST_Border border;
            ST_HexColor? color;
            ST_ThemeColor? themeColor;
            ST_UcharHexNumber? themeTint;
            ST_UcharHexNumber? themeShade;
            ST_EighthPointMeasure? width;
            ST_PointMeasure? space;
            bool? shadow;
            bool? frame;
            WordMain.ReadInsideVElement(partManager, out border, out color,
                out themeColor, out themeTint, out themeShade,
                out width, out space, out shadow, out frame);
            bool dummy;
            tableBorderSettingsBase.InsideVertical = ParseBorderValues(partManager,
                new BorderInfo(BorderSide.InsideVertical, isParentTableCellNode), border, color,
                themeColor, themeTint, themeShade, width, space, out dummy);
        }
    }
}
