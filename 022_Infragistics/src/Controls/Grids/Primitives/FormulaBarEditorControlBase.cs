using System.Windows.Controls;
using Infragistics.Controls.Grids.Core;

namespace Infragistics.Controls.Grids.Primitives
{
    /// <summary>
    /// Base class for elements that edit the cell content in the <see cref="XamSpreadsheet"/> <see cref="FormulaBarControl"/>.
    /// </summary>
    public abstract class FormulaBarEditorControlBase : Control
    {
        /// <summary>
        /// Both references are set and cleared together by Initialize, and IsConnected needs both
        /// of them.
        /// </summary>
        private FormulaBarControl _formulaBarControl;
        private XamSpreadsheet _spreadsheetControl;

        internal FormulaBarEditorControlBase()
        {

        }

        #region FormulaBarControl

        /// <summary>
        /// Gets the formula bar control to which this instance is associated.
        /// </summary>
        protected FormulaBarControl FormulaBarControl
        {
            get { return _formulaBarControl; }
        }

        #endregion //FormulaBarControl

        #region SpreadsheetControl

        /// <summary>
        /// Gets the <see cref="XamSpreadsheet"/> control to which this instance is associated.
        /// </summary>
        protected XamSpreadsheet SpreadsheetControl
        {
            get { return _spreadsheetControl; }
        }

        #endregion //SpreadsheetControl

        #region IsConnected

        internal bool IsConnected
        {
            get { return _formulaBarControl != null && _spreadsheetControl != null; }
        }

        #endregion //IsConnected

        #region Initialize

        /// <summary>
        /// Called when the element is to be initialized. Derived classes should
        /// call the base method if they override this method.
        /// </summary>
        /// <param name="formulaBarControl">The owner of the element.</param>
        protected internal virtual void Initialize(FormulaBarControl formulaBarControl)
        {
            // Passing the same owner again returns early, so the cached spreadsheet is not
            // refreshed.
            if (_formulaBarControl == formulaBarControl)
            {
                return;
            }

            // The old references are dropped first, so passing null leaves the element
            // disconnected.
            if (_formulaBarControl != null)
            {
                _formulaBarControl = null;
                _spreadsheetControl = null;
            }

            if (formulaBarControl != null)
            {
                _formulaBarControl = formulaBarControl;
                // The spreadsheet is copied at this moment. If the formula bar's spreadsheet is
                // assigned later, this element does not see it until Initialize runs again with a
                // different owner.
                _spreadsheetControl = formulaBarControl.SpreadsheetControl;
            }
        }

        #endregion //Initialize
    }
}
