/*
 * Hands out one fonts service per manager instance, creating it on the first read of FontsService
 * and returning that same object on every later read.
 */
using Infragistics.Controls.Grids.Core.Dialogs;

namespace Infragistics.Controls.Grids.Primitives
{
    internal class SpreadsheetDialogServicesManager: ISpreadsheetDialogServicesManager
    {
        #region Members

        /// <summary>
        /// Stays null until FontsService is first read; only that getter assigns it.
        /// </summary>
        private ISpreadsheetDialogFontsService _dialogFontsService;

        #endregion //Members
        #region Properties


        /// <summary>
        /// Gets the FontsService.
        /// </summary>
        public ISpreadsheetDialogFontsService FontsService
        {
            get
            {
                // On the first read the field is null, so a new service is built and kept for all
                // later reads.
                if ( this._dialogFontsService == null )
                {
                    this._dialogFontsService = new SpreadsheetDialogFontsService();
                }
                return this._dialogFontsService;
            }
        }

        #endregion // Properties
    }
}
