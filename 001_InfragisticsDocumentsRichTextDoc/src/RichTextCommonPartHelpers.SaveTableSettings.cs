/*
 * Writes table formatting as WordprocessingML elements through a part manager's XML writer,
 * covering cell properties, cell borders, row properties, table-level properties and the column
 * grid. Each Save method opens its container with a NamespaceDefinitions.WordProcessingMLMain
 * writer call, emits a child element only for settings that have a value, and closes the container
 * with XmlWriteManager.WriteEndElement. Every child write is followed by its own WriteEndElement,
 * so the writer's nesting stays balanced. Children are emitted in a fixed order that follows the
 * element sequence of the WordprocessingML schema. Because of that order, tests on a derived
 * settings type are split into several blocks rather than grouped. A single BorderInfo value
 * carries the cell context into SaveBorder and is reused for each side.
 */
using System;
using System.Windows;
using Infragistics;
using Infragistics.Windows.FormattedText;
using Infragistics.Documents.OfficeOpenXml.Core.PartManagers;
using Infragistics.Documents.OfficeOpenXml.Word;
using Infragistics.Documents.Word;
using Infragistics.Documents.OfficeOpenXml.Core;
using Infragistics.Documents.RichText;
using Infragistics.Documents.Report.Document;
using Infragistics.Documents.Report.FixedPage;
using Infragistics.Documents.RichText.Docx.Serialization;
using Infragistics.Documents.RichText.Serialization;
using Infragistics.Documents.Report.Serialization.Utilities;

namespace Infragistics.Documents.RichText.Docx.PartManagers
{
    internal static partial class RichTextCommonPartHelpers
    {
        #region Public methods

        /// <summary>
        /// Writes a tcBorders element holding eight sides in this order: top, start, bottom, end,
        /// insideH, insideV, tl2br, tr2bl. Each side is handed to SaveBorder with the matching
        /// element writer, and this method closes tcBorders once all eight calls return.
        /// </summary>
        public static void SaveTableCellBorderSettings( this XmlPartManagerBase partManager, TableCellBorderSettings tableCellBorderSettings, bool isInTableCell, TableCellBorderResolutionFlags tableCellResolutionFlags )
        {
            // With null settings nothing is written, not even an empty tcBorders element.
            if ( tableCellBorderSettings == null )
                return;



            NamespaceDefinitions.WordProcessingMLMain.WriteTcBordersElement( partManager );
            // One BorderInfo is built with the cell context and resolution flags. Only its
            // BorderSide field changes before each later SaveBorder call, so IsInTableCell and the
            // flags stay the same for all eight sides.
            BorderInfo borderInfo = new BorderInfo( Infragistics.Documents.RichText.Serialization.BorderSide.Top, isInTableCell, tableCellResolutionFlags );
            SaveBorder( partManager, tableCellBorderSettings.Top, borderInfo, NamespaceDefinitions.WordProcessingMLMain.WriteTopElement );
            borderInfo.BorderSide = Infragistics.Documents.RichText.Serialization.BorderSide.Start;
            SaveBorder( partManager, tableCellBorderSettings.Start, borderInfo, NamespaceDefinitions.WordProcessingMLMain.WriteStartElement );
            borderInfo.BorderSide = Infragistics.Documents.RichText.Serialization.BorderSide.Bottom;
            SaveBorder( partManager, tableCellBorderSettings.Bottom, borderInfo, NamespaceDefinitions.WordProcessingMLMain.WriteBottomElement );
            borderInfo.BorderSide = Infragistics.Documents.RichText.Serialization.BorderSide.End;
            SaveBorder( partManager, tableCellBorderSettings.End, borderInfo, NamespaceDefinitions.WordProcessingMLMain.WriteEndElement );
            borderInfo.BorderSide = Infragistics.Documents.RichText.Serialization.BorderSide.InsideHorizontal;
            // The cast makes the InsideHorizontal lookup go through TableBorderSettingsBase rather
            // than through the cell border settings type. The same applies to InsideVertical
            // below.
            SaveBorder( partManager, ( (TableBorderSettingsBase)tableCellBorderSettings ).InsideHorizontal, borderInfo, NamespaceDefinitions.WordProcessingMLMain.WriteInsideHElement );
            borderInfo.BorderSide = Infragistics.Documents.RichText.Serialization.BorderSide.InsideVertical;
            SaveBorder( partManager, ((TableBorderSettingsBase)tableCellBorderSettings).InsideVertical, borderInfo, NamespaceDefinitions.WordProcessingMLMain.WriteInsideVElement );
            borderInfo.BorderSide = Infragistics.Documents.RichText.Serialization.BorderSide.BottomRightToTopLeft;
            SaveBorder( partManager, tableCellBorderSettings.BottomRightToTopLeft, borderInfo, NamespaceDefinitions.WordProcessingMLMain.WriteTl2brElement );
            borderInfo.BorderSide = Infragistics.Documents.RichText.Serialization.BorderSide.BottomLeftToTopRight;
            SaveBorder( partManager, tableCellBorderSettings.BottomLeftToTopRight, borderInfo, NamespaceDefinitions.WordProcessingMLMain.WriteTr2blElement );
            partManager.XmlWriteManager.WriteEndElement();
        }

        /// <summary>
        /// Writes a tcPr element. Members declared on TableCellSettingsBase are always considered.
        /// Members that exist only on TableCellSettings (width, span, merge, text direction, fit
        /// text, hide mark, headers, resolution flags) are written only when the object is that
        /// derived type.
        /// </summary>
        public static void SaveTableCellSettings( this XmlPartManagerBase partManager, TableCellSettingsBase tableCellSettingsBase, bool isInTableCell )
        {
            if ( tableCellSettingsBase == null )
                return;

            // The result is null for any instance that is not a TableCellSettings, and that null
            // is what gates the derived-only blocks below.
            var tableCellSettings = tableCellSettingsBase as TableCellSettings;

            NamespaceDefinitions.WordProcessingMLMain.WriteTcPrElement( partManager );

            // If the object is only a TableCellSettingsBase, borders are resolved with
            // TableCellBorderResolutionFlags.None.
            TableCellBorderResolutionFlags resolutionFlags = TableCellBorderResolutionFlags.None;
            if ( tableCellSettings != null )
            {
                resolutionFlags = tableCellSettings.BorderResolutionFlags;

                // SaveTableExtent opens tcW through the callback and closes it itself, so no
                // WriteEndElement is needed here.
                if ( tableCellSettings.PreferredWidth.HasValue )
                    partManager.SaveTableExtent( tableCellSettings.PreferredWidth.Value, NamespaceDefinitions.WordProcessingMLMain.WriteTcWElement );

                if ( tableCellSettings.ColumnSpan.HasValue )
                {
                    NamespaceDefinitions.WordProcessingMLMain.WriteGridSpanElement( partManager, tableCellSettings.ColumnSpan.Value );
                    partManager.XmlWriteManager.WriteEndElement();
                }

                // The nullable merge value is converted with ToST_Merge before writing, and vMerge
                // is emitted only when it has a value.
                if ( tableCellSettings.VerticalMerge.HasValue )
                {
                    NamespaceDefinitions.WordProcessingMLMain.WriteVMergeElement( partManager, tableCellSettings.VerticalMerge.Value.ToST_Merge() );
                    partManager.XmlWriteManager.WriteEndElement();
                }
            }

            // This runs for both the base and the derived type. It writes nothing when Borders is
            // null.
            partManager.SaveTableCellBorderSettings( tableCellSettingsBase.Borders, isInTableCell, resolutionFlags );

            partManager.SaveShading( tableCellSettingsBase.Shading );

            if ( tableCellSettingsBase.Wrap.HasValue )
            {
                // The model stores Wrap, but the element is noWrap, so the value is inverted. Wrap
                // = false writes noWrap true, and Wrap = true writes noWrap false.
                NamespaceDefinitions.WordProcessingMLMain.WriteNoWrapElement( partManager, !tableCellSettingsBase.Wrap.Value );
                partManager.XmlWriteManager.WriteEndElement();
            }

            partManager.SaveCellMargins( tableCellSettingsBase.Margins, NamespaceDefinitions.WordProcessingMLMain.WriteTcMarElement );

            // This derived-only block is separate from the first one so that textDirection and
            // tcFitText come after tcMar and before vAlign.
            if ( tableCellSettings != null )
            {
                if ( tableCellSettings.FlowDirection.HasValue )
                {
                    NamespaceDefinitions.WordProcessingMLMain.WriteTextDirectionElement( partManager, tableCellSettings.FlowDirection.Value.ToST_TextDirection() );
                    partManager.XmlWriteManager.WriteEndElement();
                }

                if ( tableCellSettings.FitText.HasValue )
                {
                    NamespaceDefinitions.WordProcessingMLMain.WriteTcFitTextElement( partManager, tableCellSettings.FitText.Value );
                    partManager.XmlWriteManager.WriteEndElement();
                }
            }

            if ( tableCellSettingsBase.VerticalAlignment.HasValue )
            {
                NamespaceDefinitions.WordProcessingMLMain.WriteVAlignElement( partManager, tableCellSettingsBase.VerticalAlignment.Value.ToST_VerticalJc() );
                partManager.XmlWriteManager.WriteEndElement();
            }

            // hideMark and headers are the last children, so this third derived-only block follows
            // vAlign.
            if ( tableCellSettings != null )
            {
                if ( tableCellSettings.HideMark.HasValue )
                {
                    NamespaceDefinitions.WordProcessingMLMain.WriteHideMarkElement( partManager, tableCellSettings.HideMark.Value );
                    partManager.XmlWriteManager.WriteEndElement();
                }

                // A null or empty id string writes no headers element at all.
                if ( !string.IsNullOrEmpty( tableCellSettings.AssociatedHeaderCellIds ) )
                {
                    // The ids are split on commas without trimming. For example, "h1, h2" writes
                    // two header elements with the values "h1" and " h2", and "a,,b" also writes
                    // an empty middle entry.
                    var headerArray = tableCellSettings.AssociatedHeaderCellIds.Split( ',' );

                    NamespaceDefinitions.WordProcessingMLMain.WriteHeadersElement( partManager );

                    foreach ( var header in headerArray )
                    {
                        NamespaceDefinitions.WordProcessingMLMain.WriteHeaderElement( partManager, header );
                        partManager.XmlWriteManager.WriteEndElement();
                    }

                    partManager.XmlWriteManager.WriteEndElement();
                }
            }

            partManager.XmlWriteManager.WriteEndElement();
        }

        /// <summary>
        /// GetTableExtentValues turns the extent into a value and a width type. The callback must
        /// open exactly one element with those values, because this method closes one element right
        /// after calling it.
        /// </summary>
        public static void SaveTableExtent(
            this XmlPartManagerBase partManager,
            TableExtent tableExtent,
            Action<XmlPartManagerBase, ST_MeasurementOrPercent, ST_TblWidth> writeElementCallback )
        {
            ST_MeasurementOrPercent mp;
            ST_TblWidth tbl;
            GetTableExtentValues( partManager, tableExtent, out mp, out tbl );

            writeElementCallback( partManager, mp, tbl );
            partManager.XmlWriteManager.WriteEndElement();
        }

        /// <summary>
        /// Writes a tblGrid element with one gridCol per column, in collection order. Each width is
        /// converted to twips. An empty column collection still writes an empty tblGrid, while a
        /// null grid writes nothing.
        /// </summary>
        public static void SaveTableGrid( this XmlPartManagerBase partManager, TableGrid tableGrid )
        {
            if ( tableGrid == null )
                return;

            NamespaceDefinitions.WordProcessingMLMain.WriteTblGridElement( partManager );

            foreach ( var column in tableGrid.Columns )
            {
                NamespaceDefinitions.WordProcessingMLMain.WriteGridColElement( partManager, new ST_TwipsMeasure( column.Width.Twips ) );

                partManager.XmlWriteManager.WriteEndElement();
            }

            partManager.XmlWriteManager.WriteEndElement();
        }

        /// <summary>
        /// Writes a trPr element. AllowSplit, CellSpacing and Alignment come from
        /// TableRowSettingsBase. The other properties are written only when the object is a
        /// TableRowSettings, and those tests are split into several blocks to keep the schema
        /// order.
        /// </summary>
        public static void SaveTableRowSettings( this XmlPartManagerBase partManager, TableRowSettingsBase tableRowSettings )
        {
            if ( tableRowSettings == null )
                return;

            var tableRowsSettings = tableRowSettings as TableRowSettings;

            NamespaceDefinitions.WordProcessingMLMain.WriteTrPrElement( partManager );

            if ( tableRowsSettings != null )
            {
                // gridBefore and gridAfter take plain counts of grid columns. The matching widths
                // follow as wBefore and wAfter through SaveTableExtent.
                if ( tableRowsSettings.LeadingEmptyCellCount.HasValue )
                {
                    NamespaceDefinitions.WordProcessingMLMain.WriteGridBeforeElement( partManager, tableRowsSettings.LeadingEmptyCellCount.Value );
                    partManager.XmlWriteManager.WriteEndElement();
                }

                if ( tableRowsSettings.TrailingEmptyCellCount.HasValue )
                {
                    NamespaceDefinitions.WordProcessingMLMain.WriteGridAfterElement( partManager, tableRowsSettings.TrailingEmptyCellCount.Value );
                    partManager.XmlWriteManager.WriteEndElement();
                }

                if ( tableRowsSettings.LeadingEmptyAreaPreferredWidth.HasValue )
                    partManager.SaveTableExtent( tableRowsSettings.LeadingEmptyAreaPreferredWidth.Value, NamespaceDefinitions.WordProcessingMLMain.WriteWBeforeElement );

                if ( tableRowsSettings.TrailingEmptyAreaPreferredWidth.HasValue )
                    partManager.SaveTableExtent( tableRowsSettings.TrailingEmptyAreaPreferredWidth.Value, NamespaceDefinitions.WordProcessingMLMain.WriteWAfterElement );
            }

            if ( tableRowSettings.AllowSplit.HasValue )
            {
                // The model stores AllowSplit, while the element is cantSplit, so the value is
                // inverted. AllowSplit = false writes cantSplit true.
                NamespaceDefinitions.WordProcessingMLMain.WriteCantSplitElement( partManager, !tableRowSettings.AllowSplit.Value );
                partManager.XmlWriteManager.WriteEndElement();
            }

            if ( tableRowsSettings != null )
            {
                if ( tableRowsSettings.Height.HasValue )
                {
                    // The height extent is written in twips together with its rule, converted with
                    // ToST_HeightRule, as attributes of a single trHeight element.
                    TableRowHeight height = tableRowsSettings.Height.Value;
                    NamespaceDefinitions.WordProcessingMLMain.WriteTrHeightElement( partManager, height.Extent.ToST_TwipsMeasure(), height.Rule.ToST_HeightRule() );
                    partManager.XmlWriteManager.WriteEndElement();
                }
            }

            // The spacing value is an extent rather than a TableExtent, so SaveExtentAsTableExtent
            // handles it. As with SaveTableExtent, the callback opens tblCellSpacing.
            if ( tableRowSettings.CellSpacing.HasValue )
                partManager.SaveExtentAsTableExtent( tableRowSettings.CellSpacing.Value, NamespaceDefinitions.WordProcessingMLMain.WriteTblCellSpacingElement );

            if ( tableRowSettings.Alignment.HasValue )
            {
                NamespaceDefinitions.WordProcessingMLMain.WriteJcElement( partManager, tableRowSettings.Alignment.Value.ToST_JcTable() );
                partManager.XmlWriteManager.WriteEndElement();
            }

            if ( tableRowsSettings != null )
            {
                if ( tableRowsSettings.Hidden.HasValue )
                {
                    NamespaceDefinitions.WordProcessingMLMain.WriteHiddenElement( partManager, tableRowsSettings.Hidden.Value );
                    partManager.XmlWriteManager.WriteEndElement();
                }
            }

            partManager.XmlWriteManager.WriteEndElement();
        }

        /// <summary>
        /// Writes table-level properties, normally into tblPr. A caller can pass
        /// writeElementStartAction to open a different container; it must open exactly one element,
        /// because the method ends with a single WriteEndElement. Nothing is written only when all
        /// four of these inputs are null: settings, styleId, rowsInBand and columnsInBand. A
        /// styleId alone, or a band size alone, still produces the container.
        /// </summary>
        public static void SaveTableSettings( this XmlPartManagerBase partManager, TableLevelSettingsBase tableLevelSettingsBase, string styleId = null, System.Action<XmlPartManagerBase> writeElementStartAction = null, int? rowsInBand = null, int? columnsInBand = null )
        {
            if ( tableLevelSettingsBase == null && styleId == null && rowsInBand == null && columnsInBand == null )
                return;

            // Both casts may yield null. The instance-specific blocks below (layout and look) and
            // the TableSettings blocks (floating, direction, width) each check their own result.
            var tableInstanceSettingsBase = tableLevelSettingsBase as TableInstanceSettingsBase;
            var tableSettings = tableLevelSettingsBase as TableSettings;

            if ( writeElementStartAction == null )
                NamespaceDefinitions.WordProcessingMLMain.WriteTblPrElement( partManager );
            else
                writeElementStartAction( partManager );

            // tblStyle comes first among the children, and it is written even when the settings
            // object is null.
            if ( styleId != null )
            {
                NamespaceDefinitions.WordProcessingMLMain.WriteTblStyleElement( partManager, styleId );
                partManager.XmlWriteManager.WriteEndElement();
            }

            if ( tableLevelSettingsBase != null && tableSettings != null )
            {
                // A non-null FloatingSettings always writes a full tblpPr element. All ten
                // positioning values are converted and passed together, with no per-value HasValue
                // check.
                var floatingSettings = tableSettings.FloatingSettings;
                if ( floatingSettings != null )
                {
                    var leftFromText = floatingSettings.LeftFromText.ToST_TwipsMeasure();
                    var rightFromText = floatingSettings.RightFromText.ToST_TwipsMeasure();
                    var topFromText = floatingSettings.TopFromText.ToST_TwipsMeasure();
                    var bottomFromText = floatingSettings.BottomFromText.ToST_TwipsMeasure();
                    var verticalAnchor = floatingSettings.VerticalAnchor.ToST_VAnchor();
                    var horizontalAnchor = floatingSettings.HorizontalAnchor.ToST_HAnchor();
                    var horizontalRelativePosition = floatingSettings.HorizontalAlignment.ToST_XAlign();
                    var horizontalPosition = floatingSettings.X.ToST_SignedTwipsMeasure();
                    var verticalRelativePosition = floatingSettings.VerticalAlignment.ToST_YAlign();
                    var verticalPosition = floatingSettings.Y.ToST_SignedTwipsMeasure();

                    NamespaceDefinitions.WordProcessingMLMain.WriteTblPPrElement( partManager, leftFromText, rightFromText, topFromText, bottomFromText, verticalAnchor, horizontalAnchor, horizontalRelativePosition, horizontalPosition, verticalRelativePosition, verticalPosition );
                    partManager.XmlWriteManager.WriteEndElement();

                    if ( floatingSettings.AllowOverlap.HasValue )
                    {
                        // AllowOverlap = true maps to ST_TblOverlap.Overlap and false maps to
                        // Never. When the value is absent, no tblOverlap element is written.
                        NamespaceDefinitions.WordProcessingMLMain.WriteTblOverlapElement( partManager, floatingSettings.AllowOverlap.Value ? ST_TblOverlap.Overlap : ST_TblOverlap.Never );
                        partManager.XmlWriteManager.WriteEndElement();
                    }
                }

                if ( tableSettings.FlowDirection.HasValue )
                {
                    // The element value is true only for RightToLeft. A LeftToRight value still
                    // writes the element, with the value false.
                    NamespaceDefinitions.WordProcessingMLMain.WriteBidVisualElement( partManager, tableSettings.FlowDirection.Value == System.Windows.FlowDirection.RightToLeft );
                    partManager.XmlWriteManager.WriteEndElement();
                }
            }

            // The band sizes come from parameters, not from the settings object, so they are
            // written even when tableLevelSettingsBase is null. They sit between bidiVisual and
            // tblW in the output order.
            if ( rowsInBand.HasValue )
            {
                NamespaceDefinitions.WordProcessingMLMain.WriteTblStyleRowBandSizeElement( partManager, rowsInBand.Value );
                partManager.XmlWriteManager.WriteEndElement();
            }

            if ( columnsInBand.HasValue )
            {
                NamespaceDefinitions.WordProcessingMLMain.WriteTblStyleColBandSizeElement( partManager, columnsInBand.Value );
                partManager.XmlWriteManager.WriteEndElement();
            }

            // Everything from tblW through tblLook depends on a non-null settings object.
            if ( tableLevelSettingsBase != null )
            {
                if ( tableSettings != null )
                {
                    if ( tableSettings.PreferredWidth.HasValue )
                        partManager.SaveTableExtent( tableSettings.PreferredWidth.Value, NamespaceDefinitions.WordProcessingMLMain.WriteTblWElement );
                }

                if ( tableLevelSettingsBase.Alignment.HasValue )
                {
                    NamespaceDefinitions.WordProcessingMLMain.WriteJcElement( partManager, tableLevelSettingsBase.Alignment.Value.ToST_JcTable() );
                    partManager.XmlWriteManager.WriteEndElement();
                }

                if ( tableLevelSettingsBase.CellSpacing.HasValue )
                    partManager.SaveExtentAsTableExtent( tableLevelSettingsBase.CellSpacing.Value, NamespaceDefinitions.WordProcessingMLMain.WriteTblCellSpacingElement );

                if ( tableLevelSettingsBase.TableIndent.HasValue )
                    partManager.SaveExtentAsTableExtent( tableLevelSettingsBase.TableIndent.Value, NamespaceDefinitions.WordProcessingMLMain.WriteTblIndElement );

                // Borders and shading are delegated to helpers that are called unconditionally
                // here, and each receives the possibly null property value.
                partManager.SaveTableBorderSettings( tableLevelSettingsBase.Borders );

                partManager.SaveShading( tableLevelSettingsBase.Shading );

                if ( tableInstanceSettingsBase != null )
                {

                    // tblLayout sits between shading and tblCellMar, so it gets its own instance
                    // check rather than sharing one with tblLook.
                    if ( tableInstanceSettingsBase.TableLayout.HasValue )
                    {
                        NamespaceDefinitions.WordProcessingMLMain.WriteTblLayoutElement( partManager, tableInstanceSettingsBase.TableLayout.Value.ToST_TblLayoutType() );
                        partManager.XmlWriteManager.WriteEndElement();
                    }
                }

                partManager.SaveCellMargins( tableLevelSettingsBase.CellMargins, NamespaceDefinitions.WordProcessingMLMain.WriteTblCellMarElement );

                if ( tableInstanceSettingsBase != null )
                {
                    if ( tableInstanceSettingsBase.AreaUsageFlags.HasValue )
                    {
                        var flags = tableInstanceSettingsBase.AreaUsageFlags.Value;

                        // Each Apply flag is tested for all of its bits. The first-row, last-row,
                        // first-column and last-column values become true only when the matching
                        // flag is set.
                        var applyFirstRow = ( ( flags & TableAreaSettingsUsageFlags.ApplyFirstRowConditions ) == TableAreaSettingsUsageFlags.ApplyFirstRowConditions );
                        var applyLastRow = ( ( flags & TableAreaSettingsUsageFlags.ApplyLastRowConditions ) == TableAreaSettingsUsageFlags.ApplyLastRowConditions );
                        var applyFirstColumn = ( ( flags & TableAreaSettingsUsageFlags.ApplyFirstColumnConditions ) == TableAreaSettingsUsageFlags.ApplyFirstColumnConditions );
                        var applyLastColumn = ( ( flags & TableAreaSettingsUsageFlags.ApplyLastColumnConditions ) == TableAreaSettingsUsageFlags.ApplyLastColumnConditions );
                        // The banding flags are suppress flags, so the result is inverted: banding
                        // is applied unless its Suppress flag is set. For example, flags =
                        // ApplyFirstRowConditions gives firstRow = true, the other three row and
                        // column values false, and both banding values true.
                        var applyHorizontalBanding = !( ( flags & TableAreaSettingsUsageFlags.SuppressHorizontalBanding ) == TableAreaSettingsUsageFlags.SuppressHorizontalBanding );
                        var applyVerticalBanding = !( ( flags & TableAreaSettingsUsageFlags.SuppressVerticalBanding ) == TableAreaSettingsUsageFlags.SuppressVerticalBanding );

                        // tblLook is written only when AreaUsageFlags has a value. A value of zero
                        // still writes tblLook, with all four conditions false and both banding
                        // values true.
                        NamespaceDefinitions.WordProcessingMLMain.WriteTblLookElement( partManager,
                            applyFirstRow, applyLastRow, applyFirstColumn, applyLastColumn, applyHorizontalBanding, applyVerticalBanding );
                        partManager.XmlWriteManager.WriteEndElement();
                    }
                }
            }

            partManager.XmlWriteManager.WriteEndElement();
        }
        #endregion
        #region BorderInfo structure

        /// <summary>
        /// Carries the per-call border context into SaveBorder. BorderSide is the only mutable
        /// field, which lets one instance be reused for every side, while the cell context and
        /// resolution flags stay fixed from construction.
        /// </summary>
        public struct BorderInfo
        {
            public readonly TableCellBorderResolutionFlags BorderResolutionFlags;
            public Infragistics.Documents.RichText.Serialization.BorderSide BorderSide;
            public readonly bool IsInTableCell;

            /// <summary>
            /// Both optional parameters default to the non-cell case: isInTableCell = false and
            /// flags None.
            /// </summary>
            public BorderInfo( Infragistics.Documents.RichText.Serialization.BorderSide borderSide, bool isInTableCell = false, TableCellBorderResolutionFlags borderResolutionFlags = TableCellBorderResolutionFlags.None )
            {
                this.BorderResolutionFlags = borderResolutionFlags;
                this.BorderSide = borderSide;
                this.IsInTableCell = isInTableCell;
            }
        }
        #endregion
    }
}
