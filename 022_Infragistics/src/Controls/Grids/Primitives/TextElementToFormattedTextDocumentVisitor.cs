#nullable disable
using System;
using System.Collections.Generic;
using System.Linq;
using Infragistics.Controls.Grids.Core;
using Infragistics.Controls.Primitives;
using Infragistics.Documents.Excel;
using System.Windows;
using System.Windows.Documents;
using System.Windows.Media;

namespace Infragistics.Controls.Grids.Primitives
{
	// Simple version of TextElementVisitor that fetches the text and formatting
	// properties from a TextElement and creates the corresponding IGFormattedText*
	// instances in an IGFormattedTextDocument instance.
	// 
	// Limitations:
	// - visits only children of TextElement of type (nor inherited from) Run, Span, Paragraph*, LineBreak*, and InlineUIContainer*
	// - doesn't produce LineBreak
	// - doesn't produce InlineUIContainer
	// - limited number of TextElement properties are extracted
	// - only way to access new IGFormattedTextDocument instance is through the Document property
	internal class TextElementToFormattedTextDocumentVisitor : TextElementVisitor
	{
		/// <summary>
		/// All elements record Start and Length as offsets into the document's own Text builder,
		/// which _sb aliases.
		/// </summary>
		internal readonly IGFormattedTextDocument Document;
		/// <summary>
		/// This stack holds the open container elements. When it is empty, the next element is
		/// added at document level and must be a paragraph.
		/// </summary>
		private Stack<IGFormattedTextElement> _runs;
		private System.Text.StringBuilder _sb;

		internal TextElementToFormattedTextDocumentVisitor()
		{
			this.Document = new IGFormattedTextDocument();
			this._runs = new Stack<IGFormattedTextElement>();
			this._sb = this.Document.Text;
		}

		protected override void VisitLineBreak(LineBreak lineBreak)
		{
			// a LineBreak element in the tree actually becomes the NewLine in the resulting text
			IGFormattedTextRun element = this.AddToParent(new IGFormattedTextRun());
			// The line break becomes a real newline in the text, so it takes up
			// Environment.NewLine.Length characters of document offsets.
			this.InitializeTextRun(element, Environment.NewLine);
			InitializeTextSettings(element.TextSettings, lineBreak);
		}

		protected override void VisitParagraph(Paragraph paragraph)
		{
			IGFormattedTextParagraph element = this.AddToParent(new IGFormattedTextParagraph());
			object o = paragraph.ReadLocalValue(Block.TextAlignmentProperty);
			// Only a locally set alignment is carried over. An inherited or default value leaves
			// Alignment null.
			element.Alignment = o is TextAlignment ? (HorizontalTextAlignment?)((TextAlignment)o).ToHorizontalTextAlignment() : null;
			InitializeTextSettings(element.TextSettings, paragraph); // don't want default grid settings

			this.EnterElement(element);
			base.VisitParagraph(paragraph);

			// The end-of-paragraph newline is appended after the children are visited, so its
			// offsets follow all child text. It is added before ExitElement, so the paragraph
			// Length includes it.
			IGFormattedTextRun actualEndOfParagraphElement = new IGFormattedTextRun();
			this.InitializeTextRun(actualEndOfParagraphElement, System.Environment.NewLine);

			var span = element.GetLeafSpan();
			// The trailing newline copies the last run's settings, so a caret placed at the
			// paragraph end shows the same formatting as the preceding text.
			if (span.Children.LastOrDefault() is IGFormattedTextRun lastChild)
			{
				actualEndOfParagraphElement.TextSettings.InitializeDefaults(lastChild.TextSettings);
			}
			span.Children.Add(actualEndOfParagraphElement);
			this.ExitElement(element);
		}

		protected override void VisitRun(Run run)
		{
			IGFormattedTextRun element = this.AddToParent(new IGFormattedTextRun());
			this.InitializeTextRun(element, run.Text);
			InitializeTextSettings(element.TextSettings, run);
		}

		protected override void VisitSpan(Span span)
		{
			IGFormattedTextSpan element = this.AddToParent(new IGFormattedTextSpan());
			InitializeTextSettings(element.TextSettings, span);

			this.EnterElement(element);
			base.VisitSpan(span);
			this.ExitElement(element);
		}

		private T AddToParent<T>(T element) where T : IGFormattedTextElement
		{
			// At document level the element is added as a paragraph. A non-paragraph added there
			// becomes null through the as cast. Inside a container the parent on the stack is
			// assumed to be a span.
			if (this._runs.Count == 0)
				this.Document.Children.Add(element as IGFormattedTextParagraph);
			else
				((IGFormattedTextSpan)this._runs.Peek()).Children.Add(element);
			return element;
		}

		private void EnterElement(IGFormattedTextElement element)
		{
			this._runs.Push(element);

			// Start must be captured on entry and Length on exit, because the length is whatever
			// text the children appended in between.
			element.Start = this._sb.Length;
		}

		private void ExitElement(IGFormattedTextElement element)
		{
			this._runs.Pop();

			element.Length = this._sb.Length - element.Start;
		}

		private static T GetLocalValue<T>(DependencyObject d, DependencyProperty dp, T defaultValue)
		{
			object o = d.ReadLocalValue(dp);
			// Unset local values and values of another type both fall back to the given default.
			return o is T ? (T)o : defaultValue;
		}

		private void InitializeTextRun(IGFormattedTextRun element, string text)
		{
			element.Start = this._sb.Length;
			this._sb.Append(text);
			element.Length = this._sb.Length - element.Start;
		}

		private static void InitializeTextSettings(IGFormattedTextSettings props, TextElement textElem)
		{
			// N.B. we are only setting properties that are directly set on the TextElement and have
			// a property type that directly maps onto what we are expecting
			props.Font = textElem.ReadLocalValue(TextElement.FontFamilyProperty) is FontFamily fontFamily ? SpreadsheetUtilities.GetFontName(fontFamily) : null;

			object o = textElem.ReadLocalValue(TextElement.FontWeightProperty);
			props.Bold = o is FontWeight ? (bool?)((FontWeight)o == FontWeights.Bold) : null;

			// The existing Height is the fallback, so a size not set locally keeps what was
			// already in the settings.
			props.Height = GetLocalValue(textElem, TextElement.FontSizeProperty, props.Height);

			o = textElem.ReadLocalValue(TextElement.FontStyleProperty);
			props.Italic = o is FontStyle ? (bool?)((FontStyle)o == FontStyles.Italic) : null;

			Brush foreground = textElem.ReadLocalValue(TextElement.ForegroundProperty) as Brush;
			// Only a locally set brush is read. When none is set, the value converted here is
			// null.
			props.Foreground = foreground.ToColorInfo();

			// Baseline alignment exists only on inlines, so paragraphs keep their SuperSubScript
			// untouched.
			if (textElem is Inline inl)
			{
				o = inl.ReadLocalValue(Inline.BaselineAlignmentProperty);
				if (o is BaselineAlignment)
					props.SuperSubScript = ((BaselineAlignment)o).GetSuperscriptSubscript(FontSuperscriptSubscriptStyle.None);
				else
					props.SuperSubScript = null;
			}

			((TextDecorationCollection)textElem.GetValue(Inline.TextDecorationsProperty)).GetTextDecorationInfo(out bool? strikethrough, out FontUnderlineStyle? underlineStyle);
			props.UnderlineStyle = underlineStyle;
			props.StrikeThrough = strikethrough;
		}
	}
}
