/*
 * Represents a worksheet cell range in one spreadsheet pane as a UI Automation data item. It
 * reports grid position, displayed text and selection state. The parent peer is cast to
 * WorksheetGridAutomationPeer to get the control, workbook and worksheet used for bounds, name and
 * value. Positions come from the pane's column and row scroll regions. Screen bounds use relative
 * offsets scaled by zoom; offscreen state compares the range with the regions' start and end
 * indices; grid row and column are counted from those start indices. Selection calls act on the
 * pane's ActiveSelection.
 */
using System;
using System.Linq;
using Infragistics.Controls.Grids.Core;
using Infragistics.Controls.Grids.Primitives;
using System.Windows.Controls;
using System.Windows;
using System.Windows.Automation.Peers;
using System.Windows.Automation.Provider;
using Infragistics.Documents.Excel;
using Infragistics.Documents.Excel.FormulaUtilities;
using System.Windows.Automation;

namespace Infragistics.AutomationPeers
{
	#region WorksheetCellAutomationPeer Class

	/// <summary>
	/// An automation peer for a worksheet cell.
	/// </summary>
    internal class WorksheetCellAutomationPeer
        : AutomationPeerProxy
          , IGridItemProvider
          , IValueProvider
		  , ISelectionItemProvider
    {
        /// <summary>
        /// Fixed at construction; every position and selection call reads this pane's scroll
        /// regions or active selection.
        /// </summary>
        internal readonly SpreadsheetPane Pane;
        /// <summary>
        /// Bounds and offscreen tests use all four edges of this range, while name and value use
        /// only its first row and column.
        /// </summary>
        internal readonly SpreadsheetCellRange Cell;

        internal WorksheetCellAutomationPeer(SpreadsheetCellRange cell, SpreadsheetPane pane)
        {
            this.Cell = cell;
            this.Pane = pane;
        }

		#region Overrides

		#region GetAutomationControlTypeCore
		/// <summary>
		/// Gets the control type of the owning element.
		/// </summary>
		/// <returns>The value of <see cref="AutomationControlType.DataItem"/>.</returns>
		protected override AutomationControlType GetAutomationControlTypeCore()
		{
			return AutomationControlType.DataItem;
		}
		#endregion //GetAutomationControlTypeCore

		#region GetBoundingRectangleCore

		/// <summary>
		/// Example: at zoom 1.5, a column offset of 100 becomes 150 before conversion to screen
		/// coordinates. Any exception, including a parent that is not a
		/// WorksheetGridAutomationPeer, leaves the result as Rect.Empty.
		/// </summary>
		protected override Rect GetBoundingRectangleCore()
        {
			Rect rect = Rect.Empty;

			try
			{
				double zoomLevel = this.Pane.ColumnScrollRegion.ZoomLevel;

				double left = this.Pane.ColumnScrollRegion.GetRelativeOffset(Cell.FirstColumn, true, true) * zoomLevel;
				double right = this.Pane.ColumnScrollRegion.GetRelativeOffset(Cell.LastColumn, false, true) * zoomLevel;

				double top = this.Pane.RowScrollRegion.GetRelativeOffset(Cell.FirstRow, true, true) * zoomLevel;
				double bottom = this.Pane.RowScrollRegion.GetRelativeOffset(Cell.LastRow, false, true) * zoomLevel;

				// The scaled offsets are converted to screen points against the panel that the
				// grid control returns for this pane.
				Panel panel = (this.GetParent() as WorksheetGridAutomationPeer).Control.GetPanel(this.Pane.ToPublic());

				Point p1 = Infragistics.Windows.Utilities.PointToScreenSafe(panel, new Point(left, top));
				Point p2 = Infragistics.Windows.Utilities.PointToScreenSafe(panel, new Point(right, bottom));

				rect = new Rect(p1, p2);
			}
			catch { }

            return rect;
        }
        #endregion //GetBoundingRectangleCore
    
		#region GetClassNameCore
		/// <summary>
		/// Gets the class name of the owning element.
		/// </summary>
		/// <returns>The string 'WorksheetCell'</returns>
		protected override string GetClassNameCore()
		{
			return "WorksheetCell";
		}
		#endregion //GetClassNameCore

		#region GetNameCore

		protected override string GetNameCore()
		{
			string name = base.GetNameCore();

			if (String.IsNullOrEmpty(name))
			{
				var workbook = (this.GetParent() as WorksheetGridAutomationPeer).Control.Workbook;

				if (workbook != null)
				{
					// Builds the first cell's reference text in the workbook's current format and
					// cell reference mode. Without a workbook, the name falls back to the
					// upper-left cell's ToString.
					name = CellAddress.GetCellReferenceString(Cell.FirstRow, Cell.FirstColumn, workbook.CurrentFormat, true, true, -1, -1, false, workbook.CellReferenceMode);
				}
				else
				{
					name = this.Cell.UpperLeft.ToString();
				}
			}

			return name;
		}

		#endregion //GetNameCore	

		#region GetPattern
		public override object GetPattern(PatternInterface patternInterface)
		{
			switch (patternInterface)
			{
				case PatternInterface.GridItem:
					return this;

				case PatternInterface.Value:
					return this;

				case PatternInterface.SelectionItem:
					return this;
			}
			return base.GetPattern(patternInterface);
		}
		#endregion //GetPattern	
    
		#region GetUnderlyingPeer
		protected override AutomationPeer GetUnderlyingPeer()
		{
			return null;
		}

		#endregion //GetUnderlyingPeer

		#region IsEnabledCore
		/// <summary>
		/// Gets a value that indicates whether the specified UI Automation element is enabled. 
		/// </summary>
		/// <returns>false if the owning control is disabled; otherwise, true if the element is enabled to receive input from the user.</returns>
		/// <remarks>
		/// <para class="body">
		/// For more information on enabled elements, see About Keyboard Input.
		/// </para>
		/// </remarks>
		protected override bool IsEnabledCore()
		{
			// A cell counts as enabled only while it has a parent peer and that parent is enabled.
			// The selection methods check this first.
			var parent = this.GetParent();

			return parent != null && parent.IsEnabled();
		}
		#endregion //IsEnabledCore

		#region IsOffscreenCore
		/// <summary>
		/// Gets a value that indicates whether an element is off the screen. 
		/// </summary>
		/// <returns>true if the element is not on the screen; otherwise, false.</returns>
		protected override bool IsOffscreenCore()
		{
			// The range is offscreen when it lies wholly outside the visible span on either axis.
			// Example: with visible columns 5 to 20, a range over columns 3 to 6 is onscreen,
			// while one over 21 to 22 is offscreen.
			return
				this.Pane.ColumnScrollRegion.EndIndex < Cell.FirstColumn ||
				this.Pane.ColumnScrollRegion.StartIndex > Cell.LastColumn ||
				this.Pane.RowScrollRegion.EndIndex < Cell.FirstRow ||
				this.Pane.RowScrollRegion.StartIndex > Cell.LastRow;
		}
		#endregion //IsOffscreenCore
    
		#endregion //Overrides

		#region IGridItemProvider Members

		int IGridItemProvider.Column
		{
			// Counted from the first visible column: with StartIndex 5, a cell in column 8 reports
			// 3. Row below uses the same rule.
			get { return Cell.FirstColumn - Pane.ColumnScrollRegion.StartIndex; }
		}

		int IGridItemProvider.ColumnSpan
		{
			get { return Cell.Width; }
		}

		IRawElementProviderSimple IGridItemProvider.ContainingGrid
		{
			get
			{
				var parent = this.GetParent();

				if (parent == null)
					return null;

				return this.ProviderFromPeer(parent);
			}
		}

		int IGridItemProvider.Row
		{
			get { return Cell.FirstRow - Pane.RowScrollRegion.StartIndex; }
		}

		int IGridItemProvider.RowSpan
		{
			get { return Cell.Height; }
		}
		#endregion

		#region IValueProvider Members

		bool IValueProvider.IsReadOnly
		{
			get { return false; }
		}

		void IValueProvider.SetValue(string value)
		{
			throw new InvalidOperationException();
		}

		string IValueProvider.Value
		{
			get 
			{
				var worksheet = (this.GetParent() as WorksheetGridAutomationPeer).Worksheet;

				if (worksheet != null)
				{
					// Only the first cell's text is returned, formatted without regard to column
					// width. The value is null when the parent has no worksheet.
					return worksheet.Rows[Cell.FirstRow].GetCellText(Cell.FirstColumn, TextFormatMode.IgnoreCellWidth);
				}

				return null;
			}
		}
		#endregion

		#region ISelectionItemProvider Members

		void ISelectionItemProvider.AddToSelection()
		{
			if (!this.IsEnabled())
			{
				throw new ElementNotEnabledException();
			}

			// Adds this range to the existing active selection rather than replacing it.
			Pane.ActiveSelection.AddCellRange(Cell, true);
		}

		bool ISelectionItemProvider.IsSelected
		{
			// Any overlap counts, so a range only partly inside the active selection reports as
			// selected.
			get { return Pane.ActiveSelection != null && Pane.ActiveSelection.IntersectsWith(Cell); }
		}

		void ISelectionItemProvider.RemoveFromSelection()
		{
			if (!this.IsEnabled())
			{
				throw new ElementNotEnabledException();
			}

			// Once the enabled check passes, removing a single cell is refused with
			// InvalidOperationException.
			throw new InvalidOperationException();
		}

		void ISelectionItemProvider.Select()
		{
			if (!this.IsEnabled())
			{
				throw new ElementNotEnabledException();
			}

			// Unlike AddToSelection, this resets the active selection around this range instead of
			// extending it.
			Pane.ActiveSelection.ResetSelection(Cell, Cell.UpperLeft, true);
		}

		IRawElementProviderSimple ISelectionItemProvider.SelectionContainer
		{
			get
			{
				// The parent peer serves as both the selection container and the containing grid.
				var parent = this.GetParent();

				if (parent == null)
					return null;

				return this.ProviderFromPeer(parent);
			}
		}
		#endregion
	}
	#endregion //WorksheetCellAutomationPeer Class
}
