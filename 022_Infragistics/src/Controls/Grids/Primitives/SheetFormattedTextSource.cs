#nullable disable
using System.Collections.Generic;
using System.Globalization;
using Infragistics.Controls.Grids.Core;
using Infragistics.Documents.Excel;
using System.Windows;
using System.Windows.Media;
using System.Windows.Media.TextFormatting;

namespace Infragistics.Controls.Grids.Primitives
{
	// Implements a TextSource for system APIs (TextRun, TextFormatter, TextLine) that
	// wrap the formatted text element tree (IGFormattedTextDocument)
	// Generates TextRun instances on demand (GetTextRun) as requested by the formatter
	internal class SheetFormattedTextSource : IGTextSource
	{
		#region Fields

		private readonly IGFormattedTextParagraph _paragraph;
		private readonly string _unformattedText;
		private readonly bool _useBaselineForSuperSubScript;
		private readonly Workbook _workbook;
		private readonly double _fontConversionFactor;

		#endregion // Fields

		#region Constructors

		internal SheetFormattedTextSource(string unformattedText, IGFormattedTextParagraph paragraph, bool useBaselineForSuperSubScript, Workbook workbook, double fontConversionFactor)
		{
			this._unformattedText = unformattedText;
			this._paragraph = paragraph;
			this._useBaselineForSuperSubScript = useBaselineForSuperSubScript;
			this._workbook = workbook;
			this._fontConversionFactor = fontConversionFactor;
		}

		#endregion // Constructors

		#region Base Class Overrides

		/// <summary>
		/// The number of characters in the paragraph this text source is used for.
		/// </summary>
		/// <remarks>
		/// For the outer text source, this includes the end of paragraph characters
		/// (CR LF), for the inner text source representing the IGFormattedTextParagraph,
		/// the end of paragraph characters are not considered part of its length.
		/// </remarks>
		public override int Length
		{
			get { return this._paragraph.Length; }
		}

		/// <summary>
		/// Maps a character index in the text that is passed to the formatter to a character
		/// index in the formatted text document.
		/// </summary>
		/// <param name="textSourceCharacterIndex">The mapped or formatted text index to map to an unmapped index</param>
		/// <returns>The corresponding unformatted text run index</returns>
		public override int GetTextEffectCharacterIndexFromTextSourceCharacterIndex(int textSourceCharacterIndex)
		{
			// Our formatted text document doesn't add text to the unformatted strings in its tree.
			return textSourceCharacterIndex;
		}

		/// <summary>
		/// Returns the formatting properties for characters in a given location
		/// </summary>
		/// <param name="textSourceCharacterIndex">The location to fetch the properties for</param>
		/// <returns></returns>
		public override TextRun GetTextRun(int textSourceCharacterIndex)
		{
			// The formatter asks for indexes relative to this paragraph, while element Start
			// values are absolute positions in the whole document text, so the paragraph start is
			// added before the lookup.
			IGFormattedTextElement child = GetChild(this._paragraph.Children, textSourceCharacterIndex + this._paragraph.Start);
			// A null child means the offset is past every leaf, so the paragraph is closed with a
			// two-character end marker matching the CR LF length.
			if (child == null)
				return new TextEndOfParagraph(2);
			else if (child.Length == 2 && this._unformattedText[child.Start] == '\r')
			{
				// Compose a TextEndOfLine as appose to a TextCharacters of length 2 so that hit testing
				// works properly. Otherwise the text cursor appears after the '\r\n' chars.
				return new TextEndOfLine(child.Length, this.CreateRunProperties(child.TextSettings));
			}
			// The formatter may ask for a run starting partway into a leaf, so the length is
			// trimmed by how far the offset is past the leaf start. For a leaf at 10 of length 8
			// and an absolute offset of 13, the run covers 5 characters.
			int start = textSourceCharacterIndex + this._paragraph.Start;
			return new TextCharacters(this._unformattedText, start, child.Length - (start - child.Start), this.CreateRunProperties(child.TextSettings));
		}

		#endregion // Base Class Overrides

		#region Private Methods

		private TextRunProperties CreateRunProperties(IGFormattedTextSettings settings)
		{
			// Apply font parameters
			bool bold = settings.Bold == true;
			bool italic = settings.Italic == true;

			Typeface typeface = new Typeface(SpreadsheetUtilities.GetFontFamily(settings.Font),
				italic ? FontStyles.Italic : FontStyles.Normal, bold ? FontWeights.Bold : FontWeights.Normal, FontStretches.Normal);

			// Height is scaled by the caller's conversion factor, so the same factor must match
			// the units the Height values are stored in.
			double emSize = settings.Height.Value * this._fontConversionFactor;
			TextEffectCollection textEffects = null;

			var baseline = BaselineAlignment.Baseline;
			// The starting baseline offset is derived from the em size. For example, an em size of
			// 6.6 gives an offset of 10. The helpers below may adjust it by reference.
			var baselineOffset = emSize / .66;

			// Super- and subscript are done either by shifting the run's baseline or by text
			// effects on the typeface, never both, so only one of baseline and textEffects moves
			// off its default.
			if (this._useBaselineForSuperSubScript)
				baseline = WpfTextUtilities.GetBaselineAlignment(settings.SuperSubScript.GetValueOrDefault(), ref baselineOffset);
			else
				textEffects = WpfTextUtilities.CreateSuperSubscriptEffects(typeface, ref baselineOffset, settings.SuperSubScript.GetValueOrDefault(), out double _);

			TextDecorationCollection decorations =
				WpfTextUtilities.CreateEditTextDecorations(settings.StrikeThrough == true, settings.UnderlineStyle.GetValueOrDefault());

			// Set culture to the current culture to allow font properties to work properly (such as superscript and subscript)
			return new IGTextRunProperties(typeface,
				emSize,
				settings.Foreground.ToResolvedBrush(this._workbook, false),
				CultureInfo.CurrentCulture, null, baseline, decorations, textEffects);
		}

		/// <summary>
		/// This walks the tree depth first and returns the first leaf whose end lies past the
		/// offset. Spans are descended into rather than returned, and children are assumed to be in
		/// ascending Start order. It returns null when the offset is at or past the end of every
		/// child.
		/// </summary>
		private static IGFormattedTextElement GetChild(IEnumerable<IGFormattedTextElement> children, int offset)
		{
			foreach (IGFormattedTextElement child in children)
			{
				// Only the end of each child is checked, not its start, so correct results rely on
				// children being contiguous and ordered.
				if (offset < child.Start + child.Length)
				{
					if (child is IGFormattedTextSpan span)
					{
						return GetChild(span.Children, offset);
					}
					else
					{
						return child;
					}
				}
			}
			return null;
		}

		#endregion // Private Methods
	}
}
