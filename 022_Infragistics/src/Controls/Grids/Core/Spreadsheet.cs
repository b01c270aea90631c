/*
 * The Spreadsheet control turns workbook change notifications and sub-object property changes into
 * bits in _flags, and also provides command helpers for table navigation, paste, merging, cell
 * formatting, hyperlinks and sheet renaming. OnWorkbookChange classifies each ChangeInfo with the
 * static predicates in this file, and OnPrivateSubObjectPropertyChanged and
 * OnUndoManagerPropertyChanged classify their notifications directly. All three call
 * QueueInvalidation, which sets the bits and starts the deferred verification operation through
 * QueueAsyncVerification unless a verification is already running. The editing helpers pass their
 * changes to ExecuteActionWithUndo, each tagged with a SpreadsheetTransactionOperation kind.
 */
using System;
using System.Collections.Generic;
using System.Linq;

namespace Infragistics.Controls.Grids.Core
{
	/// <summary>
	/// Represents an element for Spreadsheet.
	/// </summary>
	partial class Spreadsheet : global::Infragistics.PropertyChangeNotifierExtended, global::System.Runtime.CompilerServices.IWidgetInternalObject
	{
		#region Methods

		#region Static

		#region Private

        /// <summary>
        /// Returns true for change kinds that can change what the active cell shows: value and
        /// format edits, inserted or deleted cells, pivot table loads and expansion, hidden rows or
        /// columns, style and conditional-format collections, table, autofilter and merge changes,
        /// and whole-workbook changes. Every kind not listed returns false. OnWorkbookChange uses
        /// it to queue formula bar and active cell value verification together.
        /// </summary>
        private static bool IsActiveCellValueDirtiedBy(global::Infragistics.Documents.Excel.ChangeInfo changeInfo)
        {
            switch (changeInfo.ChangeType)
            {
                case global::Infragistics.Documents.Excel.ExcelChangeAction.CellFormatChanged:
                case global::Infragistics.Documents.Excel.ExcelChangeAction.CellSetValue:
                case global::Infragistics.Documents.Excel.ExcelChangeAction.WorksheetInsertCells:
                case global::Infragistics.Documents.Excel.ExcelChangeAction.WorksheetDeleteCells:
                case global::Infragistics.Documents.Excel.ExcelChangeAction.RowFormatChanged:
                case global::Infragistics.Documents.Excel.ExcelChangeAction.WorksheetPivotTableLoaded:
                case global::Infragistics.Documents.Excel.ExcelChangeAction.WorksheetPivotTableExpanded:
                case global::Infragistics.Documents.Excel.ExcelChangeAction.WorksheetPivotTableCollapsed:
                case global::Infragistics.Documents.Excel.ExcelChangeAction.WorksheetHideColumnsChanged:
                case global::Infragistics.Documents.Excel.ExcelChangeAction.WorksheetHideRowsChanged:
                case global::Infragistics.Documents.Excel.ExcelChangeAction.WorkbookFormatStyleCollectionItemChanged:
                case global::Infragistics.Documents.Excel.ExcelChangeAction.WorkbookFormatNameCollectionItemChanged:
                case global::Infragistics.Documents.Excel.ExcelChangeAction.ColumnFormatChanged:
                case global::Infragistics.Documents.Excel.ExcelChangeAction.WorkbookFormatDXFChanged:
                case global::Infragistics.Documents.Excel.ExcelChangeAction.WorkbookFormatStyleChangeNotification:
                case global::Infragistics.Documents.Excel.ExcelChangeAction.WorkbookFormatNamedCellStyleChanged:
                case global::Infragistics.Documents.Excel.ExcelChangeAction.WorkbookFormatNamedCellStyleItemIncludedChanged:
                case global::Infragistics.Documents.Excel.ExcelChangeAction.WorkbookFormatCFCollectionItemChanged:
                case global::Infragistics.Documents.Excel.ExcelChangeAction.WorkbookFormatClearIncludedStyleFormat:
                case global::Infragistics.Documents.Excel.ExcelChangeAction.TableColumnChanged:
                case global::Infragistics.Documents.Excel.ExcelChangeAction.TableRemoved:
                case global::Infragistics.Documents.Excel.ExcelChangeAction.WorksheetAddedHyperlink:
                case global::Infragistics.Documents.Excel.ExcelChangeAction.WorksheetAutoFilterAdded:
                case global::Infragistics.Documents.Excel.ExcelChangeAction.WorksheetAutoFilterRemoved:
                case global::Infragistics.Documents.Excel.ExcelChangeAction.WorksheetAutoFilterEnabled:
                case global::Infragistics.Documents.Excel.ExcelChangeAction.WorksheetAutoFilterColumnAdded:
                case global::Infragistics.Documents.Excel.ExcelChangeAction.WorksheetMergedCellsAdded:
                case global::Infragistics.Documents.Excel.ExcelChangeAction.WorksheetMergedCellsRemoved:
                case global::Infragistics.Documents.Excel.ExcelChangeAction.WorksheetRowsInserted:
                case global::Infragistics.Documents.Excel.ExcelChangeAction.WorkbookSheetListChanged:
                case global::Infragistics.Documents.Excel.ExcelChangeAction.CellRangeNumberFormat:
                case global::Infragistics.Documents.Excel.ExcelChangeAction.WorkbookChanged:
                case global::Infragistics.Documents.Excel.ExcelChangeAction.WorkbookFormatNameChanged:
                case global::Infragistics.Documents.Excel.ExcelChangeAction.CellValueChangeDuplicate:
                    return true;
            }

            return false;
        }

        /// <summary>
        /// This is the format-only subset of the kinds above. OnWorkbookChange calls
        /// DirtyActiveSelectionCellFormat when it returns true, and IsFormulaValueDirtiedBy reuses
        /// it.
        /// </summary>
        private static bool IsActiveSelectionCellFormatDirtiedBy(global::Infragistics.Documents.Excel.ChangeInfo changeInfo)
        {
            switch (changeInfo.ChangeType)
            {
                case global::Infragistics.Documents.Excel.ExcelChangeAction.CellFormatChanged:
                case global::Infragistics.Documents.Excel.ExcelChangeAction.RowFormatChanged:
                case global::Infragistics.Documents.Excel.ExcelChangeAction.ColumnFormatChanged:
                case global::Infragistics.Documents.Excel.ExcelChangeAction.WorkbookFormatDXFChanged:
                case global::Infragistics.Documents.Excel.ExcelChangeAction.WorkbookFormatStyleChangeNotification:
                case global::Infragistics.Documents.Excel.ExcelChangeAction.WorkbookFormatNamedCellStyleChanged:
                case global::Infragistics.Documents.Excel.ExcelChangeAction.WorkbookFormatNamedCellStyleItemIncludedChanged:
                case global::Infragistics.Documents.Excel.ExcelChangeAction.WorkbookFormatCFCollectionItemChanged:
                case global::Infragistics.Documents.Excel.ExcelChangeAction.WorkbookFormatClearIncludedStyleFormat:
                case global::Infragistics.Documents.Excel.ExcelChangeAction.CellRangeNumberFormat:
                case global::Infragistics.Documents.Excel.ExcelChangeAction.WorkbookChanged:
                case global::Infragistics.Documents.Excel.ExcelChangeAction.WorkbookFormatNameChanged:
                    return true;
            }
            return false;
        }

		/// <summary>
		/// Returns true only when the clipboard could be read and it holds none of the formats
		/// WorkbookDataObjectManager can paste. Any failure returns false, so the clipboard is then
		/// treated as not empty.
		/// </summary>
		private bool IsClipboardEmpty()
		{
			// Once a failure other than ExternalException has been latched, the clipboard is never
			// queried again by this instance.
			if (this._accessClipboardFailed)
			{
				return false;
			}

			try
			{
                return !WorkbookDataObjectManager.HasAnyPasteFormat(global::Infragistics.Windows.Helpers.ClipboardHelper.GetDataObject());
			}

			catch (global::System.Runtime.InteropServices.ExternalException)
			{
				// An ExternalException does not set the failure flag, so the next call tries the
				// clipboard again.
				return false;
			}

			catch
			{
				// Any other exception sets the flag permanently, so every later call returns false
				// at once.
				this._accessClipboardFailed = true;
				return false;
			}
		}

        /// <summary>
        /// True for a direct value set, or for any change that IsActiveSelectionCellFormatDirtiedBy
        /// accepts.
        /// </summary>
        private static bool IsFormulaValueDirtiedBy(global::Infragistics.Documents.Excel.ChangeInfo changeInfo)
        {
            if (changeInfo.ChangeType == global::Infragistics.Documents.Excel.ExcelChangeAction.CellSetValue)
                return true;

            return IsActiveSelectionCellFormatDirtiedBy(changeInfo); // the value may change due to a format change (such as time display with 'General' format)
        }

		/// <summary>
		/// Structural changes to sheets, tables and autofilters always affect command availability.
		/// Generic changed notifications count only for the "IsProtected" property, and a selection
		/// change counts only for "SelectionMode". For example, WorkbookChanged with Name
		/// "CurrentFormat" returns false here.
		/// </summary>
		private static bool IsNotifyCanExecuteDirtiedBy(global::Infragistics.Documents.Excel.ChangeInfo changeInfo)
		{
			switch (changeInfo.ChangeType)
			{
				case global::Infragistics.Documents.Excel.ExcelChangeAction.WorkbookSheetAdded:
				case global::Infragistics.Documents.Excel.ExcelChangeAction.WorkbookSheetRemoved:
				case global::Infragistics.Documents.Excel.ExcelChangeAction.WorkbookActiveSheetChanged:
				case global::Infragistics.Documents.Excel.ExcelChangeAction.WorkbookSortedSheetListChanged:
				case global::Infragistics.Documents.Excel.ExcelChangeAction.SheetInvalidated:
				case global::Infragistics.Documents.Excel.ExcelChangeAction.TableRemoved:
				case global::Infragistics.Documents.Excel.ExcelChangeAction.WorksheetAutoFilterAdded:
				case global::Infragistics.Documents.Excel.ExcelChangeAction.WorksheetAutoFilterRemoved:
				case global::Infragistics.Documents.Excel.ExcelChangeAction.WorksheetAutoFilterEnabled:
				case global::Infragistics.Documents.Excel.ExcelChangeAction.WorksheetAutoFilterColumnAdded:
				case global::Infragistics.Documents.Excel.ExcelChangeAction.WorkbookSheetMoved:
				case global::Infragistics.Documents.Excel.ExcelChangeAction.WorkbookSheetVisibilityChanged:
				case global::Infragistics.Documents.Excel.ExcelChangeAction.WorkbookSheetListChanged:
					return true;

				case global::Infragistics.Documents.Excel.ExcelChangeAction.WorksheetChanged:
				case global::Infragistics.Documents.Excel.ExcelChangeAction.SheetChanged:
				case global::Infragistics.Documents.Excel.ExcelChangeAction.WorkbookChanged:
				case global::Infragistics.Documents.Excel.ExcelChangeAction.ChartsheetChanged:
					return changeInfo.Name == "IsProtected";

				case global::Infragistics.Documents.Excel.ExcelChangeAction.WorkbookSelectionChanged:
					return changeInfo.Name == "SelectionMode";
			}

			return false;
		}
        /// <summary>
        /// Decides whether the cached sorted list of simple named references is stale. Defined-name
        /// edits, sheet moves, renames and list changes, and currency symbol changes always are.
        /// WorkbookChanged counts only for the three property names below, and table changes count
        /// only when the table or column "Name" changed.
        /// </summary>
        private static bool IsSimpleNamedReferenceDirtiedBy(global::Infragistics.Documents.Excel.ChangeInfo changeInfo)
        {
            switch (changeInfo.ChangeType)
            {
                case global::Infragistics.Documents.Excel.ExcelChangeAction.WorkbookAddDefinedName:
                case global::Infragistics.Documents.Excel.ExcelChangeAction.WorkbookRemoveDefinedName:
                case global::Infragistics.Documents.Excel.ExcelChangeAction.SheetDefinedNameChanged:
                case global::Infragistics.Documents.Excel.ExcelChangeAction.WorkbookDefinedNameChanged:
                case global::Infragistics.Documents.Excel.ExcelChangeAction.TableRemoved:
                case global::Infragistics.Documents.Excel.ExcelChangeAction.WorkbookSheetMoved:
                case global::Infragistics.Documents.Excel.ExcelChangeAction.WorkbookSheetListChanged:
                case global::Infragistics.Documents.Excel.ExcelChangeAction.WorkbookSheetRenamed:
                case global::Infragistics.Documents.Excel.ExcelChangeAction.WorkbookFormatCurrencySymbolChanged:
                    return true;
                case global::Infragistics.Documents.Excel.ExcelChangeAction.WorkbookChanged:

                    switch (changeInfo.Name)
                    {
                        // Worksheet.Prop_Name is used as a case label, so it must be a
                        // compile-time constant.
                        case Infragistics.Documents.Excel.Worksheet.Prop_Name:
                        case "CellReferenceMode":
                        case "CurrentFormat":
                            return true;
                    }
                    return false;

                case global::Infragistics.Documents.Excel.ExcelChangeAction.TableChanged:
                case global::Infragistics.Documents.Excel.ExcelChangeAction.TableColumnChanged:
                    return changeInfo.Name == "Name";

                default:
                    return false;
            }
        }

		/// <summary>
		/// Uses the opposite default to the other predicates: every change marks the workbook dirty
		/// except the exclusions listed here, which are window layout details, tab selection and
		/// workbook format changes. For example, WorkbookWindowOptionsChanged with Name
		/// "TabBarWidth" returns false, while any other window-option name breaks out and reaches
		/// the final return true.
		/// </summary>
		private static bool IsWorkbookDirtiedBy(global::Infragistics.Documents.Excel.ChangeInfo changeInfo)
		{
			switch (changeInfo.ChangeType)
			{
				case global::Infragistics.Documents.Excel.ExcelChangeAction.WorkbookWindowOptionsChanged:
					switch (changeInfo.Name)
					{
						case "BoundsInTwips":
						case "FirstVisibleTabIndex":
						case "Minimized":
						case "TabBarWidth":
						case "SelectedSheet":
							return false;
					}
					// Window-option names not listed above fall through to the final return true.
					break;

				case global::Infragistics.Documents.Excel.ExcelChangeAction.SheetChanged:
					if (changeInfo.Name == "IsTabSelected")
						return false;

					// Any SheetChanged property other than "IsTabSelected" counts as dirtying.
					break;

				case global::Infragistics.Documents.Excel.ExcelChangeAction.WorkbookFormatChanged:
					return false;
			}

			return true;
		}

		/// <summary>
		/// The pane manager performs the merge inside an undoable MergeCells transaction.
		/// </summary>
		private void MergeCells(SpreadsheetCellMergeOperation operation)
		{
			this.ExecuteActionWithUndo(SpreadsheetTransactionOperation.MergeCells, () =>
			{
				this._sheetManager.MergeCells(operation);
			});
		}

#region NavigateCellInTable

		/// <summary>
		/// Moves the active cell forward or backward within the active table and wraps at the ends.
		/// Moving forward into the row just past the table, or into a visible totals row, can add a
		/// row to the table. A cell outside both the data area and the header row is handed to the
		/// ordinary within-selection navigation instead.
		/// </summary>
		private void NavigateCellInTable(bool next)
		{
			if (this._sheetManager == null)
				return;

			SpreadsheetSelection selection = this._sheetManager.ActivePane.Selection;
			selection.Verify();

			if (this._sheetManager.ActiveTable == null)
				return;

			// general tasks: compute the table data cell range, as well as what to do if we're past the end or beginning
			Infragistics.Documents.Excel.WorksheetTable table = this._sheetManager.ActiveTable;
			SpreadsheetCell activeCell = selection.ActiveCell;
			Infragistics.Documents.Excel.WorksheetRegionAddress wholeAddress = table.WholeTableAddress;
			Infragistics.Documents.Excel.WorksheetRegion dataRegion = table.DataAreaRegion;
			// The column is narrowed to short for the region's Contains check.
			bool inDataArea = dataRegion != null && dataRegion.Contains(activeCell.Row, (short)activeCell.Column);
			// The header row is tested only when the cell is outside the data area. A visible
			// header always occupies the first row of the whole table address.
			bool inHeaderRow = !inDataArea && table.IsHeaderRowVisible && activeCell.Row == wholeAddress.FirstRowIndex;
			Infragistics.Documents.Excel.Worksheet ws = this._sheetManager.Worksheet;
			if (!inDataArea && !inHeaderRow)
			{
				// pass the job on to the non-table implementation
				this._sheetManager.NextCellWithinSelection(
					next ? Direction.Next : Direction.Previous,
					null);
				return;
			}

			// we're navigating within a table; construct a wraparound cell range
			int bottom = wholeAddress.LastRowIndex;
			// Table navigation starts from the whole table address and then narrows or extends it
			// below.
			int top = wholeAddress.FirstRowIndex;
			// This flag is computed only when moving forward. It is true when the table's last row
			// is visible: the row is not explicitly hidden, and it is not an uncreated row on a
			// sheet whose rows are hidden by default.
			bool oneLessRow = false;
			if (next)
			{
				Infragistics.Documents.Excel.WorksheetRow lastRow = ws.Rows.GetIfCreated(wholeAddress.LastRowIndex);
				oneLessRow =
					!((ws.DefaultRowHidden && lastRow == null) ||
					(lastRow != null && lastRow.Hidden));
				if (oneLessRow && !table.IsTotalsRowVisible)
				{
					// include the row below the table so navigation can move into it
					bottom = Math.Min(this._sheetManager.GetAvailableRange().LastRow, wholeAddress.LastRowIndex + 1);
				}
			}
			else if (table.IsTotalsRowVisible)
			{
				// When moving backward the totals row is excluded. For example, whole rows 2 to 12
				// with totals on row 12 give bottom 11.
				bottom = wholeAddress.LastRowIndex - 1;
			}

			// skip the header row unless navigating from it or it is hidden
			if (!inHeaderRow && table.IsHeaderRowVisible)
			{
				// A visible header row is the first row of the whole address, so the range starts
				// below it unless navigation began there.
				top++;
			}
			// For example, whole rows 2 to 10 with a visible header, starting in the data area,
			// give top 3. The range always spans all of the table's columns.
			SpreadsheetCellRange range = new SpreadsheetCellRange(top, wholeAddress.FirstColumnIndex, bottom, wholeAddress.LastColumnIndex);
			SpreadsheetCell? next_cell = next ?
				this._sheetManager.GetNextCellInRange(range, activeCell) :
				this._sheetManager.GetPreviousCellInRange(range, activeCell);

			// if we get back no cell in sequence, wrap around: go back to the beginning or end of the table
			if (!next_cell.HasValue)
			{
				next_cell = next ?
					this._sheetManager.GetNextCellInRange(range, null) :
					this._sheetManager.GetPreviousCellInRange(range, null);
			}
			else if (next)
			{
				// A range extended past the table, or one ending on a visible totals row, has
				// range.LastRow outside the data area. Landing there is what triggers the growth
				// below.
				if (oneLessRow)
				{
					if (next_cell.Value.Row == range.LastRow)
					{
						// No growth happens when the table already ends on the last available row
						// of the sheet.
						if (wholeAddress.LastRowIndex < (this._sheetManager.GetAvailableRange().LastRow))
						{
							// either insert a new data row or grow the table by one row
							ExecuteActionWithUndo(SpreadsheetTransactionOperation.AddTableRow, () =>
							{
								// See if the row was empty before inserting a new row.
								bool rowIsEmpty = true;
								// range.LastRow is the row navigation just landed in. Only cells
								// that actually hold a value count, even though style-only cells
								// are enumerated.
								Infragistics.Documents.Excel.WorksheetRow lastRow = ws.Rows.GetIfCreated(range.LastRow);
								if (lastRow != null)
								{
									IEnumerable<Infragistics.Documents.Excel.CellDataContext> last_row_cells = lastRow.GetCellsWithData(range.FirstColumn, range.LastColumn, true); // include style-only cells
									foreach (Infragistics.Documents.Excel.CellDataContext cell in last_row_cells)
									{
										if (cell.HasValue)
										{
											rowIsEmpty = false;
											break;
										}
									}
								}

								// A row that holds values stays outside the table, and one new
								// data row is inserted at a position equal to the data area's
								// height.
								if (!rowIsEmpty)
								{
									// the last row has values in it, so insert a new data row
									table.InsertDataRows(dataRegion.Height, 1);
								}
								else
								{
									// An empty row is absorbed by extending the whole table one
									// row down. For example, rows 2 to 10 become rows 2 to 11.
									Infragistics.Documents.Excel.WorksheetRegion newTableRegion = new Infragistics.Documents.Excel.WorksheetRegion(ws, wholeAddress.FirstRowIndex, wholeAddress.FirstColumnIndex, wholeAddress.LastRowIndex + 1, wholeAddress.LastColumnIndex);
									table.Resize(newTableRegion);
								}
							});
						}
					}
				}
			}

			// This is reached only when even the wraparound lookup found no cell.
			if (!next_cell.HasValue)
				return;

			// The selection collapses to the single new active cell.
			this._sheetManager.SetActiveCellAndSelection(next_cell.Value, false, new SpreadsheetCellRange(next_cell.Value.Row, next_cell.Value.Column));
		}

#endregion // NavigateCellInTable

		/// <summary>
		/// Follows a hyperlink only when the selection has exactly one range and it is the range
		/// that contains the active cell. Anything else, or a cell with no hyperlink, does nothing.
		/// </summary>
		private void OpenHyperlink()
		{
			SpreadsheetSelection selection = this.ActiveSelection;
			if (selection != null && selection.CellRanges.Count == 1)
			{
				SpreadsheetCellRange range = selection.CellRanges[0];
				SpreadsheetCell activeCell = selection.ActiveCell;
				if (selection.GetCellRange(activeCell) == range)
				{
					Infragistics.Documents.Excel.Worksheet ws = this._sheetManager.Worksheet;
					// The row is looked up without being created and is passed along with the row
					// and column indexes.
					Infragistics.Documents.Excel.WorksheetRow wsRow = ws.Rows.GetIfCreated(activeCell.Row);
					Infragistics.Documents.Excel.WorksheetHyperlink hyperlink = ws.GetCellHyperlink(wsRow, activeCell.Row, activeCell.Column);
					if (hyperlink != null)
					{
						this.VisitHyperlink(hyperlink);
					}
				}
			}
		}

		/// <summary>
		/// Offers the locked ranges, in their dialog form, and the worksheets that own them to
		/// EditRangePasswordNeeded handlers. Returns true unless a handler set Cancel.
		/// </summary>
		private bool OnPasswordNeeded(LockedEditRangeInfoForOperation lockedRangeInfo)
		{
			SpreadsheetEditRangePasswordNeededEventArgs e = new SpreadsheetEditRangePasswordNeededEventArgs(
				lockedRangeInfo.GetRangesToUnlock(forDialog: true),
				lockedRangeInfo.WorksheetInfos.Select((i) => i.Worksheet).ToArray());
			this.RaiseEditRangePasswordNeeded(e);
			return !e.Cancel;
		}

        /// <summary>
        /// Routes notifications from the pane manager, tab manager, active selection and cell range
        /// collections. A null property name is treated as empty and matches no case. A
        /// notification copies a value or queues flags only when its sender is the expected owner,
        /// so same-named properties on other objects are ignored.
        /// </summary>
        private void OnPrivateSubObjectPropertyChanged(object sender, String property, Object extraInfo)
        {
            switch (property ?? "")
            {
                case "Add":
                case "Remove":
                case "Replace":
                case "Move":
                case "Reset":
                    // Collection changes are matched in order: panes, then selected tabs, then
                    // cell range collections. The first match wins, and an unmatched collection
                    // does nothing.
                    if (this._sheetManager != null && this._sheetManager.IsPanesSource(sender))
                    {
                        this.QueueInvalidation(InternalFlags.NotifyCanExecuteChanged);
                        break;
                    }
                    if (this._tabManager.IsSelectedTabsSource(sender))
                    {
                        this.QueueInvalidation(InternalFlags.SelectedTabsChanged);
                        break;
                    }
                    // The type check uses exact equality, so a derived collection type does not
                    // match.
                    System.Type type = sender.GetType();
                    if (type == SpreadsheetUtilities.OCE_CellRange || type == SpreadsheetUtilities.ARS_CellRange_Int)
                    {
                        // the cell range list has changed in some way, so we need to re-verify the name box string
                        this.QueueInvalidation(InternalFlags.NotifyCanExecuteChanged | InternalFlags.NeedsNameBoxValueVerification);
                        break;
                    }

                    break;
                case "ActivePane":
                    if (sender == this._sheetManager)
                    {
                        this.ActivePane = this._sheetManager.ActivePane;
                    }
                    break;
                case "ActiveTable":
                    if (sender == this._sheetManager)
                    {
                        this.ActiveTable = this._sheetManager.ActiveTable;
                    }
                    break;
                case "ZoomLevel":
                    if (sender == this._sheetManager)
                    {
                        this.QueueInvalidation(InternalFlags.NeedsZoomLevelInitialization);
                    }
                    break;
                case "ActiveCellInputMessagePosition":
                    if (sender == this._sheetManager)
                    {
                        this.QueueInvalidation(InternalFlags.NeedsInputMsgPosInitialization);
                    }
                    break;
                case "ActiveCell":
                    if (sender == this.ActiveSelection)
                    {
                        // The value is read back from the selection rather than from extraInfo.
                        this.ActiveCell = this.ActiveSelection.ActiveCell;
                    }
                    break;
                case "ActiveCellAsRange":
                    if (sender == this.ActiveSelection)
                    {
                        this.ActiveCellAsRange = this.ActiveSelection.ActiveCellAsRange;
                    }
                    break;
                case "ActiveTab":
                    if (sender == this._tabManager)
                    {
                        this.QueueInvalidation(InternalFlags.ActiveTabChanged);
                    }
                    break;
                case "IsNextItemOutOfView":
                case "IsPreviousItemOutOfView":
                    if (sender == this._tabManager)
                    {
                        this.QueueInvalidation(InternalFlags.NotifyCanExecuteChanged);
                    }
                    break;
                case "TabInEdit":
                    if (sender == this._tabManager)
                    {
                        this.QueueInvalidation(InternalFlags.VerifyIsRenamingWorksheet);
                    }
                    break;
            }
        }

        /// <summary>
        /// This static form receives the control as an explicit argument and forwards to the
        /// instance handler.
        /// </summary>
        private static void OnPrivateSubObjectPropertyChanged(Spreadsheet ctrl, object sender, string property, object extraInfo)
        {
            ctrl.OnPrivateSubObjectPropertyChanged(sender, property, extraInfo);
        }

        /// <summary>
        /// A null or empty property name, meaning all properties, or a change to CanUndo or CanRedo
        /// queues undo/redo verification. Other properties are ignored.
        /// </summary>
        private static void OnUndoManagerPropertyChanged(Spreadsheet ctrl, object sender, System.ComponentModel.PropertyChangedEventArgs e)
        {
            string property = e.PropertyName;
            if (String.IsNullOrEmpty(property) || property == "CanUndo" || property == "CanRedo")
            {
                ctrl.QueueInvalidation(InternalFlags.NeedsCanUndoRedoVerification);
            }
        }

        /// <summary>
        /// Central workbook change handler. Each check below skips its predicate when the matching
        /// flag already appears set, because QueueInvalidation would then do nothing anyway. Format
        /// and protection changes also clear undo history.
        /// </summary>
        private void OnWorkbookChange<TContext, TValue>(TContext context, Infragistics.Documents.Excel.ChangeInfo<TContext, TValue> changeInfo) where TContext : Infragistics.Documents.Excel.IChangeInfoContext
        {
            SpreadsheetPaneManager paneManager = this._sheetManager;
            Infragistics.Documents.Excel.Sheet sheet = changeInfo.GetSheet(context);
            // A null sheet means a workbook-level change, which reaches the pane manager as well.
            if ((paneManager != null)
                &&
                (paneManager.Worksheet == sheet || sheet == null)) // only process if change is for the worksheet the panes are open to
            {
                paneManager.NotifySheetChange(context, changeInfo);
                if (
                    !this.GetFlag(
                    InternalFlags.NeedsFormulaBarValueVerification | InternalFlags.ActiveCellValue))
                {
                    if (IsActiveCellValueDirtiedBy(changeInfo))
                    {
                        this.QueueInvalidation(InternalFlags.NeedsFormulaBarValueVerification | InternalFlags.ActiveCellValue);
                    }
                }
            }

            if (this._tabManager != null)
                this._tabManager.NotifyChange(changeInfo);

            // The cached selection format is dirtied at most once until it is rebuilt.
            if (!this._activeSelectionCellFormat.IsDirty && IsActiveSelectionCellFormatDirtiedBy(changeInfo))
            {
                DirtyActiveSelectionCellFormat();
            }

            // For example, if the cache is null and verification is already pending, evaluation is
            // skipped. If a cache exists, it is always evaluated, so a stale list is dropped even
            // when the flag is already set.
            if (this._sortedSimpleNamedReferences != null || !GetFlag(InternalFlags.NeedsNameBoxValueVerification))
            {
                // don't attempt to dirty if we are already dirty
                if (IsSimpleNamedReferenceDirtiedBy(changeInfo))
                {
                    this._sortedSimpleNamedReferences = null;
                    this.QueueInvalidation(InternalFlags.NeedsNameBoxValueVerification);
                }
            }

            if (!GetFlag(InternalFlags.NotifyCanExecuteChanged) && Spreadsheet.IsNotifyCanExecuteDirtiedBy(changeInfo))
            {
                this.QueueInvalidation(InternalFlags.NotifyCanExecuteChanged);
            }

            if (!GetFlag(InternalFlags.NeedsFormulaBarValueVerification) && Spreadsheet.IsFormulaValueDirtiedBy(changeInfo))
            {
                QueueInvalidation(InternalFlags.NeedsFormulaBarValueVerification);
            }

            if (!GetFlag(InternalFlags.NeedsWorkbookDirtiedNotification) && Spreadsheet.IsWorkbookDirtiedBy(changeInfo))
            {
                QueueInvalidation(InternalFlags.NeedsWorkbookDirtiedNotification);
            }

            // Only the first change after the flag was cleared notifies the view. Later changes
            // just return here.
            if (!GetFlag(InternalFlags.HasPendingChangeNotification))
            {
                SetFlag(InternalFlags.HasPendingChangeNotification, true);
                this.ViewResolved.OnHasPendingChangeNotification();
            }

            switch (changeInfo.ChangeType)
            {
                case Infragistics.Documents.Excel.ExcelChangeAction.WorkbookChanged:
                    if (changeInfo.Name == "CurrentFormat")
                    {
                        // Synchronization resumes in the finally block even if the pane manager
                        // throws. Undo history is cleared only after that.
                        this.SuspendSynchronization();
                        try
                        {
                            if (this._sheetManager != null)
                                this._sheetManager.OnCurrentFormatChanged();
                        }
                        finally
                        {
                            this.ResumeSynchronization(true);
                        }

                        this.ClearUndoHistory(this._cachedUndoManager, this.Workbook);
                    }

                    break;

                case Infragistics.Documents.Excel.ExcelChangeAction.WorksheetDisplayOptionsChanged:
                    this.QueueInvalidation(InternalFlags.NeedsShowHeadersInitialization | InternalFlags.NeedsShowGridlinesInitialization);
                    break;
                case Infragistics.Documents.Excel.ExcelChangeAction.WorksheetChanged:
                case Infragistics.Documents.Excel.ExcelChangeAction.SheetChanged:
                case Infragistics.Documents.Excel.ExcelChangeAction.ChartsheetChanged:
                    // History is cleared only when the sheet becomes protected. Unprotecting
                    // leaves it intact.
                    if (changeInfo.Name == "IsProtected")
                    {
                        if (sheet != null && sheet.IsProtected)
                        {
                            this.ClearUndoHistory(sheet);
                        }
                    }

                    break;
            }
        }

		/// <summary>
		/// Pastes the clipboard content into the workbook with the control's fixed-decimal
		/// settings, letting the pane manager adapt the target range and this control validate
		/// source and target. On success the pane selection is reloaded from the worksheet, and any
		/// pending table auto-expansion runs as a second, separate undoable operation.
		/// </summary>
		private void Paste()
		{
			WorkbookDataObjectManager manager = new WorkbookDataObjectManager(this.Workbook);
			SpreadsheetPaneManager sheetManager = this._sheetManager;

			// handle errors while pasting
			SpreadsheetSelection selectionToRestore = null;
			manager.Error += (source, e) =>
			{
				// intentionally do nothing
			};

			// match the active cell against the Excel paste target rules
			manager.Pasting += (source, e) =>
			{
				// The paste target is replaced with the range the pane manager adapts it to.
				e.TargetRange = sheetManager.AdaptRangeForPasteTarget(default(SpreadsheetCellRange), e.TargetRange);
			};

			TableExpansionInfo tableExpansionInfo = null;

			WorkbookSerializationLoadOptions options = new WorkbookSerializationLoadOptions
			{
				CategoriesToLoad = WorkbookSerializationLoadCategories.AllGroup,
				FixedDecimalPlaceCount = this.FixedDecimalPlaceCount,
				IsFixedDecimalEnabled = this.IsFixedDecimalEnabled, 
				SkipBlanks = false,
				MathOperation = LoadMathOperation.None,
				ValidateSourceAction = (size) =>
				{
					return this.ValidatePasteSource(size);
				},
				ValidateTargetAction = (worksheets, regions, isPasteOperation) =>
				{
					return this.ValidatePasteTarget(worksheets, regions, isPasteOperation);
				}
			};
			// This stays false when the format is unsupported or the content refers to another
			// vendor's workbook. In both cases a notification is raised and the lambda returns
			// early.
			bool didPaste = false;

			this.ExecuteActionWithUndo(SpreadsheetTransactionOperation.Paste, () =>
			{
				Infragistics.Documents.Excel.WorksheetRegion destinationRegion;
				using (manager.ResetWorkbook())
				{
					// Table mutation suppression lasts for the whole paste and is released in the
					// finally block, even on the early returns. The ResetWorkbook scope encloses
					// it.
					System.IDisposable releaser = sheetManager.BeginTableMutationSuppression();
                    selectionToRestore = sheetManager.Selection.Clone();
					try
					{
                        // Any result other than the two cases below, including a normal one, falls
                        // through and marks the paste done.
                        switch (manager.PasteToWorksheet(Workbook, options, out destinationRegion, out tableExpansionInfo))
                        {
                            case WorkbookDataObjectManager.UnsupportedReason.WindowsImageFormat:
                                this.RaiseNotification(SpreadsheetNotifications.UnsupportedPasteFormat);
                                return;
                            case WorkbookDataObjectManager.UnsupportedReason.OtherVendorWorkbookReference:
                                this.RaiseNotification(SpreadsheetNotifications.PasteReferencedContentNotSupported);
                                return;
                        }

                        didPaste = true;
					}

					finally
					{
						releaser.Dispose();
					}
				}
			});

            if (didPaste)
            {
                if (this._sheetManager != null)
                {
                    // This runs outside the paste transaction and only after a successful paste.
                    this._sheetManager.InitializePaneSelectionFromWorksheet();
                }

                if (tableExpansionInfo != null)
                {
                    ExecuteActionWithUndo(SpreadsheetTransactionOperation.TableAutoExpansion, () =>
                    {
                        tableExpansionInfo.Execute();
                    });
                }
            }
		}

		/// <summary>
		/// Does nothing unless the ActiveCell flag is set. The synchronous path clears the flag and
		/// reinitializes the editor's displayed value. The asynchronous path schedules that same
		/// synchronous call after AsyncPendingActiveCellValueChangeDelay.
		/// </summary>
		private void ProcessPendingActiveCellValueChange(bool synchronous)
		{
			if (!GetFlag(InternalFlags.ActiveCellValue))
				return;

			// We need to verify the current value to handle selection change.
			if (synchronous)
			{
				this.CancelPendingActiveCellValueChange();
				this.SetFlag(InternalFlags.ActiveCellValue, false);
				// The previous flag value is saved and restored, so a nested call does not clear
				// an outer initialization state.
				bool savedInitializingCellEditor = this.GetFlag(InternalFlags.IsInitializingCellEditor);
				this.SetFlag(InternalFlags.IsInitializingCellEditor, true);
				try
				{
					this._cellEditManager.InitializeNotInEditCellValue();
				}
				finally
				{
					this.SetFlag(InternalFlags.IsInitializingCellEditor, savedInitializingCellEditor);
				}
			}
			else
			{
				// A pending timer for the same active cell is kept rather than restarted. A timer
				// for a different cell is cancelled and replaced, with Item2 recording the cell it
				// was created for.
				if (this._asyncPendingActiveCellValueChange == null || this._asyncPendingActiveCellValueChange.Item2 != ActiveCell)
				{
					this.CancelPendingActiveCellValueChange();
					this._asyncPendingActiveCellValueChange = new Tuple<Infragistics.TimedOperation, SpreadsheetCell>(new Infragistics.TimedOperation((Action)(() =>
					{
						this.ProcessPendingActiveCellValueChange(true);
					}), AsyncPendingActiveCellValueChangeDelay), ActiveCell);
				}
			}
		}

		/// <summary>
		/// This tells the Spreadsheet to perform the state verification operation in a delayed, async manner
		/// </summary>
		internal void QueueAsyncVerification()
		{
			// While IsVerifyingState is set no new operation is started, and the bits the caller
			// set stay in _flags.
			if (!GetFlag(InternalFlags.IsVerifyingState))
				this._deferredValidationOperation.StartAsyncOperation();
		}

		/// <summary>
		/// This function sets required Spreadsheet flags with verification.
		/// </summary>
		/// <param name="flag">The Spreadsheet flag that should be invalidated</param>
		private void QueueInvalidation(InternalFlags flag)
		{
			// Queues only if at least one requested bit is missing. For example, with only
			// NeedsShowHeadersInitialization set, a call for headers and gridlines sets both and
			// starts verification, while a second identical call does nothing.
			if ((this._flags & flag) != flag)
			{
				SetFlag(flag, true);
				QueueAsyncVerification();
			}
		}

        /// <summary>
        /// Raises the stored active-item events in a fixed order: cell, pane, table, worksheet.
        /// Keys that are missing are skipped.
        /// </summary>
        private void RaiseDeferredEvents()
        {
            Dictionary<string, object> events = this._deferredEvents;
            // The dictionary is detached before any handler runs, so events deferred during the
            // handlers go into a new dictionary.
            this._deferredEvents = null;
            if (events != null)
            {
                object arg;
                // Current property values are all captured before any event fires, and each event
                // pairs its stored dictionary value with this captured value.
                SpreadsheetCell oldValue = ActiveCell;
                SpreadsheetPane oldValue2 = ActivePane;
                Infragistics.Documents.Excel.WorksheetTable oldValue3 = ActiveTable;
                Infragistics.Documents.Excel.Worksheet oldValue4 = ActiveWorksheet;
                if (events.TryGetValue("ActiveCellChanged", out arg) && events.Remove("ActiveCellChanged"))
                {
                    OnActiveCellChanged(new SpreadsheetActiveCellChangedEventArgs((SpreadsheetCell)arg, oldValue));
                }

                if (events.TryGetValue("ActivePaneChanged", out arg) && events.Remove("ActivePaneChanged"))
                {
                    OnActivePaneChanged(new SpreadsheetActivePaneChangedEventArgs((SpreadsheetPane)arg, oldValue2));
                }

                if (events.TryGetValue("ActiveTableChanged", out arg) && events.Remove("ActiveTableChanged"))
                {
                    OnActiveTableChanged(new SpreadsheetActiveTableChangedEventArgs((Infragistics.Documents.Excel.WorksheetTable)arg, oldValue3));
                }

                if (events.TryGetValue("ActiveWorksheetChanged", out arg) && events.Remove("ActiveWorksheetChanged"))
                {
                    OnActiveWorksheetChanged(new SpreadsheetActiveWorksheetChangedEventArgs((Infragistics.Documents.Excel.Worksheet)arg, oldValue4));
                }
            }
        }

		private void RenameWorksheet()
		{
			// Renaming starts an edit on the tab through the tab edit manager.
			this._tabEditManager.BeginEdit();
		}

		/// <summary>
		/// Applies the setter to every range in the active pane's selection as one undoable
		/// operation, then queues a format change notification. Without a pane manager or active
		/// pane, nothing happens and no notification is queued.
		/// </summary>
		private void SetCellFormatting<T>(T newValue, Action<Infragistics.Documents.Excel.WorksheetCellFormatProxy, T> setter, SpreadsheetTransactionOperation operation, Infragistics.Documents.Excel.CellFormatValue property)
		{
			if (this._sheetManager != null && this._sheetManager.ActivePane != null)
			{
				SpreadsheetSelection selection = this._sheetManager.ActivePane.Selection;
				this.ExecuteActionWithUndo(operation, () =>
				{
					this._sheetManager.SetCellFormatting(newValue, setter, selection.CellRanges, property);
				});

				QueueInvalidation(InternalFlags.NeedsFormatChangeNotification);
			}
		}

		/// <summary>
		/// Setting ORs in every bit of flag, and clearing removes every bit, so a combined mask
		/// changes all of its bits at once.
		/// </summary>
		private void SetFlag(InternalFlags flag, bool set)
		{
			if (set)
			{
				this._flags |= flag;
			}
			else
			{
				this._flags &= ~flag;
			}
		}

		#endregion // Private

		#endregion // Static

		#endregion // Methods
	}

}
