/*
 * Reads and writes the font formatting of the text selection in a WPF spreadsheet cell editor,
 * translating between WPF text properties and workbook font values. Reads go through
 * InitializeSelectionFont, which builds a TextRange over either the whole selection or just its
 * first symbol and maps each property, using Default, null or -1 where a full selection holds
 * mixed values. Writes take one of two paths: simple properties are applied straight to the
 * editor's selection, while complex ones are passed as an action over formatted runs to the edit
 * manager's ChangeEditorDocument. Each read and write first asks the manager for the editor
 * through TryGetEditor; a read then resets the info object and a write does nothing if no editor
 * is available. Color brushes come from a replaceable factory that defaults to
 * ColorInfoSolidColorBrush.
 */
using System;
using System.Diagnostics.CodeAnalysis;
using System.Windows;
using System.Windows.Documents;
using System.Windows.Media;
using Infragistics.Controls.Grids.Primitives;
using Infragistics.Documents.Excel;

namespace Infragistics.Controls.Grids.Core
{
    internal class WpfEditModeWorkbookFont : EditModeWorkbookFont<SpreadsheetCellEditorBase>
    {
        /// <summary>
        /// Fallback decoration set used when a range reports no single TextDecorations value, so an
        /// unset value reads as "no underline, no strikethrough".
        /// </summary>
        private static readonly TextDecorationCollection EmptyDecorations;

        /// <summary>
        /// Turns a WorkbookColorInfo into a brush for GetBrush; never null because the BrushFactory
        /// setter substitutes the default.
        /// </summary>
        private IWorkbookBrushFactory _brushFactory = WorkbookBrushFactory.ColorInfoSolidColorBrush;

        /// <summary>
        /// Builds the shared empty decoration set once and freezes it, making the single static
        /// instance read-only for every consumer.
        /// </summary>
        static WpfEditModeWorkbookFont()
        {
            TextDecorationCollection textDecorations = new TextDecorationCollection();
            textDecorations.Freeze();
            EmptyDecorations = textDecorations;
        }

        /// <summary>
        /// Creates a new instance of <see cref="WpfEditModeWorkbookFont"/>
        /// </summary>
        /// <param name="cellEditManager">WpfSpreadsheetCellEditManager that contains the cell editor and selection objects.</param>
        internal WpfEditModeWorkbookFont(WpfSpreadsheetCellEditManager cellEditManager)
            : base(cellEditManager)
        { }

        #region WpfEditModeWorkbookFont Members

        #region IWorkbookBrushFactory BrushFactory

        /// <summary>
        /// Assigning null restores the default factory, so callers of GetBrush can rely on a
        /// non-null factory.
        /// </summary>
        internal IWorkbookBrushFactory BrushFactory
        {
            get { return _brushFactory; }
            set { _brushFactory = value ?? WorkbookBrushFactory.ColorInfoSolidColorBrush; }
        }

        #endregion // IWorkbookBrushFactory BrushFactory

        #region WpfSpreadsheetCellEditManager CellEditManager

        /// <summary>
        /// The constructor only accepts a WpfSpreadsheetCellEditManager, which is the type this
        /// cast expects.
        /// </summary>
        protected WpfSpreadsheetCellEditManager CellEditManager
        {
            get { return (WpfSpreadsheetCellEditManager)EditorCellEditManager; }
        }

        #endregion // WpfSpreadsheetCellEditManager CellEditManager

        #region GetBrush

        /// <summary>
        /// The brush is built against the spreadsheet's workbook, and the result is cast to a WPF
        /// Brush, so a replacement factory must return one.
        /// </summary>
        private Brush GetBrush(WorkbookColorInfo colorInfo)
        {
            return (Brush)BrushFactory.CreateBrush(CellEditManager.Spreadsheet.Workbook, colorInfo);
        }

        #endregion // GetBrush

        #region GetFontFamily

        /// <summary>
        /// A null name falls back to DefaultFontName before being resolved to a family.
        /// </summary>
        private FontFamily GetFontFamily(string name)
        {
            return SpreadsheetUtilities.GetFontFamily(name ?? DefaultFontName);
        }

        #endregion // GetFontFamily

        #region GetPropertyValue

        /// <summary>
        /// TextRange reports DependencyProperty.UnsetValue when the range has no single value for
        /// the property, so that case yields the fallback instead of a failed cast.
        /// </summary>
        private T GetPropertyValue<T>(TextRange range, DependencyProperty property, T fallback)
        {
            object value = range.GetPropertyValue(property);

            if (value == DependencyProperty.UnsetValue)
                return fallback;

            return (T)value;
        }

        #endregion // GetPropertyValue

        #region GetTwipsFontHeight

        /// <summary>
        /// Super- and subscript runs are stored at 0.66 of the nominal height (see SetHeight), so
        /// the height is divided back up before converting to twips; for example 8 px superscript
        /// becomes about 12.12 px.
        /// </summary>
        private int GetTwipsFontHeight(double pixelHeight, FontSuperscriptSubscriptStyle style)
        {
            if (style == FontSuperscriptSubscriptStyle.Superscript
                || style == FontSuperscriptSubscriptStyle.Subscript)
                pixelHeight /= 0.66;

            return SpreadsheetUtilities.ConvertLogicalPixelsToTwips(pixelHeight);
        }

        #endregion // GetTwipsFontHeight

        #region SetComplexProperty

        /// <summary>
        /// Used for settings that are changed per formatted run through the edit manager rather
        /// than as a WPF dependency property on the selection.
        /// </summary>
        private void SetComplexProperty(Action<IGFormattedTextRun> action)
        {
            SpreadsheetCellEditorBase editor;
            if (!CellEditManager.TryGetEditor(out editor))
                return;

            this.CellEditManager.ChangeEditorDocument(editor, action);
        }

        #endregion // SetComplexProperty

        #region SetSimpleProperty

        /// <summary>
        /// Applies the value directly to the editor's current selection.
        /// </summary>
        private void SetSimpleProperty(DependencyProperty property, object value)
        {
            SpreadsheetCellEditorBase editor;
            if (!CellEditManager.TryGetEditor(out editor))
                return;

            editor.Selection.ApplyPropertyValue(property, value);
        }

        #endregion // SetSimpleProperty

        #endregion // WpfEditModeWorkbookFont Members

        #region Base class overrides

        #region GetCurrentFontInfo

        /// <summary>
        /// Returns information about the style of the current selection.
        /// </summary>
        /// <param name="fontInfo">An <see cref="EditModeWorkbookFontInfo"/> object that will be updated with the current selection style information.</param>
        protected override void GetCurrentFontInfo(EditModeWorkbookFontInfo fontInfo)
        {
            // Passing true reports the formatting at the selection's start only, with editor
            // values filling any gaps.
            this.InitializeSelectionFont(fontInfo, true);
        }

        #endregion // GetCurrentFontInfo

        #region InitializeSelectionFont

        /// <summary>
        /// With useStartOnly, a one-symbol range at the earlier end of the selection is read and
        /// any missing value falls back to the editor's own property; without it, the whole
        /// selection is read and mixed values are reported as Default, null or -1 so callers can
        /// tell "mixed" from a real value.
        /// </summary>
        [SuppressMessage("Microsoft.Maintainability", "CA1506:AvoidExcessiveClassCoupling")]
        internal void InitializeSelectionFont(EditModeWorkbookFontInfo fontInfo, bool useStartOnly)
        {
            SpreadsheetCellEditorBase editor;

            // Ensure that the editor is still valid and in edit mode.
            //
            if (false == CellEditManager.TryGetEditor(out editor))
            {
                // Clears the info so no stale values from an earlier call remain when there is no
                // editor.
                fontInfo.Reset();
                return;
            }

            TextSelection selection = editor.Selection;
            TextPointer start = selection.Start;
            TextPointer end = selection.End;

            // This is a reference comparison, so pointers that are distinct objects at the same
            // position still enter this branch.
            if (useStartOnly && !ReferenceEquals(start, end))
            {
                // A negative offset means the end lies before the start; the swap makes start the
                // earlier position.
                if (start.GetOffsetToPosition(end) < 0)
                {
                    start = end;
                    end = selection.Start;
                }

                // Narrows the range to the single symbol following start.
                end = start.GetPositionAtOffset(1, LogicalDirection.Forward);
            }

            TextRange range = new TextRange(start, end);

            #region FontWeight

            var fontWeight = GetPropertyValue<FontWeight?>(range, TextElement.FontWeightProperty, null);
            // A mixed weight over a full selection is reported as Default. When only the start is
            // read, a missing value falls back to the editor's own
            // FontWeight.
            if (!fontWeight.HasValue && !useStartOnly)
            {
                fontInfo.Bold = ExcelDefaultableBoolean.Default;
            }
            else
            {
                fontInfo.Bold = (fontWeight ?? editor.FontWeight) == FontWeights.Bold
                    ? ExcelDefaultableBoolean.True
                    : ExcelDefaultableBoolean.False;
            }

            #endregion // FontWeight

            #region FontStyle

            var fontStyle = GetPropertyValue<FontStyle?>(range, TextElement.FontStyleProperty, null);
            // Same rule as the weight: Default when a full selection has no single value, otherwise the
            // editor's FontStyle fills in a missing value.
            if (!fontStyle.HasValue && !useStartOnly)
            {
                fontInfo.Italic = ExcelDefaultableBoolean.Default;
            }
            else
            {
                fontInfo.Italic = (fontStyle ?? editor.FontStyle) == FontStyles.Italic
                    ? ExcelDefaultableBoolean.True
                    : ExcelDefaultableBoolean.False;
            }

            #endregion // FontStyle

            #region FontFamily

            // The editor's family is only a fallback in start-only mode; for a full selection a
            // missing value stays null to mean mixed.
            var fontFamily = GetPropertyValue(range, TextElement.FontFamilyProperty, useStartOnly ? editor.FontFamily : (FontFamily)null);
            if (!useStartOnly && fontFamily == null)
            {
                // A null Name marks a selection with more than one font family.
                fontInfo.Name = null;
            }
            else
            {
                fontInfo.Name = SpreadsheetUtilities.GetFontName(fontFamily);
            }

            #endregion // FontFamily

            #region BaselineAlignment

            var baselineAlignment = GetPropertyValue<BaselineAlignment?>(range, Inline.BaselineAlignmentProperty, null);
            if (!baselineAlignment.HasValue && !useStartOnly)
            {
                fontInfo.SuperscriptSubscriptStyle = FontSuperscriptSubscriptStyle.Default;
            }
            else
            {
                // A missing alignment is treated as the normal baseline, and None is passed as the
                // result for alignments that are neither super- nor subscript.
                fontInfo.SuperscriptSubscriptStyle
                    = SpreadsheetUtilities.GetSuperscriptSubscript(baselineAlignment ?? BaselineAlignment.Baseline, FontSuperscriptSubscriptStyle.None);
            }

            #endregion // BaselineAlignment

            #region Text Decoration

            FontUnderlineStyle? underlineStyle;
            bool? strikethrough;
            if (useStartOnly)
            {
                // In start-only mode one lookup on the one-symbol range is enough; an unset value
                // reads through the empty decoration set.
                SpreadsheetUtilities.GetTextDecorationInfo(
                    GetPropertyValue(range, Inline.TextDecorationsProperty, EmptyDecorations),
                    out strikethrough, out underlineStyle);

                fontInfo.Strikeout = strikethrough == true ? ExcelDefaultableBoolean.True : ExcelDefaultableBoolean.False;
                fontInfo.UnderlineStyle = underlineStyle ?? FontUnderlineStyle.None;
            }
            else
            {
                // TextRange gives no single decoration value over mixed text, so the full
                // selection is scanned one symbol at a time, keeping the first symbol's values and
                // downgrading each to Default once a later symbol differs.
                TextPointer ptr = start;
                bool first = true;
                FontUnderlineStyle underline = FontUnderlineStyle.Default;
                ExcelDefaultableBoolean strikeout = ExcelDefaultableBoolean.Default;

                do
                {
                    var nextPtr = ptr.GetPositionAtOffset(1, LogicalDirection.Forward);

                    SpreadsheetUtilities.GetTextDecorationInfo(
                        GetPropertyValue(new TextRange(ptr, nextPtr), Inline.TextDecorationsProperty, EmptyDecorations),
                        out strikethrough, out underlineStyle);

                    var tempStrikeout = strikethrough == true ? ExcelDefaultableBoolean.True : ExcelDefaultableBoolean.False;
                    var tempUnderlineStyle = underlineStyle ?? FontUnderlineStyle.None;

                    if (first)
                    {
                        first = false;
                        strikeout = tempStrikeout;
                        underline = tempUnderlineStyle;
                    }
                    else
                    {
                        if (tempStrikeout != strikeout)
                            strikeout = ExcelDefaultableBoolean.Default;

                        if (tempUnderlineStyle != underline)
                            underline = FontUnderlineStyle.Default;
                    }

                    // The loop ends at the selection end or as soon as both values are Default,
                    // since further symbols cannot change the result; for "ab" underlined and "c"
                    // not, underline becomes Default at "c" while strikeout stays False. The
                    // do-while reads at least one symbol even for an empty selection.
                    ptr = nextPtr;
                } while (ptr.CompareTo(end) < 0 && (underline != FontUnderlineStyle.Default || strikeout != ExcelDefaultableBoolean.Default));

                fontInfo.Strikeout = strikeout;
                fontInfo.UnderlineStyle = underline;
            }

            #endregion // Text Decoration

            #region FontSize

            // Read raw so that both UnsetValue and any non-double value count as "no single size".
            var fontSize = range.GetPropertyValue(TextElement.FontSizeProperty);
            if (!useStartOnly && !(fontSize is double))
            {
                // -1 marks mixed font sizes across the selection.
                fontInfo.Height = -1;
            }
            else
            {
                // Depends on SuperscriptSubscriptStyle already being set above, so the baseline
                // section must run before this one.
                fontInfo.Height = this.GetTwipsFontHeight(
                    fontSize is double ? (double)fontSize : editor.FontSize,
                    fontInfo.SuperscriptSubscriptStyle);
            }

            #endregion // FontSize

            #region Foreground

            // Only solid brushes can be mapped to a color; otherwise start-only mode reports
            // Automatic and a full selection reports null as mixed.
            var fontBrush = GetPropertyValue(range, TextElement.ForegroundProperty, useStartOnly ? editor.Foreground : (Brush)null);
            if (fontBrush is SolidColorBrush)
            {
                fontInfo.ColorInfo = SpreadsheetUtilities.ToColorInfo((SolidColorBrush)fontBrush);
            }
            else if (useStartOnly)
            {
                fontInfo.ColorInfo = WorkbookColorInfo.Automatic;
            }
            else
            {
                fontInfo.ColorInfo = null;
            }

            #endregion // Foreground
        }

        #endregion // InitializeSelectionFont

        #region SetBold

        protected override void SetBold(bool value)
        {
            // Only Bold and Normal are written, matching the read side, which treats any weight
            // other than Bold as not bold.
            this.SetSimpleProperty(TextElement.FontWeightProperty, value ? FontWeights.Bold : FontWeights.Normal);
        }

        #endregion // SetBold

        #region SetColorInfo

        protected override void SetColorInfo(WorkbookColorInfo value)
        {
            // The factory brush is applied to the selection as its foreground.
            this.SetSimpleProperty(TextElement.ForegroundProperty, this.GetBrush(value));
        }

        #endregion // SetColorInfo

        #region SetFontFormatting

        /// <summary>
        /// Copies every font property of the source onto the runs in a single ChangeEditorDocument
        /// call, so all settings change together.
        /// </summary>
        public override void SetFontFormatting(IWorkbookFont source)
        {
            SpreadsheetCellEditorBase editor;
            if (false == CellEditManager.TryGetEditor(out editor))
                return;

            Action<IGFormattedTextRun> action = (IGFormattedTextRun igRun) =>
            {
                igRun.TextSettings.Font = source.Name;
                // The color goes through the brush factory and back to a color info, so the run
                // receives what the factory actually produced.
                igRun.TextSettings.Foreground = SpreadsheetUtilities.ToColorInfo(GetBrush(source.ColorInfo));
                var height = SpreadsheetUtilities.ConvertTwipsToLogicalPixels(source.Height);
                // The height is adjusted using the run's current script style before the next
                // lines overwrite it, so this line must stay ahead of the SuperSubScript
                // assignment.
                igRun.TextSettings.Height = WpfSpreadsheetCellEditManager.AdjustFontHeight(height, igRun.TextSettings.SuperSubScript, source.SuperscriptSubscriptStyle);
                // Italic and Bold below become true only for True, so Default clears them just
                // like False.
                igRun.TextSettings.StrikeThrough = Utilities.ToBoolean(source.Strikeout);
                igRun.TextSettings.Italic = source.Italic == ExcelDefaultableBoolean.True;
                igRun.TextSettings.SuperSubScript = source.SuperscriptSubscriptStyle;
                igRun.TextSettings.UnderlineStyle = source.UnderlineStyle;
                igRun.TextSettings.Bold = source.Bold == ExcelDefaultableBoolean.True;
            };

            this.CellEditManager.ChangeEditorDocument(editor, action);
        }

        #endregion // SetFontFormatting

        #region SetHeight

        /// <summary>
        /// Inverse of GetTwipsFontHeight: super- and subscript runs get 0.66 of the height; if the
        /// conversion gives 16 px, such a run gets 10.56 px while other runs get 16 px.
        /// </summary>
        protected override void SetHeight(int value)
        {
            double pixelHeight = SpreadsheetUtilities.ConvertTwipsToLogicalPixels(value);

            Action<IGFormattedTextRun> action = (igRun) =>
                {
                    if (igRun.TextSettings.SuperSubScript == FontSuperscriptSubscriptStyle.Subscript ||
                        igRun.TextSettings.SuperSubScript == FontSuperscriptSubscriptStyle.Superscript)
                    {
                        igRun.TextSettings.Height = pixelHeight * 0.66;
                    }
                    else
                    {
                        igRun.TextSettings.Height = pixelHeight;
                    }
                };

            SetComplexProperty(action);
        }

        #endregion // SetHeight

        #region SetItalic

        protected override void SetItalic(bool value)
        {
            this.SetSimpleProperty(TextElement.FontStyleProperty, value ? FontStyles.Italic : FontStyles.Normal);
        }

        #endregion // SetItalic

        #region SetName

        protected override void SetName(string value)
        {
            this.SetSimpleProperty(TextElement.FontFamilyProperty, this.GetFontFamily(value));
        }

        #endregion // SetName

        #region SetStrikeout

        protected override void SetStrikeout(bool value)
        {
            // Strikethrough is set per run rather than as a TextDecorations value on the
            // selection.
            Action<IGFormattedTextRun> action = (IGFormattedTextRun igRun) =>
            {
                igRun.TextSettings.StrikeThrough = value;
            };
            this.SetComplexProperty(action);
        }

        #endregion // SetStrikeout

        #region SetSuperscriptSubscriptStyle

        protected override void SetSuperscriptSubscriptStyle(FontSuperscriptSubscriptStyle value)
        {
            // Only the style is changed; the run's stored height is left as it is by this action.
            Action<IGFormattedTextRun> action = (IGFormattedTextRun igRun) =>
            {
                igRun.TextSettings.SuperSubScript = value;
            };
            this.SetComplexProperty(action);
        }

        #endregion // SetSuperscriptSubscriptStyle

        #region SetUnderlineStyle

        protected override void SetUnderlineStyle(FontUnderlineStyle value)
        {
            // Set per run, like strikethrough, instead of through TextDecorations on the
            // selection.
            Action<IGFormattedTextRun> action = (IGFormattedTextRun igRun) =>
                {
                    igRun.TextSettings.UnderlineStyle = value;
                };

            this.SetComplexProperty(action);
        }

        #endregion // SetUnderlineStyle

        #endregion // Base class overrides
    }
}
