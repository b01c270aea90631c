/*
 * Serves as the formula bar's cell editor: it reports the formula bar editor type and sends the
 * standard editing and clipboard commands to the spreadsheet's cell edit manager. The static
 * constructor registers one class-level command binding per listed command, so every instance
 * forwards them. MeasureOverride sets up the embedded ScrollViewer once it appears in the visual
 * tree.
 */
namespace Infragistics.Controls.Grids.Primitives {
public class FormulaBarTextEditorControl : SpreadsheetCellEditorBase
{
    private bool _embeddedScrollViewerInitializationComplete;
    
    static FormulaBarTextEditorControl()
    {
        // Execution is forwarded to the in-place editor through CellEditManager. The command
        // counts as handled only when the manager reports it handled, and nothing happens without
        // a spreadsheet.
        System.Windows.Input.ExecutedRoutedEventHandler executedHandler = (object o, System.Windows.Input.ExecutedRoutedEventArgs e) =>
        {
            FormulaBarTextEditorControl editor = (FormulaBarTextEditorControl)o;
            if (editor.Spreadsheet != null)
            {
                e.Handled = editor.Spreadsheet.CellEditManager.ExecuteCommandOnInPlaceEditor(e.Command, e.Parameter);
            }
        };
        // The can-execute query is always marked handled, so it stops at this control. Without a
        // spreadsheet, CanExecute keeps its default value.
        System.Windows.Input.CanExecuteRoutedEventHandler canExecuteHandler = (object o, System.Windows.Input.CanExecuteRoutedEventArgs e) =>
        {
            FormulaBarTextEditorControl editor = (FormulaBarTextEditorControl)o;
            if (editor.Spreadsheet != null)
            {
                e.CanExecute = editor.Spreadsheet.CellEditManager.CanExecuteCommandOnInPlaceEditor(e.Command, e.Parameter);
            }
            e.Handled = true;
        };
        // The formatting, insert-mode, clipboard and undo/redo commands that this editor routes to
        // the spreadsheet rather than handling locally.
        System.Windows.Input.RoutedUICommand[] commands = new System.Windows.Input.RoutedUICommand[]
        {
            System.Windows.Documents.EditingCommands.AlignCenter,
            System.Windows.Documents.EditingCommands.AlignJustify,
            System.Windows.Documents.EditingCommands.AlignLeft,
            System.Windows.Documents.EditingCommands.AlignRight,
            System.Windows.Documents.EditingCommands.DecreaseFontSize,
            System.Windows.Documents.EditingCommands.DecreaseIndentation,
            System.Windows.Documents.EditingCommands.IncreaseFontSize,
            System.Windows.Documents.EditingCommands.IncreaseIndentation,
            System.Windows.Documents.EditingCommands.ToggleBold,
            System.Windows.Documents.EditingCommands.ToggleBullets,
            System.Windows.Documents.EditingCommands.ToggleInsert,
            System.Windows.Documents.EditingCommands.ToggleItalic,
            System.Windows.Documents.EditingCommands.ToggleNumbering,
            System.Windows.Documents.EditingCommands.ToggleSubscript,
            System.Windows.Documents.EditingCommands.ToggleSuperscript,
            System.Windows.Documents.EditingCommands.ToggleUnderline,
            System.Windows.Input.ApplicationCommands.Copy,
            System.Windows.Input.ApplicationCommands.Cut,
            System.Windows.Input.ApplicationCommands.Paste,
            System.Windows.Input.ApplicationCommands.Redo,
            System.Windows.Input.ApplicationCommands.Undo
        };
        foreach (System.Windows.Input.RoutedUICommand command in commands)
        {
            // Class command bindings apply to every FormulaBarTextEditorControl and share the same
            // two handlers.
            System.Windows.Input.CommandManager.RegisterClassCommandBinding(typeof(FormulaBarTextEditorControl), new System.Windows.Input.CommandBinding(command, executedHandler, canExecuteHandler));
        }
    }
    
    public FormulaBarTextEditorControl() : 
            base()
    {
    }
    
    internal override Infragistics.Controls.Grids.Core.SpreadsheetCellEditorType EditorType
    {
        get
        {
            return Infragistics.Controls.Grids.Core.SpreadsheetCellEditorType.FormularBarEditor;
        }
    }
    
    protected override System.Windows.Size MeasureOverride(System.Windows.Size constraint)
    {
        // The first ScrollViewer found gets horizontal scrolling disabled and a vertical scroll
        // bar shown only when needed. The flag is set only after one is found, so the search
        // repeats until the template produces it.
        if (!_embeddedScrollViewerInitializationComplete)
        {
            System.Windows.Controls.ScrollViewer scrollViewer = PresentationUtilities.GetVisualDescendant<System.Windows.Controls.ScrollViewer>(this, null, null);
            if (scrollViewer != null)
            {
                scrollViewer.HorizontalScrollBarVisibility = System.Windows.Controls.ScrollBarVisibility.Disabled;
                scrollViewer.VerticalScrollBarVisibility = System.Windows.Controls.ScrollBarVisibility.Auto;
                _embeddedScrollViewerInitializationComplete = true;
            }
        }
        return base.MeasureOverride(constraint);
    }
}
}
