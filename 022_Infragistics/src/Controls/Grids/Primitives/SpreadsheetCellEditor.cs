/*
 * Edits a XamSpreadsheet cell in place. While the spreadsheet is in edit mode, it routes mapped
 * edit commands and unhandled key presses to the spreadsheet. A static map turns the routed
 * commands from the edit manager's command map back into spreadsheet command types. Class handlers
 * on the preview command events consult that map for every instance.
 */
using System.Collections.Generic;
using System.Windows;
using System.Windows.Input;
using Infragistics.Controls.Editors;
using Infragistics.Controls.Editors.Primitives;
using Infragistics.Controls.Grids.Core;
using Infragistics.Windows.Helpers;

namespace Infragistics.Controls.Grids.Primitives
{
    /// <summary>
    /// Represents the editor used for editing cell content of a <see cref="XamSpreadsheet"/> in the cell itself.
    /// </summary>
    public class SpreadsheetCellEditor : SpreadsheetCellEditorBase
    {
        /// <summary>
        /// Built once in the static constructor and shared by all instances; afterwards it is only
        /// read.
        /// </summary>
        private static Dictionary<ICommand, SpreadsheetCommandType> _redirectedCommands;

        static SpreadsheetCellEditor()
        {
            _redirectedCommands = CreateRedirectedCommands();
            // Class handlers on the preview events run before instance handlers on the editor, and
            // before elements inside it see the event. This lets the spreadsheet claim mapped
            // commands first.
            EventManager.RegisterClassHandler(typeof(SpreadsheetCellEditor), CommandManager.PreviewExecutedEvent, new ExecutedRoutedEventHandler((o, e) => ((SpreadsheetCellEditor)o).OnPreviewExecuteCommand(e)));
            EventManager.RegisterClassHandler(typeof(SpreadsheetCellEditor), CommandManager.PreviewCanExecuteEvent, new CanExecuteRoutedEventHandler((o, e) => ((SpreadsheetCellEditor)o).OnPreviewCanExecuteCommand(e)));
        }

        /// <summary>
        /// Initializes a new instance of the <see cref="SpreadsheetCellEditor"/> class.
        /// </summary>
        public SpreadsheetCellEditor()
        {
        }

        internal override SpreadsheetCellEditorType EditorType
        {
            get { return SpreadsheetCellEditorType.InPlaceEditor; }
        }

        #region OnKeyDown

        protected override void OnKeyDown(KeyEventArgs e)
        {
            base.OnKeyDown(e);

            // Keys the base editor leaves unhandled go to the spreadsheet only during edit mode;
            // otherwise nothing more happens here.
            if (!e.Handled && this.Spreadsheet != null)
            {
                if (this.Spreadsheet.IsInEditMode)
                {
                    this.Spreadsheet.ProcessKeyDown(e);
                    return;
                }
            }
        }

        #endregion //OnKeyDown

        #region OnPreviewCanExecuteCommand

        private static Dictionary<ICommand, SpreadsheetCommandType> CreateRedirectedCommands()
        {
            Dictionary<ICommand, SpreadsheetCommandType> redirectedCommands = new Dictionary<ICommand, SpreadsheetCommandType>();

            // The edit map runs from command type to RoutedCommand, so it is inverted here. If two
            // types share one command, the pair enumerated last overwrites the earlier one.
            foreach (KeyValuePair<Core.SpreadsheetCommandType, System.Windows.Input.RoutedCommand> pair in WpfSpreadsheetCellEditManager.CreateEditCommandMap())
                redirectedCommands[pair.Value] = (SpreadsheetCommandType)pair.Key;

            return redirectedCommands;
        }

        private void OnPreviewCanExecuteCommand(CanExecuteRoutedEventArgs e)
        {
            XamSpreadsheet spreadsheet = this.Spreadsheet;

            if (spreadsheet == null || spreadsheet.IsInEditMode == false)
                return;

            SpreadsheetCommandType cellEditCommandType;
            if (!_redirectedCommands.TryGetValue(e.Command, out cellEditCommandType))
                return;

            // When the edit manager delegates this command, the query is left unhandled so routing
            // continues to the normal handlers.
            if (spreadsheet.CellEditManager.IsDelegatingCanExecute((Core.SpreadsheetCommandType)cellEditCommandType))
                return;

            // Otherwise the edit manager decides, and marking the event handled stops the query
            // from going further along the route.
            e.CanExecute = spreadsheet.CellEditManager.CanExecuteCommand((Core.SpreadsheetCommandType)cellEditCommandType);
            e.Handled = true;
        }
        #endregion //OnPreviewCanExecuteCommand

        #region OnPreviewExecuteCommand
        private void OnPreviewExecuteCommand(ExecutedRoutedEventArgs e)
        {
            XamSpreadsheet spreadsheet = this.Spreadsheet;

            if (spreadsheet == null || spreadsheet.IsInEditMode == false)
                return;

            SpreadsheetCommandType cellEditCommandType;
            if (!_redirectedCommands.TryGetValue(e.Command, out cellEditCommandType))
                return;

            if (spreadsheet.CellEditManager.IsDelegatingExecute((Core.SpreadsheetCommandType)cellEditCommandType))
                return;

            // Handled is set only when the implementation returns true, so a command it does not
            // run still reaches the editor's normal handlers.
            if (spreadsheet.Implementation.ExecuteCommand((Core.SpreadsheetCommandType)cellEditCommandType, null, this))
                e.Handled = true;
        }

        #endregion //OnPreviewExecuteCommand
    }
}
