/*
 * Serializes paragraph properties, shading and table borders as WordprocessingML elements through
 * a part manager. Each element is opened by a Write*Element call on the part manager and closed by
 * XmlWriteManager.WriteEndElement, so every open must be paired with exactly one close on the same
 * branch. SaveParagraphSettings builds one pPr element whose children appear in a fixed order. It
 * hands shading to SaveShading, borders and indentation to other helpers, and the paragraph mark's
 * run properties to SaveCharacterSettings. SaveTableBorderSettings wraps six per-side border
 * writes in one tblBorders element, each routed through SaveBorder with a lambda that picks the
 * element.
 */
using Infragistics.Documents.OfficeOpenXml.Core;
using Infragistics.Documents.OfficeOpenXml.Core.PartManagers;
using Infragistics.Documents.OfficeOpenXml.Word;
using Infragistics.Documents.OfficeOpenXml.Word.NamespaceDefinitions;
using Infragistics.Documents.RichText.Serialization;


namespace Infragistics.Documents.RichText.Docx.PartManagers;

/// <summary>
/// Rich text common helpers.
/// </summary>
internal static partial class RichTextCommonPartHelpers
{
	#region SaveParagraphSettings

	/// <summary>
	/// Writes one pPr element from the paragraph settings, the list numbering id, the style id and
	/// the paragraph-mark character settings. Each optional property is written only when it has a
	/// value. Each child is closed before the next one opens, so children come out in the order of
	/// the blocks below. Rearranging those blocks changes the emitted sequence, and
	/// WordprocessingML expects pPr children in a set order.
	/// </summary>
	public static void SaveParagraphSettings(this XmlPartManagerBase partManager, ParagraphSettings paragraphSettings, int? listNumId, String styleId = null, CharacterSettings paragraphMarkSettings = null)
    {
        // When all four inputs are null, nothing is written, not even an empty pPr.
        if (paragraphSettings == null && styleId == null && listNumId == null && paragraphMarkSettings == null)
        {
            return;
        }

        // Opened here and closed by the final WriteEndElement of the method; every child below
        // nests inside it.
        partManager.WritePPrElement();

        if (styleId != null)
        {
            // The style reference is the first child when present.
            partManager.WritePStyleElement(styleId);
            partManager.XmlWriteManager.WriteEndElement();
        }

        if (paragraphSettings != null)
        {
            if (paragraphSettings.KeepWithNext.HasValue)
            {
                partManager.WriteKeepNextElement(paragraphSettings.KeepWithNext.Value);
                partManager.XmlWriteManager.WriteEndElement();
            }

            if (paragraphSettings.KeepLinesOnOnePage.HasValue)
            {
                partManager.WriteKeepLinesElement(paragraphSettings.KeepLinesOnOnePage.Value);
                partManager.XmlWriteManager.WriteEndElement();
            }

            if (paragraphSettings.StartOnNextPage.HasValue)
            {
                partManager.WritePageBreakBeforeElement(paragraphSettings.StartOnNextPage.Value);
                partManager.XmlWriteManager.WriteEndElement();
            }

            // All frame values are converted to their schema types and passed together to a single
            // framePr element.
            if (paragraphSettings.Frame != null)
            {
                TextFrameSettings frame = paragraphSettings.Frame;

                ST_DropCap? dropCap = frame.DropCap.ToST_DropCap();
                Int32? dropCapLines = frame.DropCapLines;
                ST_TwipsMeasure? width = frame.Width.ToST_TwipsMeasure();
                ST_TwipsMeasure? verticalPadding = frame.VerticalPadding.ToST_TwipsMeasure();
                ST_TwipsMeasure? horizontalPadding = frame.HorizontalPadding.ToST_TwipsMeasure();
                // Height and its rule come from one nullable value. Both stay null together when
                // no height is set, and both are filled when it is.
                ST_TwipsMeasure? height = default;
                ST_HeightRule? heightRule = default;
                if (frame.Height.HasValue)
                {
                    height = frame.Height.Value.Extent.ToST_TwipsMeasure();
                    heightRule = frame.Height.Value.Rule.ToST_HeightRule();
                }
                ST_Wrap? wrap = frame.Wrap.ToST_Wrap();
                ST_HAnchor? horizontalAnchor = frame.HorizontalAnchor.ToST_HAnchor();
                ST_VAnchor? verticalAnchor = frame.VerticalAnchor.ToST_VAnchor();
                ST_SignedTwipsMeasure? x = frame.X.ToST_SignedTwipsMeasure();
                ST_XAlign? hAlign = frame.HorizontalAlignment.ToST_XAlign();
                ST_SignedTwipsMeasure? y = frame.Y.ToST_SignedTwipsMeasure();
                ST_YAlign? vAlign = frame.VerticalAlignment.ToST_YAlign();
                Boolean? anchorLock = frame.AnchorLock;

                partManager.WriteFramePrElement(dropCap, (ST_DecimalNumber?)dropCapLines, width, height, verticalPadding, horizontalPadding, wrap, 
                    horizontalAnchor, verticalAnchor, x, hAlign, y, vAlign, heightRule, anchorLock);
                partManager.XmlWriteManager.WriteEndElement();
            }

            if (paragraphSettings.WidowControl.HasValue)
            {
                partManager.WriteWidowControlElement(paragraphSettings.WidowControl.Value);
                partManager.XmlWriteManager.WriteEndElement();
            }
        }

        // Numbering is written only when a list id is given. numPr opens here and is closed by the
        // last WriteEndElement in this block, after its ilvl and numId children.
        if (listNumId != null)
        {
            partManager.WriteNumPrElement();

            // The level is optional. With ListLevel -1, or with no paragraph settings, numPr holds
            // only numId; with ListLevel 2 it holds ilvl 2 followed by numId.
            if (paragraphSettings != null && paragraphSettings.ListLevel >= 0)
            {
                partManager.WriteIlvlElement((ST_DecimalNumber)paragraphSettings.ListLevel);
                partManager.XmlWriteManager.WriteEndElement();
            }

            partManager.WriteNumIdElement((ST_DecimalNumber)listNumId.Value);
            partManager.XmlWriteManager.WriteEndElement();

            partManager.XmlWriteManager.WriteEndElement();
        }

        // A second pass over the same settings, because these children must follow numPr in the
        // emitted order.
        if (paragraphSettings != null)
        {
            if (paragraphSettings.SuppressLineNumbers.HasValue)
            {
                partManager.WriteSuppressLineNumbersElement(paragraphSettings.SuppressLineNumbers.Value);
                partManager.XmlWriteManager.WriteEndElement();
            }

            // Borders and shading are delegated here. SaveShading writes nothing for a null
            // shading.
            partManager.SaveParagraphBorderSettings(paragraphSettings.Borders);

            partManager.SaveShading(paragraphSettings.Shading);

            // The tabs wrapper is written only when HasTabStops is true. Each tab element is
            // opened and closed inside it, and the wrapper is closed after the loop.
            if (paragraphSettings.HasTabStops)
            {
                partManager.WriteTabsElement();

                foreach (TabStop tab in paragraphSettings.TabStops)
                {
                    // Alignment, leader and position are each converted to the tab's schema types,
                    // with position as a signed twips measure.
                    partManager.WriteTabElement(tab.Alignment.ToST_TabJc(), tab.Leader.ToST_TabTlc(), tab.Position.ToST_SignedTwipsMeasure());
                    partManager.XmlWriteManager.WriteEndElement();
                }

                partManager.XmlWriteManager.WriteEndElement();
            }

            if (paragraphSettings.SuppressAutoHyphens.HasValue)
            {
                partManager.WriteSuppressAutoHyphensElement(paragraphSettings.SuppressAutoHyphens.Value);
                partManager.XmlWriteManager.WriteEndElement();
            }

            if (paragraphSettings.WordWrap.HasValue)
            {
                partManager.WriteWordWrapElement(paragraphSettings.WordWrap.Value);
                partManager.XmlWriteManager.WriteEndElement();
            }

            if (paragraphSettings.OverflowPunctuation.HasValue)
            {
                partManager.WriteOverflowPunctElement(paragraphSettings.OverflowPunctuation.Value);
                partManager.XmlWriteManager.WriteEndElement();
            }

            if (paragraphSettings.TopLinePunctuation.HasValue)
            {
                partManager.WriteTopLinePunctElement(paragraphSettings.TopLinePunctuation.Value);
                partManager.XmlWriteManager.WriteEndElement();
            }

            if (paragraphSettings.RightToLeft.HasValue)
            {
                partManager.WriteBidiElement(paragraphSettings.RightToLeft.Value);
                partManager.XmlWriteManager.WriteEndElement();
            }

            if (paragraphSettings.AdjustRightIndent.HasValue)
            {
                partManager.WriteAdjustRightIndElement(paragraphSettings.AdjustRightIndent.Value);
                partManager.XmlWriteManager.WriteEndElement();
            }

            if (paragraphSettings.SnapToGrid.HasValue)
            {
                partManager.WriteSnapToGridElement(paragraphSettings.SnapToGrid.Value);
                partManager.XmlWriteManager.WriteEndElement();
            }

            // Before and after spacing are each split into a twips amount, a line-based amount and
            // an autospacing flag, and line spacing into a value and a rule. All eight go into one
            // spacing element, with the before values passed first even though after is computed
            // first.
            if (paragraphSettings.Spacing != null)
            {
                GetParagraphVerticalSpacingValues(paragraphSettings.Spacing.AfterParagraph, out ST_TwipsMeasure? after, out ST_DecimalNumber? afterLines, out Boolean? afterAutospacing);
                GetParagraphVerticalSpacingValues(paragraphSettings.Spacing.BeforeParagraph, out ST_TwipsMeasure? before, out ST_DecimalNumber? beforeLines, out Boolean? beforeAutospacing);
                GetLineSpacingValues(paragraphSettings.Spacing.LineSpacing, out ST_SignedTwipsMeasure? line, out ST_LineSpacingRule? rule);

                partManager.WriteSpacingElement(before, beforeLines, beforeAutospacing, after, afterLines, afterAutospacing, line, rule);
                partManager.XmlWriteManager.WriteEndElement();
            }

            // Indentation is delegated to SaveIndentation, which sits between spacing and
            // contextualSpacing in the output.
            partManager.SaveIndentation(paragraphSettings.Indentation);

            if (paragraphSettings.ContextualSpacing.HasValue)
            {
                partManager.WriteContextualSpacingElement(paragraphSettings.ContextualSpacing.Value);
                partManager.XmlWriteManager.WriteEndElement();
            }

            if (paragraphSettings.MirrorIndents.HasValue)
            {
                partManager.WriteMirrorIndentsElement(paragraphSettings.MirrorIndents.Value);
                partManager.XmlWriteManager.WriteEndElement();
            }

            if (paragraphSettings.SuppressOverlap.HasValue)
            {
                partManager.WriteSuppressOverlapElement(paragraphSettings.SuppressOverlap.Value);
                partManager.XmlWriteManager.WriteEndElement();
            }

            // ParagraphAlignment maps to jc and TextAlignment to textAlignment, each converted
            // through its ToST_ method before writing.
            if (paragraphSettings.ParagraphAlignment.HasValue)
            {
                partManager.WriteJcElement(paragraphSettings.ParagraphAlignment.Value.ToST_Jc());
                partManager.XmlWriteManager.WriteEndElement();
            }

            if (paragraphSettings.TextAlignment.HasValue)
            {
                partManager.WriteTextAlignmentElement(paragraphSettings.TextAlignment.Value.ToST_TextAlignment());
                partManager.XmlWriteManager.WriteEndElement();
            }
        }

        // Run properties for the paragraph mark are written inside pPr as its last child, with
        // null as the second argument to SaveCharacterSettings.
        if (paragraphMarkSettings != null)
        {
            partManager.SaveCharacterSettings(paragraphMarkSettings, null);
        }

        // Closes the pPr opened at the start; it has to run after every child so that they nest
        // inside it.
        partManager.XmlWriteManager.WriteEndElement();
    }

    #endregion // SaveParagraphSettings
    
    #region SaveShading

    /// <summary>
    /// Writes one shd element for a shading value, or nothing for null. GetShadingValues splits the
    /// shading into a pattern plus two groups of color, theme color, tint and shade: one for the
    /// pattern color and one, prefixed fill, for the background fill.
    /// </summary>
    public static void SaveShading(this XmlPartManagerBase partManager, Shading? shading)
    {
        if (shading == null)
        {
            return;
        }

        GetShadingValues(partManager, shading.Value, out ST_Shd pattern, out ST_HexColor? color, out ST_ThemeColor? themeColor, out ST_UcharHexNumber? tint, out ST_UcharHexNumber? shade, 
                            out ST_HexColor? fill, out ST_ThemeColor? themeFill, out ST_UcharHexNumber? fillTint, out ST_UcharHexNumber? fillShade);

        // shd has no children here, so it is closed right after it is opened.
        partManager.WriteShdElement(pattern, color, themeColor, tint, shade, fill, themeFill, fillTint, fillShade);
        partManager.XmlWriteManager.WriteEndElement();
    }
    #endregion // SaveShading

    #region SaveTableBorderSettings

    /// <summary>
    /// Writes a tblBorders element holding the six table border sides, or nothing when the settings
    /// are null. Each side goes through SaveBorder with a BorderInfo naming the side, false, and
    /// default resolution flags. Each call also gets a lambda that writes the element for that side
    /// from the pattern, color, theme color, tint, shade, size, space, shadow and frame values.
    /// </summary>
    public static void SaveTableBorderSettings(this XmlPartManagerBase partManager, TableBorderSettings tableBorderSettings)
    {
        if (tableBorderSettings == null)
        {
            return;
        }

        partManager.WriteTblBordersElement();

        // Sides are written in the order top, start, bottom, end, inside horizontal, inside
        // vertical, which is the order their elements appear in the output.
        partManager.SaveBorder(tableBorderSettings.Top, new BorderInfo(BorderSide.Top, false, default(TableCellBorderResolutionFlags)), (p, pattern, color, themeColor, tint, shade, sz, space, shadow, frame) => p.WriteTopElement(pattern, color, themeColor, tint, shade, sz, space, shadow, frame));
        partManager.SaveBorder(tableBorderSettings.Start, new BorderInfo(BorderSide.Start, false, default(TableCellBorderResolutionFlags)), (p, pattern, color, themeColor, tint, shade, sz, space, shadow, frame) => p.WriteStartElement(pattern, color, themeColor, tint, shade, sz, space, shadow, frame));
        partManager.SaveBorder(tableBorderSettings.Bottom, new BorderInfo(BorderSide.Bottom, false, default(TableCellBorderResolutionFlags)), (p, pattern, color, themeColor, tint, shade, sz, space, shadow, frame) => p.WriteBottomElement(pattern, color, themeColor, tint, shade, sz, space, shadow, frame));
        // p.WriteEndElement here is the nine-argument writer for the end-side border. It is not
        // the parameterless XmlWriteManager.WriteEndElement that closes elements elsewhere in this
        // file.
        partManager.SaveBorder(tableBorderSettings.End, new BorderInfo(BorderSide.End, false, default(TableCellBorderResolutionFlags)), (p, pattern, color, themeColor, tint, shade, sz, space, shadow, frame) => p.WriteEndElement(pattern, color, themeColor, tint, shade, sz, space, shadow, frame));
        partManager.SaveBorder(tableBorderSettings.InsideHorizontal, new BorderInfo(BorderSide.InsideHorizontal, false, default(TableCellBorderResolutionFlags)), (p, pattern, color, themeColor, tint, shade, sz, space, shadow, frame) => p.WriteInsideHElement(pattern, color, themeColor, tint, shade, sz, space, shadow, frame));
        partManager.SaveBorder(tableBorderSettings.InsideVertical, new BorderInfo(BorderSide.InsideVertical, false, default(TableCellBorderResolutionFlags)), (p, pattern, color, themeColor, tint, shade, sz, space, shadow, frame) => p.WriteInsideVElement(pattern, color, themeColor, tint, shade, sz, space, shadow, frame));

        // Closes tblBorders after all six sides have been passed to SaveBorder.
        partManager.XmlWriteManager.WriteEndElement();
    }

    #endregion // SaveTableBorderSettings
}
