/*
 * Drives cell editing for the WPF spreadsheet through two rich text editors: the in-place editor
 * over the edit cell and an optional formula bar editor. Entering edit mode styles the in-place
 * editor from the cell's edit info and loads the cell value, and leaving it hides the editor's
 * container and gives the editor an empty document. Each edit in either editor is copied to the
 * other: in-place changes reach the formula bar through UpdateFormulaText, and formula bar changes
 * are diffed against a saved snapshot and patched into the in-place editor. Spreadsheet commands
 * either go to WPF routed commands through a static map or are applied by rebuilding the editor
 * document run by run.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows.Controls;
using System.Windows;
using Infragistics.Documents.Excel;
using System.Windows.Documents;
using System.Windows.Input;
using System.Windows.Media;
using System.Windows.Threading;
using Infragistics.Controls.Grids;
using Infragistics.Controls.Grids.Primitives;
using System.Windows.Media.TextFormatting;

namespace Infragistics.Controls.Grids.Core
{
	internal class WpfSpreadsheetCellEditManager : SpreadsheetCellEditManager<SpreadsheetCellEditorBase>
	{
		#region Member Variables

		/// <summary>
		/// The owning control, used for the workbook, the text formatter, panels and layout
		/// updates.
		/// </summary>
		XamSpreadsheet _control; 

		/// <summary>
		/// Commands whose routed Execute is running on an editor; IsDelegatingExecute reads it so
		/// the spreadsheet can tell that a command is coming back from this manager.
		/// </summary>
		Stack<SpreadsheetCommandType> _executeRequestStack;
		Stack<SpreadsheetCommandType> _canExecuteRequestStack;
		/// <summary>
		/// Set while formula bar text is being copied into the in-place editor, so the in-place
		/// TextChanged handler does not flag the formula bar for verification.
		/// </summary>
		bool _isUpdatingSheetCellEditor;
		/// <summary>
		/// Set while UpdateFormulaText rewrites the formula bar, so the formula bar's TextChanged
		/// and SelectionChanged handlers ignore changes made by that code.
		/// </summary>
		bool _isUpdatingFormulaTextBox;
		
		/// <summary>
		/// Exactly one editor of each type is tracked; OnEditorChangedImpl swaps these fields when
		/// editors connect and disconnect.
		/// </summary>
		SpreadsheetCellEditorBase _inplaceEditor;
		SpreadsheetCellEditorBase _formulaBarEditor;

		/// <summary>
		/// Snapshot of the formula bar text and selection offsets before the next edit, used by
		/// OnEditorTextChanged to find which part of the text changed.
		/// </summary>
		string _lastFormulaText;
		int _lastSelectionStart;
		int _lastSelectionLength;

		/// <summary>
		/// Taken from the edit mode font each time edit mode is entered.
		/// </summary>
		IWorkbookBrushFactory _editModeBrushFactory; 

		/// <summary>
		/// Held weakly so this manager does not keep the container element alive; read back through
		/// InplaceEditorContainer.
		/// </summary>
		WeakReference _inplaceEditorContainer; 

		/// <summary>
		/// Removed from the left and right cell indents when setting the editor padding; an indent
		/// of 7 gives a padding of 2.
		/// </summary>
		private const double CaretPaddingWidth = 5d;

		/// <summary>
		/// Shared by every instance; maps spreadsheet commands to the routed WPF commands that the
		/// RichTextBox editors handle.
		/// </summary>
		private static Dictionary<SpreadsheetCommandType, RoutedCommand> _editCommandMap = CreateEditCommandMap();

		/// <summary>
		/// Local values of the run that survive when InitializeEditorValue reuses the existing run;
		/// its other local properties are reset.
		/// </summary>
		private static readonly DependencyProperty[] RunPropertiesToSkipForReset = new DependencyProperty[]
		{
			Run.TextProperty,
			Inline.TextDecorationsProperty
		};
		#endregion  Member Variables

		#region Constructor

		/// <summary>
		/// The base class receives the control's implementation object, while the public control is
		/// kept here for WPF-specific work.
		/// </summary>
		internal WpfSpreadsheetCellEditManager(XamSpreadsheet control)
			: base(control.Implementation)
		{
			CoreUtilities.ValidateNotNull(control);
			
			this._control = control;

			this._executeRequestStack = new Stack<SpreadsheetCommandType>();
			this._canExecuteRequestStack = new Stack<SpreadsheetCommandType>();
		}

		#endregion  Constructor

		#region Base class overrides
		
		/// <summary>
		/// Measures each paragraph of the editor text on one line, with no wrapping, and keeps the
		/// widest. It then adds 4 for the caret, the horizontal padding and 10 more; for example, a
		/// widest paragraph of 100 with padding 3 and 3 gives 100 + 4 + 6 + 10 = 120. Returns 0
		/// when there is no editor.
		/// </summary>
		protected override double CalculatePreferredEditorWidth()
		{
			SpreadsheetCellEditorBase editor;
			if (this.TryGetEditor(out editor) == false)
				return 0;

			// Break the text into paragraphs and measure the longest one.
			IGFormattedTextDocument document = CreateFormattedTextDocument(editor.Document, this.Spreadsheet.CellEditManager.EditInfo.Format, true);
			string text = document.Text.ToString();

			Workbook workbook = this._control.Workbook;

			// Widths include trailing whitespace so that spaces typed at the end of a line still
			// widen the editor.
			double max = 0;
			foreach (IGFormattedTextParagraph paragraph in document.Children)
			{
				SheetFormattedTextSource textSource = new SheetFormattedTextSource(text, paragraph, true, workbook, 1);

				TextRunProperties properties = textSource.GetTextRun(0).Properties;
				IGTextParagraphProperties paragraphProperties = new IGTextParagraphProperties(FlowDirection.LeftToRight, properties, TextWrapping.NoWrap, IGTextAlignment.Left);
				MultilineFormattedText formattedText = new MultilineFormattedText(textSource, properties, paragraphProperties, 0, textSource.Length, this._control.TextFormatter);

				if (max < formattedText.WidthIncludingTrailingWhitespace)
					max = formattedText.WidthIncludingTrailingWhitespace;
			}

			// Add slight padding for caret
			max += 4;

			Thickness padding = editor.Padding;
			max += padding.Left + padding.Right + 10;

			return max;
		}

		/// <summary>
		/// Edit mode is allowed only when the control has a panel for the pane.
		/// </summary>
		protected override bool CanEnterEditMode(SpreadsheetPane pane)
		{
			return this._control.GetPanel(pane.ToPublic()) != null;
		}

		/// <summary>
		/// Undo and Redo skip the spreadsheet's own check and go straight to the editor's routed
		/// command. The three decoration toggles are always available because ToggleTextDecorations
		/// handles them here. Commands missing from the map count as executable once the
		/// spreadsheet allows them.
		/// </summary>
		protected override bool CanExecuteCommandOverride(SpreadsheetCommandType internalCommand, SpreadsheetCellEditorBase editor)
		{
			switch (internalCommand)
			{
				case SpreadsheetCommandType.Redo:
				case SpreadsheetCommandType.Undo:
					break;
				case SpreadsheetCommandType.ToggleStrikeThrough:		
				case SpreadsheetCommandType.ToggleDoubleUnderline:
				case SpreadsheetCommandType.ToggleUnderline:
					return true;
				default:
					if (this.Spreadsheet.CanExecuteCommand(internalCommand, null, false) == false)
						return false;
					break;
			}

			RoutedCommand wpfCommand;
			if (_editCommandMap.TryGetValue(internalCommand, out wpfCommand) == false)
				return true;

			// Re-entrancy guard: if asking the routed command leads back here for the same
			// command, answer false instead of recursing without end.
			if (this._canExecuteRequestStack.Contains(internalCommand) == true)
				return false;

			// The push and pop in try/finally keep the stack balanced even when CanExecute throws.
			this._canExecuteRequestStack.Push(internalCommand);
			try
			{
				return wpfCommand.CanExecute(null, editor);
			}
			finally
			{
				this._canExecuteRequestStack.Pop();
			}
		}

		/// <summary>
		/// Without an editor there is nothing to undo or redo, so both properties report false.
		/// </summary>
		internal override bool CanRedo
		{
			get
			{
				SpreadsheetCellEditorBase editor;
				if (this.TryGetEditor(out editor) == false)
					return false;

				return editor.CanRedo;
			}
		}

		internal override bool CanUndo
		{
			get
			{
				SpreadsheetCellEditorBase editor;
				if (this.TryGetEditor(out editor) == false)
					return false;

				return editor.CanUndo;
			}
		}

		protected override EditModeWorkbookFont CreateEditFont()
		{
			return new WpfEditModeWorkbookFont(this);
		}

		// A hyperlink applies some of its formatting to the edit, so a brush factory is used that takes this into account.
		protected override SpreadsheetCellEditInfo CreateEditInfo(SpreadsheetPaneManager sheetManager, SpreadsheetCell cell)
		{
			// The render cache's brush factory is swapped for the hyperlink-aware one only while
			// the base builds the edit info, and the finally restores the previous factory even
			// when the base throws.
			IWorkbookBrushFactory brushFactory = GetEditModeBrushFactory(cell, sheetManager);

			WpfSpreadsheetRenderCache wpfRenderCache = sheetManager.OwnerState.RenderCache as WpfSpreadsheetRenderCache;
			IWorkbookBrushFactory oldBrushFactory = (wpfRenderCache != null)
				? wpfRenderCache.SetBrushFactory(brushFactory)
				: null;

			try
			{
				return base.CreateEditInfo(sheetManager, cell);
			}
			finally
			{
				if (wpfRenderCache != null)
					wpfRenderCache.SetBrushFactory(oldBrushFactory);
			}
		}

		#region Editor property implementaion

		protected override SpreadsheetCellEditorBase Editor
		{
			get { return this._inplaceEditor; }
		}

		#endregion Editor property implementaion

		/// <summary>
		/// Sets the editor's font, foreground, padding and alignment from the edit info and loads
		/// the cell value. When IME state is to be preserved and the current text can be kept, it
		/// only reapplies decorations. It then sets the caret or selection, focuses the editor if
		/// asked, and queues any initial text.
		/// </summary>
		protected override void OnEnteredEditMode(string initialText, bool disableArrowKeyNavigation, bool skipShiftFocus, bool preserveStateForIme)
		{
			SpreadsheetCellEditorBase editor = this._inplaceEditor;

			// The brush factory comes from the edit mode font, which SetEditModeFontOverride set
			// to the hyperlink-aware factory.
			IWorkbookBrushFactory brushFactory = this._editModeBrushFactory = ((WpfEditModeWorkbookFont)this.EditModeFont).BrushFactory;

			// Shows the container and makes it hit-testable again before the editor is set up.
			this.InitializeEditorForEditMode(true);
			
			editor.DisableArrowNavigation = disableArrowKeyNavigation;

			SpreadsheetPaneManager sheetManager							= this.SheetManager;
			SpreadsheetPane paneForEditor								= this.PaneForEditor;
			SpreadsheetCell editCell									= this.EditCell;
			SpreadsheetCellEditInfo editInfo							= this.EditInfo;

			// The edit info's formatted text is cast to the WPF text type to read its run
			// properties.
			IGTextRunProperties defaultProps = ((WpfSpreadsheetText)editInfo.ValueInfo.FormattedText).TextRunProperties;
			Brush foreground = editInfo.ValueInfo.ForegroundColorInfo == null
				? null
				: brushFactory.CreateBrush(sheetManager.Worksheet.Workbook, editInfo.ValueInfo.ForegroundColorInfo);

			editor.Foreground				= foreground;
			editor.FontSize					= defaultProps.FontRenderingEmSize;
			editor.FontStyle				= defaultProps.Typeface.Style;
			editor.FontWeight				= defaultProps.Typeface.Weight;
			editor.FontFamily				= defaultProps.Typeface.FontFamily;

			// Subtract a little from the left and right padding so the layout lines up correctly.
			editor.Padding					= new Thickness(editInfo.ValueInfo.LeftIndent - CaretPaddingWidth, editInfo.ValueInfo.TopIndent, editInfo.ValueInfo.RightIndent - CaretPaddingWidth, editInfo.ValueInfo.BottomIndent);

			// Typed IME text is kept only if the editor is empty, holds just a paragraph break, or
			// has all of its content selected, and its first block is a paragraph that starts with
			// a run. In every other case the cell value is loaded as usual.
			bool isPreservingStateForIme = preserveStateForIme;
			if (preserveStateForIme == true)
			{
				string currentText = new TextRange(editor.Document.ContentStart, editor.Document.ContentEnd).Text;
				if (
					// if there was no text, there is no selection to worry about.
					string.IsNullOrEmpty(currentText) ||

					currentText == "\r\n" ||

					// The selection spans the whole content.
					(editor.Selection.Start.GetNextInsertionPosition(LogicalDirection.Backward) == null && editor.Selection.End.GetNextInsertionPosition(LogicalDirection.Forward) == null))
				{
					Paragraph paragraph = editor.Document.Blocks.FirstBlock as Paragraph;
					Run run = paragraph == null ? null : paragraph.Inlines.FirstInline as Run;
					if (run == null)
						isPreservingStateForIme = false;
					else
					{
						run.TextDecorations = WpfTextUtilities.CreateEditTextDecorations(editInfo.Format.FontStrikeoutResolved == ExcelDefaultableBoolean.True, editInfo.Format.FontUnderlineStyleResolved);
						// Dropping the undo limit to 0 and then clearing it empties the undo
						// stack, so the kept IME text cannot be undone back to the previous state.
						editor.UndoLimit = 0;
						editor.ClearValue(RichTextBox.UndoLimitProperty);
					}
				}
				else
				{
					isPreservingStateForIme = false;
				}
			}

			// Runs both when IME state was not requested and when keeping it failed.
			if (isPreservingStateForIme == false)
			{
				InitializeEditorValue(
					sheetManager.GetCellValue(editCell),
					editor,
					brushFactory,
					sheetManager.Worksheet,
					editInfo.Format,
					editCell); 
			}

			// Maps the Excel alignments onto the document: CenterAcrossSelection and Distributed
			// become Center, Justify becomes Left, and Fill and any other value fall to Left.
			switch (editInfo.ValueInfo.HorizontalAlignment)
			{
				case HorizontalCellAlignment.Left:
				default:
					editor.Document.TextAlignment = TextAlignment.Left;
					break;
				case HorizontalCellAlignment.Right:
					editor.Document.TextAlignment = TextAlignment.Right;
					break;
				case HorizontalCellAlignment.Center:
					editor.Document.TextAlignment = TextAlignment.Center;
					break;
				case HorizontalCellAlignment.CenterAcrossSelection:
					editor.Document.TextAlignment = TextAlignment.Center;
					break;
				case HorizontalCellAlignment.Justify:
					editor.Document.TextAlignment = TextAlignment.Left;
					break;
				case HorizontalCellAlignment.Distributed:
					editor.Document.TextAlignment = TextAlignment.Center;
					break;
				// There is no equivilent for Fill alignment in the TextAlignment enum.
			}

			// Only Top and Center map directly; Distributed becomes Center, and Justify and any
			// other value become Bottom.
			switch (editInfo.ValueInfo.VerticalAlignment)
			{
				case VerticalCellAlignment.Top:
					editor.VerticalAlignment = VerticalAlignment.Top;
					break;
				case VerticalCellAlignment.Bottom:
				case VerticalCellAlignment.Justify:
				default:
					editor.VerticalAlignment = VerticalAlignment.Bottom;
					break;
				case VerticalCellAlignment.Center:
				case VerticalCellAlignment.Distributed:
					editor.VerticalAlignment = VerticalAlignment.Center;
					break;
			}

			// We want to remove the margin between paragraphs so it doesn't look off when we are editing.
			Style style = new Style(typeof(Paragraph));
			style.Setters.Add(new Setter(Paragraph.MarginProperty, default(Thickness)));

			// The implicit Paragraph style is removed before being added, so the key can be added
			// again each time edit mode is entered.
			FrameworkElement container = this.InplaceEditorContainer;
			container.Resources.Remove(typeof(Paragraph));
			container.Resources.Add(typeof(Paragraph), style);

			// Without IME state the caret goes to the end of the text. If keeping IME text was
			// asked for but failed, the whole freshly loaded value is selected. If it succeeded,
			// the selection is left as it was.
			if (preserveStateForIme == false)
				editor.CaretPosition = editor.Document.ContentEnd;
			else if (isPreservingStateForIme == false)
				editor.SelectAll();

			if (skipShiftFocus == false)
				editor.Focus();

			// Insert the initial text, then put the caret at the end.
			if (initialText != null)
			{
				// The edit cell is validated when the delegate runs because edit mode may have changed in the meantime.
				SpreadsheetCell validateCell = editCell;
				// Deferred to Render priority, so the text is inserted after the current work on
				// the dispatcher. SelectAll followed by setting Selection.Text replaces the whole
				// content with the initial text.
				editor.Dispatcher.BeginInvoke(DispatcherPriority.Render, new Action<SpreadsheetCell, SpreadsheetCellEditorBase, string>(delegate(SpreadsheetCell c, SpreadsheetCellEditorBase e, string t)
				{
					if (this.Spreadsheet.IsInEditMode == true && c == this.EditCell && e == this._inplaceEditor)
					{
						e.SelectAll();
						e.Selection.Text = t;
						e.CaretPosition = e.Document.ContentEnd;
					}
				}), validateCell, editor, initialText);
			}
		}

		/// <summary>
		/// Decoration and super/subscript toggles are applied here directly. Other commands go to
		/// the mapped routed command with the editor as target, and the command is on the execute
		/// stack while it runs. Returns false for commands with no mapping.
		/// </summary>
		protected override bool ExecuteCommandOverride(SpreadsheetCommandType internalCommand, SpreadsheetCellEditorBase editor)
		{
			// When the formula bar has keyboard focus, its selection is first copied to the
			// in-place editor, so the command acts on the range selected in the formula bar.
			this.InitializeSelectionFromFormulaBar(false);

			switch (internalCommand)
			{
				case SpreadsheetCommandType.ToggleStrikeThrough:
				case SpreadsheetCommandType.ToggleDoubleUnderline:
				case SpreadsheetCommandType.ToggleUnderline:
					this.ToggleTextDecorations(internalCommand, editor);
					return true;
				case SpreadsheetCommandType.ToggleSuperscript:
				case SpreadsheetCommandType.ToggleSubscript:
					this.ToggleSuperSubscript(internalCommand == SpreadsheetCommandType.ToggleSuperscript, editor);
					return true;
			}

			RoutedCommand command;
			if (_editCommandMap.TryGetValue(internalCommand, out command) == false)
				return false;

			// Kept on the stack while Execute runs, so IsDelegatingExecute reports true for any
			// call back into the spreadsheet for the same command.
			this._executeRequestStack.Push(internalCommand);
			try
			{
				command.Execute(null, editor);
			}
			finally
			{
				this._executeRequestStack.Pop();
			}

			return true;
		}

		protected override ISpreadsheetEditorValue GetCurrentValueOverride()
		{
			return this.GetCurrentValueImpl(true);
		}

		/// <summary>
		/// Loads the active cell's value into the in-place editor while not editing, using the
		/// brush factory that matches the cell's hyperlink state. Does nothing when there is no
		/// sheet manager.
		/// </summary>
		internal override void InitializeNotInEditCellValue()
		{
			SpreadsheetPaneManager sheetManager = this.Spreadsheet.SheetManager;
			if (sheetManager == null)
				return;

			SpreadsheetCell cell = this.Spreadsheet.ActiveCell;

			IWorkbookBrushFactory brushFactory = GetEditModeBrushFactory(cell, sheetManager);

			this.InitializeNotInEditModeCellValue(sheetManager, cell, brushFactory);
		}

		/// <summary>
		/// Edit mode needs the control's root panel to exist.
		/// </summary>
		protected override bool IsCapableOfEditMode
		{
			get
			{
				FrameworkElement rootPanel = this._control.RootPanel;
				return rootPanel != null;
			}
		}

		/// <summary>
		/// Forces a layout pass so the editor's position reflects the scrolled edit cell.
		/// </summary>
		protected override void OnBringEditCellIntoView()
		{
			this._control.UpdateLayout();
		}

		/// <summary>
		/// Arrow keys are disabled in both editors when the edit mode makes arrow keys move between
		/// cells.
		/// </summary>
		internal override void OnCellEditModeChanged()
		{
			bool disableArrowNavigation = this.Spreadsheet.CellEditMode == SpreadsheetCellEditMode.ArrowKeysNavigateBetweenCells;

			if (this._inplaceEditor != null)
				this._inplaceEditor.DisableArrowNavigation = disableArrowNavigation;

			if (this._formulaBarEditor != null)
				this._formulaBarEditor.DisableArrowNavigation = disableArrowNavigation;
		}

		/// <summary>
		/// Hides the container and gives the in-place editor a new empty document.
		/// </summary>
		protected override void OnExitedEditMode()
		{
			this.InitializeEditorForEditMode(false);
		}

		protected override void SetEditModeFontOverride(SpreadsheetCell editCell, EditModeWorkbookFont fontOverride)
		{
			// Pass the brush factory which accounts for hyperlink formatting to the font override.
			WpfEditModeWorkbookFont wpfFontOverride = fontOverride as WpfEditModeWorkbookFont;
			if (wpfFontOverride != null)
				wpfFontOverride.BrushFactory = GetEditModeBrushFactory(editCell, this.Spreadsheet.SheetManager);

			base.SetEditModeFontOverride(editCell, fontOverride);
		}

		#endregion  Base class overrides

		#region Editor Property Implementation

		/// <summary>
		/// Moves the caret to the text under a point given relative to the pane's panel, and
		/// captures the mouse when asked and the left button is down so a drag keeps selecting.
		/// Returns early when there is no editor or panel, or when the point cannot be converted.
		/// </summary>
		internal override void PositionCaret(Point relativePt, bool captureMouse)
		{
			SpreadsheetCellEditorBase editor;
			if (!TryGetEditor(out editor))
				return;

			SpreadsheetCell cell = this.EditCell;

			// Brings the editor's layout up to date before hit testing; the editor and edit cell
			// are checked again afterwards because they may have changed in the meantime.
			editor.UpdateLayout();

			// Make sure the editor hasn't changed out from under us.
			if (editor != this.Editor)
				return;

			// Ditto about the edit cell.
			if (this.Spreadsheet.IsInEditMode == false || cell != this.EditCell)
				return;

			SpreadsheetPane pane = this.PaneForEditor;
			XamSpreadsheet spreadsheet = this.Spreadsheet.ToPublic();

			Panel panel = spreadsheet.GetPanel(pane.ToPublic());
			if (panel == null)
				return;

			#region Convert Coordinates

			// get the point relative to the editor
			Point ptInEditor;
			// TransformToVisual throws when the panel and editor have no common visual ancestor,
			// and the method then gives up silently.
			try
			{
				ptInEditor = panel.TransformToVisual(editor).Transform(relativePt);
			}
			catch
			{
				return;
			}
			
			#endregion  Convert Coordinates

			// Returns null if the point is out of the editor's bounds.
			TextPointer textPointerAtMousePosition = editor.GetPositionFromPoint(ptInEditor, true);

			if (textPointerAtMousePosition != null)
				editor.CaretPosition = textPointerAtMousePosition;

			if (captureMouse == true && Mouse.LeftButton == MouseButtonState.Pressed)
			{
				editor.CaptureMouse();
			}
		}

		#endregion  Editor Property Implementation

		#region Formula Bar

		// Synchronizes the text and selection of the in-place editor into the formula bar.
		internal override void UpdateFormulaText()
		{
			// Without an in-place editor the formula bar shows the active cell text with the caret
			// at its end. With one, it copies the editor's text without the final paragraph break,
			// plus its selection. For text "abc" with a selection from offset 1 to offset 5, the
			// length is min(3, 5) - 1 = 2.
			SpreadsheetCellEditorBase formulaBarEditor = this._formulaBarEditor;
			if (formulaBarEditor == null) // if the spreadsheet doesn't have a formula bar, don't update it.
				return;

			string executeCommandAfterUpdate = String.Empty;
			int selectionStart, selectionLength;

			SpreadsheetCellEditorBase editor;
			if (this.TryGetEditor(out editor))
			{
				TextPointer start = editor.Document.ContentStart;
				TextPointer end = editor.Document.ContentEnd;

				// An empty document keeps its end pointer; otherwise the end moves back one
				// context position so the final paragraph break is left out.
				if (start != end)
					end = editor.Document.ContentEnd.GetNextContextPosition(LogicalDirection.Backward) ?? end;

				executeCommandAfterUpdate = new TextRange(start, end).Text;

				selectionStart = SpreadsheetUtilities.GetCharOffsetFromTextPointer(editor.Selection.Start);
				selectionLength = editor.Selection.Start == editor.Selection.End
					? 0
					: Math.Min(executeCommandAfterUpdate.Length, SpreadsheetUtilities.GetCharOffsetFromTextPointer(editor.Selection.End)) - selectionStart;
			}
			else
			{
				executeCommandAfterUpdate = this.GetActiveCellTextForFormulaBar();
				selectionStart = executeCommandAfterUpdate.Length;
				selectionLength = 0;
			}

			// The old flag value is saved and put back in finally, so nested calls leave it as
			// they found it.
			bool oldIsUpdatingFormulaTextBox = this._isUpdatingFormulaTextBox;
			this._isUpdatingFormulaTextBox = true;
			try
			{
				formulaBarEditor.SelectAll();
				formulaBarEditor.Selection.Text = executeCommandAfterUpdate;

				this._lastFormulaText = GetTextFromRange(new TextRange(formulaBarEditor.Document.ContentStart, formulaBarEditor.Document.ContentEnd));
				// The snapshot always ends in CRLF so it compares like the formula bar's own full
				// text: "abc" becomes "abc\r\n", and "a", being shorter than 2, becomes "a\r\n".
				if (this._lastFormulaText.Length < 2 || this._lastFormulaText.Substring(this._lastFormulaText.Length - 2, 2) != "\r\n")
					this._lastFormulaText += "\r\n";

				// The offsets taken from the in-place editor are mapped back onto the formula bar
				// document, so both editors show the same selection.
				TextPointer newStart = SpreadsheetUtilities.GetTextPointerAtCharOffset(formulaBarEditor.Document, selectionStart);
				TextPointer newEnd = selectionLength == 0 ? newStart : SpreadsheetUtilities.GetTextPointerAtCharOffset(formulaBarEditor.Document, selectionStart + selectionLength);
				formulaBarEditor.Selection.Select(newStart, newEnd);
			}
			finally
			{
				this._isUpdatingFormulaTextBox = oldIsUpdatingFormulaTextBox;
			}
		}

		#endregion  Formula Bar

		#region Extra Members

		#region Editor

		internal SpreadsheetCellEditorBase EditorToFocus
		{
			get { return this._inplaceEditor; }
		}

		/// <summary>
		/// Getter returns null once the container has been collected. Setting a new non-null
		/// container immediately shows or hides it to match the current edit mode; setting the same
		/// container again does nothing.
		/// </summary>
		internal FrameworkElement InplaceEditorContainer
		{
			get { return CoreUtilities.GetWeakReferenceTargetSafe(this._inplaceEditorContainer) as FrameworkElement; }
			set
			{
				if (value == this.InplaceEditorContainer)
					return;

				this._inplaceEditorContainer = value != null ? new WeakReference(value) : null;

				if (value != null)
					this.InitializeEditorForEditMode(this.Spreadsheet.IsInEditMode);
			}
		}

		#endregion  Editor

		/// <summary>
		/// Routed commands are asked with the in-place editor as target; other commands are asked
		/// directly. Returns false without an editor.
		/// </summary>
		internal bool CanExecuteCommandOnInPlaceEditor(ICommand command, object parameter)
		{
			SpreadsheetCellEditorBase editor;
			if (this.TryGetEditor(out editor))
			{
				RoutedCommand routedCommand = command as RoutedCommand;
				return routedCommand != null
					? routedCommand.CanExecute(parameter, editor)
					: command.CanExecute(parameter);
			}

			return false;
		}

		// Rebuilds the editor document after applying the action to each formatted run in the current selection.
		internal void ChangeEditorDocument(SpreadsheetCellEditorBase editor, Action<IGFormattedTextRun> action)
		{
			// Font sizes are left unconverted here because the rebuilt document goes straight back
			// into the editor.
			ISpreadsheetEditorValue currentValue = this.GetCurrentValueImpl(false);
			if (currentValue == null)
				return;

			IGFormattedTextDocument documentInfo = currentValue.CreateDocument();
			if (documentInfo == null)
				return;

			// The document is split at the selection edges, so only the runs inside the selection
			// pass to the action. The same offsets are then used to restore the selection in the
			// rebuilt paragraph.
			int selectionStart = 0;
			int selectionLength = 0;
			this.GetRtbSelectionOffsets(editor, ref selectionStart, ref selectionLength);

			documentInfo.RemoveTrailingCrLf();
			documentInfo.ResolveTextProperties();
			documentInfo.SplitRuns(selectionStart, selectionLength);
			documentInfo.ForEachRun(selectionStart, selectionLength, action);

			// BeginChange and EndChange group the clear, the add and the reselect into one change
			// on the editor.
			editor.BeginChange();
			editor.Document.Blocks.Clear();
			editor.Document.Blocks.Add(SpreadsheetUtilities.CreateParagraph(documentInfo, this.Spreadsheet.Workbook));

			InitializeSelection(editor, selectionStart, selectionStart + selectionLength);

			editor.EndChange();
		}

		/// <summary>
		/// Only these commands reach the editors as routed commands; any other command makes
		/// ExecuteCommandOverride return false.
		/// </summary>
		internal static Dictionary<SpreadsheetCommandType, RoutedCommand> CreateEditCommandMap()
		{
			return new Dictionary<SpreadsheetCommandType, RoutedCommand>
			{
				{ SpreadsheetCommandType.Redo,							ApplicationCommands.Redo },
				{ SpreadsheetCommandType.Undo,							ApplicationCommands.Undo },
				{ SpreadsheetCommandType.Cut,							ApplicationCommands.Cut },
				{ SpreadsheetCommandType.Copy,							ApplicationCommands.Copy },
				{ SpreadsheetCommandType.Paste,							ApplicationCommands.Paste },

				{ SpreadsheetCommandType.AlignHorizontalCenter,			EditingCommands.AlignCenter },
				{ SpreadsheetCommandType.AlignHorizontalJustify,		EditingCommands.AlignJustify },
				{ SpreadsheetCommandType.AlignHorizontalLeft,			EditingCommands.AlignLeft },
				{ SpreadsheetCommandType.AlignHorizontalRight,			EditingCommands.AlignRight },
				{ SpreadsheetCommandType.DecreaseFontSize,				EditingCommands.DecreaseFontSize },
				{ SpreadsheetCommandType.DecreaseIndentation,			EditingCommands.DecreaseIndentation },
				{ SpreadsheetCommandType.IncreaseFontSize,				EditingCommands.IncreaseFontSize },
				{ SpreadsheetCommandType.IncreaseIndentation,			EditingCommands.IncreaseIndentation },
				{ SpreadsheetCommandType.ToggleBold,					EditingCommands.ToggleBold },
				{ SpreadsheetCommandType.ToggleItalic,					EditingCommands.ToggleItalic },
				{ SpreadsheetCommandType.ToggleUnderline,				EditingCommands.ToggleUnderline },
				{ SpreadsheetCommandType.ToggleSubscript,				EditingCommands.ToggleSubscript },
				{ SpreadsheetCommandType.ToggleSuperscript,				EditingCommands.ToggleSuperscript },
			};
		}
		
		/// <summary>
		/// Returns true whenever an in-place editor exists, whether or not the command acted.
		/// </summary>
		internal bool ExecuteCommandOnInPlaceEditor(ICommand command, object parameter)
		{
			SpreadsheetCellEditorBase editor;
			if (this.TryGetEditor(out editor))
			{
				RoutedCommand routedCommand = command as RoutedCommand;
				if (routedCommand != null)
					routedCommand.Execute(parameter, editor);
				else
					command.Execute(parameter);

				return true;
			}

			return false;
		}

		/// <summary>
		/// Both checks look for the command anywhere on the stack, not just at the top, so nested
		/// delegation is seen as well.
		/// </summary>
		internal bool IsDelegatingCanExecute(SpreadsheetCommandType command)
		{
			return this._canExecuteRequestStack.Count > 0 &&
				this._canExecuteRequestStack.Contains(command);
		}

		internal bool IsDelegatingExecute(SpreadsheetCommandType command)
		{
			return this._executeRequestStack.Count > 0 &&
				this._executeRequestStack.Contains(command);
		}

		/// <summary>
		/// Disconnecting an editor that is not the one stored leaves the fields unchanged.
		/// </summary>
		internal void OnEditorDisconnected(SpreadsheetCellEditorBase editor)
		{
			OnEditorChanged(editor, false);
		}

		internal void OnEditorConnected(SpreadsheetCellEditorBase editor)
		{
			OnEditorChanged(editor, true);
		}

		// Shrinks the height when going from normal text to superscript/subscript and grows it back when returning to normal.
		internal static double? AdjustFontHeight(double? pixelHeight, FontSuperscriptSubscriptStyle? oldStyle, FontSuperscriptSubscriptStyle? newStyle)
		{
			// Applies only when the style actually changes and a height exists. None to
			// Superscript scales 11 by 0.66 to 7.26; Superscript back to None divides 7.26 by 0.66
			// to give 11. Switching between Superscript and Subscript keeps the height.
			if (pixelHeight.HasValue && oldStyle != newStyle)
			{
				if (oldStyle == FontSuperscriptSubscriptStyle.None)
					pixelHeight = pixelHeight * 0.66;
				else if (newStyle == FontSuperscriptSubscriptStyle.None)
					pixelHeight = pixelHeight / 0.66;
			}

			return pixelHeight;
		}

		#endregion  Extra Members

		#region Private Methods

		/// <summary>
		/// Walks the flow document's blocks into a formatted text document. initializeDocumentProps
		/// acts as three states: true always copies the document font and the cell's strikeout,
		/// underline and script settings into the document settings, null copies them only when the
		/// text has non-default settings, and false never copies them.
		/// </summary>
		private static IGFormattedTextDocument CreateFormattedTextDocument(FlowDocument document, WorksheetCellFormatData editCellFormat, bool? initializeDocumentProps)
		{
			TextElementToFormattedTextDocumentVisitor visitor = new TextElementToFormattedTextDocumentVisitor();

			foreach (Block block in document.Blocks)
				visitor.VisitTextElement(block);

			IGFormattedTextDocument textDocument = visitor.Document;

			// Assume if any of the Defaults are different than the run we need to inialize the document too.
			bool hasNonDefaultValues = textDocument.HasNonDefaultSettings();

			if (initializeDocumentProps == true || (initializeDocumentProps == null && hasNonDefaultValues))
			{
				IGFormattedTextSettings ds = textDocument.TextSettings;
				ds.Font = document.FontFamily != null ? SpreadsheetUtilities.GetFontName(document.FontFamily) : null;
				ds.Bold = document.FontWeight == FontWeights.Bold;
				ds.Height = document.FontSize;
				ds.Italic = document.FontStyle == FontStyles.Italic;
				ds.Foreground = SpreadsheetUtilities.ToColorInfo(document.Foreground);

				ds.SuperSubScript = editCellFormat.FontSuperscriptSubscriptStyleResolved;
				ds.StrikeThrough = editCellFormat.FontStrikeoutResolved == ExcelDefaultableBoolean.True;
				ds.UnderlineStyle = editCellFormat.FontUnderlineStyleResolved;

				textDocument.ResolveTextProperties();
			}

			// Length is set from the resulting text, whichever branch ran.
			textDocument.Length = textDocument.Text.Length;
			return textDocument;
		}

		/// <summary>
		/// Returns null when there is no editor. The value wraps the live editor document and the
		/// edit info's format.
		/// </summary>
		private ISpreadsheetEditorValue GetCurrentValueImpl(bool convertFontSize)
		{
			SpreadsheetCellEditorBase editor;
			if (!this.TryGetEditor(out editor))
				return null;

			return new FlowDocumentEditorValue(editor.Document, this.EditInfo.Format, convertFontSize);
		}

		// Gets a brush factory which takes into account whether the cell holds a followed hyperlink.
		private static IWorkbookBrushFactory GetEditModeBrushFactory(SpreadsheetCell cell, SpreadsheetPaneManager sheetManager)
		{
			// Rows.GetIfCreated can leave the row unset, and GetCellHyperlink receives the row and
			// column indexes as well. Only a cell whose hyperlink resolves as visited gets the
			// followed-hyperlink brush factory.
			WorksheetRow row = sheetManager.Worksheet.Rows.GetIfCreated(cell.Row);
			WorksheetHyperlink hyperlink = sheetManager.Worksheet.GetCellHyperlink(row, cell.Row, cell.Column);
			if (hyperlink == null || hyperlink.GetIsVisitedResolved() == false)
				return WorkbookBrushFactory.ColorInfoSolidColorBrush;
			
			return WorkbookBrushFactory.ColorInfoSolidColorBrushForFollowedHyperlinks;
		}

		/// <summary>
		/// Both results are character offsets; the length is the end offset minus the start offset,
		/// and 0 for a caret.
		/// </summary>
		private void GetRtbSelectionOffsets(RichTextBox rtb, ref int selectionStart, ref int selectionLength)
		{
			FlowDocument document = rtb.Document;
			TextSelection selection = rtb.Selection;

			selectionStart = SpreadsheetUtilities.GetCharOffsetFromTextPointer(selection.Start);
			selectionLength = SpreadsheetUtilities.GetCharOffsetFromTextPointer(selection.End) - selectionStart;
		}

		private string GetTextFromRange(TextRange range)
		{
			return range.Text;
		}

		/// <summary>
		/// Maps a character range onto a TextRange in the document; GetTextRange(doc, 2, 3) covers
		/// offsets 2 to 5.
		/// </summary>
		private TextRange GetTextRange(FlowDocument document, int startOffset, int length)
		{
			TextPointer start = SpreadsheetUtilities.GetTextPointerAtCharOffset(document, startOffset);
			TextPointer end = SpreadsheetUtilities.GetTextPointerAtCharOffset(document, startOffset + length);

			return new TextRange(start, end);
		}

		/// <summary>
		/// Does nothing until a container has been set. Leaving edit mode hides the container with
		/// zero opacity and turns off hit testing rather than removing it, and gives the editor a
		/// fresh document with one empty run.
		/// </summary>
		private void InitializeEditorForEditMode(bool isInEditMode)
		{
			FrameworkElement inplaceEditorContainer = this.InplaceEditorContainer;
			if (inplaceEditorContainer == null)
				return;

			if (isInEditMode == true)
			{
				inplaceEditorContainer.ClearValue(UIElement.OpacityProperty);
				inplaceEditorContainer.ClearValue(UIElement.IsHitTestVisibleProperty);
			}
			else
			{
				inplaceEditorContainer.Opacity = 0;
				inplaceEditorContainer.IsHitTestVisible = false;

				// Set the document to a new empty document so we do not have to maintain the initial state of the control.
				FlowDocument document = new FlowDocument();
				document.Blocks.Add(new Paragraph(new Run()));

				if (this._inplaceEditor != null)
				{
					this._inplaceEditor.Document = document;
				}
			}
		}

		/// <summary>
		/// A FormattedString gets a newly built paragraph. Any other value becomes edit text, and
		/// when the document holds exactly one paragraph with one run, that run is updated in place
		/// instead. The undo stack is emptied and all text is selected in every case.
		/// </summary>
		private static void InitializeEditorValue(object value, RichTextBox editor, IWorkbookBrushFactory brushFactory,
			Worksheet ws, WorksheetCellFormatData format, SpreadsheetCell cell)
		{
			// Try reusing the first run to prevent creating another undo operation.
			bool shouldReplaceContent = true;

			Paragraph paragraph = null;

			if (value is FormattedString)
			{
				paragraph = SpreadsheetUtilities.CreateParagraph(value as FormattedString, brushFactory);
			}
			else
			{
				string text = SpreadsheetUtilities.GetEditText(value, ws, format);
				Run newRun = null;

				BlockCollection blocks = editor.Document.Blocks;
				TextDecorationCollection textDecorations = WpfTextUtilities.CreateEditTextDecorations(format.FontStrikeoutResolved == ExcelDefaultableBoolean.True,
					format.FontUnderlineStyleResolved);

				// Decorations are set on a reused run only if the run already has some or the
				// format calls for some, so an undecorated run with no decorations needed gets no
				// local value.
				if (blocks.Count == 1 && blocks.FirstBlock is Paragraph)
				{
					paragraph = (Paragraph)blocks.FirstBlock;
					if (paragraph.Inlines.Count == 1 && paragraph.Inlines.FirstInline is Run)
					{
						shouldReplaceContent = false;

						newRun = (Run)paragraph.Inlines.FirstInline;
						newRun.Text = text;

						bool hasLocalTextDecorationsValue = newRun.TextDecorations != null && newRun.TextDecorations.Count > 0;
						bool shouldBeSettingTextDecorations = textDecorations != null && textDecorations.Count > 0;

						if (hasLocalTextDecorationsValue || shouldBeSettingTextDecorations)
							newRun.TextDecorations = textDecorations;

						// Clears leftover local formatting from an earlier cell on the run,
						// keeping the text and decorations, and on the paragraph.
						SpreadsheetUtilities.ResetLocalProperties(newRun, RunPropertiesToSkipForReset);
						SpreadsheetUtilities.ResetLocalProperties(paragraph, null);
					}
				}

				if (shouldReplaceContent == true)
				{
					newRun = new Run(text);
					paragraph = new Paragraph(newRun);
					newRun.TextDecorations = textDecorations;
				}
			}

			if (shouldReplaceContent == true)
			{
				editor.BeginChange();
				editor.Document.Blocks.Clear();
				editor.Document.Blocks.Add(paragraph);
				editor.EndChange();
			}

			// Resetting the undo limit clears the undo stack.
			editor.UndoLimit = 0;
			editor.ClearValue(RichTextBox.UndoLimitProperty);

			editor.SelectAll();
		}

		/// <summary>
		/// Initializes the editor value if not already in edit mode.
		/// </summary>
		/// <param name="sheetManager">The pane manager.</param>
		/// <param name="cell">The cell to initialize</param>
		/// <param name="brushFactory">The brush factory for intializing the value.</param>
		/// <remarks>The sheetManager.Worksheet is used to get the value as well as the formatting before initializing the value into the editor.</remarks>
		internal void InitializeNotInEditModeCellValue(SpreadsheetPaneManager sheetManager, SpreadsheetCell cell, IWorkbookBrushFactory brushFactory)
		{
			// Does nothing while editing, so a live edit is never overwritten, or when there is no
			// in-place editor.
			if (this.Spreadsheet.IsInEditMode == false && this._inplaceEditor != null)
			{
				SpreadsheetCellEditInfo editInfo;

				// Same temporary swap as CreateEditInfo: the render cache uses the given factory
				// only while the edit info is built.
				WpfSpreadsheetRenderCache wpfRenderCache = sheetManager.OwnerState.RenderCache as WpfSpreadsheetRenderCache;
				IWorkbookBrushFactory wpfRenderBrushFactory = wpfRenderCache != null
					? wpfRenderCache.SetBrushFactory(brushFactory)
					: null;

				try
				{
					editInfo = sheetManager.CreateCellEditInfo(cell);
				}
				finally
				{
					if (wpfRenderCache != null)
						wpfRenderCache.SetBrushFactory(wpfRenderBrushFactory);
				}
				InitializeEditorValue(sheetManager.GetCellValue(cell), this._inplaceEditor, brushFactory, sheetManager.Worksheet,
					editInfo.Format, cell);
			}
		}

		/// <summary>
		/// Start and end are character offsets in the editor's document.
		/// </summary>
		private static void InitializeSelection(RichTextBox editor, int start, int end)
		{
			FlowDocument document = editor.Document;
			TextPointer newStart = SpreadsheetUtilities.GetTextPointerAtCharOffset(document, start);
			TextPointer newEnd = SpreadsheetUtilities.GetTextPointerAtCharOffset(document, end);

			editor.Selection.Select(newStart, newEnd);
		}

		/// <summary>
		/// PreviewGotKeyboardFocus fires before the formula bar has keyboard focus, so that caller
		/// passes true to skip the focus check. The selection is copied only when both editors
		/// exist.
		/// </summary>
		private void InitializeSelectionFromFormulaBar(bool assumeFormulaBarFocused = false)
		{
			if (this._formulaBarEditor == null ||
				((this._formulaBarEditor.IsKeyboardFocused == false && assumeFormulaBarFocused == false) || this._inplaceEditor == null))
			{
				return;
			}

			FlowDocument document = this._formulaBarEditor.Document;
			int start = SpreadsheetUtilities.GetCharOffsetFromTextPointer(this._formulaBarEditor.Selection.Start);
			int end = SpreadsheetUtilities.GetCharOffsetFromTextPointer(this._formulaBarEditor.Selection.End);

			InitializeSelection(this._inplaceEditor, start, end);
		}

		private bool IsFormularBarTextBox(object d)
		{
			return d == this._formulaBarEditor;
		}

		/// <summary>
		/// Throws on a null editor. Connecting the formula bar also refreshes its text, unless the
		/// spreadsheet has flagged that the formula bar value needs verification.
		/// </summary>
		private void OnEditorChanged(SpreadsheetCellEditorBase editor, bool connect)
		{
			CoreUtilities.ValidateNotNull(editor, "editor");

			if (editor.EditorType == SpreadsheetCellEditorType.FormularBarEditor)
			{
				this.OnEditorChangedImpl(editor, connect, ref this._formulaBarEditor);

				if (Spreadsheet.NeedsFormulaBarValueVerification == false)
					this.UpdateFormulaText();
			}
			else
			{
				this.OnEditorChangedImpl(editor, connect, ref this._inplaceEditor);
			}
		}

		/// <summary>
		/// member is one of the two editor fields passed by reference. Connecting always replaces
		/// the current editor and subscribes to the new one, while disconnecting unsubscribes and
		/// clears the field only when the given editor is the stored one.
		/// </summary>
		private void OnEditorChangedImpl(SpreadsheetCellEditorBase editor, bool connect, ref SpreadsheetCellEditorBase member)
		{
			if (connect == true)
			{
				// Always remove the old editor from the spreadsheet because it will no longer be disconnected elsewhere.
				if (member != null)
					member.Spreadsheet = null;

				member = editor;

				editor.TextChanged += new TextChangedEventHandler(this.OnEditorTextChanged);
				editor.PreviewLostKeyboardFocus += new KeyboardFocusChangedEventHandler(this.OnEditorPreviewLostKeyboardFocus);
				editor.PreviewGotKeyboardFocus += new KeyboardFocusChangedEventHandler(this.OnEditorPreviewGotKeyboardFocus);
				editor.GotFocus += new RoutedEventHandler(this.OnEditorGotFocus);
				editor.LostFocus += new RoutedEventHandler(this.OnEditorLostFocus);
				editor.SelectionChanged += new RoutedEventHandler(this.OnEditorSelectionChanged);
			}
			else if (member == editor)
			{
				// The same handlers are removed, so a reconnected editor is not left with
				// duplicate subscriptions.
				editor.TextChanged -= new TextChangedEventHandler(this.OnEditorTextChanged);
				editor.PreviewLostKeyboardFocus -= new KeyboardFocusChangedEventHandler(this.OnEditorPreviewLostKeyboardFocus);
				editor.PreviewGotKeyboardFocus -= new KeyboardFocusChangedEventHandler(this.OnEditorPreviewGotKeyboardFocus);
				editor.GotFocus -= new RoutedEventHandler(this.OnEditorGotFocus);
				editor.LostFocus -= new RoutedEventHandler(this.OnEditorLostFocus);
				editor.SelectionChanged -= new RoutedEventHandler(this.OnEditorSelectionChanged);

				member = null;
			}
		}

		private void OnEditorGotFocus(object sender, RoutedEventArgs e)
		{
		}

		private void OnEditorLostFocus(object sender, RoutedEventArgs e)
		{
		}

		/// <summary>
		/// Focus moving into the formula bar starts editing through OnFormulaBarGotFocus. If
		/// editing had not already begun and still has not, focus is refused; otherwise the formula
		/// bar selection is copied to the new in-place editor.
		/// </summary>
		private void OnEditorPreviewGotKeyboardFocus(object sender, KeyboardFocusChangedEventArgs e)
		{
			if (this.IsFormularBarTextBox(e.NewFocus) == true)
			{
				bool wasInEditMode = this.Spreadsheet.IsInEditMode;

				this.OnFormulaBarGotFocus();

				if (wasInEditMode == false)
				{
					// Entering edit mode may have been cancelled, in which case the focus change is stopped.
					if (this.Spreadsheet.IsInEditMode == false)
					{
						e.Handled = true;
						return;
					}

					this.InitializeSelectionFromFormulaBar(true);
				}
			}
		}

		/// <summary>
		/// Focus moving between the two editors is ignored. Otherwise, while editing, when both
		/// focus targets exist and the new one is in the same focus scope as the old one and is
		/// neither editor, editing ends and the active cell is updated.
		/// </summary>
		private void OnEditorPreviewLostKeyboardFocus(object sender, KeyboardFocusChangedEventArgs e)
		{
			SpreadsheetCellEditorBase oldEditor = e.OldFocus as SpreadsheetCellEditorBase;
			SpreadsheetCellEditorBase newEditor = e.NewFocus as SpreadsheetCellEditorBase;
			if (oldEditor == null || newEditor == null || ((oldEditor == this._formulaBarEditor && newEditor == this._inplaceEditor) ||
				(oldEditor == this._inplaceEditor && newEditor == this._formulaBarEditor)) == false)
			{
				if (this.Spreadsheet.IsInEditMode == true && e.NewFocus is DependencyObject && e.OldFocus is DependencyObject)
				{
					if (newEditor != this._formulaBarEditor && newEditor != this._inplaceEditor)
					{
						// Only end the edit when the old and new focus are in the same focus scope.
						DependencyObject oldFocusScope = FocusManager.GetFocusScope(e.OldFocus as DependencyObject);
						if (FocusManager.GetFocusScope(e.NewFocus as DependencyObject) == oldFocusScope)
						{
							// If the edit cannot end, the handled flag stops focus from leaving
							// the editor.
							if (this.EndEdit(SpreadsheetCellExitModeAction.UpdateActiveCell, false, false, true) == false)
							{
								e.Handled = true;
							}
						}
					}
				}
			}
		}

		/// <summary>
		/// A user selection change in the formula bar is mirrored into the in-place editor and
		/// stored as the snapshot for the next text diff. A selection change in the in-place editor
		/// refreshes the edit mode font.
		/// </summary>
		private void OnEditorSelectionChanged(object sender, RoutedEventArgs e)
		{
			if (this._isUpdatingFormulaTextBox == false && this.IsFormularBarTextBox(sender) == true)
			{
				this.InitializeSelectionFromFormulaBar(false);

				// Save the last selection state so a later text change can be compared against it.
				this.GetRtbSelectionOffsets(this._formulaBarEditor, ref this._lastSelectionStart, ref this._lastSelectionLength);
				return;
			}

			if (sender == this._inplaceEditor)
				this.UpdateEditModeFont();
		}

		/// <summary>
		/// Marks the formula bar for verification when the in-place editor changes. A formula bar
		/// change is diffed against the last snapshot and only the changed range is written into
		/// the in-place editor, which keeps the formatting of the untouched text. In-place changes
		/// then refresh the edit mode font.
		/// </summary>
		private void OnEditorTextChanged(object sender, TextChangedEventArgs e)
		{
			SpreadsheetCellEditorBase editor = e.OriginalSource as SpreadsheetCellEditorBase;

			if (this.Spreadsheet.IsInEditMode == true)
			{
				if (editor.EditorType != SpreadsheetCellEditorType.FormularBarEditor)
				{
					if (this._isUpdatingSheetCellEditor == false)
					{
						this.Spreadsheet.NeedsFormulaBarValueVerification = true;
					}
				}
				else
				{
					if (this._inplaceEditor != null)
					{
						// ignore events that occur as a result of changing the formula bar contents
						if (this._isUpdatingFormulaTextBox == true)
							return;

						// The old flag is restored in finally; while it is set, the in-place
						// TextChanged raised by this patch does not flag verification.
						bool oldIsUpdatingSheetCellEditor = this._isUpdatingSheetCellEditor;
						try
						{
							this._isUpdatingSheetCellEditor = true;

							FlowDocument inplaceEditorDoc = this._inplaceEditor.Document;
							FlowDocument formulaBarDoc = this._formulaBarEditor.Document;
							string newText = this.GetTextFromRange(new TextRange(formulaBarDoc.ContentStart, formulaBarDoc.ContentEnd));

							string oldData = this._lastFormulaText;
							int oldSelectionStart = this._lastSelectionStart;
							int oldSelectionLength = this._lastSelectionLength;

							int currentSelectionStart = 0;
							int currentSelectionLength = 0;
							this.GetRtbSelectionOffsets(this._formulaBarEditor, ref currentSelectionStart, ref currentSelectionLength);

							// The third analyzer reads the new text with the old selection
							// offsets, so the text before the old caret can be compared across the
							// edit.
							TextAnalyzer oldContent = new TextAnalyzer(oldData, oldSelectionStart, oldSelectionLength);
							TextAnalyzer currentContent = new TextAnalyzer(newText, currentSelectionStart, currentSelectionLength);
							TextAnalyzer lastLegitimateContent = new TextAnalyzer(newText, oldSelectionStart, oldSelectionLength);

							// Find the text that has been modified. We're looking for 3 cases - modification
							// of the text in the prefix, modification of the text in the suffix, and 
							// modification of the selected text (which includes deletion of the selected text)
							if (oldContent.SelectionLength == 0 && oldContent.PrefixText != lastLegitimateContent.PrefixText)
							{
								// The text before the caret changed: the new prefix from the
								// formula bar replaces the old prefix in the in-place editor.
								TextRange sourceRange = this.GetTextRange(formulaBarDoc, 0, currentContent.PrefixText.Length);
								TextRange targetRange = this.GetTextRange(inplaceEditorDoc, 0, oldContent.PrefixText.Length);

								this.UpdateInPlaceEditorTextAndFormatting(sourceRange, targetRange);
							}
							else if (oldContent.SelectionLength == 0 && oldContent.SuffixText != currentContent.SuffixText)
							{
								// The text after the caret changed: the new suffix replaces the
								// old suffix range in the in-place editor.
								TextRange sourceRange = this.GetTextRange(formulaBarDoc, currentContent.SuffixOffset, currentContent.SuffixLength);
								TextRange targetRange = this.GetTextRange(inplaceEditorDoc, oldContent.SuffixOffset, oldContent.SuffixLength);

								this.UpdateInPlaceEditorTextAndFormatting(sourceRange, targetRange);
							}
							else
							{
								// The selected text was deleted or replaced.
								TextAnalyzer correctedContents = TextAnalyzer.FromPrefixAndSuffixLength(
									newText, 
									oldContent.PrefixLength,
									oldContent.SuffixLength,
									currentContent.PrefixLength, 
									currentContent.SuffixLength);

								// The changed span in the new text is found from the old and
								// current prefix and suffix lengths, then written over the old
								// selection range.
								TextRange sourceRange = this.GetTextRange(formulaBarDoc, correctedContents.SelectionOffset, correctedContents.SelectionLength);
								TextRange targetRange = this.GetTextRange(inplaceEditorDoc, oldContent.SelectionOffset, oldContent.SelectionLength);

								this.UpdateInPlaceEditorTextAndFormatting(sourceRange, targetRange);
							}

							// Save off the content for the next change.
							this._lastFormulaText = this.GetTextFromRange(new TextRange(formulaBarDoc.ContentStart, formulaBarDoc.ContentEnd));
						}
						finally
						{
							this._isUpdatingSheetCellEditor = oldIsUpdatingSheetCellEditor;
						}
					}
				}
			}

			if (sender == this._inplaceEditor)
				this.UpdateEditModeFont();
		}

		/// <summary>
		/// Reads five font properties from the in-place editor's current selection and from the
		/// range being replaced, replaces that range with the source text, and reapplies each value
		/// from the selection where the two reads differ. The change block groups all of it into
		/// one change.
		/// </summary>
		private void UpdateInPlaceEditorTextAndFormatting(TextRange rangeOfSourceText, TextRange rangeOfTargetText)
		{
			using (this._inplaceEditor.DeclareChangeBlock())
			{
				object fontWeightTarget = this._inplaceEditor.Selection.GetPropertyValue(TextElement.FontWeightProperty);
				object fontWeightSource = rangeOfTargetText.GetPropertyValue(TextElement.FontWeightProperty);

				object fontStyleTarget = this._inplaceEditor.Selection.GetPropertyValue(TextElement.FontStyleProperty);
				object fontStyleSource = rangeOfTargetText.GetPropertyValue(TextElement.FontStyleProperty);

				object fontSizeTarget = this._inplaceEditor.Selection.GetPropertyValue(TextElement.FontSizeProperty);
				object fontSizeSource = rangeOfTargetText.GetPropertyValue(TextElement.FontSizeProperty);

				object fontStretchTarget = this._inplaceEditor.Selection.GetPropertyValue(TextElement.FontStretchProperty);
				object fontStretchSource = rangeOfTargetText.GetPropertyValue(TextElement.FontStretchProperty);

				object fontFamilyTarget = this._inplaceEditor.Selection.GetPropertyValue(TextElement.FontFamilyProperty);
				object fontFamilySource = rangeOfTargetText.GetPropertyValue(TextElement.FontFamilyProperty);

				// Selecting the target range first makes setting Selection.Text replace exactly
				// that range.
				this._inplaceEditor.Selection.Select(rangeOfTargetText.Start, rangeOfTargetText.End);
				this._inplaceEditor.Selection.Text = rangeOfSourceText.Text;

				// restore the original formatting
				if (fontWeightTarget != fontWeightSource)
					this._inplaceEditor.Selection.ApplyPropertyValue(TextElement.FontWeightProperty, fontWeightTarget);

				if (fontStyleTarget != fontStyleSource)
					this._inplaceEditor.Selection.ApplyPropertyValue(TextElement.FontStyleProperty, fontStyleTarget);

				if (fontSizeTarget != fontSizeSource)
					this._inplaceEditor.Selection.ApplyPropertyValue(TextElement.FontSizeProperty, fontSizeTarget);

				if (fontStretchTarget != fontStretchSource)
					this._inplaceEditor.Selection.ApplyPropertyValue(TextElement.FontStretchProperty, fontStretchTarget);

				if (fontFamilyTarget != fontFamilySource)
					this._inplaceEditor.Selection.ApplyPropertyValue(TextElement.FontFamilyProperty, fontFamilyTarget);
			}
		}

		/// <summary>
		/// The first selected run fixes the new style for all runs: with isSuperscript true, a
		/// first run of None or Subscript makes every run Superscript, and a first run already
		/// Superscript makes every run None. Heights are adjusted through AdjustFontHeight only on
		/// runs whose style changes.
		/// </summary>
		private void ToggleSuperSubscript(bool isSuperscript, SpreadsheetCellEditorBase editor)
		{
			// Closure
			FontSuperscriptSubscriptStyle? superSubScript = null;

			Action<IGFormattedTextRun> action = delegate(IGFormattedTextRun run)
			{
				if (superSubScript == null)
				{
					switch (run.TextSettings.SuperSubScript.GetValueOrDefault())
					{
						case FontSuperscriptSubscriptStyle.None:
							superSubScript = isSuperscript
								? FontSuperscriptSubscriptStyle.Superscript
								: FontSuperscriptSubscriptStyle.Subscript;
							break;

						case FontSuperscriptSubscriptStyle.Superscript:
							superSubScript = isSuperscript
								? FontSuperscriptSubscriptStyle.None
								: FontSuperscriptSubscriptStyle.Subscript;
							break;

						case FontSuperscriptSubscriptStyle.Subscript:
							superSubScript = !isSuperscript
								? FontSuperscriptSubscriptStyle.None
								: FontSuperscriptSubscriptStyle.Superscript;
							break;
					}
				}

				FontSuperscriptSubscriptStyle? oldValue = run.TextSettings.SuperSubScript;
				if (superSubScript != oldValue)
				{
					run.TextSettings.SuperSubScript = superSubScript;
					run.TextSettings.Height = AdjustFontHeight(run.TextSettings.Height, oldValue, superSubScript);
				}
			};

			this.ChangeEditorDocument(editor, action);
		}

		/// <summary>
		/// Uniform decorations across the selection are toggled directly on the selection. Mixed
		/// decorations, where GetPropertyValue returns UnsetValue, go through ChangeEditorDocument,
		/// and the first run decides the value for every run.
		/// </summary>
		private void ToggleTextDecorations(SpreadsheetCommandType command, SpreadsheetCellEditorBase editor)
		{
			object textDecorationsValue = editor.Selection.GetPropertyValue(Paragraph.TextDecorationsProperty);
			if (textDecorationsValue == DependencyProperty.UnsetValue)
			{
				// The action may be executed on all the formatted text runs in the selection,
				// so the new value is only resolved once overall.
				Action<IGFormattedTextRun> action;
				if (command == SpreadsheetCommandType.ToggleStrikeThrough)
				{
					bool? strikeThrough = null;
					action = delegate(IGFormattedTextRun run)
					{
						if (strikeThrough == null)
							strikeThrough = run.TextSettings.StrikeThrough == true ? false : true;

						run.TextSettings.StrikeThrough = strikeThrough;
					};
				}
				else
				{
					FontUnderlineStyle? underlineStyle = null;
					action = delegate(IGFormattedTextRun run)
					{
						if (underlineStyle == null)
						{
							underlineStyle = run.TextSettings.UnderlineStyle.GetValueOrDefault();

							if (command == SpreadsheetCommandType.ToggleDoubleUnderline)
								underlineStyle = SpreadsheetUtilities.ToggleDouble(underlineStyle.Value, Spreadsheet.ShouldUseAccountUnderlineForActiveCell());
							else
								underlineStyle = SpreadsheetUtilities.ToggleSingle(underlineStyle.Value, Spreadsheet.ShouldUseAccountUnderlineForActiveCell());
						}

						run.TextSettings.UnderlineStyle = underlineStyle;
					};
				}

				this.ChangeEditorDocument(editor, action);
			}
			else
			{
				// A null read is treated as an empty collection, so the toggle starts from no
				// strikethrough and no underline.
				TextDecorationCollection textDecorations = textDecorationsValue == null
					? new TextDecorationCollection()
					: (TextDecorationCollection)textDecorationsValue;

				bool? strikeThrough;
				FontUnderlineStyle? underlineStyle;
				SpreadsheetUtilities.GetTextDecorationInfo(textDecorations, out strikeThrough, out underlineStyle);

				switch (command)
				{
					case SpreadsheetCommandType.ToggleStrikeThrough:
						strikeThrough = strikeThrough == true ? false : true;
						break;
					case SpreadsheetCommandType.ToggleUnderline:
						underlineStyle = SpreadsheetUtilities.ToggleSingle(underlineStyle.GetValueOrDefault(), Spreadsheet.ShouldUseAccountUnderlineForActiveCell());
						break;
					case SpreadsheetCommandType.ToggleDoubleUnderline:
						underlineStyle = SpreadsheetUtilities.ToggleDouble(underlineStyle.GetValueOrDefault(), Spreadsheet.ShouldUseAccountUnderlineForActiveCell());
						break;
				}

				// Strikethrough and underline are combined into one new collection that replaces
				// the selection's decorations.
				textDecorations = WpfTextUtilities.CreateEditTextDecorations(strikeThrough.Value, underlineStyle.Value);
				editor.Selection.ApplyPropertyValue(Paragraph.TextDecorationsProperty, textDecorations);
			}
		} 

		#endregion  Private Methods

		#region FlowDocumentEditorValue class

		/// <summary>
		/// Wraps an editor's flow document and the edit cell format. The plain text is captured
		/// once when the value is built, while CreateDocument converts the document each time it is
		/// called.
		/// </summary>
		private class FlowDocumentEditorValue : ISpreadsheetEditorValue
		{
			private FlowDocument _document;
			private WorksheetCellFormatData _editCellFormat;
			private string _unformattedText;
			private readonly bool _convertFontSize;

			internal FlowDocumentEditorValue(FlowDocument document, WorksheetCellFormatData editCellFormat, bool convertFontSize)
			{
				this._document = document;
				this._editCellFormat = editCellFormat;
				this._convertFontSize = convertFontSize;

				// Trim off the trailing line break which the document always has.
				string text = new TextRange(document.ContentStart, document.ContentEnd).Text;
				// "abc\r" becomes "abc" and "abc\r\n" also becomes "abc", since a string ending in
				// CRLF does not end in a bare CR.
				if (text.EndsWith("\r"))
					text = text.Substring(0, text.Length - 1);
				else if (text.EndsWith("\r\n"))
					text = text.Substring(0, text.Length - 2);

				this._unformattedText = text;
			}

			public IGFormattedTextDocument CreateDocument()
			{
				// Passing null copies the document-level settings only when the text has
				// non-default settings.
				IGFormattedTextDocument document = WpfSpreadsheetCellEditManager.CreateFormattedTextDocument(this._document, this._editCellFormat, null);

				if (this._convertFontSize)
				{
					document.ForEachSettings(delegate(IGFormattedTextSettings settings)
					{
						if (settings.Height.HasValue == false)
							return;

						// Each height is multiplied by 15, and super/subscript heights are also
						// divided by 0.66: 11 becomes 165, and as subscript 165 / 0.66 = 250.
						double height = settings.Height.Value * 15;

						if (settings.SuperSubScript == FontSuperscriptSubscriptStyle.Subscript ||
							settings.SuperSubScript == FontSuperscriptSubscriptStyle.Superscript)
						{
							height /= 0.66;
						}

						settings.Height = height;
					});
				}

				return document;
			}

			public string UnformattedText
			{
				get { return this._unformattedText; }
			}

			public WorksheetCellFormatData EditCellFormat
			{
				get { return this._editCellFormat; }
			}
		}

		#endregion FlowDocumentEditorValue class
	}
}
