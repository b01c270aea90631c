using System.Windows;
using System.Windows.Controls;
using Infragistics.Controls.Grids.Core;
using Infragistics.Controls.Primitives;

namespace Infragistics.Controls.Grids.Primitives
{
	/// <summary>
	/// Represents a button located at the intersection of <see cref="SpreadsheetPaneSplitter"/> thumbs.
	/// </summary>
	public class SpreadsheetPaneSplitterIntersection : Control
	{
		static SpreadsheetPaneSplitterIntersection()
		{
			// Override the default style key.
			FrameworkElement.DefaultStyleKeyProperty.OverrideMetadata(typeof(SpreadsheetPaneSplitterIntersection), new FrameworkPropertyMetadata(typeof(SpreadsheetPaneSplitterIntersection)));

			FocusVisualStyleProperty.OverrideMetadata(typeof(SpreadsheetPaneSplitterIntersection), new FrameworkPropertyMetadata(SpreadsheetUtilities.CreateEmptyStyle()));
		}

		/// <summary>
		/// Creates and initializes a new <see cref="SpreadsheetPaneSplitterIntersection"/>.
		/// </summary>
		public SpreadsheetPaneSplitterIntersection()
		{
			// This element always shows the intersection cursor, so the cursor is set once here
			// and never changes.
			this._cursorHelper = new CustomCursorHelper(this, true);

			SpreadsheetCursorManager.InitializeCursorHelper(SpreadsheetCursor.ResizePaneSplitIntersection, this._cursorHelper);
        }

        #region Private Members

        #region Members
        CustomCursorHelper _cursorHelper;
		#endregion //Members

		#endregion //Private Members
	}
}
