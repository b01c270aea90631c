/*
 * Applies WordprocessingML table, row, cell, tab, paragraph and run properties to settings objects
 * found on the part manager's context stack. Each handler looks up the object of the type it needs
 * and returns quietly when there is none. Otherwise it reads the element's values through
 * WordProcessingMLMain and converts them to rich-text values. Container handlers create or fetch a
 * settings object and push it, so the handlers for child elements can find it on the stack. The
 * end handlers for row and cell properties drop settings equal to the default and swap in an equal
 * shared instance from the document part manager's maps.
 */
namespace Infragistics.Documents.RichText.Docx.PartManagers
{
    using System;
    using System.Collections.Generic;
    using Infragistics.Documents.OfficeOpenXml.Core;
	using Infragistics.Documents.OfficeOpenXml.Core.PartManagers;
    using Infragistics.Documents.OfficeOpenXml.Word;
	using Infragistics.Documents.OfficeOpenXml.Word.NamespaceDefinitions;
	using Infragistics.Documents.RichText.Serialization;

	internal static partial class RichTextCommonPartHelpers
	{
		/// <summary>
		/// Adds one tab stop to the collection that the tabs handler pushed, so it depends on that
		/// push having happened first. A missing leader falls back to the default value of the
		/// leader enum, through GetValueOrDefault on the converted nullable.
		/// </summary>
		public static void LoadTabElement( XmlPartManagerBase partManager ) 
		{
			// With no tab collection on the stack (for example a stray tab element), the element
			// is ignored rather than creating a collection.
			TabStopCollection tabStops = partManager.ContextStack.Get<TabStopCollection>();

			if ( tabStops == null )
			{
				return;
			}

			ST_TabJc alignment;
			ST_TabTlc? leader;
			ST_SignedTwipsMeasure position;

			WordProcessingMLMain.ReadTabElement( partManager, out alignment, out leader, out position );

			tabStops.AddTab( position.ToExtent(), alignment.ToTabStopAlignment(), leader.ToTabStopLeader().GetValueOrDefault() );
		}

		/// <summary>
		/// Pushes the paragraph's existing tab collection rather than a new one, so tab stops read
		/// later are appended to whatever the paragraph already holds.
		/// </summary>
		private static void LoadTabsElement( XmlPartManagerBase partManager ) 
		{
			ParagraphSettings paragraphSettings = partManager.ContextStack.Get<ParagraphSettings>();

			if ( paragraphSettings == null )
			{
				return;
			}

			partManager.ContextStack.Push(paragraphSettings.TabStops);
		}

		/// <summary>
		/// Always replaces any earlier Borders object with a fresh one and pushes it, so the side
		/// handlers (such as the top handler) write into it.
		/// </summary>
		private static void LoadTblBordersElement( XmlPartManagerBase partManager ) 
		{
			TableLevelSettingsBase settings = partManager.ContextStack.Get<TableLevelSettingsBase>();

			if ( settings == null )
			{
				return;
			}

			TableBorderSettings borders = new TableBorderSettings();
			settings.Borders = borders;
			partManager.ContextStack.Push(borders);
		}

		/// <summary>
		/// Same pattern as table borders: a new margins object replaces CellMargins and is pushed
		/// for the side handlers, where the top handler fills Top from a width value.
		/// </summary>
		private static void LoadTblCellMarElement( XmlPartManagerBase partManager ) 
		{
			TableLevelSettingsBase settings = partManager.ContextStack.Get<TableLevelSettingsBase>();

			if ( settings == null )
			{
				return;
			}

			TableCellMargins margins = new TableCellMargins();
			settings.CellMargins = margins;
			partManager.ContextStack.Push(margins);
		}

		/// <summary>
		/// The element is read and converted before a target is looked for, and the result is
		/// discarded when neither a table nor a row settings object is on the stack.
		/// </summary>
		private static void LoadTblCellSpacingElement( XmlPartManagerBase partManager ) 
		{
			ST_MeasurementOrPercent value;
			ST_TblWidth type;

			WordProcessingMLMain.ReadTblCellSpacingElement( partManager, out value, out type );

			Extent? result = ParseTableExtentValuesAsExtent(value, type);

			// Table-level settings take precedence: when both a table and a row settings object
			// can be found, only the table one receives the spacing.
			TableSettingsBase tableSettings = partManager.ContextStack.Get<TableSettingsBase>();

			if ( tableSettings != null )
			{
				tableSettings.CellSpacing = result;
				return;
			}

			TableRowSettings tableRowSettings = partManager.ContextStack.Get<TableRowSettings>();

			if ( tableRowSettings != null )
			{
				tableRowSettings.CellSpacing = result;
				return;
			}
		}

		/// <summary>
		/// Reading happens only inside the null check, so without table-level settings the
		/// element's values are never read.
		/// </summary>
		private static void LoadTblIndElement( XmlPartManagerBase partManager ) 
		{
			TableLevelSettingsBase tableSettings = partManager.ContextStack.Get<TableLevelSettingsBase>();

			if ( tableSettings != null )
			{
				ST_MeasurementOrPercent value; 
				ST_TblWidth type;

				WordProcessingMLMain.ReadTblIndElement( partManager, out value, out type );

				tableSettings.TableIndent = ParseTableExtentValuesAsExtent(value, type);
			}
		}

		/// <summary>
		/// Only table instance settings accept layout; within a style area, where no such object is
		/// found, the element is skipped.
		/// </summary>
		private static void LoadTblLayoutElement( XmlPartManagerBase partManager ) 
		{
			TableInstanceSettingsBase settings = partManager.ContextStack.Get<TableInstanceSettingsBase>();

			if ( settings == null )
			{
				return;
			}

			ST_TblLayoutType type;

			WordProcessingMLMain.ReadTblLayoutElement( partManager, out type );

			settings.TableLayout = type.ToTableLayout();
		}

		private static void LoadTblLookElement( XmlPartManagerBase partManager ) 
		{
			TableInstanceSettingsBase settings = partManager.ContextStack.Get<TableInstanceSettingsBase>();

			if ( settings == null )
			{
				return;
			}

			bool? firstColumn, firstRow, lastColumn, lastRow, noHBand, noVBand;
			string val;
			
			WordProcessingMLMain.ReadTblLookElement( partManager, out firstColumn, 
				out firstRow, out lastColumn, out lastRow, 
				out noHBand, out noVBand,
				out val );

			// Starts from no flags; first/last row and column are opt-in, while the two banding
			// flags are opt-out. Example: firstRow=true, noVBand=true and all others absent gives
			// FirstRow | HorizontalBand.
			TableAreaSettingsUsageFlags flags = default(TableAreaSettingsUsageFlags);

			if ( true == firstColumn )
			{
				flags |= TableAreaSettingsUsageFlags.FirstColumn;
			}
			if ( true == firstRow )
			{
				flags |= TableAreaSettingsUsageFlags.FirstRow;
			}
			if ( true == lastColumn )
			{
				flags |= TableAreaSettingsUsageFlags.LastColumn;
			}
			if ( true == lastRow )
			{
				flags |= TableAreaSettingsUsageFlags.LastRow;
			}
			// An absent noHBand counts as banding enabled, so only an explicit true suppresses
			// HorizontalBand; the same holds for noVBand below.
			if ( true != noHBand )
			{
				flags |= TableAreaSettingsUsageFlags.HorizontalBand;
			}
			if ( true != noVBand )
			{
				flags |= TableAreaSettingsUsageFlags.VerticalBand;
			}

			settings.AreaUsageFlags = flags;
		}

		private static void LoadTblOverlapElement( XmlPartManagerBase partManager ) 
		{
			TableSettings settings = partManager.ContextStack.Get<TableSettings>();

			if ( settings == null )
			{
				return;
			}

			ST_TblOverlap overlap;

			WordProcessingMLMain.ReadTblOverlapElement( partManager, out overlap );

			// The floating settings are obtained before the switch, so this call happens for every
			// overlap value, even one that matches neither case.
			FloatingTableSettings floatingTableSettings = settings.GetFloatingSettingsAllocated();

			// Any value other than Never or Overlap leaves AllowOverlap at whatever it already
			// was.
			switch(overlap)
			{
				case ST_TblOverlap.Never:
					floatingTableSettings.AllowOverlap = false;
					break;
				case ST_TblOverlap.Overlap:
					floatingTableSettings.AllowOverlap = true;
					break;
			}
		}

		private static void LoadTblpPrElement( XmlPartManagerBase partManager ) 
		{
			TableSettings settings = partManager.ContextStack.Get<TableSettings>();

			if ( settings == null )
			{
				return;
			}

			ST_TwipsMeasure? leftFromText, rightFromText, topFromText, bottomFromText;
			ST_VAnchor? vertAnchor;
			ST_HAnchor? horzAnchor;
			ST_XAlign? xAlign;
			ST_SignedTwipsMeasure? x;
			ST_YAlign? yAlign;
			ST_SignedTwipsMeasure? y;

			// Each out value is nullable, and every one is converted and assigned below, so an
			// attribute missing from the element becomes a null property on the floating settings.
			WordProcessingMLMain.ReadTblPPrElement( partManager,
												out leftFromText, out rightFromText,
												out topFromText, out bottomFromText,
												out vertAnchor, out horzAnchor, 
												out xAlign, out x,
												out yAlign, out y );

			// The floating settings are fetched once and all positioning values are written into
			// that object, replacing any earlier values for each property.
			FloatingTableSettings floatingTableSettings = settings.GetFloatingSettingsAllocated();

			floatingTableSettings.LeftFromText = leftFromText.ToExtent();
			floatingTableSettings.RightFromText = rightFromText.ToExtent();
			floatingTableSettings.TopFromText = topFromText.ToExtent();
			floatingTableSettings.BottomFromText = bottomFromText.ToExtent();
			floatingTableSettings.VerticalAnchor = vertAnchor.ToTextFrameAnchor();
			floatingTableSettings.HorizontalAnchor = horzAnchor.ToTextFrameAnchor();
			floatingTableSettings.HorizontalAlignment = xAlign.ToTextFrameHorizontalAlignment();
			floatingTableSettings.VerticalAlignment = yAlign.ToTextFrameVerticalAlignment();
			floatingTableSettings.X= x.ToExtent();
			floatingTableSettings.Y = y.ToExtent();
		}

		/// <summary>
		/// Inside a table the new settings become the table node's settings; otherwise the element
		/// is treated as part of a table style, and area-level table settings are pushed instead.
		/// </summary>
		private static void LoadTblPrElement( XmlPartManagerBase partManager ) 
		{
			TableNode tableNode = partManager.ContextStack.Get<TableNode>();

			if ( tableNode != null )
			{
				TableSettings settings = new TableSettings();
				partManager.ContextStack.Push(settings);
				tableNode.Settings = settings;
				return;
			}

			// Pushed before the owner is looked up, so the child handlers can find the area
			// settings even when no owner on the stack accepts them.
			TableAreaTableSettings tableAreaSettings= new TableAreaTableSettings();
			partManager.ContextStack.Push(tableAreaSettings);

			TableAreaSettings areaSettings = partManager.ContextStack.Get<TableAreaSettings>();

			if ( areaSettings != null )
			{
				areaSettings.TableSettings = tableAreaSettings;
				return;
			}

			// With no specific area on the stack, a style's direct properties go to its
			// whole-table area, which is created on demand.
			TableStyle tableStyle = partManager.ContextStack.Get<TableStyle>();

			if ( tableStyle != null )
			{
				tableStyle.GetAreaSettingsAllocated(TableArea.WholeTable).TableSettings = tableAreaSettings;
				return;
			}
		}

		/// <summary>
		/// Resets the table node's settings to null when the parsed settings compare equal to the
		/// default singleton, so a table with no effective properties keeps no settings object.
		/// </summary>
		private static void LoadTblPrEndElement( XmlPartManagerBase partManager ) 
		{
			TableSettings tableAreaSettings = partManager.ContextStack.Get<TableSettings>();

			if ( tableAreaSettings == null )
			{
				return;
			}

			// Settings that differ from the default are left attached as they are.
			if(!RichTextObjectEqualityComparer<TableSettings>.Instance.Equals(tableAreaSettings,
				RichTextSingleton<TableSettings>.Instance))
			{
				return;
			}

			TableNode tableNode = partManager.ContextStack.Get<TableNode>();

			if ( tableNode != null )
			{
				tableNode.Settings = null;
				return;
			}
		}

		private static void LoadTblStyleColBandSizeElement( XmlPartManagerBase partManager ) 
		{
			TableStyle tableStyle = partManager.ContextStack.Get<TableStyle>();

			if ( tableStyle == null )
			{
				return;
			}

			// The parsed value is cast directly to int, and the result is the number of columns
			// per band in the style.
			ST_DecimalNumber value;

			WordProcessingMLMain.ReadTblStyleColBandSizeElement( partManager, out value );

			tableStyle.ColumnsInBand = (int)value;
		}

		private static void LoadTblStyleRowBandSizeElement( XmlPartManagerBase partManager ) 
		{
			TableStyle tableStyle = partManager.ContextStack.Get<TableStyle>();

			if ( tableStyle == null )
			{
				return;
			}

			ST_DecimalNumber value;

			WordProcessingMLMain.ReadTblStyleRowBandSizeElement( partManager, out value );

			tableStyle.RowsInBand = (int)value;
		}

		/// <summary>
		/// Uses ParseTableExtentValues, unlike the spacing, indent and margin handlers that use
		/// ParseTableExtentValuesAsExtent, because PreferredWidth is filled from that helper's
		/// result.
		/// </summary>
		private static void LoadTblWElement( XmlPartManagerBase partManager ) 
		{
			TableSettings tableSettings = partManager.ContextStack.Get<TableSettings>();

			if ( tableSettings != null )
			{
				ST_MeasurementOrPercent value;
				ST_TblWidth type;

				WordProcessingMLMain.ReadTblWElement( partManager, out value, out type );

				tableSettings.PreferredWidth = ParseTableExtentValues(value, type);
			}
		}

		/// <summary>
		/// Cell-level counterpart of the table borders handler: new cell border settings replace
		/// Borders and are pushed for the side handlers.
		/// </summary>
		private static void LoadTcBordersElement( XmlPartManagerBase partManager ) 
		{
			TableCellSettingsBase settings = partManager.ContextStack.Get<TableCellSettingsBase>();

			if ( settings == null )
			{
				return;
			}

			TableCellBorderSettings borders = new TableCellBorderSettings();
			settings.Borders = borders;
			partManager.ContextStack.Push(borders);
		}

		private static void LoadTcFitTextElement( XmlPartManagerBase partManager ) 
		{
			TableCellSettings tcSettings = partManager.ContextStack.Get<TableCellSettings>();

			if ( tcSettings == null )
			{
				return;
			}

			bool val;

			WordProcessingMLMain.ReadTcFitTextElement(partManager, out val);

			tcSettings.FitText = val;
		}

		private static void LoadTcMarElement( XmlPartManagerBase partManager ) 
		{
			TableCellSettingsBase settings = partManager.ContextStack.Get<TableCellSettingsBase>();

			if ( settings == null )
			{
				return;
			}

			TableCellMargins margins = new TableCellMargins();
			settings.Margins = margins;
			partManager.ContextStack.Push(margins);
		}

		/// <summary>
		/// Mirrors the table properties handler: a cell node gets fresh cell settings, while in a
		/// style the cell settings go to the current area or to the whole-table area.
		/// </summary>
		private static void LoadTcPrElement( XmlPartManagerBase partManager ) 
		{
			TableCellNode cellNode = partManager.ContextStack.Get<TableCellNode>();

			if ( cellNode != null )
			{
				TableCellSettings settings = new TableCellSettings();
				partManager.ContextStack.Push(settings);
				cellNode.Settings = settings;
				return;
			}

			TableAreaCellSettings tableAreaSettings= new TableAreaCellSettings();
			partManager.ContextStack.Push(tableAreaSettings);

			TableAreaSettings areaSettings = partManager.ContextStack.Get<TableAreaSettings>();

			if ( areaSettings != null )
			{
				areaSettings.CellSettings = tableAreaSettings;
				return;
			}

			TableStyle tableStyle = partManager.ContextStack.Get<TableStyle>();

			if ( tableStyle != null )
			{
				tableStyle.GetAreaSettingsAllocated(TableArea.WholeTable).CellSettings = tableAreaSettings;
				return;
			}
		}

		/// <summary>
		/// Runs when cell properties end. If both a cell and an area settings object are on the
		/// stack, only the cell branch runs.
		/// </summary>
		private static void LoadTcPrEndElement( XmlPartManagerBase partManager ) 
		{
			TableCellSettings
				tableCellSettings = partManager.ContextStack.Get<TableCellSettings>();
			TableAreaCellSettings
				tableCellAreaSettings = partManager.ContextStack.Get<TableAreaCellSettings>();

			if (tableCellSettings == null && tableCellAreaSettings == null)
				return;

			bool tableCellSettingsIsSet = tableCellSettings != null;
			var settingsAsCommon = tableCellSettings;
			var settingsAsArea = tableCellAreaSettings;

			// Default-equal settings become null. Otherwise the shared map is consulted: a new
			// value is added to the map and kept as is (early return, already attached), while an
			// equal existing instance replaces the one just parsed.
			if (settingsAsCommon != null)
			{
				// TFS127189 - performing optimizations
				if (RichTextObjectEqualityComparer<TableCellSettings>.Instance.Equals(
					tableCellSettings,
					RichTextSingleton<TableCellSettings>.Instance))
				{
					settingsAsCommon = null;
				}
				else
				{
					var documentPartManager = partManager as RichTextDocumentPartManager;
					var dict = (documentPartManager != null) ? documentPartManager.SharedTableCellSettingsMap : null;
					// On a miss TryGetValue sets the out variable to null, so it is set back to
					// the parsed settings before they are stored as their own key and value.
					if (dict != null && !dict.TryGetValue(settingsAsCommon, out settingsAsCommon))
					{
						settingsAsCommon = tableCellSettings;
						dict.Add(tableCellSettings, tableCellSettings);
					}

					// Reference comparison: true for a new map entry and when no map is available,
					// where the node already holds these settings from the start handler.
					if (settingsAsCommon == tableCellSettings)
						return;
				}

				TableCellNode tableCellNode = partManager.ContextStack.Get<TableCellNode>();

				if (tableCellNode != null)
				{
					// This branch is only reached with cell settings present, so the node gets
					// either the shared instance or null for default-equal settings.
					if (tableCellSettingsIsSet)
						tableCellNode.Settings = settingsAsCommon;

					return;
				}
			}
			else
			{
				// TFS127189 - performing optimizations
				if (RichTextObjectEqualityComparer<TableAreaCellSettings>.Instance.Equals(
					tableCellAreaSettings,
					RichTextSingleton<TableAreaCellSettings>.Instance))
				{
					settingsAsArea = null;
				}
				else
				{
					var documentPartManager = partManager as RichTextDocumentPartManager;
					var dict = (documentPartManager != null) ? documentPartManager.SharedTableAreaCellSettingsMap : null;
					if (dict != null && !dict.TryGetValue(settingsAsArea, out settingsAsArea))
					{
						settingsAsArea = tableCellAreaSettings;
						dict.Add(tableCellAreaSettings, tableCellAreaSettings);
					}

					// Same rule as the cell branch: a first-seen or unmapped instance is already
					// attached, so nothing needs reassigning.
					if (settingsAsArea == tableCellAreaSettings)
						return;
				}

				// Here settingsAsArea is either null (default-equal) or the shared equal instance,
				// replacing the object the start handler attached.
				TableAreaSettings areaSettings = partManager.ContextStack.Get<TableAreaSettings>();

				if (areaSettings != null)
				{
					areaSettings.CellSettings = settingsAsArea;
					return;
				}

				TableStyle tableStyle = partManager.ContextStack.Get<TableStyle>();

				if (tableStyle != null)
				{
					var tableAreaSettings = tableStyle.GetAreaSettingsAllocated(TableArea.WholeTable);

					tableAreaSettings.CellSettings = settingsAsArea;

					// avoid keeping empty something allocated
					if (RichTextObjectEqualityComparer<TableAreaSettings>.Instance.Equals(tableAreaSettings,
						RichTextSingleton<TableAreaSettings>.Instance))
					{
						tableStyle.GetAreaSpecificSettingsAllocated().SetAreaSettings(TableArea.WholeTable, null);
					}

					return;
				}
			}
		}

		/// <summary>
		/// Same width handling as the table width handler, but only for cell settings on a node,
		/// not for area cell settings from a style.
		/// </summary>
		private static void LoadTcWElement( XmlPartManagerBase partManager ) 
		{
			TableCellSettings tableCellSettings = partManager.ContextStack.Get<TableCellSettings>();

			if ( tableCellSettings != null )
			{
				ST_MeasurementOrPercent value;
				ST_TblWidth type;

				WordProcessingMLMain.ReadTcWElement( partManager, out value, out type );

				tableCellSettings.PreferredWidth = ParseTableExtentValues(value, type);
			}
		}



		private static void LoadTextAlignmentElement( XmlPartManagerBase partManager ) 
		{
			ParagraphSettings paragraphSettings = partManager.ContextStack.Get<ParagraphSettings>();

			if ( paragraphSettings == null )
			{
				return;
			}

			ST_TextAlignment alignment;

			WordProcessingMLMain.ReadTextAlignmentElement( partManager, out alignment );

			paragraphSettings.TextAlignment = alignment.ToParagraphTextAlignment();
		}

		/// <summary>
		/// Only cell settings on a node receive a flow direction; when no such object is on the
		/// stack the element is ignored.
		/// </summary>
		private static void LoadTextDirectionElement( XmlPartManagerBase partManager ) 
		{
			TableCellSettings tableCellSettings = partManager.ContextStack.Get<TableCellSettings>();

			if ( tableCellSettings == null )
			{
				return;
			}

			ST_TextDirection alignment;

			WordProcessingMLMain.ReadTextDirectionElement( partManager, out alignment );

			tableCellSettings.FlowDirection = alignment.ToLineFlowDirection();
		}

		/// <summary>
		/// The same element name serves two contexts: border settings on the stack take precedence,
		/// and the cell margins are only tried when no border object is found.
		/// </summary>
		private static void LoadTopElement( XmlPartManagerBase partManager ) 
		{
			BorderSettingsBase borderSettings = partManager.ContextStack.Get<BorderSettingsBase>();

			if ( borderSettings != null )
			{
				// True when a table cell node can be found on the stack, which selects cell border
				// handling in BorderInfo.
				bool isTableCell = partManager.ContextStack.Get<TableCellNode>() != null;

				ST_Border style;
				ST_HexColor? color;
				ST_ThemeColor? themeColor;
				ST_UcharHexNumber? themeTint;
				ST_UcharHexNumber? themeShade;
				ST_EighthPointMeasure? size;
				ST_PointMeasure? space;
				bool? shadow;
				bool? frame;

				WordProcessingMLMain.ReadTopElement( partManager, out style, 
					out color, out themeColor, out themeTint, out themeShade,
					out size, out space, out shadow, out frame );


				bool disableBordersResolutionFromParents;

				// ParseBorderValues also reports through the out flag whether the top border
				// should stop resolving from parent borders.
				borderSettings.Top = ParseBorderValues( partManager, new BorderInfo( BorderSide.Top, isTableCell, default(TableCellBorderResolutionFlags) ), style, 
						color, themeColor, themeTint, themeShade, size, space, out disableBordersResolutionFromParents );

				// The flag is recorded only for cells, as the Top bit on the cell settings, and is
				// skipped when no cell settings are available.
				if ( isTableCell && disableBordersResolutionFromParents )
				{
					TableCellSettings tableCellSettings = partManager.ContextStack.Get<TableCellSettings>();

					if ( tableCellSettings == null )
					{
						return;
					}

					tableCellSettings.BorderResolutionFlags |= TableCellBorderResolutionFlags.Top;
				}

				return;
			}

			TableCellMargins tableCellMargins = partManager.ContextStack.Get<TableCellMargins>();

			if ( tableCellMargins != null )
			{
				ST_MeasurementOrPercent value; 
				ST_TblWidth type;

				// This overload reads a width value and type instead of border attributes, and the
				// margin gets the value converted as an extent.
				WordProcessingMLMain.ReadTopElement( partManager, out value, out type );

				tableCellMargins.Top = ParseTableExtentValuesAsExtent(value, type);
			}
		}

		private static void LoadTopLinePunctElement( XmlPartManagerBase partManager ) 
		{
			ParagraphSettings paragraphSettings = partManager.ContextStack.Get<ParagraphSettings>();

			if ( paragraphSettings == null )
			{
				return;
			}

			bool val;

			WordProcessingMLMain.ReadTopLinePunctElement(partManager, out val);

			paragraphSettings.TopLinePunctuation = val;
		}

		private static void LoadTrHeightElement( XmlPartManagerBase partManager ) 
		{
			TableRowSettings tableRowSettings = partManager.ContextStack.Get<TableRowSettings>();

			if ( tableRowSettings == null )
			{
				return;
			}

			ST_TwipsMeasure? val;
			ST_HeightRule? heightRule;

			WordProcessingMLMain.ReadTrHeightElement(partManager, out val,
				out heightRule);

			// The rule is converted first, so the test below can treat an explicit auto rule the
			// same as an element with no attributes.
			ExtentRule? rule = heightRule.ToExtentRule();

			// Auto wins whenever the rule says so, even if a height value is present; a missing
			// value with a missing rule also means auto.
			if ( rule == ExtentRule.Auto || ( !val.HasValue && !heightRule.HasValue ) )
			{
				tableRowSettings.Height = TableRowHeight.Auto;
				return;
			}

			// A value without a rule defaults to AtLeast, and a rule without a value to a height
			// of 0 twips. Example: height 400 with no rule gives 400 twips, AtLeast.
			tableRowSettings.Height = new TableRowHeight(val.ToExtent() ?? new Extent(0, ExtentUnitType.Twip), rule ?? ExtentRule.AtLeast);
		}

		/// <summary>
		/// Row counterpart of the table and cell properties handlers; on a row node the settings
		/// are assigned before being pushed, and the order has no effect on either result.
		/// </summary>
		private static void LoadTrPrElement( XmlPartManagerBase partManager ) 
		{
			TableRowNode tableRowNode = partManager.ContextStack.Get<TableRowNode>();

			if ( tableRowNode != null )
			{
				TableRowSettings settings = new TableRowSettings();

				tableRowNode.Settings = settings;

				partManager.ContextStack.Push(settings);
				return;
			}

			TableAreaRowSettings tableAreaSettings= new TableAreaRowSettings();
			partManager.ContextStack.Push(tableAreaSettings);

			TableAreaSettings areaSettings = partManager.ContextStack.Get<TableAreaSettings>();

			if ( areaSettings != null )
			{
				areaSettings.RowSettings = tableAreaSettings;
				return;
			}

			TableStyle tableStyle = partManager.ContextStack.Get<TableStyle>();

			if ( tableStyle != null )
			{
				tableStyle.GetAreaSettingsAllocated(TableArea.WholeTable).RowSettings = tableAreaSettings;
				return;
			}
		}

		/// <summary>
		/// Same end-of-properties handling as for cells, using the row and area row maps:
		/// default-equal settings become null, and equal settings share one instance.
		/// </summary>
		private static void LoadTrPrEndElement( XmlPartManagerBase partManager ) 
		{
			TableRowSettings tableRowSettings = partManager.ContextStack.Get<TableRowSettings>();
			TableAreaRowSettings tableAreaRowSettings = partManager.ContextStack.Get<TableAreaRowSettings>();

			if (tableRowSettings == null && tableAreaRowSettings == null)
				return;

			bool tableRowSettingsIsSet = tableRowSettings != null;
			var settingsAsCommon = tableRowSettings;
			var settingsAsArea = tableAreaRowSettings;

			if (settingsAsCommon != null)
			{
				// TFS127189 - performing optimizations
				if (RichTextObjectEqualityComparer<TableRowSettings>.Instance.Equals(
					tableRowSettings,
					RichTextSingleton<TableRowSettings>.Instance))
				{
					settingsAsCommon = null;
				}
				else
				{
					var documentPartManager = partManager as RichTextDocumentPartManager;
					var dict = (documentPartManager != null) ? documentPartManager.SharedTableRowSettingsMap : null;
					// TryGetValue nulls the out variable on a miss, so it is set back to the
					// parsed settings before the new entry is added.
					if (dict != null && !dict.TryGetValue(settingsAsCommon, out settingsAsCommon))
					{
						settingsAsCommon = tableRowSettings;
						dict.Add(tableRowSettings, tableRowSettings);
					}

					if (settingsAsCommon == tableRowSettings)
						return;
				}

				TableRowNode tableRowNode = partManager.ContextStack.Get<TableRowNode>();

				if (tableRowNode != null)
				{
					if (tableRowSettingsIsSet)
						tableRowNode.Settings = settingsAsCommon;

					return;
				}
			}
			else
			{
				// TFS127189 - performing optimizations
				if (RichTextObjectEqualityComparer<TableAreaRowSettings>.Instance.Equals(
					tableAreaRowSettings,
					RichTextSingleton<TableAreaRowSettings>.Instance))
				{
					settingsAsArea = null;
				}
				else
				{
					var documentPartManager = partManager as RichTextDocumentPartManager;
					var dict = (documentPartManager != null) ? documentPartManager.SharedTableAreaRowSettingsMap : null;
					if (dict != null && !dict.TryGetValue(settingsAsArea, out settingsAsArea))
					{
						settingsAsArea = tableAreaRowSettings;
						dict.Add(tableAreaRowSettings, tableAreaRowSettings);
					}

					if (settingsAsArea == tableAreaRowSettings)
						return;
				}

				// Default-equal settings arrive here as null and clear the area's row settings;
				// otherwise the shared instance replaces the parsed one.
				TableAreaSettings areaSettings = partManager.ContextStack.Get<TableAreaSettings>();

				if (areaSettings != null)
				{
					areaSettings.RowSettings = settingsAsArea;
					return;
				}

				TableStyle tableStyle = partManager.ContextStack.Get<TableStyle>();

				if (tableStyle != null)
				{
					var tableAreaSettings = tableStyle.GetAreaSettingsAllocated(TableArea.WholeTable);

					tableAreaSettings.RowSettings = settingsAsArea;

					// avoid keeping empty something allocated
					if (RichTextObjectEqualityComparer<TableAreaSettings>.Instance.Equals(tableAreaSettings, 
						RichTextSingleton<TableAreaSettings>.Instance))
					{
						tableStyle.GetAreaSpecificSettingsAllocated().SetAreaSettings(TableArea.WholeTable, null);
					}

					return;
				}
			}
		}

		private static void LoadUElement( XmlPartManagerBase partManager ) 
		{
			CharacterSettings characterSettings = partManager.ContextStack.Get<CharacterSettings>();

			if ( characterSettings == null )
			{
				return;
			}

			ST_Underline? underlineType;
			ST_HexColor? htmlColor;
			ST_ThemeColor? themeColor;
			ST_UcharHexNumber? themeTint;
			ST_UcharHexNumber? themeShade;

			WordProcessingMLMain.ReadUElement( partManager, out underlineType, 
				out htmlColor, out themeColor, out themeTint, out themeShade );

			// The underline type and color are both assigned each time, so an underline element
			// without color values sets UnderlineColor from ParseColorInfoValues on all-null
			// inputs.
			characterSettings.UnderlineType = underlineType.ToUnderlineType();

			characterSettings.UnderlineColor = ParseColorInfoValues( partManager, htmlColor, themeColor, themeTint, themeShade );
		}

		/// <summary>
		/// Looks up the base type, so both node cell settings and style area cell settings receive
		/// the vertical alignment.
		/// </summary>
		private static void LoadVAlignElement( XmlPartManagerBase partManager ) 
		{
			TableCellSettingsBase tableCellSettings = partManager.ContextStack.Get<TableCellSettingsBase>();

			if ( tableCellSettings == null )
			{
				return;
			}

			ST_VerticalJc textAlignment;

			WordProcessingMLMain.ReadVAlignElement( partManager, out textAlignment );

			tableCellSettings.VerticalAlignment = textAlignment.ToTableCellVerticalAlignment();
		}

		/// <summary>
		/// The parsed boolean is assigned directly to Hidden, so an explicit false overrides any
		/// earlier true on the same settings.
		/// </summary>
		private static void LoadVanishElement( XmlPartManagerBase partManager ) 
		{
			CharacterSettings characterSettings = partManager.ContextStack.Get<CharacterSettings>();

			if ( characterSettings == null )
			{
				return;
			}

			bool val;

			WordProcessingMLMain.ReadVanishElement(partManager, out val);

			characterSettings.Hidden = val;
		}

		/// <summary>
		/// Run-level vertical alignment, converted from the element's value with
		/// ToRunVerticalAlignment.
		/// </summary>
		private static void LoadVertAlignElement( XmlPartManagerBase partManager ) 
		{
			CharacterSettings characterSettings = partManager.ContextStack.Get<CharacterSettings>();

			if ( characterSettings == null )
			{
				return;
			}

			ST_VerticalAlignRun textAlignment;
			WordProcessingMLMain.ReadVertAlignElement( partManager, out textAlignment );

			characterSettings.VerticalAlignment = textAlignment.ToRunVerticalAlignment();
		}
	}
}
