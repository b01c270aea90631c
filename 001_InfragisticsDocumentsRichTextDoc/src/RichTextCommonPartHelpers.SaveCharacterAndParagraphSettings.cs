/*
 * Writes rich-text character, paragraph, border, indentation and table-width formatting as
 * WordprocessingML property elements through an XML part manager. Each method opens an element
 * through a WordProcessingMLMain writer, writes children only for the settings that are non-null,
 * and closes every element with XmlWriteManager.WriteEndElement right after its writer call, so
 * each writer call must keep its own closing call. SaveCharacterSettings builds one rPr and
 * delegates fonts, border and shading to helpers, while SaveParagraphSettings resolves a list
 * number id through the word document manager before handing off to another overload. Children are
 * written in a fixed order because WordprocessingML defines property children as an ordered
 * sequence.
 */
using System;
using System.Text;
using Infragistics.Documents;
using Infragistics.Documents.OfficeOpenXml;
using Infragistics.Documents.OfficeOpenXml.Core;
using Infragistics.Documents.OfficeOpenXml.Core.PartManagers;
using Infragistics.Documents.OfficeOpenXml.Word;
using Infragistics.Documents.OfficeOpenXml.Word.NamespaceDefinitions;
using Infragistics.Documents.RichText;
using Infragistics.Documents.RichText.Serialization;

namespace Infragistics.Documents.RichText.Docx.PartManagers
{
    internal static partial class RichTextCommonPartHelpers
    {
        #region SaveCharacterSettings

        /// <summary>
        /// Writes one rPr element for a run or a style: an optional rStyle reference first, then
        /// one child per non-null character setting. A null property means "not set" and writes
        /// nothing, so the value can still come from a style, while an explicit false is written
        /// and can switch off an inherited value. If only styleId is given, the rPr holds just
        /// rStyle.
        /// </summary>
        public static void SaveCharacterSettings(this XmlPartManagerBase partManager, CharacterSettings characterSettings, string styleId = null)
        {
            // With neither a style nor settings there is nothing to write, so no empty rPr is
            // produced.
            if (characterSettings == null && styleId == null)
                return;

            // The rPr opened here stays open while the children below are written and is closed by
            // the final WriteEndElement at the end of the method.
            WordProcessingMLMain.WriteRPrElement(partManager);

            if (styleId != null)
            {
                // rStyle is written before any other child because it comes first in the rPr
                // sequence.
                WordProcessingMLMain.WriteRStyleElement(partManager, styleId);
                partManager.XmlWriteManager.WriteEndElement();
            }

            if (characterSettings != null)
            {
                // Fonts come first among the direct settings; SaveFontSettings writes nothing when
                // FontSettings is null.
                SaveFontSettings(partManager, characterSettings.FontSettings);

                // Each nullable flag is cast to bool only after the null check, so the cast cannot
                // throw here.
                if (characterSettings.Bold != null)
                {
                    WordProcessingMLMain.WriteBElement(partManager, (bool)characterSettings.Bold);
                    partManager.XmlWriteManager.WriteEndElement();
                }

                if (characterSettings.ComplexScriptBold != null)
                {
                    WordProcessingMLMain.WriteBCsElement(partManager, (bool)characterSettings.ComplexScriptBold);
                    partManager.XmlWriteManager.WriteEndElement();
                }

                if (characterSettings.Italics != null)
                {
                    WordProcessingMLMain.WriteIElement(partManager, (bool)characterSettings.Italics);
                    partManager.XmlWriteManager.WriteEndElement();
                }

                if (characterSettings.ComplexScriptItalics != null)
                {
                    WordProcessingMLMain.WriteICsElement(partManager, (bool)characterSettings.ComplexScriptItalics);
                    partManager.XmlWriteManager.WriteEndElement();
                }

                if (characterSettings.AllCaps != null)
                {
                    WordProcessingMLMain.WriteCapsElement(partManager, (bool)characterSettings.AllCaps);
                    partManager.XmlWriteManager.WriteEndElement();
                }

                if (characterSettings.SmallCaps != null)
                {
                    WordProcessingMLMain.WriteSmallCapsElement(partManager, (bool)characterSettings.SmallCaps);
                    partManager.XmlWriteManager.WriteEndElement();
                }

                if (characterSettings.StrikeThrough != null)
                {
                    WordProcessingMLMain.WriteStrikeElement(partManager, (bool)characterSettings.StrikeThrough);
                    partManager.XmlWriteManager.WriteEndElement();
                }

                if (characterSettings.DoubleStrikeThrough != null)
                {
                    WordProcessingMLMain.WriteDstrikeElement(partManager, (bool)characterSettings.DoubleStrikeThrough);
                    partManager.XmlWriteManager.WriteEndElement();
                }

                if (characterSettings.Outline != null)
                {
                    WordProcessingMLMain.WriteOutlineElement(partManager, (bool)characterSettings.Outline);
                    partManager.XmlWriteManager.WriteEndElement();
                }

                if (characterSettings.Shadow != null)
                {
                    WordProcessingMLMain.WriteShadowElement(partManager, (bool)characterSettings.Shadow);
                    partManager.XmlWriteManager.WriteEndElement();
                }

                if (characterSettings.Emboss != null)
                {
                    WordProcessingMLMain.WriteEmbossElement(partManager, (bool)characterSettings.Emboss);
                    partManager.XmlWriteManager.WriteEndElement();
                }

                if (characterSettings.Engrave != null)
                {
                    // The Engrave setting is written as the imprint element.
                    WordProcessingMLMain.WriteImprintElement(partManager, (bool)characterSettings.Engrave);
                    partManager.XmlWriteManager.WriteEndElement();
                }

                if (characterSettings.SuppressProofing != null)
                {
                    WordProcessingMLMain.WriteNoProofElement(partManager, (bool)characterSettings.SuppressProofing);
                    partManager.XmlWriteManager.WriteEndElement();
                }

                if (characterSettings.SnapToGrid != null)
                {
                    WordProcessingMLMain.WriteSnapToGridElement(partManager, (bool)characterSettings.SnapToGrid);
                    partManager.XmlWriteManager.WriteEndElement();
                }

                // The Hidden setting is written as the vanish element, and WebHidden follows as
                // its own separate element.
                if (characterSettings.Hidden != null)
                {
                    WordProcessingMLMain.WriteVanishElement(partManager, (bool)characterSettings.Hidden);
                    partManager.XmlWriteManager.WriteEndElement();
                }

                if (characterSettings.WebHidden != null)
                {
                    WordProcessingMLMain.WriteWebHiddenElement(partManager, (bool)characterSettings.WebHidden);
                    partManager.XmlWriteManager.WriteEndElement();
                }

                if (characterSettings.Color != null)
                {
                    ST_HexColor? color;
                    ST_ThemeColor? themeColor;
                    ST_UcharHexNumber? themeTint;
                    ST_UcharHexNumber? themeShade;
                    // GetColorInfoValues splits the color into a hex value and theme color, tint
                    // and shade parts, and all four are handed to the color element as returned.
                    GetColorInfoValues(partManager, characterSettings.Color, out color, out themeColor, out themeTint, out themeShade);
                    WordProcessingMLMain.WriteColorElement(partManager, color, themeColor, themeTint, themeShade);
                    partManager.XmlWriteManager.WriteEndElement();
                }

                if (characterSettings.Spacing != null)
                {
                    // Character spacing is converted from the Extent to a signed twips measure, so
                    // negative values condense the text.
                    WordProcessingMLMain.WriteSpacingElement(partManager, ((Extent)characterSettings.Spacing).ToST_SignedTwipsMeasure());
                    partManager.XmlWriteManager.WriteEndElement();
                }

                if (characterSettings.ExpandPercent != null)
                {
                    // ExpandPercent is narrowed to short before it becomes the text scale value
                    // written in the w element.
                    WordProcessingMLMain.WriteWElement(partManager, (ST_TextScale)(short)characterSettings.ExpandPercent);
                    partManager.XmlWriteManager.WriteEndElement();
                }

                if (characterSettings.FontKerning != null)
                {
                    // Unlike the font sizes below, the point value is passed to the ST_HpsMeasure
                    // constructor as it is, without doubling.
                    WordProcessingMLMain.WriteKernElement(partManager, new ST_HpsMeasure(((Extent)characterSettings.FontKerning).Points));
                    partManager.XmlWriteManager.WriteEndElement();
                }

                if (characterSettings.VerticalOffset != null)
                {
                    WordProcessingMLMain.WritePositionElement(partManager, new ST_SignedHpsMeasure(((Extent)characterSettings.VerticalOffset).Points));
                    partManager.XmlWriteManager.WriteEndElement();
                }

                if (characterSettings.FontSize != null)
                {
                    // The size is written in half-points by doubling the point value and casting
                    // to ulong, which drops any fraction: 11 pt becomes 22, 10.5 pt becomes 21,
                    // and 10.25 pt becomes 20.
                    WordProcessingMLMain.WriteSzElement(partManager, (ST_HpsMeasure)new ST_UnsignedDecimalNumber((ulong)(((Extent)characterSettings.FontSize).Points * 2)));
                    partManager.XmlWriteManager.WriteEndElement();
                }

                if (characterSettings.ComplexScriptFontSize != null)
                {
                    // The complex script size uses the same doubling and truncation as FontSize,
                    // for example 12 pt becomes 24.
                    WordProcessingMLMain.WriteSzCsElement(partManager, (ST_HpsMeasure)new ST_UnsignedDecimalNumber((ulong)(((Extent)characterSettings.ComplexScriptFontSize).Points * 2)));
                    partManager.XmlWriteManager.WriteEndElement();
                }

                if (characterSettings.HighlightColor != null)
                {
                    WordProcessingMLMain.WriteHighlightElement(partManager, ((HighlightColor)characterSettings.HighlightColor).ToST_HighlightColor());
                    partManager.XmlWriteManager.WriteEndElement();
                }

                // Underline type and color share one u element, so either one being set writes it.
                if (characterSettings.UnderlineColor != null || characterSettings.UnderlineType != null)
                {
                    // The type is converted even when UnderlineType is null, so a color-only
                    // underline still passes whatever the conversion returns for null.
                    ST_Underline? type = characterSettings.UnderlineType.ToST_Underline();
                    ST_HexColor? color = null;
                    ST_ThemeColor? themeColor = null;
                    ST_UcharHexNumber? themeTint = null;
                    ST_UcharHexNumber? themeShade = null;
                    // The color parts stay null unless an underline color is set, so a type-only
                    // underline writes no color attributes.
                    if (characterSettings.UnderlineColor != null)
                        GetColorInfoValues(partManager, characterSettings.UnderlineColor, out color, out themeColor, out themeTint, out themeShade);
                    WordProcessingMLMain.WriteUElement(partManager, type, color, themeColor, themeTint, themeShade);
                    partManager.XmlWriteManager.WriteEndElement();
                }

                // The character border is a single bdr element, and it is described to SaveBorder
                // with the Top side.
                SaveBorder(partManager, characterSettings.Border,
                    new BorderInfo(BorderSide.Top),
                    WordProcessingMLMain.WriteBdrElement);

                // Shading is handled by SaveShading and sits between the border and vertAlign in
                // the written order.
                SaveShading(partManager, characterSettings.Shading);

                if (characterSettings.VerticalAlignment != null)
                {
                    // The vertical alignment enum is converted to the run vertical-align value,
                    // which covers superscript and subscript.
                    WordProcessingMLMain.WriteVertAlignElement(partManager, ((VerticalAlignment)characterSettings.VerticalAlignment).ToST_VerticalAlignRun());
                    partManager.XmlWriteManager.WriteEndElement();
                }

                if (characterSettings.RightToLeft != null)
                {
                    WordProcessingMLMain.WriteRtlElement(partManager, (bool)characterSettings.RightToLeft);
                    partManager.XmlWriteManager.WriteEndElement();
                }

                if (characterSettings.UseComplexScriptFormatting != null)
                {
                    WordProcessingMLMain.WriteCsElement(partManager, (bool)characterSettings.UseComplexScriptFormatting);
                    partManager.XmlWriteManager.WriteEndElement();
                }

                if (characterSettings.Emphasis != null)
                {
                    WordProcessingMLMain.WriteEmElement(partManager, ((TextEmphasis)characterSettings.Emphasis).ToST_Em());
                    partManager.XmlWriteManager.WriteEndElement();
                }

                if (characterSettings.LanguageSettings != null)
                {
                    // The three language values are written together as attributes of one lang
                    // element.
                    WordProcessingMLMain.WriteLangElement(partManager, characterSettings.LanguageSettings.Language, characterSettings.LanguageSettings.EastAsia, characterSettings.LanguageSettings.ComplexScript);
                    partManager.XmlWriteManager.WriteEndElement();
                }
            }

            // This closes the rPr opened at the start; it runs both for a style-only rPr and for a
            // full one.
            partManager.XmlWriteManager.WriteEndElement();
        }

        #endregion SaveCharacterSettings

        #region SaveExtentAsTableExtent

        /// <summary>
        /// Writes a table measurement in twips: the extent's Twips value is wrapped as a
        /// decimal-or-percent value, the type is fixed to dxa, the callback opens the element, and
        /// this method closes it. For example, an extent whose Twips is 1440 is written with a
        /// width of 1440 and type dxa. The callback must open exactly one element and leave it
        /// open.
        /// </summary>
        public static void SaveExtentAsTableExtent(this XmlPartManagerBase partManager, Extent extent, Action<XmlPartManagerBase, ST_MeasurementOrPercent, ST_TblWidth> writeElementCallback)
        {
            ST_MeasurementOrPercent w = new ST_DecimalNumberOrPercent((ST_Percentage)extent.Twips, true);
            ST_TblWidth type = ST_TblWidth.dxa;
            writeElementCallback(partManager, w, type);
            partManager.XmlWriteManager.WriteEndElement();
        }

        #endregion SaveExtentAsTableExtent

        #region SaveFontSettings

        /// <summary>
        /// Writes one rFonts element with the hint plus a name and theme for each of the four
        /// script ranges. A missing per-script font is replaced by an empty RichTextFont, so Name
        /// and ThemeType can be read without null checks, and an empty font gives a null name.
        /// </summary>
        private static void SaveFontSettings(this XmlPartManagerBase partManager, FontSettings fontSettings)
        {
            if (fontSettings == null)
                return;

            RichTextFont ascii = fontSettings.Ascii ?? new RichTextFont();
            RichTextFont highAnsi = fontSettings.HighAnsi ?? new RichTextFont();
            RichTextFont eastAsia = fontSettings.EastAsia ?? new RichTextFont();
            RichTextFont complexScript = fontSettings.ComplexScript ?? new RichTextFont();

            // The hint is converted on its own and written even when every font is missing.
            ST_Hint? hint = fontSettings.Hint.ToST_Hint();
            string ascii_str = ascii.Name ?? null;
            string highAnsi_str = highAnsi.Name ?? null;
            string eastAsia_str = eastAsia.Name ?? null;
            string complexScript_str = complexScript.Name ?? null;

            // Each range's theme type is converted with a CharacterType argument before it is
            // passed to the writer.
            ST_Theme? asciiTheme = ascii.ThemeType.ToST_Theme(CharacterType.HighAnsi);
            ST_Theme? highAnsiTheme = highAnsi.ThemeType.ToST_Theme(CharacterType.HighAnsi);
            ST_Theme? eastAsiaTheme = eastAsia.ThemeType.ToST_Theme(CharacterType.EastAsian);
            ST_Theme? complexScriptTheme = complexScript.ThemeType.ToST_Theme(CharacterType.ComplexScript);

            // All nine values go into one element, so the writer receives null for every part that
            // was not set.
            WordProcessingMLMain.WriteRFontsElement(partManager, hint, ascii_str, highAnsi_str, eastAsia_str, complexScript_str, asciiTheme, highAnsiTheme, eastAsiaTheme, complexScriptTheme);
            partManager.XmlWriteManager.WriteEndElement();
        }

        #endregion SaveFontSettings

        #region SaveIndentation

        /// <summary>
        /// Writes one ind element from paragraph indentation: Start becomes the left values and End
        /// becomes the right values. GetIndentationValues splits each optional Indentation into a
        /// twips measure and a character count. Nothing is written when the settings object is
        /// null.
        /// </summary>
        private static void SaveIndentation(this XmlPartManagerBase partManager, ParagraphIndentationSettings indentation)
        {
            if (indentation == null)
                return;

            Indentation? start = indentation.Start;
            Indentation? end = indentation.End;
            FirstLineIndentation? firstLineIndentation = indentation.FirstLine;

            ST_SignedTwipsMeasure? left, right;
            ST_DecimalNumber? leftChars, rightChars;
            GetIndentationValues(start, out left, out leftChars);
            GetIndentationValues(end, out right, out rightChars);

            // These four stay null unless a first-line indentation exists, and then only one pair
            // is filled.
            ST_TwipsMeasure? firstLine = null;
            ST_DecimalNumber? firstLineChars = null;
            ST_TwipsMeasure? hanging = null;
            ST_DecimalNumber? hangingChars = null;
            if (firstLineIndentation != null)
            {
                FirstLineIndentation fliValue = (FirstLineIndentation)firstLineIndentation;
                // IsHanging decides whether the first-line value is written as hanging or as
                // firstLine, so the ind element never gets both from this code.
                if (fliValue.IsHanging)
                    GetIndentationValues((Indentation?)fliValue.Indentation, out hanging, out hangingChars);
                else
                    GetIndentationValues((Indentation?)fliValue.Indentation, out firstLine, out firstLineChars);
            }

            // Every value, set or null, is passed to one ind element in the writer's parameter
            // order.
            WordProcessingMLMain.WriteIndElement(partManager, left, leftChars, right, rightChars, hanging, hangingChars, firstLine, firstLineChars);
            partManager.XmlWriteManager.WriteEndElement();
        }

        #endregion SaveIndentation

        #region SaveParagraphBorderSettings

        /// <summary>
        /// Writes one pBdr element with the top, left, bottom, right and between borders in that
        /// order. Left is described to SaveBorder as the Start side, Right as the End side, and
        /// Between as the inside-horizontal side. Top and Bottom are read through
        /// BorderSettingsBase.
        /// </summary>
        public static void SaveParagraphBorderSettings(this XmlPartManagerBase partManager, ParagraphBorderSettings paragraphBorderSettings)
        {
            if (paragraphBorderSettings == null)
                return;

            WordProcessingMLMain.WritePBdrElement(partManager);

            SaveBorder(partManager, ((BorderSettingsBase)paragraphBorderSettings).Top,
                new BorderInfo(BorderSide.Top),
                WordProcessingMLMain.WriteTopElement);

            SaveBorder(partManager, paragraphBorderSettings.Left,
                new BorderInfo(BorderSide.Start),
                WordProcessingMLMain.WriteLeftElement);

            SaveBorder(partManager, ((BorderSettingsBase)paragraphBorderSettings).Bottom,
                new BorderInfo(BorderSide.Bottom),
                WordProcessingMLMain.WriteBottomElement);

            SaveBorder(partManager, paragraphBorderSettings.Right,
                new BorderInfo(BorderSide.End),
                WordProcessingMLMain.WriteRightElement);

            SaveBorder(partManager, paragraphBorderSettings.Between,
                new BorderInfo(BorderSide.InsideHorizontal),
                WordProcessingMLMain.WriteBetweenElement);

            // This closes the pBdr opened before the five SaveBorder calls.
            partManager.XmlWriteManager.WriteEndElement();
        }

        #endregion SaveParagraphBorderSettings

        #region SaveParagraphSettings

        /// <summary>
        /// Writes paragraph properties after deciding how list membership is handled, then hands
        /// off to the overload that takes a resolved list number id. With saveListInfo true, a
        /// ListId on the settings is turned into a number id by the word document manager. With it
        /// false, no number id is passed and a ListParagraph style is dropped. Any other style id
        /// is passed through unchanged.
        /// </summary>
        public static void SaveParagraphSettings(this XmlPartManagerBase partManager, ParagraphSettings paragraphSettings,
                                                 string styleId = null, CharacterSettings paragraphMarkSettings = null, bool saveListInfo = true)
        {
            // Nothing is written when there are no settings, no style and no paragraph-mark
            // settings, which matches SaveCharacterSettings returning early when it has no input.
            if (paragraphSettings == null && styleId == null && paragraphMarkSettings == null)
                return;

            // The id stays null unless list info is wanted and a ListId exists, for example a
            // paragraph with no ListId always reaches the overload with null.
            int? listNumId = null;

            // If we don't want the list info, and the style refers to ListParagraph, clear the style so there is no discrepancy.
            if (saveListInfo)
            {
                // If we want the list info and there is paragraph settings, load the list number id.
                if (paragraphSettings != null && paragraphSettings.ListId != null)
                    listNumId = GetWordDocumentManager(partManager).GetListNumId(paragraphSettings.ListId);
            }
            else
            {
                // The comparison is exact and case-sensitive, so only the style id "ListParagraph"
                // is cleared.
                if (styleId == "ListParagraph")
                    styleId = null;
            }

            // This calls the overload whose second argument is the nullable list number id; the
            // paragraph-mark settings are passed through unchanged.
            SaveParagraphSettings(partManager, paragraphSettings, listNumId, styleId, paragraphMarkSettings);
        }

        #endregion SaveParagraphSettings
    }
}
