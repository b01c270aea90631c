/*
 * Carries a dialog's outcome: a cancel flag, an untyped state object and an error message that
 * defaults to empty, all fixed at construction because the setters are private.
 */
namespace Infragistics.Controls.Grids.Core.Dialogs
{
    internal class SpreadsheetDialogResult
    {
        #region Constructor

        internal SpreadsheetDialogResult(bool canceled, object dialogState, string errorMessage = "")
        {
            this.Canceled = canceled;
            this.DialogState = dialogState;
            this.ErrorMessage = errorMessage;
        }

        #endregion //Constructor

        #region Properties

        internal bool Canceled { get; private set; }
        internal object DialogState { get; private set; }
        internal string ErrorMessage { get; private set; }

        #endregion //Properties
    }
}
