using System;
using System.Collections.Generic;
using System.Linq;
using System.Reflection;
using System.Runtime.CompilerServices;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Controls.Primitives;
using System.Windows.Documents;
using System.Windows.Input;
using Infragistics.Controls.Grids.Core;

namespace Infragistics.Controls.Grids.Primitives
{
	/// <summary>
	/// Rich text box used as a single-cell editor. While the owning spreadsheet is not in edit
	/// mode, arrows, undo, redo and mapped commands go to the spreadsheet, and typed text starts
	/// editing. Formatting gestures are blocked and copied data carries no rich-text formats.
	/// </summary>
	public abstract class SpreadsheetCellEditorBase : System.Windows.Controls.RichTextBox
	{
		#region Constructors
		internal SpreadsheetCellEditorBase()
		{
			// Plain Enter never inserts a paragraph. Only Alt+Enter in edit mode turns this on
			// briefly to add a line break.
			this.AcceptsReturn = false;

			// Zero paragraph margins keep multi-line cell text as tight as in the cell itself.
			Style paragraphStyle = new Style( typeof( Paragraph ) );
			paragraphStyle.Setters.Add( new Setter( Paragraph.MarginProperty, new Thickness( 0 ) ) );
			paragraphStyle.Seal();
			this.Resources.Add( typeof( Paragraph ), paragraphStyle );

			// Registered with handledEventsToo so the count drops even when a handler marked the
			// key handled. This pairs with the class handler that increments it, so the count
			// returns to zero after each key.
			this.AddHandler( UIElement.KeyDownEvent, (KeyEventHandler)delegate( object sender, KeyEventArgs e )
				{
					_inKeyDownCount--;
				}, true );
		}
		#endregion //Constructors

		#region Base class overrides

		#region IsInactiveSelectionHighlightEnabled

		/// <summary>
		/// Looked up by reflection in the static constructor. It stays null when TextBoxBase has no
		/// such public static field, so every use checks for null.
		/// </summary>
		private static readonly DependencyProperty _isInactiveSelectionHighlightEnabledProperty;

		#endregion //IsInactiveSelectionHighlightEnabled

		#region OnContextMenuOpening
		/// <summary>
		/// Called when the <see cref="UIElement.ContextMenu"/> is about to open.
		/// </summary>
		/// <param name="e"></param>
		protected override void OnContextMenuOpening( ContextMenuEventArgs e )
		{
			// Outside edit mode the menu is suppressed, and the base menu is not shown either.
			// With no spreadsheet ancestor the base behaviour applies.
			XamSpreadsheet spreadsheet = this.GetVisualAncestor<XamSpreadsheet>();

			if ( spreadsheet != null )
			{
				if ( !spreadsheet.IsInEditMode )
					return;

				if ( spreadsheet.ShowContextMenu( this, e ) )
				{
					e.Handled = true;
					return;
				}
			}
			base.OnContextMenuOpening( e );
		}
		#endregion //OnContextMenuOpening

		#region OnKeyDown
		/// <summary>
		/// Called when a key is pressed.
		/// </summary>
		/// <param name="e"></param>
		protected override void OnKeyDown( KeyEventArgs e )
		{
			Key key = e.GetKey();
			// A null Spreadsheet counts as not in edit mode.
			bool isInEditMode = this.Spreadsheet != null && this.Spreadsheet.IsInEditMode;

			switch ( key )
			{
				case Key.Enter:
					ModifierKeys modKeys = PresentationUtilities.GetCurrentModifierKeys();
					// Alt+Enter breaks the line within the cell editor
					if ( isInEditMode &&  modKeys == ModifierKeys.Alt )
					{
						// set AcceptsReturn flag so that newlines are supported
						this.AcceptsReturn = true;

						// The command runs while AcceptsReturn is true. Restoring it afterwards
						// keeps a plain Enter from adding lines.
						EditingCommands.EnterParagraphBreak.Execute( null, this );

						// Restore the flag back to its original state
						this.AcceptsReturn = false;

						e.Handled = true;
					}

					break;

				case Key.Up:
				case Key.Down:
				case Key.Left:
				case Key.Right:

					// Let the spreadsheet handle the key when arrow navigation is disabled
					// or when we are not in edit mode
					if ( (this.DisableArrowNavigation || !isInEditMode) && this.Spreadsheet != null )
					{
						this.Spreadsheet.ProcessKeyDown( e );

						return;
					}
					break;
			}

			// In edit mode the base handler is skipped, so only the command and input bindings act
			// on the key.
			if ( !isInEditMode && !e.Handled )
				base.OnKeyDown( e );
		}
		#endregion //OnKeyDown

		#region OnPreviewKeyDown

		/// <summary>
		/// Invoked before <see cref="KeyDown"/> is raised.
		/// </summary>
		/// <param name="e">Event arguments.</param>
		protected override void OnPreviewKeyDown( KeyEventArgs e )
		{
			var spreadsheet = this.Spreadsheet;

			// If the mouse is captured by the spreadsheet control
			// then this is most likely a left mouse button press which
			// means that we should cancel the key out
			if ( spreadsheet != null && spreadsheet.Implementation.MouseOperationWithCapture != null )
			{
				e.Handled = true;
				return;
			}

			// IME input arrives as ImeProcessed instead of text, so editing must start here. If
			// BeginEdit refuses, the key is swallowed. Otherwise everything is selected so the
			// composed text replaces the old content.
			if ( spreadsheet != null && !spreadsheet.IsInEditMode && e.Key == Key.ImeProcessed )
			{
				if ( !spreadsheet.CellEditManager.BeginEdit( spreadsheet.ActiveCell.Implementation, true, null, false, false ) )
				{
					e.Handled = true;
				}
				else
				{
					this.SelectAll();
				}
			}

			base.OnPreviewKeyDown( e );
		}

		#endregion //OnPreviewKeyDown

		#region OnTextInput

		protected override void OnTextInput( TextCompositionEventArgs e )
		{
			var spreadsheet = this.Spreadsheet;

			// Empty text, CR, LF or a single control character never starts editing. The checks
			// run before BeginEdit, so BeginEdit is only tried for printable input.
			if ( spreadsheet != null && ! spreadsheet.IsInEditMode )
			{
				// Check for empty strings as well as CR, LF and control chars
				if (string.IsNullOrEmpty(e.Text) ||
					 "\r\n".Contains(e.Text) ||
					 (e.Text.Length == 1 && char.IsControl(e.Text[0])) ||
					 !spreadsheet.CellEditManager.BeginEdit( spreadsheet.ActiveCell.Implementation, true, null, false, false) )
				{
					e.Handled = true;
				}
				else
				{
					this.SelectAll();
				}
			}

			base.OnTextInput( e );
		}

		#endregion //OnTextInput

		#endregion //Base class overrides

		#region Members
		private XamSpreadsheet _spreadsheet;
		private bool _isContextMenuShown;
		/// <summary>
		/// Number of key-down events now in progress for this editor. While it is above zero, the
		/// class CanExecute handler maps no command to the spreadsheet.
		/// </summary>
		private int _inKeyDownCount;

		#region Arrow navigation

		internal bool DisableArrowNavigation { get; set; }

		#endregion //Arrow navigation

		#region Context menu

		/// <summary>
		/// Setting this to true pins SelectionBrush as a local value and enables inactive
		/// highlighting where supported. Setting it to false clears both. Repeating the same value
		/// does nothing.
		/// </summary>
		internal bool IsContextMenuShown
		{
			get { return _isContextMenuShown;}
			set
			{
				if ( value != _isContextMenuShown )
				{
					_isContextMenuShown = value;

					// Preserve the selection highlight while the context menu is shown since
					// the focus moving away from this element would otherwise change it.
					if ( value )
					{
						// Copies the current effective brush into a local value, so focus changes
						// while the menu is open cannot restyle the selection.
						SetValue(TextBoxBase.SelectionBrushProperty, this.SelectionBrush);

						if (_isInactiveSelectionHighlightEnabledProperty != null)
						{
							SetValue(_isInactiveSelectionHighlightEnabledProperty, KnownBoxes.TrueBox);
						}
					}
					else
					{
						this.ClearValue(TextBoxBase.SelectionBrushProperty);
						if (_isInactiveSelectionHighlightEnabledProperty != null)
						{
							ClearValue(_isInactiveSelectionHighlightEnabledProperty);
						}
					}
				}
			} 
		}

		#endregion //Context menu	

		#region EditorType

		internal abstract SpreadsheetCellEditorType EditorType { get; }

		#endregion //EditorType
    
		#region Spreadsheet

		/// <summary>
		/// Gets/sets the spreadsheet
		/// </summary>
		internal XamSpreadsheet Spreadsheet
		{
			get { return _spreadsheet; }
			set
			{
				// Disconnects the old spreadsheet before connecting the new one, so the editor is
				// never registered with two managers at once.
				if ( _spreadsheet != value )
				{
					if ( _spreadsheet != null )
						_spreadsheet.CellEditManager.OnEditorDisconnected( this );

					_spreadsheet = value;

					if ( _spreadsheet != null )
						_spreadsheet.CellEditManager.OnEditorConnected( this );
				}
			}
		}
		#endregion //Spreadsheet

		#region Command handling

		/// <summary>
		/// Class handlers and bindings apply to every instance and all subclasses. They are
		/// registered once here.
		/// </summary>
		static SpreadsheetCellEditorBase()
		{
			// Register the cell editor command handler (CanExecute only) for the arrow key commands
			RegisterArrowCommandHandler(typeof(SpreadsheetCellEditorBase), OnCanExecuteArrowCommand);

			// Disable the edit commands keys in the actual control itself, but be sure to handle them
			DisableEditCommandKeys();

			// Get the IsInactiveSelectionHighlightEnabledProperty field of TextBoxBase, if it exists.
			FieldInfo isInactiveSelectionHighlightEnabledInfo = typeof(TextBoxBase).GetField("IsInactiveSelectionHighlightEnabledProperty");
			if (null != isInactiveSelectionHighlightEnabledInfo)
			{
				_isInactiveSelectionHighlightEnabledProperty = isInactiveSelectionHighlightEnabledInfo.GetValue(null) as DependencyProperty;
			}

			// Handle the text being packaged which could result in a styles string being placed in the text box
			EventManager.RegisterClassHandler(typeof(SpreadsheetCellEditorBase), DataObject.SettingDataEvent, new DataObjectSettingDataEventHandler( (s, e) =>
				{
					// Canceling the rich formats leaves only plain formats in copied or dragged
					// data.
					if ( e.Format == DataFormats.Rtf ||
						e.Format == DataFormats.Xaml ||
						e.Format == DataFormats.XamlPackage )
					{
						e.CancelCommand();
						e.Handled = true;
					}
				} ) );

			// Handle the unicode text if available
			EventManager.RegisterClassHandler(typeof(SpreadsheetCellEditorBase), DataObject.PastingEvent, new DataObjectPastingEventHandler((s, e) =>
				{
					// Pasting uses Unicode text whenever it is present, so formatted content is
					// never inserted.
					if (e.DataObject.GetDataPresent(DataFormats.UnicodeText))
						e.FormatToApply = DataFormats.UnicodeText;
				}));

			// Handle the text input start event to call the spreadsheet.BeginEdit
			EventManager.RegisterClassHandler(typeof(SpreadsheetCellEditorBase), TextCompositionManager.TextInputStartEvent, new TextCompositionEventHandler((o, e) =>
				{
					SpreadsheetCellEditorBase editor = (SpreadsheetCellEditorBase)o;
					XamSpreadsheet spreadsheet = editor.Spreadsheet;

					// Nothing happens when editing is already on or a mouse operation holds
					// capture.
					if (spreadsheet == null || spreadsheet.IsInEditMode || spreadsheet.Implementation.MouseOperationWithCapture != null)
						return;

					// if this is a character and not a function key then begin edit if the current cell is editable
					// We want the ctrl keys to be able to excercise keyboard accellerators
					// if the event text was not set check the Control modifier
					if (string.IsNullOrEmpty(e.Text))
					{
						// With no text, Ctrl or Shift means a keyboard accelerator, so editing is
						// not started.
						if ( PresentationUtilities.IsModifierPressed( ModifierKeys.Control, ModifierKeys.Shift ) )
							return;
					}
					else if (e.Text.Length == 1)
					{
						char c = e.Text[0];

						// Enter and Escape never start editing.
						if (c == '\r' || c == '\x1b')
							return;
					}

					bool prefereCurrentActiveCell = XamSpreadsheet.ShouldEnterEditModeFromTextInputStart();

					if (!spreadsheet.CellEditManager.BeginEdit(spreadsheet.ActiveCell.Implementation, true, null, false, prefereCurrentActiveCell ))
					{
						// if BeginEdit failed then cancel the event so we don't send a char to the rich text box
						e.Handled = true;
					}
					else
					{
						// if the text input start is meant to begin edit, we want to select all in the RTB so that i gets replaced
						// by the character typed
						if ( !prefereCurrentActiveCell )
							editor.SelectAll();
					}
			} ) );

			// Count the key downs in progress so that commands queried while a key
			// is being processed are not mapped to the spreadsheet.
			EventManager.RegisterClassHandler(typeof(SpreadsheetCellEditorBase), UIElement.KeyDownEvent, new KeyEventHandler((o, e) =>
				{

					((SpreadsheetCellEditorBase)o)._inKeyDownCount++;
				} ), true );

			// If the cell editor is not the Spreadsheet in edit mode then process the command directly
			// now.  Otherwise the Spreadsheet will process the command when it gets routed to it.
			EventManager.RegisterClassHandler(typeof(SpreadsheetCellEditorBase), CommandManager.CanExecuteEvent, new CanExecuteRoutedEventHandler((o, e) =>
				{
					SpreadsheetCellEditorBase editor = o as SpreadsheetCellEditorBase;

					// If the Spreadsheet isn't in edit mode (i.e. it will handle the command), then
					// process it now.
					XamSpreadsheet spreadsheet = editor.Spreadsheet;
					if (spreadsheet != null && !spreadsheet.IsInEditMode)
					{
						// During a key down, CanExecute reports false but keeps routing. This lets
						// the key reach the spreadsheet instead of the editor claiming the
						// command.
						SpreadsheetCommandType? commandType = editor._inKeyDownCount > 0
							? null
							: XamSpreadsheet.GetMappedCommand(e.Command as RoutedCommand);

						// An unmapped command reports false while routing continues on to
						// ancestors.
						e.CanExecute = commandType != null && spreadsheet.Implementation.CanExecuteCommand(commandType.Value, e.Parameter, false);
						e.ContinueRouting = true;
						e.Handled = true;
					}
				}));

			// If the cell editor is not the Spreadsheet in edit mode then process the command directly
			// now.  Otherwise the Spreadsheet will process the command when it gets routed to it.
			EventManager.RegisterClassHandler(typeof(SpreadsheetCellEditorBase), CommandManager.ExecutedEvent, new ExecutedRoutedEventHandler((o, e) =>
				{
					SpreadsheetCellEditorBase editor = o as SpreadsheetCellEditorBase;

					// If the Spreadsheet isn't in edit mode (i.e. it will handle the command), then
					// process it now.
					XamSpreadsheet spreadsheet = editor.Spreadsheet;
					if (spreadsheet != null && !spreadsheet.IsInEditMode)
					{
						// Only mapped commands are handled here. Unmapped ones continue routing as
						// usual.
						SpreadsheetCommandType? commandType = XamSpreadsheet.GetMappedCommand(e.Command as RoutedCommand);
						if (commandType != null)
						{
							spreadsheet.Implementation.ExecuteCommand(commandType.Value, e.Parameter, editor);
							e.Handled = true;
						}
					}
					else
					{
						// If the command is paste then allow the accept return property to be
						// set to true
						if (e.Command as RoutedCommand == ApplicationCommands.Paste)
						{
							try
							{
								e.Handled = true;
								editor.SetCurrentValue(TextBoxBase.AcceptsReturnProperty, KnownBoxes.TrueBox);
								editor.Paste();
							}
							finally
							{
								editor.InvalidateProperty(TextBoxBase.AcceptsReturnProperty);
							}
						}
					}
				}));

			// Cell editor command bindings - Undo
			CommandBinding undoBinding = new CommandBinding( ApplicationCommands.Undo, 
				new ExecutedRoutedEventHandler((o, e) =>
					{
						SpreadsheetCellEditorBase cellEditor = o as SpreadsheetCellEditorBase;

						// If the Spreadsheet isn't in edit mode (i.e. it will handle the command), then
						// process it now.  Otherwise, do this in the context of the cell editor.
						XamSpreadsheet spreadsheet = cellEditor.Spreadsheet;
						// With no spreadsheet, or in edit mode, undo acts on the editor's own text
						// history. Otherwise it goes to the spreadsheet.
						if (spreadsheet == null || spreadsheet.IsInEditMode)
						{
							cellEditor.Undo();
						}
						else
						{
							spreadsheet.Implementation.ExecuteCommand(SpreadsheetCommandType.Undo, e.Parameter, cellEditor);
						}
						e.Handled = true;
					}),
				new CanExecuteRoutedEventHandler((o, e) =>
					{
						XamSpreadsheet spreadsheet = (o as SpreadsheetCellEditorBase).Spreadsheet;
						if (spreadsheet == null || spreadsheet.IsInEditMode)
						{
							e.CanExecute = ((SpreadsheetCellEditorBase)o).CanUndo;
						}
						else
						{
							e.CanExecute = spreadsheet.Implementation.CanExecuteCommand(SpreadsheetCommandType.Undo, e.Parameter, false);
						}
						e.Handled = true;
					}));

			// Cell editor command bindings - Redo
			CommandBinding redoBinding = new CommandBinding(ApplicationCommands.Redo, 
				new ExecutedRoutedEventHandler((o, e) =>
					{
						SpreadsheetCellEditorBase cellEditor = o as SpreadsheetCellEditorBase;

						// If the Spreadsheet isn't in edit mode (i.e. it will handle the command), then
						// process it now.  Otherwise, do this in the context of the cell editor.
						XamSpreadsheet spreadsheet = cellEditor.Spreadsheet;
						// Same routing as Undo: the editor's own history when there is no
						// spreadsheet or in edit mode, otherwise the spreadsheet.
						if (spreadsheet == null || spreadsheet.IsInEditMode)
						{
							cellEditor.Redo();
						}
						else
						{
							spreadsheet.Implementation.ExecuteCommand(SpreadsheetCommandType.Redo, e.Parameter, cellEditor);
						}
						e.Handled = true;
					}),
				new CanExecuteRoutedEventHandler((o, e) =>
					{
						XamSpreadsheet spreadsheet = (o as SpreadsheetCellEditorBase).Spreadsheet;
						if (spreadsheet == null || spreadsheet.IsInEditMode)
						{
							e.CanExecute = ((SpreadsheetCellEditorBase)o).CanRedo;
						}
						else
						{
							e.CanExecute = spreadsheet.Implementation.CanExecuteCommand(SpreadsheetCommandType.Redo, e.Parameter, false);
						}
						e.Handled = true;
					}));

			CommandManager.RegisterClassCommandBinding(typeof(SpreadsheetCellEditorBase), undoBinding);
			CommandManager.RegisterClassCommandBinding(typeof(SpreadsheetCellEditorBase), redoBinding);
		}

		#region DisableEditCommandKeys

		/// <summary>
		/// By registering class command bindings to ApplicationCommands.NotACommand, the RichTextBox's
		/// command binding for those commands is disabled.
		/// </summary>
		private static void DisableEditCommandKeys()
		{
			// Type: EditingCommands - bold, bullets, italic, numbering, subscript, superscript, increase
			// indentation, decrease indentation, increase font size, decrease font size, align center,
			// align justify, align left, align right
			RoutedUICommand[] commandsToDisable = new RoutedUICommand[]
			{
				EditingCommands.ToggleBold,
				EditingCommands.ToggleBullets,
				EditingCommands.ToggleItalic,
				EditingCommands.ToggleNumbering,
				EditingCommands.ToggleSubscript,
				EditingCommands.ToggleSuperscript,
				EditingCommands.IncreaseIndentation,
				EditingCommands.DecreaseIndentation,
				EditingCommands.IncreaseFontSize,
				EditingCommands.DecreaseFontSize,
				EditingCommands.AlignCenter,
				EditingCommands.AlignJustify,
				EditingCommands.AlignLeft,
				EditingCommands.AlignRight,
			};

			// Binding each formatting gesture to NotACommand takes priority over the RichTextBox's
			// class bindings, so the gesture does nothing.
			foreach (RoutedUICommand command in commandsToDisable)
				foreach (InputGesture gesture in command.InputGestures)
					CommandManager.RegisterClassInputBinding(typeof(SpreadsheetCellEditorBase), new InputBinding(ApplicationCommands.NotACommand, gesture));

			// Number keys 0-9 with the Ctrl modifier
			Key[] numbersToDisable = new Key[] { Key.D0, Key.D1, Key.D2, Key.D3, Key.D4, Key.D5, Key.D6, Key.D7, Key.D8, Key.D9 };

			// Ctrl+0 through Ctrl+9 are also neutralized in the editor.
			foreach (Key number in numbersToDisable)
			{
				KeyGesture numberGesture = new KeyGesture(number, ModifierKeys.Control);
				InputBinding inputBinding = new InputBinding(ApplicationCommands.NotACommand, numberGesture);
				CommandManager.RegisterClassInputBinding(typeof(SpreadsheetCellEditorBase), inputBinding);
			}

			// Tab key
			KeyGesture tabGesture = new KeyGesture(Key.Tab, ModifierKeys.None);
			// Tab and Shift+Tab never insert a tab or change indentation inside the editor.
			CommandManager.RegisterClassInputBinding(typeof(SpreadsheetCellEditorBase), new InputBinding(ApplicationCommands.NotACommand, tabGesture));

			// Tab key with Shift
			KeyGesture shiftTabGesture = new KeyGesture(Key.Tab, ModifierKeys.Shift);
			CommandManager.RegisterClassInputBinding(typeof(SpreadsheetCellEditorBase), new InputBinding(ApplicationCommands.NotACommand, shiftTabGesture));
		}

		#endregion //DisableEditCommandKeys

		#region GetInternalRoutedCommands
		/// <summary>
		/// Kept out of inlining so that a failure to resolve these members surfaces inside the
		/// caller's try block.
		/// </summary>
		[MethodImpl(MethodImplOptions.NoInlining)]
		private static RoutedCommand[] GetInternalRoutedCommands()
		{
			//Get routed commands that are internal and return them so that we whitelist them
			var list = new List<RoutedCommand>();

			// These commands are internal so we need to get them through reflection.
			var routedCommands =
				from p in typeof (EditingCommands).GetProperties(BindingFlags.Static | BindingFlags.NonPublic)
				where typeof (RoutedCommand).IsAssignableFrom(p.PropertyType)
				select p;

			foreach (var propInfo in routedCommands)
			{
				switch (propInfo.Name)
				{
					case "Space":
					case "ShiftSpace":
					case "SelectToColumnStart":
					case "SelectToColumnEnd":
					case "MoveToColumnStart":
					case "MoveToColumnEnd":
					case "MoveToWindowTop":
					case "SelectToWindowTop":
					case "MoveToWindowBottom":
					case "SelectToWindowBottom":

					case "ResetFormat":
						list.Add(propInfo.GetValue(null, null) as RoutedCommand);
						break;
				}
			}

			return list.ToArray();
		}
		#endregion //GetInternalRoutedCommands

		#region OnCanExecuteArrowCommand

		private static void OnCanExecuteArrowCommand(object sender, CanExecuteRoutedEventArgs e)
		{
			SpreadsheetCellEditorBase editor = sender as SpreadsheetCellEditorBase;

			// If we are not in edit mode we never
			// handle the key because it might be for global navigation.
			if (editor.DisableArrowNavigation ||
				 editor.Spreadsheet != null && !editor.Spreadsheet.IsInEditMode )
			{
				e.CanExecute = false;
				e.ContinueRouting = true;
				e.Handled = true;
			}
		}
		#endregion //OnCanExecuteArrowCommand

		#region RegisterArrowCommandHandler
		private static void RegisterArrowCommandHandler(Type classType, CanExecuteRoutedEventHandler canExecuteHandler)
		{
			RoutedUICommand[] arrowCommands = new RoutedUICommand[]
			{
				EditingCommands.SelectDownByLine,
				EditingCommands.SelectUpByLine,
				EditingCommands.SelectRightByCharacter,
				EditingCommands.SelectLeftByCharacter,
				EditingCommands.SelectDownByParagraph,
				EditingCommands.SelectUpByParagraph,
				EditingCommands.SelectRightByWord,
				EditingCommands.SelectLeftByWord,
				EditingCommands.MoveLeftByCharacter,
				EditingCommands.MoveRightByCharacter,
				EditingCommands.MoveDownByLine,
				EditingCommands.MoveUpByLine,
				EditingCommands.MoveLeftByWord,
				EditingCommands.MoveRightByWord,
				EditingCommands.MoveUpByParagraph,
				EditingCommands.MoveDownByParagraph,
				EditingCommands.MoveToDocumentStart,
				EditingCommands.MoveToLineStart,
				EditingCommands.SelectToDocumentStart,
				EditingCommands.SelectToLineStart,
				EditingCommands.MoveToDocumentEnd,
				EditingCommands.MoveToLineEnd,
				EditingCommands.SelectToDocumentEnd,
				EditingCommands.SelectToLineEnd,
				EditingCommands.MoveDownByPage,
				EditingCommands.MoveUpByPage,
				EditingCommands.SelectDownByPage,
				EditingCommands.SelectUpByPage,
			};

			foreach (RoutedCommand command in arrowCommands)
			{
				CommandManager.RegisterClassCommandBinding(classType, new CommandBinding(command, null, canExecuteHandler));
			}

			// Register the handler for the internal edit commands as well.
			RoutedCommand[] routedCommands = null;
			// If reflection throws, the exception is ignored and only the public arrow commands
			// get the handler.
			try
			{
				// In restricted scenarios, this may fail - however we expect the full trust scenario to get the enumerated members so that
				// we whilelist the relevant commands from the user.
				routedCommands = GetInternalRoutedCommands();
			}
			catch
			{
			}

			// for any of the whitelisted commands, register the handler
			if (null != routedCommands)
			{
				foreach (RoutedCommand routedCommand in routedCommands)
				{
					CommandManager.RegisterClassCommandBinding(classType, new CommandBinding(routedCommand, null, canExecuteHandler));
				}
			}
		}
		#endregion //RegisterArrowCommandHandler

		#endregion //Command handling
		#endregion //Members
	}
}
