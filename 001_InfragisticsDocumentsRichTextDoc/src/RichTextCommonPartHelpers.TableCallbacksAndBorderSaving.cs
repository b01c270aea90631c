/*
 * Connects WordprocessingML table, row and cell property elements to their load handlers, and
 * writes border and cell-margin elements back out. Registration maps each namespaced element name
 * to a handler on the part manager. The tblPr, tcPr and trPr elements also get a second handler
 * that runs once their children have loaded. Paragraph and run property registration is then added
 * to the same manager. Saving relies on caller-supplied callbacks that open an element; the
 * helpers write its content and then close it with WriteEndElement.
 */
using Infragistics.Documents.OfficeOpenXml.Core;
using Infragistics.Documents.OfficeOpenXml.Core.PartManagers;
using Infragistics.Documents.OfficeOpenXml.Word;
using System;

namespace Infragistics.Documents.RichText.Docx.PartManagers
{
    internal static partial class RichTextCommonPartHelpers
    {
        /// <summary>
        /// Each handler is keyed by the full namespace URI plus local name, so only elements in
        /// this namespace reach these handlers. Shared names such as top, bottom, start, end and
        /// header get one registration each, whichever parent element they appear under. Every
        /// registration passes true as the third argument.
        /// </summary>
        public static void RegisterTblPrLoadCallbacks(XmlPartManagerBase partManager)
        {
            partManager.RegisterOnElementLoadedCallback( "http://purl.oclc.org/ooxml/wordprocessingml/main/bidiVisual", LoadBidiVisualElement, true );
            partManager.RegisterOnElementLoadedCallback( "http://purl.oclc.org/ooxml/wordprocessingml/main/bottom", LoadBottomElement, true );
            partManager.RegisterOnElementLoadedCallback( "http://purl.oclc.org/ooxml/wordprocessingml/main/cantSplit", LoadCantSplitElement, true );
            partManager.RegisterOnElementLoadedCallback( "http://purl.oclc.org/ooxml/wordprocessingml/main/end", LoadEndElement, true );
            partManager.RegisterOnElementLoadedCallback( "http://purl.oclc.org/ooxml/wordprocessingml/main/gridAfter", LoadGridAfterElement, true );
            partManager.RegisterOnElementLoadedCallback( "http://purl.oclc.org/ooxml/wordprocessingml/main/gridBefore", LoadGridBeforeElement, true );
            partManager.RegisterOnElementLoadedCallback( "http://purl.oclc.org/ooxml/wordprocessingml/main/gridSpan", LoadGridSpanElement, true );
            partManager.RegisterOnElementLoadedCallback( "http://purl.oclc.org/ooxml/wordprocessingml/main/header", LoadHeaderElement, true );
            partManager.RegisterOnElementLoadedCallback( "http://purl.oclc.org/ooxml/wordprocessingml/main/headers", LoadHeadersElement, true );
            partManager.RegisterOnElementLoadedCallback( "http://purl.oclc.org/ooxml/wordprocessingml/main/hidden", LoadHiddenElement, true );
            partManager.RegisterOnElementLoadedCallback( "http://purl.oclc.org/ooxml/wordprocessingml/main/hideMark", LoadHideMarkElement, true );
            partManager.RegisterOnElementLoadedCallback( "http://purl.oclc.org/ooxml/wordprocessingml/main/insideH", LoadInsideHElement, true );
            partManager.RegisterOnElementLoadedCallback( "http://purl.oclc.org/ooxml/wordprocessingml/main/insideV", LoadInsideVElement, true );
            partManager.RegisterOnElementLoadedCallback( "http://purl.oclc.org/ooxml/wordprocessingml/main/jc", LoadJcElement, true );
            partManager.RegisterOnElementLoadedCallback( "http://purl.oclc.org/ooxml/wordprocessingml/main/noWrap", LoadNoWrapElement, true );
            partManager.RegisterOnElementLoadedCallback( "http://purl.oclc.org/ooxml/wordprocessingml/main/start", LoadStartElement, true );
            partManager.RegisterOnElementLoadedCallback( "http://purl.oclc.org/ooxml/wordprocessingml/main/tblBorders", LoadTblBordersElement, true );
            partManager.RegisterOnElementLoadedCallback( "http://purl.oclc.org/ooxml/wordprocessingml/main/tblCellMar", LoadTblCellMarElement, true );
            partManager.RegisterOnElementLoadedCallback( "http://purl.oclc.org/ooxml/wordprocessingml/main/tblCellSpacing", LoadTblCellSpacingElement, true );
            partManager.RegisterOnElementLoadedCallback( "http://purl.oclc.org/ooxml/wordprocessingml/main/tblInd", LoadTblIndElement, true );
            partManager.RegisterOnElementLoadedCallback( "http://purl.oclc.org/ooxml/wordprocessingml/main/tblLayout", LoadTblLayoutElement, true );
            partManager.RegisterOnElementLoadedCallback( "http://purl.oclc.org/ooxml/wordprocessingml/main/tblLook", LoadTblLookElement, true );
            partManager.RegisterOnElementLoadedCallback( "http://purl.oclc.org/ooxml/wordprocessingml/main/tblOverlap", LoadTblOverlapElement, true );
            partManager.RegisterOnElementLoadedCallback( "http://purl.oclc.org/ooxml/wordprocessingml/main/tblpPr", LoadTblpPrElement, true );
            // The container elements tblPr, tcPr and trPr each get two registrations: one that
            // runs when the start tag is read, and one that runs only after all child elements
            // have been handled. The end handler can therefore see every property the children
            // set.
            partManager.RegisterOnElementLoadedCallback( "http://purl.oclc.org/ooxml/wordprocessingml/main/tblPr", LoadTblPrElement, true );
            partManager.RegisterOnChildrenLoadedCallback( "http://purl.oclc.org/ooxml/wordprocessingml/main/tblPr", LoadTblPrEndElement, true );
            partManager.RegisterOnElementLoadedCallback( "http://purl.oclc.org/ooxml/wordprocessingml/main/tblStyleColBandSize", LoadTblStyleColBandSizeElement, true );
            partManager.RegisterOnElementLoadedCallback( "http://purl.oclc.org/ooxml/wordprocessingml/main/tblStyleRowBandSize", LoadTblStyleRowBandSizeElement, true );
            partManager.RegisterOnElementLoadedCallback( "http://purl.oclc.org/ooxml/wordprocessingml/main/tblW", LoadTblWElement, true );
            partManager.RegisterOnElementLoadedCallback( "http://purl.oclc.org/ooxml/wordprocessingml/main/tcBorders", LoadTcBordersElement, true );
            partManager.RegisterOnElementLoadedCallback( "http://purl.oclc.org/ooxml/wordprocessingml/main/tcFitText", LoadTcFitTextElement, true );
            partManager.RegisterOnElementLoadedCallback( "http://purl.oclc.org/ooxml/wordprocessingml/main/tcMar", LoadTcMarElement, true );
            partManager.RegisterOnElementLoadedCallback( "http://purl.oclc.org/ooxml/wordprocessingml/main/tcPr", LoadTcPrElement, true );
            partManager.RegisterOnChildrenLoadedCallback( "http://purl.oclc.org/ooxml/wordprocessingml/main/tcPr", LoadTcPrEndElement, true );
            partManager.RegisterOnElementLoadedCallback( "http://purl.oclc.org/ooxml/wordprocessingml/main/tcW", LoadTcWElement, true );
            partManager.RegisterOnElementLoadedCallback( "http://purl.oclc.org/ooxml/wordprocessingml/main/textDirection", LoadTextDirectionElement, true );
            partManager.RegisterOnElementLoadedCallback( "http://purl.oclc.org/ooxml/wordprocessingml/main/top", LoadTopElement, true );
            partManager.RegisterOnElementLoadedCallback( "http://purl.oclc.org/ooxml/wordprocessingml/main/trHeight", LoadTrHeightElement, true );
            partManager.RegisterOnElementLoadedCallback( "http://purl.oclc.org/ooxml/wordprocessingml/main/trPr", LoadTrPrElement, true );
            partManager.RegisterOnChildrenLoadedCallback( "http://purl.oclc.org/ooxml/wordprocessingml/main/trPr", LoadTrPrEndElement, true );
            partManager.RegisterOnElementLoadedCallback( "http://purl.oclc.org/ooxml/wordprocessingml/main/vAlign", LoadVAlignElement, true );
            partManager.RegisterOnElementLoadedCallback( "http://purl.oclc.org/ooxml/wordprocessingml/main/vMerge", LoadVMergeElement, true );
            partManager.RegisterOnElementLoadedCallback( "http://purl.oclc.org/ooxml/wordprocessingml/main/wAfter", LoadWAfterElement, true );
            partManager.RegisterOnElementLoadedCallback( "http://purl.oclc.org/ooxml/wordprocessingml/main/wBefore", LoadWBeforeElement, true );

            // The same part manager also receives the paragraph and run property handlers, so one
            // call prepares it for both table formatting and the text formatting inside tables.
            RegisterPPrLoadCallbacks(partManager);
            RegisterRPrLoadCallbacks(partManager);
        }

        /// <summary>
        /// Writes one border element, or nothing at all. GetBorderValues turns the border and its
        /// BorderInfo into attribute values. The callback opens the element and writes those
        /// attributes, and this method closes it afterwards.
        /// </summary>
        public static void SaveBorder(this XmlPartManagerBase partManager, RichTextBorder border, BorderInfo borderInfo, Action<XmlPartManagerBase, ST_Border, ST_HexColor?, ST_ThemeColor?, ST_UcharHexNumber?, ST_UcharHexNumber?, ST_EighthPointMeasure?, ST_PointMeasure?, bool?, bool?> writeElementCallback)
        {
            // A false result means there is nothing to save, so the method returns before the
            // callback runs and no empty element is produced.
            if (!GetBorderValues(partManager, border, borderInfo, out var val, out var color, out var themeColor, out var themeTint, out var themeShade, out var sz, out var space, out var shadow, out var frame))
            {
                return;
            }

            // The shadow and frame values are converted with ToBool into nullable booleans for the
            // callback. A null value stays null instead of becoming false.
            var shadowC = shadow?.ToBool();
            var frameC = frame?.ToBool();

            writeElementCallback(partManager, val, color, themeColor, themeTint, themeShade, sz, space, shadowC, frameC);
            // This closes the element the callback opened. The callback must therefore leave
            // exactly that one element open, or the end tag would close the wrong element.
            partManager.XmlWriteManager.WriteEndElement();
        }

        /// <summary>
        /// Writes a cell-margin container through the supplied callback, with one child per margin
        /// side that is set. Null margins write nothing. If the object exists but all four sides
        /// are null, an empty container is still written, because the callback runs before any side
        /// is checked.
        /// </summary>
        public static void SaveCellMargins(this XmlPartManagerBase partManager, TableCellMargins cellMargins, Action<XmlPartManagerBase> writeCellMarElementCallback)
        {
            if (cellMargins == null)
            {
                return;
            }

            // The callback opens the container element, and the side elements below are written as
            // its children.
            writeCellMarElementCallback(partManager);
            // The sides are checked in the order top, start, bottom, end, and each one that is
            // null is skipped.
            if (cellMargins.Top != null)
            {
                SaveExtentAsTableExtent(partManager, cellMargins.Top.Value, NamespaceDefinitions.WordProcessingMLMain.WriteTopElement);
            }

            // Start is written as a left element and End as a right element. For example, margins
            // with Start and Top set produce a top child followed by a left child.
            if (cellMargins.Start != null)
            {
                SaveExtentAsTableExtent(partManager, cellMargins.Start.Value, NamespaceDefinitions.WordProcessingMLMain.WriteLeftElement);
            }

            if (cellMargins.Bottom != null)
            {
                SaveExtentAsTableExtent(partManager, cellMargins.Bottom.Value, NamespaceDefinitions.WordProcessingMLMain.WriteBottomElement);
            }

            if (cellMargins.End != null)
            {
                SaveExtentAsTableExtent(partManager, cellMargins.End.Value, NamespaceDefinitions.WordProcessingMLMain.WriteRightElement);
            }

            // This closes the container the callback opened. Each side element has already been
            // closed by SaveExtentAsTableExtent, so this end tag matches the container.
            partManager.XmlWriteManager.WriteEndElement();
        }
    }
}
