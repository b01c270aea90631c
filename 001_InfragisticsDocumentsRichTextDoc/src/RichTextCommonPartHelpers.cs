using System.Collections.Generic;
using System.Linq;
using System.Windows;
using System.Windows.Media;
using Infragistics.Documents.OfficeOpenXml.Core;
using Infragistics.Documents.OfficeOpenXml.Core.PartManagers;
using Infragistics.Documents.OfficeOpenXml.Word.NamespaceDefinitions;
using Infragistics.Documents.OfficeOpenXml.Word;
using Infragistics.Documents.RichText.Serialization;

namespace Infragistics.Documents.RichText.Docx.PartManagers
{
	/// <summary>
	/// Common helper methods for parsing shared docx content
	/// </summary>
	static internal partial class RichTextCommonPartHelpers
	{
		#region Public methods

		#region ApplyIdToNode

		public static void ApplyIdToNode( XmlPartManagerBase partManager, NodeBase node )
		{
			node.Id = DocXUtilities.GetNodeId( partManager );
		} 

		#endregion //ApplyIdToNode

		#region CreateFont

		private static RichTextFont? CreateFont( string fontName, ST_Theme? themeType )
		{
			RichTextFont? retVal = null;
			// Without a theme type the font comes from the name alone and is null when the name is
			// null. With a theme type the name is ignored.
			if (themeType == null)
			{
				if (fontName != null)
					retVal = new RichTextFont(fontName);
			}
			else
			{
				// Theme values not listed below leave the result null.
				switch ( themeType.Value )
				{
					case ST_Theme.majorBidi:
					case ST_Theme.majorAscii:
					case ST_Theme.majorHAnsi:
					case ST_Theme.majorEastAsia:
						retVal = ThemeFontType.Major;
						break;
					case ST_Theme.minorBidi:
					case ST_Theme.minorAscii:
					case ST_Theme.minorHAnsi:
					case ST_Theme.minorEastAsia:
						retVal = ThemeFontType.Minor;
						break;
				}
			}
			return retVal;
		}

		#endregion CreateFont

		#region CreateIndentation

		private static Indentation? CreateIndentation(ST_SignedTwipsMeasure? value, int? charsValue)
		{
			Indentation? retVal = null;
			// A twips value takes precedence over a character count when both are present.
			if (value != null)
				retVal = new Indentation(DocXUtilities.ToExtent(value.Value));
			//UCase is given in hundredths of a character unit and that is what we are saving in the IG Indentation - so no conversion is needed
			else if (charsValue != null)
				retVal = new Indentation(charsValue.Value);
			return retVal;
		}
		private static Indentation? CreateIndentation(ST_TwipsMeasure? value, int? charsValue)
		{
			Indentation? retVal = null;
			if (value != null)
				retVal = new Indentation(DocXUtilities.ToExtent(value.Value));
			//UCase is given in hundredths of a character unit and that is what we are saving in the IG Indentation - so no conversion is needed
			else if (charsValue != null)
				retVal = new Indentation(charsValue.Value);
			return retVal;
		}

		#endregion //CreateIndentation

		#region GetIndentationValues

		private static void GetIndentationValues( Indentation? indentation, out ST_SignedTwipsMeasure? value, out ST_DecimalNumber? charsValue )
		{
			value = null;
			charsValue = null;
			if ( indentation != null )
			{
				// Both the twips value and the character count are written when the indentation
				// carries them.
				value = DocXUtilities.ToST_SignedTwipsMeasure( indentation.Value.Extent );
				//UCase is given in hundredths of a character unit and that is what we are saving in the IG Indentation - so no conversion is needed
				charsValue = indentation.Value.CharacterPercent.HasValue ? ( ST_DecimalNumber? )indentation.Value.CharacterPercent.Value : null;
			}
		}
		private static void GetIndentationValues( Indentation? indentation, out ST_TwipsMeasure? value, out ST_DecimalNumber? charsValue )
		{
			value = null;
			charsValue = null;
			if ( indentation != null )
			{
				// Without an extent no twips value is written, and only the character count
				// remains.
				if(indentation.Value.Extent!=null)
				{
					value = new ST_TwipsMeasure((ST_UnsignedDecimalNumber)indentation.Value.Extent.Value.Twips);
				}
				//UCase is given in hundredths of a character unit and that is what we are saving in the IG Indentation - so no conversion is needed
				charsValue = indentation.Value.CharacterPercent.HasValue ? ( ST_DecimalNumber? )indentation.Value.CharacterPercent.Value : null;
			}
		}

		#endregion //GetIndentationValues

		#region GetBorderValues

		/// <summary>
		/// Gets the values necessary for writing a border section in a w:pPr element or a w:tblBorders element.
		/// </summary>
		/// <param name="partManager">The current part manager</param>
		/// <param name="border">The border info for the current border side, or null</param>
		/// <param name="borderInfo">The border info</param>
		/// <param name="val">o the output</param>
		/// <param name="color">o the output</param>
		/// <param name="themeColor">o the output</param>
		/// <param name="themeTint">o the output</param>
		/// <param name="themeShade">o the output</param>
		/// <param name="sz">o the output</param>
		/// <param name="space">o the output</param>
		/// <param name="shadow">o the output</param>
		/// <param name="frame">o the output</param>
		/// <returns>A value indicating whether the element section should be serialized at all</returns>
		public static bool GetBorderValues( XmlPartManagerBase partManager, RichTextBorder border, BorderInfo borderInfo,
			out ST_Border val, out ST_HexColor? color, out ST_ThemeColor? themeColor, out ST_UcharHexNumber? themeTint, out ST_UcharHexNumber? themeShade, out ST_EighthPointMeasure? sz,
			out ST_PointMeasure? space, out ST_OnOff? shadow, out ST_OnOff? frame )
		{
			color = null;
			themeColor = null;
			themeTint = null;
			themeShade = null;
			sz = null;
			space = null;
			shadow = null;
			frame = null;

			ST_EighthPointMeasure transparenstSize = new ST_EighthPointMeasure( 0 );
			ST_PointMeasure transparentSpace = new ST_PointMeasure( 0 );
			ST_HexColor automaticColor = new ST_HexColor( ST_HexColorAuto.Auto );

			// A missing border is written only for a table cell side whose area settings must be
			// ignored. It is written as nil with zero size, zero spacing and the automatic color,
			// and the true return still serializes it. ParseBorderValues reads this combination
			// back as null.
			if ( border == null )
			{
				if ( borderInfo.IsInTableCell &&
					SerializationUtilities.ShouldIgnoreTableAreaCellSettings( borderInfo.BorderSide, borderInfo.BorderResolutionFlags ) )
				{
					val = ST_Border.nil;
					sz = transparenstSize;
					space = transparentSpace;
					color = automaticColor;
					return true;
				}
				else
				{
					// The out parameter val must be assigned on every path; none with a false
					// return means the caller writes nothing for this side.
					val = ST_Border.none;
					return false;
				}
			}

			val = DocXUtilities.ToST_Border( border.BorderType );
			if ( border.Color != null )
			{
				GetColorInfoValues( partManager, border.Color, out color, out themeColor, out themeTint, out themeShade );
			}
			if ( border.Size != null )
			{
				// sz is in eighths of a point, so a 1.5 pt border is written as 12.
				sz = new ST_EighthPointMeasure( ( ST_UnsignedDecimalNumber )( border.Size.Value.Points * 8 ) ); // 1 point = 8 ST_EighthPointMeasure
			}
			if ( border.Spacing != null )
			{
				// space is in whole points, unlike sz.
				space = new ST_PointMeasure( ( ST_UnsignedDecimalNumber )border.Spacing.Value.Points ); // ST_PointMeasure basically maps to postcript points
			}

			// Inside a table, a transparent cell border is written with the non-standard nil type, a zero size and spacing and the automatic color.
			// A None border that maps to nil and carries only those transparent values is written as none for this side instead.
			if ( borderInfo.IsInTableCell &&
				border.BorderType == RichTextBorderType.None && 
				val == ST_Border.nil && 
				sz.GetValueOrDefault( transparenstSize ) == transparenstSize && 
				space.GetValueOrDefault( transparentSpace ) == transparentSpace &&
				color.GetValueOrDefault( automaticColor ) == automaticColor )
			{
				// Ignore the border of the current side
				val = ST_Border.none;
			}

			return true;
		}

		#endregion //GetBorderValues

		#region ParseBorderValues

		/// <summary>
		/// Parses the border attributes from the element that has just been parsed and returns a border that will be returned in the border attribute value.
		/// </summary>
		/// <param name="partManager">The current part manager</param>
		/// <param name="borderInfo">The border information</param>
		/// <param name="val">The current value of the val attribute</param>
		/// <param name="color">The current value of the color attribute</param>
		/// <param name="themeColor">The current value of the themecolor attribute</param>
		/// <param name="themeTint">The current value of the themetint attribute</param>
		/// <param name="themeShade">The current value of the themeShade attribute</param>
		/// <param name="sz">The current value of the sz attribute</param>
		/// <param name="space">The current value of the space attribute</param>
		/// <param name="shouldIgnoreTableAreaCellSettings">oThe output will return a value indicating if the cell layer settings should be ignored for current border side</param>
		/// <returns>The parsed border</returns>
		public static RichTextBorder ParseBorderValues( XmlPartManagerBase partManager, BorderInfo borderInfo,
			ST_Border val, ST_HexColor? color, ST_ThemeColor? themeColor, ST_UcharHexNumber? themeTint, ST_UcharHexNumber? themeShade, ST_EighthPointMeasure? sz,
			ST_PointMeasure? space, out bool shouldIgnoreTableAreaCellSettings )
		{
			// It is covered the special case ST_Border.nil
			// No border is only w:val="none" - the type just missing in some cases, but it is in most cases as Infragistics sets it
			// The nil (invisible) border type is non-standard, but it is used to indicate invisible border - because word will never load a border that is invisible from the beginning
			// When it loads such border, it will apply to it the defaults of widths and paddings and so on and size this this trick does not work for Infragistics tool ((transparentBorderSize, 0 point width)), we decided to use this non-standard tweak
			shouldIgnoreTableAreaCellSettings = false;
			// A cell side is ignored only when it is a nil border whose size, spacing and color
			// are absent or transparent. A missing attribute counts as transparent through
			// GetValueOrDefault. That returns null and sets the out flag, so the caller drops the
			// cell layer settings for this side instead of building a border.
			if ( borderInfo.IsInTableCell && SerializationUtilities.GetIgnoreTableAreaCellSettingsBorderResolutionFlag( borderInfo.BorderSide ) != TableCellBorderResolutionFlags.NoFlags )
			{
				ST_EighthPointMeasure transparentSize = new ST_EighthPointMeasure( 0 );
				ST_PointMeasure transparentSpace = new ST_PointMeasure( 0 );
				ST_HexColor automaticColor = new ST_HexColor( ST_HexColorAuto.Auto );
				if ( val == ST_Border.nil && sz.GetValueOrDefault( transparentSize ) == transparentSize && space.GetValueOrDefault( transparentSpace ) == transparentSpace && color.GetValueOrDefault( automaticColor ) == automaticColor )
				{
					shouldIgnoreTableAreaCellSettings = true;
					return null;
				}
			}

			RichTextBorder retBorder = new RichTextBorder();
			retBorder.BorderType = DocXUtilities.ToBorderType( val );
			retBorder.Color = ParseColorInfoValues( partManager, color, themeColor, themeTint, themeShade );
			if ( sz != null )
			{
				// Reverses the eighth-point scaling, so sz 12 becomes 1.5 points.
				retBorder.Size = new Extent( ( ( ulong )sz.Value ) / 8d, ExtentUnitType.Points );  // 1 point = 8 ST_EighthPointMeasure
			}
			if ( space != null )
			{
				retBorder.Spacing = new Extent( ( double )( ( ulong )space.GetValueOrDefault() ), ExtentUnitType.Points ); // ST_PointMeasure basically maps to postcript points
			}
			return retBorder;
		}

		#endregion //ParseBorderValues

		#region GetColorInfo

		/// <summary>
		/// Gets information about color and theme color (all not mandatory).
		/// If color is null, this is the automatic color.
		/// </summary>
		/// <param name="partManager">The targeted part manager</param>
		/// <param name="color">The ouput</param>
		/// <param name="themeColor">The ouput</param>
		/// <param name="themeTint">The ouput</param>
		/// <param name="themeShade">The ouput</param>
		public static void GetColorInfoValues( XmlPartManagerBase partManager, ColorInfo colorInfo, out ST_HexColor? color, out ST_ThemeColor? themeColor, out ST_UcharHexNumber? themeTint, out ST_UcharHexNumber? themeShade )
		{
			color = null;
			themeColor = null;
			themeTint = null;
			themeShade = null;

			// An automatic color writes only color="auto", with no tint, shade or theme
			// attributes.
			if ( colorInfo.IsAutomatic )
			{
				color = ST_HexColorAuto.Auto;
			}
			else
			{
				byte? tint;
				byte? shade;
				SerializationUtilities.GetTintAndShadeValues( colorInfo.Tint, out tint, out shade );
				themeTint = ( ST_UcharHexNumber? )tint;
				themeShade = ( ST_UcharHexNumber? )shade;

				// A direct RGB color takes precedence over a theme color type when both are set.
				if ( colorInfo.Color != null )
				{
					color = new ST_HexColor( ( ST_HexColorRGB )colorInfo.Color );

				}
				else if ( colorInfo.ThemeColorType != null )
				{
					themeColor = DocXUtilities.ToST_ThemeColor( colorInfo.ThemeColorType.Value );
					// A theme color writes the theme reference and also the color resolved against
					// the document root, so the color attribute always holds a concrete RGB value.
					color = new ST_HexColor( ( ST_HexColorRGB )colorInfo.GetResolvedColor( ( ( RichTextWordDocumentManager )partManager.DocumentManager ).DocumentRootNode, AutomaticColorUsageType.Default ) );
				}
			}
		}

		#endregion // GetColorInfo
		
		#region ParseColorInfoValues

		/// <summary>
		/// Gets a ColorInfo object that corresponds to the color value attributes provided. And possibly the theme color attributes. Can return null if neither a theme color
		/// nor an automatic or RGB color is provided
		/// </summary>
		/// <param name="partManager">The current part manager</param>
		/// <param name="color">The value from the color attribute</param>
		/// <param name="themeColor">The value from the themecolor attribute</param>
		/// <param name="themeTint">The value from the themetint attribute</param>
		/// <param name="themeShade">The value from the themeShade attribute</param>
		/// <returns></returns>
		public static ColorInfo ParseColorInfoValues( XmlPartManagerBase partManager, ST_HexColor? color, ST_ThemeColor? themeColor, ST_UcharHexNumber? themeTint, ST_UcharHexNumber? themeShade )
		{
			// Note: color of ST_HexColor type could be auto. ie. val="auto"

			double? combinedTintAndShade = SerializationUtilities.MergeTintAndShadeValues( ( byte? )themeTint, ( byte? )themeShade );

			// The theme color is checked before the color attribute. A theme color written
			// together with its resolved RGB reads back as the theme color, and the RGB is
			// discarded.
			if (themeColor != null)
			{
				if (combinedTintAndShade != null)
					return new ColorInfo(DocXUtilities.ToThemeColorType(themeColor.Value), combinedTintAndShade.Value);
				return new ColorInfo(DocXUtilities.ToThemeColorType(themeColor.Value));
			}

			if ( color != null )
			{
				ST_HexColor colorValue = color.GetValueOrDefault();
				// Tint and shade are dropped for the automatic color; they apply only to theme and
				// RGB colors.
				if ( colorValue.IsAuto )
					return ColorInfo.Automatic;

				if ( colorValue.IsRGB )
				{
					if ( combinedTintAndShade != null )
						return new ColorInfo( ( Color )( ST_HexColorRGB )colorValue, combinedTintAndShade.Value );
					return new ColorInfo( ( Color )( ST_HexColorRGB )colorValue );
				}
			}

			// Null when there is neither a theme color nor an auto or RGB color, for example when
			// no color attribute is present.
			return null;
		}	

		#endregion //ParseColorInfoValues

		#region GetLineSpacingValues

		private static void GetLineSpacingValues( LineSpacing? lineSpacing, out ST_SignedTwipsMeasure? line,
			out ST_LineSpacingRule? lineRule )
		{
			line = null;
			lineRule = null;
			if ( lineSpacing == null )
				return;

			LineSpacing ignobj = lineSpacing.Value;
			if ( ignobj.LineFactor != null )
			{
				// The auto rule measures in 240ths of a line, so a factor of 1.5 is written as
				// 360; the int cast truncates any fraction.
				line = new ST_SignedTwipsMeasure( ( int )( ignobj.LineFactor.Value * 240 ) );
				lineRule = ST_LineSpacingRule.auto;
			}
			else
			{
				line = DocXUtilities.ToST_SignedTwipsMeasure( ignobj.Extent );
				lineRule = DocXUtilities.ToST_LineSpacingRule( ignobj.Rule );
			}
		}

		#endregion //GetLineSpacingValues

		#region ParseLineSpacingValues

		private static LineSpacing? ParseLineSpacingValues( ST_SignedTwipsMeasure? line,
			ST_LineSpacingRule? lineRule )
		{
			if ( line == null && lineRule == null )
				return null;

			// A missing line value reads as 0, and a missing rule reads as auto, which gives a
			// line factor of 0.
			ST_SignedTwipsMeasure lineSpacing = line != null ? line.GetValueOrDefault( ) : new ST_SignedTwipsMeasure( 0 );
			ST_LineSpacingRule rule = lineRule != null ?
				lineRule.GetValueOrDefault( ) : ST_LineSpacingRule.auto;

			// Under auto the value is a line multiple, so 360 reads back as 1.5; other rules keep
			// it as a twips extent.
			if ( rule == ST_LineSpacingRule.auto )
				return new LineSpacing( ( float )( lineSpacing.GetTwips( ) / 240d ) );
			else
				return new LineSpacing( DocXUtilities.ToExtent( lineSpacing ),
					DocXUtilities.ToExtentRule( rule ) );
		}

		#endregion //ParseLineSpacingValues

		#region GetParagraphVerticalSpacingValues

		private static void GetParagraphVerticalSpacingValues( ParagraphVerticalSpacing? spacing,
			out ST_TwipsMeasure? value, out ST_DecimalNumber? lines, out bool? autospacing )
		{
			value = null;
			lines = null;
			autospacing = null;

			if ( spacing == null )
				return;

			ParagraphVerticalSpacing spacingObj = spacing.Value;
			if ( spacingObj.IsAuto )
			{
				autospacing = true;
				// Auto spacing also writes a fixed 100 twips value; the parser ignores that value
				// whenever autospacing is true.
				value = new ST_TwipsMeasure( ( ST_UnsignedDecimalNumber )100ul );
			}
			else if ( spacingObj.LinePercent != null )
			{
				lines = ( ST_DecimalNumber )spacingObj.LinePercent.Value;
			}
			else
			{
				value = DocXUtilities.ToST_TwipsMeasure( spacingObj.Extent );
			}
		}
		
		#endregion //GetParagraphVerticalSpacingValues

		#region ParseParagraphVerticalSpacingValues

		private static ParagraphVerticalSpacing? ParseParagraphVerticalSpacingValues( ST_TwipsMeasure? value,
			ST_DecimalNumber? lines, bool? autospacing )
		{
			// Precedence on read is autospacing, then a nonzero line count, then the twips value,
			// and last a zero line count.
			if ( autospacing == true )
			{
				return ParagraphVerticalSpacing.Auto;
			}

			// A zero line count does not override an explicit twips value.
			if ( ( lines != null ) && ( ( int? )lines != 0 ) )
			{
				return new ParagraphVerticalSpacing( ( int )lines.Value );
			}

			if ( value != null )
			{
				return new ParagraphVerticalSpacing( DocXUtilities.ToExtent( value.Value ) );
			}

			if ( lines != null )
			{
				return new ParagraphVerticalSpacing( ( int )lines.Value );

			}
			return null;
		}

		#endregion //ParseParagraphVerticalSpacing

		#region ParseShadingValues

		public static Shading ParseShadingValues( XmlPartManagerBase partManager,
			ST_Shd val, ST_HexColor? color, ST_ThemeColor? themeColor, ST_UcharHexNumber? themeTint,
			ST_UcharHexNumber? themeShade, ST_HexColor? fill, ST_ThemeColor? themeFill, ST_UcharHexNumber? themeFillTint, ST_UcharHexNumber? themeFillShade )
		{
			ColorInfo retFill = ParseColorInfoValues( partManager, fill, themeFill, themeFillTint, themeFillShade );
			ColorInfo retPattern = ParseColorInfoValues( partManager, color, themeColor, themeTint, themeShade );
			// Without a pattern color the shading holds only the fill, and the pattern type in val
			// is not used.
			if ( retPattern == null )
			{
				return new Shading( retFill );
			}
			else
			{
				return new Shading( retFill, DocXUtilities.ToShadingPattern( val ), retPattern );
			}
		}

		#endregion //ParseShadingValues 

		#region Table Extent attributes

		public static void GetTableExtentValues( XmlPartManagerBase partManager,
		  TableExtent extent,
		  out ST_MeasurementOrPercent w,
		  out ST_TblWidth type )
		{
			type = DocXUtilities.ToST_TblWidth( extent.UnitType );
			// Strict conformance writes the percentage as it stands. Transitional writes it in
			// fiftieths of a percent, so 100% becomes 5000.
			if ( type == ST_TblWidth.pct )
			{
				// Conformance class handling
				if ( partManager.DocumentManager.Conformance == ST_ConformanceClass.Strict )
					w = ( ST_MeasurementOrPercent )new ST_DecimalNumberOrPercent( ( ST_Percentage )extent.Value, false );
				else
					w = ( ST_MeasurementOrPercent )new ST_DecimalNumberOrPercent( ( ST_Percentage )( extent.Value * 50 ), true );
			}
			else
				w = ( ST_MeasurementOrPercent )new ST_DecimalNumberOrPercent( ( ST_Percentage )extent.Value, true );
		}

		public static TableExtent? ParseTableExtentValues( ST_MeasurementOrPercent w, ST_TblWidth type )
		{
			bool isPercentAbsolute;
			double? valValue = w.GetDoubleValue( out isPercentAbsolute );

			if ( valValue == null )
				return null;

			double val = valValue.GetValueOrDefault( );
			// Reverses the transitional scaling, so 5000 reads back as 100.
			if ( type == ST_TblWidth.pct && isPercentAbsolute )
				val = val / 50; // 50 == 5000/100 (5000^th of a percent)

			return new TableExtent( val, DocXUtilities.ToTableWidthUnitType( type ) );
		}

		public static Extent? ParseTableExtentValuesAsExtent( ST_MeasurementOrPercent w, ST_TblWidth type )
		{
			bool isPercentAbsolute;
			double? valValue = w.GetDoubleValue( out isPercentAbsolute );

			if ( valValue == null )
				return null;

			// Only dxa widths, which are in twips, convert to an Extent; every other width type
			// gives null.
			if ( type != ST_TblWidth.dxa )
				return null;

			return new Extent( valValue.Value, ExtentUnitType.Twips );
		}

		#endregion

		#region GetWordDocumentManager

		private static RichTextWordDocumentManager GetWordDocumentManager( this XmlPartManagerBase partManager )
		{
			// Throws InvalidCastException when the document manager is not a
			// RichTextWordDocumentManager.
			RichTextWordDocumentManager docMan = ( RichTextWordDocumentManager )partManager.DocumentManager;
			return docMan;
		}
	
		#endregion //GetWordDocumentManager

		#region LoadAdjustRightIndElement

		private static void LoadAdjustRightIndElement( XmlPartManagerBase partManager )
		{
			ParagraphSettings paraSettings = partManager.ContextStack.Get<ParagraphSettings>( );
			// Without ParagraphSettings on the context stack the element is not read at all.
			if ( paraSettings == null )
				return;
			bool adjustRightInd;
			WordProcessingMLMain.ReadAdjustRightIndElement( partManager, out adjustRightInd );
			paraSettings.AdjustRightIndent = adjustRightInd;
		}
		#endregion //LoadAdjustRightIndElement

		#endregion // Public methods		
	}
}
