/*
 * Copies WordprocessingML property elements into the settings object that the part manager's
 * context stack holds for the enclosing table cell, table row, run or paragraph, and registers the
 * handlers for the paragraph-property and run-property element sets. Each Load method first asks
 * the context stack for the settings type it writes to. If there is none, it returns at once.
 * Otherwise it reads the element's values through the WordProcessingMLMain reader, converts them,
 * and stores them on that object. The two Register methods map namespace-qualified element names
 * to handlers. For pPr and rPr they also attach a second handler that runs once the element's
 * children have loaded.
 */
using System;
using Infragistics.Documents.Common.Props;
using Infragistics.Documents.OfficeOpenXml.Core;
using Infragistics.Documents.OfficeOpenXml.Core.PartManagers;
using Infragistics.Documents.OfficeOpenXml.Word.NamespaceDefinitions;

namespace Infragistics.Documents.RichText.Docx.PartManagers
{
    internal static partial class RichTextCommonPartHelpers
    {
        #region Methods
        /// <summary>
        /// Handles vMerge by converting the ST_Merge value into the cell's VerticalMerge setting
        /// with DocXUtilities.ToTableCellVerticalMerge.
        /// </summary>
        private static void LoadVMergeElement( Infragistics.Documents.OfficeOpenXml.Core.PartManagers.XmlPartManagerBase partManager )
        {
            TableCellSettings parentProps = ((TableCellSettings)(partManager.ContextStack.Get<TableCellSettings>()));
            // If no TableCellSettings is on the context stack, the element is skipped before the
            // reader is called, so nothing from it is consumed or stored.
            if (parentProps == null)
                return;
            // vMerge starts at the enum's default value and is passed by ref. Whatever the reader
            // leaves in it is what gets converted, including that default if the reader does not
            // overwrite it.
            Infragistics.Documents.OfficeOpenXml.Word.ST_Merge vMerge = default;
            Infragistics.Documents.OfficeOpenXml.Word.NamespaceDefinitions.WordProcessingMLMain.ReadVMergeElement( partManager, ref vMerge );
            parentProps.VerticalMerge = DocXUtilities.ToTableCellVerticalMerge( vMerge );
        }
        /// <summary>
        /// Handles wAfter. The width value and its width type are read as a pair, and
        /// ParseTableExtentValues combines them into one preferred width for the empty area at the
        /// end of the row.
        /// </summary>
        private static void LoadWAfterElement( Infragistics.Documents.OfficeOpenXml.Core.PartManagers.XmlPartManagerBase partManager )
        {
            TableRowSettings parentProps = ((TableRowSettings)(partManager.ContextStack.Get<TableRowSettings>()));
            // A wAfter that appears outside any TableRowSettings context is ignored without being
            // read.
            if (parentProps == null)
                return;
            Infragistics.Documents.OfficeOpenXml.Core.ST_MeasurementOrPercent w = default;
            Infragistics.Documents.OfficeOpenXml.Word.ST_TblWidth type = default;
            // Both outputs are passed by ref, so each keeps its default value if the reader does
            // not set it. ParseTableExtentValues then receives that default.
            Infragistics.Documents.OfficeOpenXml.Word.NamespaceDefinitions.WordProcessingMLMain.ReadWAfterElement( partManager, ref w, ref type );
            // Only the trailing width is written here. LoadWBeforeElement writes the leading width
            // on the same row settings object, so each element sets a different property and the
            // two handlers can run in either order.
            parentProps.TrailingEmptyAreaPreferredWidth = ParseTableExtentValues( w, type );
        }
        /// <summary>
        /// Mirror of LoadWAfterElement for wBefore: same read and conversion, but the result goes
        /// into LeadingEmptyAreaPreferredWidth.
        /// </summary>
        private static void LoadWBeforeElement( Infragistics.Documents.OfficeOpenXml.Core.PartManagers.XmlPartManagerBase partManager )
        {
            TableRowSettings parentProps = ((TableRowSettings)(partManager.ContextStack.Get<TableRowSettings>()));
            if (parentProps == null)
                return;
            Infragistics.Documents.OfficeOpenXml.Core.ST_MeasurementOrPercent w = default;
            Infragistics.Documents.OfficeOpenXml.Word.ST_TblWidth type = default;
            Infragistics.Documents.OfficeOpenXml.Word.NamespaceDefinitions.WordProcessingMLMain.ReadWBeforeElement( partManager, ref w, ref type );
            // Width and type go through the same ParseTableExtentValues call used for wAfter, so
            // both row edges are interpreted by one rule.
            parentProps.LeadingEmptyAreaPreferredWidth = ParseTableExtentValues( w, type );
        }

        /// <summary>
        /// Handles webHidden on run properties by storing the read flag as a nullable bool on the
        /// CharacterSettings found on the context stack.
        /// </summary>
        private static void LoadWebHiddenElement( Infragistics.Documents.OfficeOpenXml.Core.PartManagers.XmlPartManagerBase partManager )
        {
            CharacterSettings parentProps = ((CharacterSettings)(partManager.ContextStack.Get<CharacterSettings>()));
            if (parentProps == null)
                return;
            bool val;
            // val is an out parameter, so the reader is required to assign it before returning,
            // and it never reaches the property uninitialized.
            Infragistics.Documents.OfficeOpenXml.Word.NamespaceDefinitions.WordProcessingMLMain.ReadWebHiddenElement( partManager, out val );
            // Wrapping in Nullable gives the property a value even when the flag is false. For
            // example, reading false leaves WebHidden equal to false with HasValue true. A run
            // without the element never reaches this line, so its WebHidden stays as it was. That
            // keeps "set to off" distinct from "not specified".
            parentProps.WebHidden = new Nullable<bool>(val);
        }

        /// <summary>
        /// Handles the run-level w element, which carries an ST_TextScale. The value is stored in
        /// ExpandPercent on the CharacterSettings from the context stack.
        /// </summary>
        private static void LoadWElement( Infragistics.Documents.OfficeOpenXml.Core.PartManagers.XmlPartManagerBase partManager )
        {
            CharacterSettings parentProps = ((CharacterSettings)(partManager.ContextStack.Get<CharacterSettings>()));
            // Without CharacterSettings on the context stack the element is skipped and the reader
            // is not called.
            if (parentProps == null)
                return;
            // val starts at the default ST_TextScale and is passed by ref, so the reader may leave
            // it unchanged before the conversion below.
            Infragistics.Documents.OfficeOpenXml.Word.ST_TextScale val = default;
            Infragistics.Documents.OfficeOpenXml.Word.NamespaceDefinitions.WordProcessingMLMain.ReadWElement( partManager, ref val );
            // The explicit cast to short matches the Nullable<short> type of ExpandPercent. The
            // stored value always has HasValue true once this line runs.
            parentProps.ExpandPercent = new Nullable<short>((short)val);
        }

        /// <summary>
        /// Handles widowControl by storing the read flag in the WidowControl setting of the
        /// ParagraphSettings on the context stack. A false value is stored as an explicit false,
        /// not left unset.
        /// </summary>
        private static void LoadWidowControlElement( Infragistics.Documents.OfficeOpenXml.Core.PartManagers.XmlPartManagerBase partManager )
        {
            ParagraphSettings parentProps = ((ParagraphSettings)(partManager.ContextStack.Get<ParagraphSettings>()));
            // A widowControl that appears with no ParagraphSettings on the context stack is
            // ignored without being read.
            if (parentProps == null)
                return;
            bool val;
            Infragistics.Documents.OfficeOpenXml.Word.NamespaceDefinitions.WordProcessingMLMain.ReadWidowControlElement( partManager, out val );
            parentProps.WidowControl = new Nullable<bool>(val);
        }

        /// <summary>
        /// Handles wordWrap with the same pattern: read a bool through the out parameter and store
        /// it as a nullable on the paragraph settings.
        /// </summary>
        private static void LoadWordWrapElement( Infragistics.Documents.OfficeOpenXml.Core.PartManagers.XmlPartManagerBase partManager )
        {
            ParagraphSettings parentProps = ((ParagraphSettings)(partManager.ContextStack.Get<ParagraphSettings>()));
            if (parentProps == null)
                return;
            bool val;
            Infragistics.Documents.OfficeOpenXml.Word.NamespaceDefinitions.WordProcessingMLMain.ReadWordWrapElement( partManager, out val );
            // As with widowControl, the element's presence always produces a value here, even when
            // the flag is false.
            parentProps.WordWrap = new Nullable<bool>(val);
        }

        /// <summary>
        /// Registers one handler per paragraph-property element name. Every name uses the same
        /// namespace prefix, so only elements in that namespace are matched. The third argument is
        /// true for every registration in this method.
        /// </summary>
        public static void RegisterPPrLoadCallbacks( Infragistics.Documents.OfficeOpenXml.Core.PartManagers.XmlPartManagerBase partManager )
        {
            partManager.RegisterOnElementLoadedCallback( "http://purl.oclc.org/ooxml/wordprocessingml/main/adjustRightInd", LoadAdjustRightIndElement, true );
            partManager.RegisterOnElementLoadedCallback( "http://purl.oclc.org/ooxml/wordprocessingml/main/between", LoadBetweenElement, true );
            partManager.RegisterOnElementLoadedCallback( "http://purl.oclc.org/ooxml/wordprocessingml/main/bidi", LoadBidiElement, true );
            partManager.RegisterOnElementLoadedCallback( "http://purl.oclc.org/ooxml/wordprocessingml/main/bottom", LoadBottomElement, true );
            partManager.RegisterOnElementLoadedCallback( "http://purl.oclc.org/ooxml/wordprocessingml/main/contextualSpacing", LoadContextualSpacingElement, true );
            partManager.RegisterOnElementLoadedCallback( "http://purl.oclc.org/ooxml/wordprocessingml/main/framePr", LoadFramePrElement, true );
            partManager.RegisterOnElementLoadedCallback( "http://purl.oclc.org/ooxml/wordprocessingml/main/ilvl", LoadIlvlElement, true );
            partManager.RegisterOnElementLoadedCallback( "http://purl.oclc.org/ooxml/wordprocessingml/main/ind", LoadIndElement, true );
            partManager.RegisterOnElementLoadedCallback( "http://purl.oclc.org/ooxml/wordprocessingml/main/jc", LoadJcElement, true );
            partManager.RegisterOnElementLoadedCallback( "http://purl.oclc.org/ooxml/wordprocessingml/main/keepLines", LoadKeepLinesElement, true );
            partManager.RegisterOnElementLoadedCallback( "http://purl.oclc.org/ooxml/wordprocessingml/main/keepNext", LoadKeepNextElement, true );
            partManager.RegisterOnElementLoadedCallback( "http://purl.oclc.org/ooxml/wordprocessingml/main/left", LoadLeftElement, true );
            partManager.RegisterOnElementLoadedCallback( "http://purl.oclc.org/ooxml/wordprocessingml/main/mirrorIndents", LoadMirrorIndentsElement, true );
            partManager.RegisterOnElementLoadedCallback( "http://purl.oclc.org/ooxml/wordprocessingml/main/numId", LoadNumIdElement, true );
            partManager.RegisterOnElementLoadedCallback( "http://purl.oclc.org/ooxml/wordprocessingml/main/numPr", LoadNumPrElement, true );
            partManager.RegisterOnElementLoadedCallback( "http://purl.oclc.org/ooxml/wordprocessingml/main/overflowPunct", LoadOverflowPunctElement, true );
            partManager.RegisterOnElementLoadedCallback( "http://purl.oclc.org/ooxml/wordprocessingml/main/pageBreakBefore", LoadPageBreakBeforeElement, true );
            partManager.RegisterOnElementLoadedCallback( "http://purl.oclc.org/ooxml/wordprocessingml/main/pBdr", LoadPBdrElement, true );
            // pPr gets two registrations: LoadPPrElement when the element itself loads, and
            // LoadPPrEndElement once its children have loaded. Child handlers such as
            // LoadWidowControlElement and LoadWordWrapElement do nothing unless ParagraphSettings
            // is on the context stack.
            partManager.RegisterOnElementLoadedCallback( "http://purl.oclc.org/ooxml/wordprocessingml/main/pPr", LoadPPrElement, true );
            partManager.RegisterOnChildrenLoadedCallback( "http://purl.oclc.org/ooxml/wordprocessingml/main/pPr", LoadPPrEndElement, true );
            partManager.RegisterOnElementLoadedCallback( "http://purl.oclc.org/ooxml/wordprocessingml/main/right", LoadRightElement, true );
            // The same shd handler is also registered in RegisterRPrLoadCallbacks, so both
            // paragraph and run shading are routed to LoadShdElement.
            partManager.RegisterOnElementLoadedCallback( "http://purl.oclc.org/ooxml/wordprocessingml/main/shd", LoadShdElement, true );
            // snapToGrid is likewise shared with the run-property list and uses the same
            // LoadSnapToGridElement handler.
            partManager.RegisterOnElementLoadedCallback( "http://purl.oclc.org/ooxml/wordprocessingml/main/snapToGrid", LoadSnapToGridElement, true );
            partManager.RegisterOnElementLoadedCallback( "http://purl.oclc.org/ooxml/wordprocessingml/main/suppressAutoHyphens", LoadSuppressAutoHyphensElement, true );
            partManager.RegisterOnElementLoadedCallback( "http://purl.oclc.org/ooxml/wordprocessingml/main/suppressLineNumbers", LoadSuppressLineNumbersElement, true );
            partManager.RegisterOnElementLoadedCallback( "http://purl.oclc.org/ooxml/wordprocessingml/main/suppressOverlap", LoadSuppressOverlapElement, true );
            partManager.RegisterOnElementLoadedCallback( "http://purl.oclc.org/ooxml/wordprocessingml/main/tab", LoadTabElement, true );
            partManager.RegisterOnElementLoadedCallback( "http://purl.oclc.org/ooxml/wordprocessingml/main/tabs", LoadTabsElement, true );
            partManager.RegisterOnElementLoadedCallback( "http://purl.oclc.org/ooxml/wordprocessingml/main/textAlignment", LoadTextAlignmentElement, true );
            partManager.RegisterOnElementLoadedCallback( "http://purl.oclc.org/ooxml/wordprocessingml/main/top", LoadTopElement, true );
            partManager.RegisterOnElementLoadedCallback( "http://purl.oclc.org/ooxml/wordprocessingml/main/topLinePunct", LoadTopLinePunctElement, true );
            // These two paragraph handlers are defined above. Both write to ParagraphSettings and
            // silently skip the element when none is present.
            partManager.RegisterOnElementLoadedCallback( "http://purl.oclc.org/ooxml/wordprocessingml/main/widowControl", LoadWidowControlElement, true );
            partManager.RegisterOnElementLoadedCallback( "http://purl.oclc.org/ooxml/wordprocessingml/main/wordWrap", LoadWordWrapElement, true );
        }

        /// <summary>
        /// Registers the run-property element handlers with the same namespace prefix and the same
        /// true third argument as the paragraph list.
        /// </summary>
        public static void RegisterRPrLoadCallbacks( Infragistics.Documents.OfficeOpenXml.Core.PartManagers.XmlPartManagerBase partManager )
        {
            partManager.RegisterOnElementLoadedCallback( "http://purl.oclc.org/ooxml/wordprocessingml/main/b", LoadBElement, true );
            partManager.RegisterOnElementLoadedCallback( "http://purl.oclc.org/ooxml/wordprocessingml/main/bCs", LoadBCsElement, true );
            partManager.RegisterOnElementLoadedCallback( "http://purl.oclc.org/ooxml/wordprocessingml/main/bdr", LoadBdrElement, true );
            partManager.RegisterOnElementLoadedCallback( "http://purl.oclc.org/ooxml/wordprocessingml/main/caps", LoadCapsElement, true );
            partManager.RegisterOnElementLoadedCallback( "http://purl.oclc.org/ooxml/wordprocessingml/main/color", LoadColorElement, true );
            partManager.RegisterOnElementLoadedCallback( "http://purl.oclc.org/ooxml/wordprocessingml/main/cs", LoadCsElement, true );
            partManager.RegisterOnElementLoadedCallback( "http://purl.oclc.org/ooxml/wordprocessingml/main/dstrike", LoadDStrikeElement, true );
            partManager.RegisterOnElementLoadedCallback( "http://purl.oclc.org/ooxml/wordprocessingml/main/em", LoadEmElement, true );
            partManager.RegisterOnElementLoadedCallback( "http://purl.oclc.org/ooxml/wordprocessingml/main/emboss", LoadEmbossElement, true );
            partManager.RegisterOnElementLoadedCallback( "http://purl.oclc.org/ooxml/wordprocessingml/main/highlight", LoadHighlightElement, true );
            partManager.RegisterOnElementLoadedCallback( "http://purl.oclc.org/ooxml/wordprocessingml/main/i", LoadIElement, true );
            partManager.RegisterOnElementLoadedCallback( "http://purl.oclc.org/ooxml/wordprocessingml/main/iCs", LoadICsElement, true );
            partManager.RegisterOnElementLoadedCallback( "http://purl.oclc.org/ooxml/wordprocessingml/main/imprint", LoadImprintElement, true );
            partManager.RegisterOnElementLoadedCallback( "http://purl.oclc.org/ooxml/wordprocessingml/main/kern", LoadKernElement, true );
            partManager.RegisterOnElementLoadedCallback( "http://purl.oclc.org/ooxml/wordprocessingml/main/lang", LoadLangElement, true );
            partManager.RegisterOnElementLoadedCallback( "http://purl.oclc.org/ooxml/wordprocessingml/main/noProof", LoadNoProofElement, true );
            partManager.RegisterOnElementLoadedCallback( "http://purl.oclc.org/ooxml/wordprocessingml/main/outline", LoadOutlineElement, true );
            partManager.RegisterOnElementLoadedCallback( "http://purl.oclc.org/ooxml/wordprocessingml/main/position", LoadPositionElement, true );
            partManager.RegisterOnElementLoadedCallback( "http://purl.oclc.org/ooxml/wordprocessingml/main/rFonts", LoadRFontsElement, true );
            // Like pPr, rPr gets an element-loaded handler and a separate children-loaded handler.
            // LoadRPrEndElement therefore runs after child elements such as w and webHidden have
            // been processed.
            partManager.RegisterOnElementLoadedCallback( "http://purl.oclc.org/ooxml/wordprocessingml/main/rPr", LoadRPrElement, true );
            partManager.RegisterOnChildrenLoadedCallback( "http://purl.oclc.org/ooxml/wordprocessingml/main/rPr", LoadRPrEndElement, true );
            partManager.RegisterOnElementLoadedCallback( "http://purl.oclc.org/ooxml/wordprocessingml/main/rtl", LoadRtlElement, true );
            partManager.RegisterOnElementLoadedCallback( "http://purl.oclc.org/ooxml/wordprocessingml/main/shadow", LoadShadowElement, true );
            partManager.RegisterOnElementLoadedCallback( "http://purl.oclc.org/ooxml/wordprocessingml/main/shd", LoadShdElement, true );
            partManager.RegisterOnElementLoadedCallback( "http://purl.oclc.org/ooxml/wordprocessingml/main/smallCaps", LoadSmallCapsElement, true );
            partManager.RegisterOnElementLoadedCallback( "http://purl.oclc.org/ooxml/wordprocessingml/main/snapToGrid", LoadSnapToGridElement, true );
            partManager.RegisterOnElementLoadedCallback( "http://purl.oclc.org/ooxml/wordprocessingml/main/spacing", LoadSpacingElement, true );
            partManager.RegisterOnElementLoadedCallback( "http://purl.oclc.org/ooxml/wordprocessingml/main/strike", LoadStrikeElement, true );
            partManager.RegisterOnElementLoadedCallback( "http://purl.oclc.org/ooxml/wordprocessingml/main/sz", LoadSzElement, true );
            partManager.RegisterOnElementLoadedCallback( "http://purl.oclc.org/ooxml/wordprocessingml/main/szCs", LoadSzCsElement, true );
            partManager.RegisterOnElementLoadedCallback( "http://purl.oclc.org/ooxml/wordprocessingml/main/u", LoadUElement, true );
            partManager.RegisterOnElementLoadedCallback( "http://purl.oclc.org/ooxml/wordprocessingml/main/vanish", LoadVanishElement, true );
            partManager.RegisterOnElementLoadedCallback( "http://purl.oclc.org/ooxml/wordprocessingml/main/vertAlign", LoadVertAlignElement, true );
            // The bare w name maps to LoadWElement, which writes the text scale to ExpandPercent.
            // This is a different element from wAfter and wBefore, whose handlers take row widths.
            partManager.RegisterOnElementLoadedCallback( "http://purl.oclc.org/ooxml/wordprocessingml/main/w", LoadWElement, true );
            // webHidden is routed to LoadWebHiddenElement, which writes to CharacterSettings. It
            // has no effect if no CharacterSettings is on the context stack.
            partManager.RegisterOnElementLoadedCallback( "http://purl.oclc.org/ooxml/wordprocessingml/main/webHidden", LoadWebHiddenElement, true );
        }
        #endregion // Methods
    }
}
