/*
 * Backs a sort dialog for a spreadsheet: it turns an existing sort, a selection, a filter region
 * or a table into an editable list of SortConditionWrapper rows, and writes the edited rows back
 * in ApplySort. The constructor stores the sort context and target region, then
 * CalculateInitialValues sets orientation, header and case options before building the rows,
 * because row construction already reads the computed regions. Data and header regions are
 * computed lazily in VerifySortRegionAddresses and marked dirty when orientation or the headers
 * flag changes. OnPropertyChanged cascades those changes into the header-name, direction and color
 * lists, and the collection handler relabels rows whose position moves to or from the first slot.
 */
using System;
using System.Collections;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.Collections.Specialized;
using System.ComponentModel;
using System.Diagnostics;
using Infragistics.Collections;
using Infragistics.Documents.Excel;
using Infragistics.Documents.Excel.ConditionalFormatting;
using Infragistics.Documents.Excel.Filtering;
using Infragistics.Documents.Excel.FormulaUtilities;
using Infragistics.Documents.Excel.Sorting;
using Infragistics.Controls.Grids.Core;
using Infragistics.Controls.Grids.Core.Dialogs;
using Infragistics.Controls.Grids.Core.Events;
using System.Windows.Media;
using Infragistics.Controls.Grids;
using System.Runtime.CompilerServices;

namespace Infragistics.Controls.Grids.Dialogs
{
	/// <summary>
	/// Provides a view model to interact with when building a sort dialog.
	/// </summary>
    [WpfWidget("SpreadsheetSortDialogViewModel")]
    internal class SortDialogViewModel : IWidgetInternalObject, INotifyPropertyChanged
    {
        /// <summary>
        /// Wrapper exposed to the outer control layer; it is read by the IWidgetInternalObject
        /// getter, which builds a new one while this is null.
        /// </summary>
        internal SpreadsheetSortDialogViewModel ExternalObject;

        #region IWidgetInternalObject Implementation

        internal virtual SpreadsheetSortDialogViewModel CreateExternalObject()
        {
            // The new wrapper receives a change notification with an empty property name, which by
            // INotifyPropertyChanged convention means every property may have changed, so it reads
            // all values on first use.
            var ret = new SpreadsheetSortDialogViewModel(this);

            ret.OnImplementation_PropertyChanged(string.Empty);

            return ret;
        }

        object IWidgetInternalObject.ExternalObject
        {
            get
            {
                return this.ExternalObject ?? this.CreateExternalObject();
            }
        }

        #endregion // IWidgetInternalObject Implementation

        #region Private Members

        private Spreadsheet spreadsheet;
		private WorksheetRegionAddress targetSortRegionAddress; // This is used on the init of the View Model to determine what we should be sorting. This could be the entire worksheet, a table, or the filter region. It is optionally supplied by the caller.
		/// <summary>
		/// True when the header row sits directly above targetSortRegionAddress instead of being
		/// its first row; VerifySortRegionAddresses then moves the header one row up.
		/// </summary>
		private bool hasHeadersAboveRegion;
		private SortContext sortContext;
		private WorksheetTable worksheetTable;
		private Worksheet worksheet;
        private ObservableCollection<SortConditionWrapper> sortConditionWrappers;
        /// <summary>
        /// Index into sortConditionWrappers of the selected row, or null when no row is selected;
        /// most commands do nothing while it is null.
        /// </summary>
        private int? activeRowIndex;
		private bool myDataHasHeaders, myDataHasHeadersEnabled = true;
		/// <summary>
		/// Starts true so the first read of DataRegionAddress or HeaderRegionAddress computes both;
		/// set again whenever orientation or MyDataHasHeaders changes.
		/// </summary>
		private bool sortRegionAddressesDirty = true;
		private WorksheetRegionAddress dataRegionAddress;
		private WorksheetRegionAddress headerRegionAddress;
		private bool caseSensitive;
		private WorksheetSortType sortOrientation;
		private bool allowSortingLeftToRight;
		private string columnColumnHeaderText;
		private ObservableCollectionExtended<ComboBoxListItem> headerNamesListItems;
		private ObservableCollection<ComboBoxListItem> colorSortDirectionListItems;
		private ObservableCollection<ComboBoxListItem> sortConditionTypesListItems;
		/// <summary>
		/// Called with the data region each time VerifySortRegionAddresses recomputes, so the
		/// caller can match its selection to what will be sorted.
		/// </summary>
		private Action<WorksheetRegionAddress> initSelection;

        #endregion // Private Members

        #region Constructor

        /// <summary>
        /// Creates a sort dialog view model.
        /// </summary>
		/// <param name="spreadsheet">The spreadsheet.</param>
		/// <param name="sortTarget">The target for the sorting.</param>
		/// <param name="initSelection">The action to set the select after the sort is done.</param>
		internal SortDialogViewModel(Spreadsheet spreadsheet, SortTargetResult sortTarget, Action<WorksheetRegionAddress> initSelection)
        {
            // The sort target is required because every context reads its region, worksheet or
            // table from it; a null spreadsheet is not checked here.
            if (sortTarget == null)
            {
                throw new ArgumentNullException("sortTarget");
            }

            this.spreadsheet = spreadsheet;

			this.sortContext = sortTarget.SortContext;
			this.initSelection = initSelection;

			switch (this.sortContext)
			{
				// Selection, existing worksheet sort and filter region all carry their own region
				// and worksheet; for a filter region the stored address is later replaced by the
				// filter settings' own regions in VerifySortRegionAddresses.
				case SortContext.Selection:
				case SortContext.WorksheetSortSettings:
				case SortContext.FilterRegion:
					this.targetSortRegionAddress = sortTarget.RegionAddress;
					this.hasHeadersAboveRegion = sortTarget.HasHeadersAboveRegion;
					this.worksheetTable = null;
					this.worksheet = sortTarget.Worksheet;
					break;
				// A table supplies its worksheet through the table, and its header flag is not
				// read because CalculateInitialValues treats tables as always having headers.
				case SortContext.Table:
					this.worksheetTable = sortTarget.Table;
					this.targetSortRegionAddress = sortTarget.RegionAddress;
					this.worksheet = this.worksheetTable.Worksheet;
					break;
			}

			// Must run after the fields above are set, since it reads sortContext, worksheet and
			// worksheetTable to seed the options and build the rows. A context not listed above
			// leaves the rows collection unbuilt.
			this.CalculateInitialValues();
		}
		#endregion // Constructor

        #region Internal Methods

        private SortConditionWrapper GetActiveSortCondition()
        {
            int? activeRowIndex = this.ActiveRowIndex;
            // Returns null when nothing is selected; a non-null index is assumed to be within the
            // collection.
            return activeRowIndex == null ? null : this.SortConditionWrappers[activeRowIndex.Value];
        }

		private string GetColorDisplayName(WorkbookColorInfo workbookColorInfo)
		{
			// Automatic colors are shown by name instead of by RGB, since their actual value
			// depends on the workbook.
			if (workbookColorInfo.IsAutomatic)
			{
				return SpreadsheetUtilities.GetResourceString(this.spreadsheet, "SortDialog_Text_Automatic");
			}

			// Theme and tint are resolved against the workbook so the RGB text matches what is
			// drawn.
			Color resolvedColor = workbookColorInfo.GetResolvedColor(this.spreadsheet.Workbook);

			return GetColorDisplayName(resolvedColor);
		}

        private string GetColorDisplayName(Color color)
        {
            return SpreadsheetUtilities.GetResourceString(this.spreadsheet, "SortDialog_Color_RGB", color.R, color.G, color.B);
        }

		/// <summary>
		/// Uses the header region when the data region is invalid, which happens for a filter
		/// region without a sort-and-filter area, so an offset is still available.
		/// </summary>
		internal int GetIndexOffset()
		{
			WorksheetRegionAddress dataRegionAddress = this.DataRegionAddress.IsValid ? this.DataRegionAddress : this.HeaderRegionAddress;
			return this.GetIndexOffset(dataRegionAddress);
		}

        /// <summary>
        /// Returns the first column for column sorting and the first row for row sorting; for
        /// example a region spanning rows 4–9 and columns 2–6 gives 2 or 4. Unknown orientations
        /// assert in debug builds and fall back to the column.
        /// </summary>
        internal int GetIndexOffset(WorksheetRegionAddress regionAddress)
        {
            switch (this.SortOrientation)
            {
                case WorksheetSortType.SortColumns:
                    return regionAddress.FirstColumnIndex;
                case WorksheetSortType.SortRows:
                    return regionAddress.FirstRowIndex;
                default:
                    Debug.Assert(false);
                    return regionAddress.FirstColumnIndex;
            }
        }

        internal string GetResourceString(string resourceName, params object[] args)
        {
			// Mnemonic markers in dialog captions are adjusted here; list items elsewhere read
			// spreadsheet.GetResourceString directly and skip this step.
			return SpreadsheetUtilities.AdjustMnemonics(this.spreadsheet.GetResourceString(resourceName, args));
        }

        /// <summary>
        /// A wrapper whose Index lies outside the current collection, such as one already removed,
        /// is never reported as active.
        /// </summary>
        internal bool IsActive(SortConditionWrapper sortConditionWrapper)
        {
            int? activeRowIndex = this.ActiveRowIndex;
            if (!activeRowIndex.HasValue)
            {
                return false;
            }

            int sortConditionIndex = sortConditionWrapper.Index;
            if (sortConditionIndex < 0 || sortConditionIndex >= this.SortConditionWrappers.Count)
            {
                return false;
            }

            return sortConditionIndex == activeRowIndex.Value;
        }

		#endregion // Internal Methods

		#region Public Methods

		/// <summary>
        /// Adds a new SortConditionWrapper to the SortConditionWrappers collection and returns the newly added item.
        /// </summary>
        public SortConditionWrapper AddNewSortCondition()
        {
			// A new row starts with no underlying condition and a fix-up of 0, is appended at the
			// end, and becomes the active row; adding it also raises the collection handler, which
			// sets its label.
			SortConditionWrapper newSortConditionWrapper = new SortConditionWrapper(this, null, 0);
			this.SortConditionWrappers.Add(newSortConditionWrapper);
			this.ActiveRowIndex = this.SortConditionWrappers.Count - 1;
			return newSortConditionWrapper;
        }

        /// <summary>
        /// Copies the current sort condition.
        /// </summary>
        public void CopyActiveCondition()
        {
			// Nothing happens when no row is active.
			SortConditionWrapper activeSortConditionWrapper = this.GetActiveSortCondition();
            if (null != activeSortConditionWrapper)
            {
                SortConditionWrapper activeRow = this.SortConditionWrappers[this.activeRowIndex.Value];

				if (null != activeRow)
				{
					// The clone goes directly below the source row and becomes active. Inserting
					// it already shifts indices, so the notification is forced in case the index
					// value itself did not change.
					SortConditionWrapper newRow = activeRow.Clone();
					int newActiveRowIndex = this.ActiveRowIndex.Value + 1;

					this.InsertSortCondition(newActiveRowIndex, newRow);
					this.SetActiveRowIndex(newActiveRowIndex, true);
				}
            }
        }

        /// <summary>
        /// Deletes the current sort condition.
        /// </summary>
        public void DeleteActiveSortCondition()
        {
            // Removing a row keeps the same index selected, which then points at the following
            // row; only when the last row was removed does the selection move up. Example: three
            // rows with index 2 active, after removal the count is 2, equal to the index, so index
            // 1 becomes active; with index 0 active the index stays 0.
            if (this.HasActiveRow)
            {
                int active = this.ActiveRowIndex.Value;
                int? newActiveRowIndex = active;

                this.SortConditionWrappers.RemoveAt(active);

                // ensure an appropriate row is active
                if (sortConditionWrappers.Count == 0)
                {
                    newActiveRowIndex = null;
                }
                else if (sortConditionWrappers.Count == newActiveRowIndex)
                {
                    newActiveRowIndex = newActiveRowIndex == null ? null : newActiveRowIndex - 1;
                }
                // Forced notification is needed because the index may be unchanged while the row
                // under it is different, and the ActiveRowIndex setter ignores equal values.
                this.SetActiveRowIndex(newActiveRowIndex, true);
            }
        }

        /// <summary>
        /// Moves the active row down.
        /// </summary>
        public void MoveActiveRowDown()
        {
            this.MoveActiveRow(false);
        }

        /// <summary>
        /// Moves the active row up.
        /// </summary>
        public void MoveActiveRowUp()
        {
            this.MoveActiveRow(true);
        }

        #endregion // Public Methods

        #region Internal Properties

        /// <summary>
        /// Recomputed on read whenever the region flag is dirty, so callers always see addresses
        /// that match the current orientation and headers setting.
        /// </summary>
        internal WorksheetRegionAddress DataRegionAddress
        {
            get
            {
                this.VerifySortRegionAddresses();
                return this.dataRegionAddress;
            }
        }

        internal WorksheetRegionAddress HeaderRegionAddress
        {
            get
            {
                this.VerifySortRegionAddresses();
                return this.headerRegionAddress;
            }
        }

        internal Spreadsheet Spreadsheet
        {
            get
            {
                return this.spreadsheet;
            }
        }


		#endregion // Internal Properties

		#region Public Properties

        /// <summary>
		/// Gets or sets the active row index.
        /// </summary>
        public int? ActiveRowIndex
        {
            get
            {
                return this.activeRowIndex;
            }

            // Equal values return early, so neither ActiveRowIndexChanged nor PropertyChanged is
            // raised; SetActiveRowIndex exists to raise them anyway when the row under an
            // unchanged index has changed.
            set
            {
                int? oldActiveRowIndex = this.activeRowIndex;
                int? newActiveRowIndex = value;

                if (oldActiveRowIndex == newActiveRowIndex)
                {
                    return;
                }

                this.activeRowIndex = value;
				this.FireActiveRowIndexChanged(oldActiveRowIndex, newActiveRowIndex);
            }
        }

		/// <summary>
		/// Occurs when the activerowindex is changed.
		/// </summary>
		#region ActiveRowIndexChanged

		internal event EventHandler<ActiveRowIndexChangedEventArgs> ActiveRowIndexChanged;
		#endregion // ActiveRowIndexChanged

		/// <summary>
		/// Occurs when a property value changes.
		/// </summary>
		public event PropertyChangedEventHandler PropertyChanged;

		/// <summary>
		/// Gets the text for the AddLevel button.
		/// </summary>
		public string AddLevelButtonText
        {
            get
            {
                return this.GetResourceString("SortDialog_AddLevel");
            }
        }

        /// <summary>
        /// Gets a boolean value that determines whether sorting left to right is allowed.
        /// </summary>
        public bool AllowSortingLeftToRight
        {
            get
            {
                return this.allowSortingLeftToRight;
            }
        }

        /// <summary>
        /// Gets text for the cancel button.
        /// </summary>
        public string CancelButtonText
        {
            get
            {
                return this.GetResourceString("SortDialog_Cancel");
            }
        }

        /// <summary>
        /// Gets a value indicating whether the Copy Condition button should be enabled or not.
        /// </summary>
        public bool CanCopyLevel
        {
            get
            {
                return this.HasActiveRow;
            }
        }

        /// <summary>
        /// Gets a value indicating whether the Delete Condition button should be enabled or not.
        /// </summary>
        public bool CanDeleteLevel
        {
            get
            {
                return this.HasActiveRow;
            }
        }

        /// <summary>
        /// Determines whether the Active Row can be moved down.
        /// </summary>
        public bool CanMoveDown
        {
            // A row can move down only if it is not last; with three rows, index 2 gives false and
            // index 1 gives true.
            get
            {
                if (!this.HasActiveRow)
                {
                    return false;
                }

                return this.ActiveRowIndex.Value < this.SortConditionWrappers.Count - 1;
            }
        }

        /// <summary>
        /// Determines whether the Active Row can be moved up.
        /// </summary>
        public bool CanMoveUp
        {
            // A row can move up only if it is not first, so index 0 gives false.
            get
            {
				if (!this.HasActiveRow)
                {
                    return false;
                }

                return this.ActiveRowIndex.Value > 0;
            }
        }

        /// <summary>
        /// Gets or sets a boolean value that determines whether to perform a case sensitive sort.
        /// </summary>
        public bool CaseSensitive
        {
            get
            {
                return this.caseSensitive;
            }

            // Stores the value without raising PropertyChanged; ApplySort reads it when writing
            // the sort settings.
            set
            {
                if (value == this.caseSensitive)
                {
                    return;
                }

                this.caseSensitive = value;
            }
        }

        /// <summary>
        /// Gets the text for the Column column header.
        /// </summary>
        public string ColumnColumnHeaderText
        {
            get
            {
                return this.columnColumnHeaderText; 
            }

            set
            {
                // Compared with the current culture so an identical caption raises no
                // notification.
                if (string.Compare(this.columnColumnHeaderText, value, StringComparison.CurrentCulture) == 0)
                {
                    return;
                }

                this.columnColumnHeaderText = value; 
                
                this.OnPropertyChanged("ColumnColumnHeaderText");
            }
        }

        /// <summary>
        /// Gets a collection of ComboBoxListItem objects used to sort off of a color.
        /// </summary>
        public ObservableCollection<ComboBoxListItem> ColorSortDirectionListItems
        {
            get
            {
                // Built lazily on first read; later orientation changes refresh the same
                // collection in place through VerifyColorSortDirectionList.
                if (this.colorSortDirectionListItems == null)
                {
                    this.VerifyColorSortDirectionList();
                }

                return this.colorSortDirectionListItems;
            }
        }

		public string CopyLevelButtonText
        {
            get
            {
                return this.GetResourceString("SortDialog_CopyLevel");
            }
        }

        /// <summary>
        /// Gets text for the Delete button.
        /// </summary>
        public string DeleteLevelButtonText
        {
            get
            {
                return this.GetResourceString("SortDialog_DeleteLevel");
            }
        }

        /// <summary>
        /// Gets the list items for the header names.
        /// </summary>
        public ObservableCollectionExtended<ComboBoxListItem> HeaderNamesListItems
        {
            get
            {
                // Built lazily on first read without reuse; afterwards OnPropertyChanged rebuilds
                // or refreshes it when orientation or headers change.
                if (this.headerNamesListItems == null)
                {
                    this.VerifyHeaderNames(false);
                }

                return this.headerNamesListItems;
            }
        }

        /// <summary>
        /// Gets the text for the MoveDown Tooltip.
        /// </summary>
        public string MoveDownButtonToolTipText
        {
            get
            {
                return this.GetResourceString("SortDialog_MoveDown");
            }
        }

        /// <summary>
        /// Gets the text for the MoveUp Tooltip.
        /// </summary>
        public string MoveUpButtonToolTipText
        {
            get
            {
                return this.GetResourceString("SortDialog_MoveUp");
            }
        }

        /// <summary>
        /// Gets a boolean value that determines whether the resolved data resides in the header for the selected sorted range.
        /// </summary>
        public bool MyDataHasHeaders
        {
            get
            {
                return this.myDataHasHeaders;
            }

            // The region flag is marked dirty before notifying, because OnPropertyChanged
            // refreshes the header names from the recomputed regions; the notification is raised
            // even when the value is unchanged.
            set
            {
                this.myDataHasHeaders = value;
                this.sortRegionAddressesDirty = true;
                this.OnPropertyChanged("MyDataHasHeaders");
            }
        }

        /// <summary>
        /// Gets true if MyDataHasHeaders possible
        /// If the resolved data resides in a single row, then MyDataHasHeaders is disabled.
        /// If the resolved data resides in multiple rows, then MyDataHasHeaders is enabled.
        /// </summary>
        public bool MyDataHasHeadersEnabled
        {
            get
            {
                return this.myDataHasHeadersEnabled;
            }

            set
            {
                if (value == this.myDataHasHeadersEnabled)
                {
                    return;
                }

                this.myDataHasHeadersEnabled = value;
                this.OnPropertyChanged("MyDataHasHeadersEnabled");
            }
        }

        /// <summary>
        /// Gets a value indicating whether the data is treated as having headers for the current sort context and orientation.
        /// </summary>
        public bool MyDataHasHeadersResolved
        {
            get
            {
                // For worksheet and selection sorts, row sorting has no header row, so this is
                // false whatever MyDataHasHeaders holds; filter regions and tables use the stored
                // flag, which CalculateInitialValues sets to true for them.
                switch (this.sortContext)
                {
                    case SortContext.WorksheetSortSettings:
                    case SortContext.Selection:
                        if (this.SortOrientation == WorksheetSortType.SortRows)
                        {
                            return false;
                        }

                        return this.MyDataHasHeaders;

                    default:
                        return this.MyDataHasHeaders;
                }
            }
        }

        /// <summary>
        /// Gets text used for the My data has headers text.
        /// </summary>
        public string MyDataHasHeadersText
        {
            get
            {
                return this.GetResourceString("SortDialog_MyDataHasHeaders");
            }
        }

        /// <summary>
        /// Gets text for the ok button.
        /// </summary>
        public string OkButtonText
        {
            get
            {
                return this.GetResourceString("SortDialog_OK");
            }
        }

        /// <summary>
        /// Gets text for the Options button.
        /// </summary>
        public string OptionsText
        {
            get
            {
                return this.GetResourceString("SortDialog_Options");
            }
        }

        /// <summary>
        /// Gets text for the order column header.
        /// </summary>
        public string OrderColumnHeaderText
        {
            get
            {
                return this.GetResourceString("SortDialog_Order_ColumnHeader");
            }
        }

        /// <summary>
        /// Gets text for the sort by label.
        /// </summary>
        public string SortByText
        {
            get
            {
                return this.GetResourceString("SortDialog_SortBy_Label");
            }
        }

		public ObservableCollection<ComboBoxListItem> SortConditionTypesListItems
        {
            get
            {
                // Built once on first read; BuildSortConditionTypesList appends to an existing
                // list, so it is only called while the list is null.
                if (this.sortConditionTypesListItems == null)
                {
                    this.BuildSortConditionTypesList();
                }

                return this.sortConditionTypesListItems;
            }
        }

        /// <summary>
        /// Gets the ObservableCollection of SortConditionWrapper objects that represents the array of sort objects that is wrapped for MVVM purposes.
        /// </summary>
        public ObservableCollection<SortConditionWrapper> SortConditionWrappers
        {
            get
            {
                return this.sortConditionWrappers;
            }
        }

        /// <summary>
        /// Gets a string value for the title of the dialog.
        /// </summary>
        public string SortDialogTitle
        {
            get
            {
                return this.GetResourceString("SortDialog_Title");
            }
        }

        /// <summary>
        /// Gets the text for the Sort On column header.
        /// </summary>
        public string SortOnColumnHeaderText
        {
            get
            {
                return this.GetResourceString("SortDialog_SortOn_ColumnHeader");
            }
        }

		#region Sort Options Dialog
		/// <summary>
		/// Gets the text for the Case Sensitive option.
		/// </summary>
		public string SortOptionsDialogCaseSensitiveText
		{
			get
			{
				return this.GetResourceString("SortOptionsDialog_CaseSensitive");
			}
		}

		/// <summary>
		/// Gets the text for the CancelButton.
		/// </summary>
		public string SortOptionsDialogCancelButtonText
		{
			get
			{
				return this.GetResourceString("SortOptionsDialog_Cancel");
			}
		}

		/// <summary>
		/// Gets the text for the SortLeftToRight RadioButton.
		/// </summary>
		public string SortOptionsDialogSortLeftToRightText
		{
			get
			{
				return this.GetResourceString("SortOptionsDialog_SortLeftToRight");
			}
		}

		/// <summary>
		/// Gets the text for the SortTopToBottom RadioButton.
		/// </summary>
		public string SortOptionsDialogSortTopToBottomText
		{
			get
			{
				return this.GetResourceString("SortOptionsDialog_SortTopToBottom");
			}
		}

		/// <summary>
		/// Gets text for the SortOptions Dialog title.
		/// </summary>
		public string SortOptionsDialogTitle
		{
			get
			{
				return this.GetResourceString("SortOptionsDialog_Title");
			}
		}

		/// <summary>
		/// Gets text for the OK button.
		/// </summary>
		public string SortOptionsDialogOkButtonText
		{
			get
			{
				return this.GetResourceString("SortOptionsDialog_OK");
			}
		}


		public string SortOptionsDialogOrientationText
		{
			get
			{
				return this.GetResourceString("SortOptionsDialog_Orientation");
			}
		}

		/// <summary>
		/// Gets or sets a value that indicates the sort orientation.
		/// </summary>
		public WorksheetSortType SortOrientation
		{
			get
			{
				return this.sortOrientation;
			}

			set
			{
				// A changed orientation goes through OnPropertyChanged, which marks the regions
				// dirty and rebuilds header names, labels, direction lists and color lists.
				if (value == sortOrientation)
				{
					return;
				}

				sortOrientation = value;
				OnPropertyChanged("SortOrientation");
			}
		}
		#endregion //Sort Options Dialog

		/// <summary>
		/// Gets text for the thenBy label.
		/// </summary>
		public string ThenByText
        {
            get
            {
                return this.GetResourceString("SortDialog_ThenBy_Label");
            }
        }

		#endregion // Public Properties

		#region Private/Protected Methods

		/// <summary>
		/// Determines whether two color values are considered to be the same
		/// </summary>
		/// <param name="colorValue1">The first color value</param>
		/// <param name="colorValue2">The second color value</param>
		/// <returns>True if the values are the same, false otherwise</returns>
		private static bool AreColorValuesTheSame(object colorValue1, object colorValue2)
		{
			// Two nulls are equal and one null is unequal; otherwise the first value's Equals
			// decides, so a CellFill or color compares by its own equality rules.
			bool isColorValue1Null = colorValue1 == null;
			bool isColorValue2Null = colorValue2 == null;
			if (isColorValue1Null && isColorValue2Null)
			{
				return true;
			}

			if (isColorValue1Null != isColorValue2Null)
			{
				return false;
			}

			return colorValue1.Equals(colorValue2);
		}

		private ApplySortErrorInfo BuildApplySortErrorInfoFromException(Exception ex)
		{
			// Any ArgumentException from adding conditions is reported as a duplicate-item error
			// with a localized message; other exceptions keep their own message.
			ArgumentException argumentException = ex as ArgumentException;
			if (argumentException != null)
			{
				return new ApplySortErrorInfo(Spreadsheet.GetResourceString("SortDialog_SortConditionError_DuplicateItemSorted"));
			}
			else
			{
				return new ApplySortErrorInfo(ex.Message);
			}
		}

		private void BuildSortConditionsList(IEnumerable sortConditions)
        {
            // The handler is removed from the old collection so a rebuilt list no longer reacts to
            // changes in the discarded one.
            if (this.sortConditionWrappers != null)
            {
                this.sortConditionWrappers.CollectionChanged -= new NotifyCollectionChangedEventHandler(sortConditonWrappers_CollectionChanged);
            }

            this.sortConditionWrappers = new ObservableCollection<SortConditionWrapper>();
            // Subscribing before the rows are added lets every Add notification set each new row's
            // label.
            this.sortConditionWrappers.CollectionChanged += new NotifyCollectionChangedEventHandler(sortConditonWrappers_CollectionChanged);

            if (sortConditions != null)
            {
                foreach (object sortCondition in sortConditions)
                {
                    // The fix-up is recalculated for each condition; for an existing worksheet
                    // sort it reads DataRegionAddress, which can trigger the first region
                    // computation and the initSelection callback.
                    int indexFixUp = this.CalculateIndexFixUp();
                    var sortConditionWrapper = new SortConditionWrapper(this, sortCondition, indexFixUp);
                    // Conditions whose column or row falls outside the target region are dropped
                    // instead of being shown.
                    if (this.IsSortConditionValidForTargetSortRegion(sortConditionWrapper))
                    {
                        sortConditionWrappers.Add(sortConditionWrapper);
                    }
                }
            }

            // The dialog never starts empty: if no condition survived, a blank row is added.
            if (sortConditionWrappers.Count == 0)
            {
                this.AddNewSortCondition();
            }

            // The first row is selected after building; when AddNewSortCondition ran it had
            // already set index 0, so no second notification follows.
            this.ActiveRowIndex = 0;
        }

		private void BuildSortConditionTypesList()
		{
			if (this.sortConditionTypesListItems == null)
			{
				this.sortConditionTypesListItems = new ObservableCollection<ComboBoxListItem>();
			}

			// Every condition type except the custom list becomes an item, in enum declaration
			// order, with text looked up from a key built from the type name.
			foreach (SpreadsheetSortDialogConditionType conditionType in Enum.GetValues(typeof(SpreadsheetSortDialogConditionType)))
			{
				if (conditionType == SpreadsheetSortDialogConditionType.CustomListSortCondition)
				{
					// Omit CustomList from the options in the cell value type dropdown.
					continue;
				}

				string resourceKeyName = string.Format("SpreadsheetSortDialogConditionTypes_{0}_DisplayText", conditionType.ToString());
				string textItem = this.spreadsheet.GetResourceString(resourceKeyName);

				ComboBoxListItem listItem = new ComboBoxListItem(conditionType, textItem);

				this.sortConditionTypesListItems.Add(listItem);
			}
		}

		/// <summary>
		/// Only an existing worksheet sort needs a fix-up: the existing sort region's first column
		/// or row minus this dialog's first. Example: existing sort starting at column 3 and a data
		/// region starting at column 1 give 2; every other context returns 0.
		/// </summary>
		private int CalculateIndexFixUp()
		{
			switch (this.sortContext)
			{
				case SortContext.WorksheetSortSettings:
					{
						int myFirstColumnOrRow = this.GetIndexOffset();
						int existingSortFirstColumnOrRow = this.GetIndexOffset(this.worksheet.SortSettings.Region.Address);
						return existingSortFirstColumnOrRow - myFirstColumnOrRow;
					}
				case SortContext.Selection:
				case SortContext.Table:
				default:
					return 0;
			}
		}

        private void CalculateInitialValues()
        {
			switch (this.sortContext)
			{
				case SortContext.WorksheetSortSettings:
					// Orientation and headers are set before building the rows because both the
					// fix-up and the region filter read the orientation and the computed data
					// region.
					WorksheetSortSettings ws = this.worksheet.SortSettings;
					this.sortOrientation = ws.SortType;
					this.allowSortingLeftToRight = true;
					// Headers are only assumed for column sorting, and only when the caller
					// reported a header row above the region.
					this.myDataHasHeaders = this.sortOrientation == WorksheetSortType.SortColumns ? this.hasHeadersAboveRegion : false;
					this.caseSensitive = ws.CaseSensitive;
					this.BuildSortConditionsList(ws.SortConditions);

					break;
				case SortContext.Selection:
					// A fresh selection sort starts top to bottom, case-insensitive, with one
					// blank row.
					this.sortOrientation = WorksheetSortType.SortColumns;
					this.allowSortingLeftToRight = true;
					this.myDataHasHeaders = this.sortOrientation == WorksheetSortType.SortColumns ? this.hasHeadersAboveRegion : false;
					this.caseSensitive = false;
					this.BuildSortConditionsList(null);
					break;
				case SortContext.FilterRegion:
					RelativeIndexSortSettings filterSortSettings = this.worksheet.FilterSettings.SortSettings;
					this.sortOrientation = WorksheetSortType.SortColumns;
					// Filter regions and tables allow only top-to-bottom sorting and always treat
					// the first row as headers.
					this.allowSortingLeftToRight = false;
					this.myDataHasHeaders = true;
					this.caseSensitive = filterSortSettings.CaseSensitive;
					this.BuildSortConditionsList(filterSortSettings.SortConditions);
					break;
				case SortContext.Table:
					SortSettings<WorksheetTableColumn> ts = this.worksheetTable.SortSettings;
					this.sortOrientation = WorksheetSortType.SortColumns;
					this.allowSortingLeftToRight = false;
					// The table's combined sort and header region replaces the caller's address
					// before the rows are built.
					this.targetSortRegionAddress = this.worksheetTable.SortAndHeadersRegion.Address;
					this.myDataHasHeaders = true;
					this.caseSensitive = ts.CaseSensitive;
					this.BuildSortConditionsList(ts.SortConditions);
					break;
				default:
					return;
			}

			// Captions and the headers checkbox depend on orientation and context, so they are set
			// once all initial values are known.
			this.VerifyColumnColumnHeaderText();
			this.VerifyMyDataHasHeaderEnabled();
		}

        private void FireActiveRowIndexChanged(int? oldActiveRowIndex, int? newActiveRowIndex)
        {
            this.OnActiveRowIndexChanged(oldActiveRowIndex, newActiveRowIndex);
        }

        private string GetSpreadsheetSortDialogSortCriteriaDisplayText(object data)
        {
            // Maps a color, fill or icon value to the text shown in a color criteria list; a null
            // value has empty text.
            if (data == null)
            {
                return string.Empty;
            }

            WorkbookColorInfo workbookColorInfo = null;
            CellFill fill = data as CellFill;
            if (fill != null)
            {
                // The shared no-color fill is matched by reference, ahead of the gradient and
                // pattern checks.
                if (CellFill.NoColor == fill)
                {
                    return SpreadsheetUtilities.GetResourceString(this.spreadsheet, "SortDialog_CellFill_NoColor");
                }
                else if (fill is CellFillRectangularGradient || fill is CellFillLinearGradient)
                {
                    // return Gradient text
                    return SpreadsheetUtilities.GetResourceString(this.spreadsheet, "SortDialog_CellFill_Gradient");
                }
                CellFillPattern patternFill = fill as CellFillPattern;
                if (patternFill != null)
                {
                    // We need to use the background color as the colorInfo
                    workbookColorInfo = patternFill.BackgroundColorInfo;
                }

            }

            // Values that were not a pattern fill may themselves be a WorkbookColorInfo, as
            // produced for font-color sorting.
            if (workbookColorInfo == null)
            {
                workbookColorInfo = data as WorkbookColorInfo;
            }

            if (workbookColorInfo != null)
            {
                return this.GetColorDisplayName(workbookColorInfo);
            }

            // Icon values arrive as an icon set with an index; a null index gets the no-icon text,
            // and any other index shows a single space.
            var tuple = data as Tuple<FormatConditionIconSet, int?>;
            if (tuple != null)
            {
                if (tuple.Item2 == null)
                {
                    return this.spreadsheet.GetResourceString("SortDialog_ConditionalFormatIcon_NoCellIcon");
                }
                else
                {
                    return " ";// For Tuple the cell values will display a blank display.
                }
            }

            // Any other value, including one not recognized above, shows empty text.
            return string.Empty;
        }

        private object GetSpreadsheetSortDialogCriteriaDataValue(int rowIndex, short colIndex, SpreadsheetSortDialogConditionType spreadsheetSortDialogConditionType)
        {
            // Ordered and custom-list conditions have no per-cell color or icon, so asking for one
            // throws.
            switch (spreadsheetSortDialogConditionType)
            {
                case SpreadsheetSortDialogConditionType.OrderedSortCondition:
                case SpreadsheetSortDialogConditionType.CustomListSortCondition:
                    throw new ArgumentOutOfRangeException();

                case SpreadsheetSortDialogConditionType.FillSortCondition:

                    WorksheetRow row = worksheet.Rows.GetIfCreated(rowIndex); // this may end up being null
                    // A conditional-format fill takes precedence over the cell's own format, since
                    // it is what is displayed.
                    CellConditionalFormat cellCF = worksheet.GetCellConditionalFormat(rowIndex, colIndex);
                    if (cellCF != null && cellCF.CellFormat != null && cellCF.CellFormat.Fill != null)
                    {
                        return cellCF.CellFormat.Fill;
                    }

                    // work with the resolved cell format value in case it came from other sources
                    CellFill fillResolved = worksheet.GetCellFormatElementReadOnly(row,colIndex).FillResolved;
                    if (fillResolved == null)
                    {
                        return CellFill.NoColor;
                    }

                    // if the cell has a pattern fill and has a pattern style of none, we consider it to be no color
                    CellFillPattern patternFill = fillResolved as CellFillPattern;
                    if (patternFill != null)
                    {
                        // A pattern fill with no pattern style draws nothing, so it is grouped
                        // with no color.
                        if (patternFill.PatternStyle == FillPatternStyle.None)
                        {
                            return CellFill.NoColor;
                        }
                    }

                    return fillResolved;

                case SpreadsheetSortDialogConditionType.FontColorSortCondition:

                    WorksheetRow colorRow = worksheet.Rows.GetIfCreated(rowIndex); // this may end up being null
                    CellConditionalFormat cellCFColor = worksheet.GetCellConditionalFormat(rowIndex, colIndex);
                    if (cellCFColor != null && cellCFColor.CellFormat != null && cellCFColor.CellFormat.Font != null
                        && cellCFColor.CellFormat.Font.ColorInfo != null)
                    {
                        return cellCFColor.CellFormat.Font.ColorInfo;
                    }

                    WorkbookColorInfo fontColorInfoResolved = worksheet.GetCellFormatElementReadOnly(colorRow, colIndex).FontColorInfoResolved;

                    Workbook workbook = worksheet.Workbook;
                    // A resolved font color equal to the automatic color is reported as Automatic,
                    // so cells showing the same color merge into one list item.
                    Color automaticColor = WorkbookColorInfo.Automatic.GetResolvedColor(workbook);
                    Color resolvedColor = fontColorInfoResolved.GetResolvedColor(workbook);

                    // if the colors are equal, just use automatic.
                    if (automaticColor == resolvedColor)
                    {
                        return WorkbookColorInfo.Automatic;
                    }

                    return fontColorInfoResolved;

                case SpreadsheetSortDialogConditionType.IconSortCondition:

                    CellConditionalFormat cellCFIcons = worksheet.GetCellConditionalFormat(rowIndex, colIndex);
                    if (cellCFIcons != null)
                    {
                        var cellIconInfo = cellCFIcons.IconInfo;
                        if (cellIconInfo != null)
                        {
                            var index = new int?(cellIconInfo.IconIndex);
                            var iconSet = cellIconInfo.IconSet;
                            // A negative icon index means the rule gives this cell no icon, so it
                            // is grouped with cells without conditional icons.
                            if (index.HasValue && index.Value < 0)
                            {
                                return SpreadsheetUtilities.NoIcon;
                            }
                            return new Tuple<FormatConditionIconSet, int?>(iconSet, index);
                        }
                    }

                    return SpreadsheetUtilities.NoIcon;

                default:
                    return null;
            }
        }

        /// <summary>
        /// Supplies the single value offered when the data region is invalid: no fill, automatic
        /// font color or no icon.
        /// </summary>
        private object GetSpreadsheetSortDialogCriteriaDefaultDataValue(SpreadsheetSortDialogConditionType spreadsheetSortDialogConditionType)
        {
            switch (spreadsheetSortDialogConditionType)
            {
                case SpreadsheetSortDialogConditionType.OrderedSortCondition:
                case SpreadsheetSortDialogConditionType.CustomListSortCondition:
                    throw new ArgumentOutOfRangeException();

                case SpreadsheetSortDialogConditionType.FillSortCondition:
                    return CellFill.NoColor;

                case SpreadsheetSortDialogConditionType.FontColorSortCondition:
                    return WorkbookColorInfo.Automatic;

                case SpreadsheetSortDialogConditionType.IconSortCondition:
                    return SpreadsheetUtilities.NoIcon;

                default:
                    return null;
            }
        }

        private void InsertSortCondition(int index, SortConditionWrapper sortConditionWrapper)
        {
            // Routed through SortConditionWrappers so the insertion raises the collection handler
            // that relabels rows.
            this.SortConditionWrappers.Insert(index, sortConditionWrapper);
        }

        private bool IsSortConditionValidForTargetSortRegion(SortConditionWrapper sortConditionWrapper)
        {
            // Only an existing worksheet sort is filtered: the wrapper's absolute index must lie
            // within the target region's columns for column sorting or rows for row sorting.
            // Example: target columns 2–5 and a condition on column 7 gives false.
            switch(this.sortContext)
            {
                case SortContext.WorksheetSortSettings:
                    {
                        int index = sortConditionWrapper.AbsoluteColumnIndex;
                        switch (this.SortOrientation)
                        {
                            case WorksheetSortType.SortColumns:
                                if (index < this.targetSortRegionAddress.FirstColumnIndex || index > this.targetSortRegionAddress.LastColumnIndex)
                                {
                                    return false;
                                }
                                break;
                            case WorksheetSortType.SortRows:
                                if (index < this.targetSortRegionAddress.FirstRowIndex || index > this.targetSortRegionAddress.LastRowIndex)
                                {
                                    return false;
                                }
                                break;
                        }
                        return true;
                    }
                case SortContext.Selection:
                case SortContext.Table:
                default:
                    return true;
            }
        }

        private void MoveActiveRow(bool up)
        {
            // Up moves toward index 0 and down toward the end; nothing happens when CanMoveUp or
            // CanMoveDown rejects the move.
            bool moveIsPossible = up ? this.CanMoveUp : this.CanMoveDown;
            int modDirection = up ? -1 : 1;

            if (moveIsPossible)
            {
                int currentActiveRowIndex = this.ActiveRowIndex.Value;
                int newActiveRowIndex = currentActiveRowIndex + modDirection;

                // update the collection
                this.SortConditionWrappers.Move(currentActiveRowIndex, newActiveRowIndex);
                // update the selection
                this.ActiveRowIndex = newActiveRowIndex;
            }
        }

        protected void OnActiveRowIndexChanged(int? oldActiveRowIndex, int? newActiveRowIndex)
        {
            // Listeners of ActiveRowIndexChanged are called before PropertyChanged for
            // ActiveRowIndex.
            if (this.ActiveRowIndexChanged != null)
            {
                var args = new ActiveRowIndexChangedEventArgs(oldActiveRowIndex, newActiveRowIndex);
                this.ActiveRowIndexChanged(this, args);
            }

            this.OnPropertyChanged("ActiveRowIndex");
        }

		private void SetActiveRowIndex(int? newActiveRowIndex, bool forceNotification)
        {
            // The old value is captured before assignment so the forced notification can report
            // it.
            int? oldActiveRowIndex = this.ActiveRowIndex;
            this.ActiveRowIndex = newActiveRowIndex;

            // Setting the value after the condition added/removed already notifies, only raise another notification if necessary
            if( forceNotification && oldActiveRowIndex == newActiveRowIndex)
            {
                this.FireActiveRowIndexChanged(oldActiveRowIndex, this.ActiveRowIndex);
            }

            
        }


		#endregion // Private/Protected Methods

		#region Private/Protected Properties


		/// <summary>
		/// Determines whether the active sort condition index corresponds to any sort condition or not.
		/// </summary>
		private bool HasActiveRow
		{
			get
			{
				return this.ActiveRowIndex != null;
			}
		}

		#endregion // Private/Protected Properties

		#region UpdateSortDirection

		private void UpdateOrAddSortDirectionListItem(object dataValue, string displayText, IList<ComboBoxListItem> sortDirectionListItems, int index)
		{
			ComboBoxListItem sortDirection;
			// Existing items at the index are updated in place to keep bound selections; otherwise
			// the item is appended. Because appending goes to the end, the index must not exceed
			// the count: a two-item list given index 2 appends at 2, then index 3 appends at 3.
			if (index < sortDirectionListItems.Count)
			{
				sortDirection = sortDirectionListItems[index];

				sortDirection.DataValue = dataValue;
				sortDirection.DisplayText = displayText;
			}
			else
			{
				sortDirection = new ComboBoxListItem(dataValue, displayText);
				sortDirectionListItems.Add(sortDirection);
			}
		}

		#region Verify

		/// <summary>
		/// Rebuilds each row's color list, used after orientation changes alter which cells are
		/// scanned.
		/// </summary>
		private void VerifyAllColorSortingCriteriaListItems()
		{
			foreach (SortConditionWrapper sortConditionWrapper in this.SortConditionWrappers)
			{
				sortConditionWrapper.VerifyColorSortingCriteriaListItems();
			}
		}

		private void VerifyAllSortDirectionLists()
		{
			foreach (SortConditionWrapper sortConditionWrapper in this.SortConditionWrappers)
			{
				this.VerifySortDirectionList(sortConditionWrapper);
			}
		}

		internal void VerifyColorSortingCriteriaListItems(SortConditionWrapper sortConditionWrapper)
		{
			SpreadsheetSortDialogConditionType spreadsheetSortDialogConditionType = sortConditionWrapper.SortConditionTypeResolved;
			// Ordered and custom-list conditions have no color list, and their existing list is
			// left unchanged.
			if (spreadsheetSortDialogConditionType == SpreadsheetSortDialogConditionType.OrderedSortCondition ||
				spreadsheetSortDialogConditionType == SpreadsheetSortDialogConditionType.CustomListSortCondition)
			{
				return;
			}

			int absoluteColumnIndex = sortConditionWrapper.AbsoluteColumnIndex;
			ComboBoxListItem comboBoxListItem;
			IList<ComboBoxListItem> colorSortingCriteriaListItems = sortConditionWrapper.ColorSortingCriteriaListItems;
			// The list is rebuilt from scratch on each call; the hash keeps one item per value
			// using the values' own equality.
			colorSortingCriteriaListItems.Clear();

			// keep a hash so we don't include duplicate colors
			HashSet<object> hash = new HashSet<object>();

			switch (this.sortOrientation)
			{
				case WorksheetSortType.SortColumns:
					if (this.DataRegionAddress.IsValid)
					{
						// For column sorting, every data row in the condition's column is read;
						// example: data rows 5–10 in column 3 read cells (5,3) through (10,3).
						int regionFirstRowIndex = this.DataRegionAddress.FirstRowIndex;
						int regionLastRowIndex = this.DataRegionAddress.LastRowIndex;
						for (int rowIndex = regionFirstRowIndex; rowIndex <= regionLastRowIndex; rowIndex++)
						{
							object dataValue = this.GetSpreadsheetSortDialogCriteriaDataValue(rowIndex, (short)absoluteColumnIndex, spreadsheetSortDialogConditionType);

							// if we've already included this color, skip it.
							if (hash.Contains(dataValue))
							{
								continue;
							}

							hash.Add(dataValue);

							string displayText = this.GetSpreadsheetSortDialogSortCriteriaDisplayText(dataValue);
							comboBoxListItem = new ComboBoxListItem(dataValue, displayText);

							// always make sure the first item is the automatic item
							if (comboBoxListItem.DataValue is WorkbookColorInfo && ((WorkbookColorInfo)comboBoxListItem.DataValue).IsAutomatic)
							{
								// An automatic color is placed first even if found after other
								// colors.
								colorSortingCriteriaListItems.Insert(0, comboBoxListItem);
							}
							else
							{
								colorSortingCriteriaListItems.Add(comboBoxListItem);
							}
						}
					}
					else
					{
						// With no valid data region, only the default value for the condition type
						// is offered.
						object dataValue = this.GetSpreadsheetSortDialogCriteriaDefaultDataValue(spreadsheetSortDialogConditionType);

						hash.Add(dataValue);

						string displayText = this.GetSpreadsheetSortDialogSortCriteriaDisplayText(dataValue);
						comboBoxListItem = new ComboBoxListItem(dataValue, displayText);
						colorSortingCriteriaListItems.Add(comboBoxListItem);
					}

					break;

				case WorksheetSortType.SortRows:
					// For row sorting the wrapper's absolute index is a row, and each data column
					// in that row is read; automatic colors are not moved to the front here.
					int regionFirstColumnIndex = this.DataRegionAddress.FirstColumnIndex;
					int regionLastColumnIndex = this.DataRegionAddress.LastColumnIndex;
					for (int colIndex = regionFirstColumnIndex; colIndex <= regionLastColumnIndex; colIndex++)
					{
						object dataValue = this.GetSpreadsheetSortDialogCriteriaDataValue(absoluteColumnIndex, (short)colIndex, spreadsheetSortDialogConditionType);

						// if we've already included this color, skip it.
						if (hash.Contains(dataValue))
						{
							continue;
						}

						hash.Add(dataValue);

						string displayText = this.GetSpreadsheetSortDialogSortCriteriaDisplayText(dataValue);
						comboBoxListItem = new ComboBoxListItem(dataValue, displayText);
						colorSortingCriteriaListItems.Add(comboBoxListItem);
					}

					break;
			}

			// verify that the color value exists in the collection, else null it out
			bool containsValue = false;
			// A previously chosen color that no longer appears in the rebuilt list is cleared.
			foreach (ComboBoxListItem item in sortConditionWrapper.ColorSortingCriteriaListItems)
			{
				if (AreColorValuesTheSame(sortConditionWrapper.ColorValue, item.DataValue))
				{
					containsValue = true;
					break;
				}
			}

			if (!containsValue)
			{
				sortConditionWrapper.ColorValue = null;
			}
		}

		private void VerifyColorSortDirectionList()
		{
			if (this.colorSortDirectionListItems == null)
			{
				this.colorSortDirectionListItems = new ObservableCollection<ComboBoxListItem>();
			}

			ComboBoxListItem sortDirection;
			string resourceKey;
			string resourceName;
			object dataValue;
			string displayText;
			// Direction captions depend on orientation: top or bottom for columns, left or right
			// for rows. Unknown values fail in debug builds and use the column text.
			switch (this.SortOrientation)
			{
				case WorksheetSortType.SortColumns:
					resourceKey = "SortDialog_SortDirectionTopOrBottom_{0}";
					break;
				case WorksheetSortType.SortRows:
					resourceKey = "SortDialog_SortDirectionLeftOrRight_{0}";
					break;
				default:
					Debug.Fail("Unknown WorksheetSortType enum value");
					resourceKey = "SortDialog_SortDirectionTopOrBottom_{0}";
					break;
			}

			dataValue = SortDirectionWithCustomListOptions.Ascending;
			resourceName = string.Format(resourceKey, dataValue.ToString());
			displayText = this.spreadsheet.GetResourceString(resourceName);
			// An existing first or second item keeps its value and only gets new text; slots 0 and
			// 1 match the ascending and descending enum members, which are implicitly 0 and 1.
			if (this.colorSortDirectionListItems.Count >= 1)
			{
				sortDirection = this.colorSortDirectionListItems[(int)SortDirectionCustomListItems.CustomListAscending];
				sortDirection.DisplayText = displayText;
			}
			else
			{
				sortDirection = new ComboBoxListItem(dataValue, displayText);
				this.colorSortDirectionListItems.Add(sortDirection);
			}

			dataValue = SortDirectionWithCustomListOptions.Descending;
			resourceName = string.Format(resourceKey, dataValue.ToString());
			displayText = this.spreadsheet.GetResourceString(resourceName);
			if (this.colorSortDirectionListItems.Count >= 2)
			{
				sortDirection = this.colorSortDirectionListItems[(int)SortDirectionCustomListItems.CustomListDescending];
				sortDirection.DisplayText = displayText;
			}
			else
			{
				sortDirection = new ComboBoxListItem(dataValue, displayText);
				this.colorSortDirectionListItems.Add(sortDirection);
			}
		}

		private void VerifyColumnColumnHeaderText()
		{
			string resourceKey;
			switch (this.SortOrientation)
			{
				case WorksheetSortType.SortColumns:
					resourceKey = "SortDialog_Column_ColumnHeader";
					break;
				case WorksheetSortType.SortRows:
					resourceKey = "SortDialog_Row_ColumnHeader";
					break;
				default:
					Debug.Fail("Unknown WorksheetSortType enum value");
					resourceKey = "SortDialog_Column_ColumnHeader";
					break;
			}

			// The property setter is used so a changed caption raises PropertyChanged.
			this.ColumnColumnHeaderText = this.GetResourceString(resourceKey);
		}

		private void VerifyHeaderNames(bool reUseExistingItems)
		{
			ComboBoxListItem headerName;
			// Without reuse the list is cleared and every row's relative index reset to 0, so rows
			// do not point at headers that may no longer exist; with reuse the existing items are
			// overwritten in place.
			if (this.headerNamesListItems == null)
			{
				this.headerNamesListItems = new ObservableCollectionExtended<ComboBoxListItem>();
			}
			else if (!reUseExistingItems)
			{
				this.headerNamesListItems.Clear();
				// Reset the RelativeIndex that is used to find the current header when we re-create the headers collection.
				foreach (SortConditionWrapper sortConditionWrapper in this.SortConditionWrappers)
				{
					sortConditionWrapper.SetRelativeColumnIndex(0, true );
				}

			}

			switch (this.sortOrientation)
			{
					// column headers
				case WorksheetSortType.SortColumns:
					{
						// When headers are present, names come from the header row; otherwise the
						// first data row is used only for its column span.
						WorksheetRegionAddress dataRegion = this.MyDataHasHeadersResolved ? this.HeaderRegionAddress : this.DataRegionAddress;
						int firstRowIndex = dataRegion.FirstRowIndex;
						int firstColumnIndex = dataRegion.FirstColumnIndex;
						int lastColumnIndex = dataRegion.LastColumnIndex;
						WorksheetRow row = worksheet.Rows.GetIfCreated(firstRowIndex);
						for (int currentIndex = firstColumnIndex; currentIndex <= lastColumnIndex; currentIndex++)
						{
							string cellText;
							// Header cell text is used only when headers apply and the row exists;
							// otherwise a generic caption built from the column letter is shown,
							// with any absolute-reference marker removed.
							if (this.MyDataHasHeadersResolved && row != null)
							{
								cellText = SpreadsheetUtilities.GetHeaderNameForDisplay(row, currentIndex);
							}
							else
							{
								string columnString = CellAddress.GetColumnString(currentIndex, false, 16384, -1, false, this.worksheet.Workbook.CellReferenceMode);
								columnString = columnString.Replace("$", string.Empty);
								cellText = this.spreadsheet.GetResourceString("SortDialog_ColumnName", columnString);
							}

							// Items are kept in column order from zero, each holding its absolute
							// column index; for data columns 2–4 the list positions 0–2 hold 2, 3
							// and 4.
							int iHeaderNamesListIndex = currentIndex - firstColumnIndex;
							if (iHeaderNamesListIndex < this.headerNamesListItems.Count)
							{
								headerName = this.headerNamesListItems[iHeaderNamesListIndex];
								headerName.DataValue = currentIndex;
								headerName.DisplayText = cellText;
							}
							else
							{
								headerName = new ComboBoxListItem(currentIndex, cellText);
								this.headerNamesListItems.Add(headerName);
							}
						}

						break;
					}
                    // row headers
                case WorksheetSortType.SortRows:
                    {
						// For row sorting each data row gets a generic caption built from its row
						// string, holding the absolute row index.
						WorksheetRegionAddress dataRegion = this.DataRegionAddress;
						int firstRowIndex = dataRegion.FirstRowIndex;
						int lastRowIndex = dataRegion.LastRowIndex;
						for (int index = firstRowIndex; index <= lastRowIndex; index++)
						{
							string rowString = CellAddress.GetRowString(index, false, this.worksheet.Workbook.CurrentFormat, 1, false, this.worksheet.Workbook.CellReferenceMode);
							rowString = rowString.Replace("$", string.Empty);
							string headerNameDisplay = this.spreadsheet.GetResourceString("SortDialog_RowName", rowString);

							headerName = new ComboBoxListItem(index, headerNameDisplay);
							this.headerNamesListItems.Add(headerName);
						}

						break;
                    }
                default:
					Debug.Fail("unknown sort orientation");
					break;
            }
		}

		private void VerifyMyDataHasHeaderEnabled()
		{
			// Worksheet and selection sorts allow toggling headers only for column sorting; filter
			// regions and tables keep headers on and the checkbox disabled.
			switch (this.sortContext)
			{
				case SortContext.WorksheetSortSettings:
				case SortContext.Selection:
					{
						WorksheetSortType sortType = this.SortOrientation;
						switch (sortType)
						{
							case WorksheetSortType.SortColumns:
							default:
								this.MyDataHasHeadersEnabled = true;
								break;
							case WorksheetSortType.SortRows:
								this.MyDataHasHeadersEnabled = false;
								break;
						}
					}
					break;

				case SortContext.FilterRegion:
				case SortContext.Table:
					this.MyDataHasHeadersEnabled = false;
					break;
			}
		}

		internal void VerifySortDirectionList(SortConditionWrapper sortConditionWrapper)
		{
			object dataValue;
			string displayText;

			IList<ComboBoxListItem> sortDirectionListItems = sortConditionWrapper.SortDirectionsListItems;

			// The flag passed on is true for column sorting, independent of MyDataHasHeaders.
			bool myDataHasHeaders = this.SortOrientation == WorksheetSortType.SortColumns;
			CellContentType cellContentType = SpreadsheetUtilities.GetMostCommonCellContentType(worksheet, this.dataRegionAddress, sortConditionWrapper.RelativeColumnIndex, myDataHasHeaders);

			// The content type is formatted in while the trailing placeholder is kept: a content
			// type T gives "SortDialog_SortDirection_T_{0}", which then becomes
			// "SortDialog_SortDirection_T_Ascending" and "SortDialog_SortDirection_T_Descending".
			string resourceKey = string.Format("SortDialog_SortDirection_{0}_{1}", cellContentType.ToString(), "{0}");
			string resourceName;

			dataValue = SortDirectionWithCustomListOptions.Ascending;
			resourceName = string.Format(resourceKey, dataValue.ToString());
			displayText = this.spreadsheet.GetResourceString(resourceName);
			this.UpdateOrAddSortDirectionListItem(dataValue, displayText, sortDirectionListItems, (int)SortDirectionCustomListItems.CustomListAscending);

			dataValue = SortDirectionWithCustomListOptions.Descending;
			resourceName = string.Format(resourceKey, dataValue.ToString());
			displayText = this.spreadsheet.GetResourceString(resourceName);
			this.UpdateOrAddSortDirectionListItem(dataValue, displayText, sortDirectionListItems, (int)SortDirectionCustomListItems.CustomListDescending);

			// Add the custom list items, or clear existing ones.
			if (SpreadsheetSortDialogConditionType.CustomListSortCondition == sortConditionWrapper.SortConditionTypeResolved)
			{
				dataValue = SortDirectionWithCustomListOptions.AscendingCustomList;
				displayText = sortConditionWrapper.GetCustomListDisplayText(true);
				this.UpdateOrAddSortDirectionListItem(dataValue, displayText, sortDirectionListItems, (int)SortDirectionCustomListItems.CustomList);

				dataValue = SortDirectionWithCustomListOptions.DescendingCustomList;
				displayText = sortConditionWrapper.GetCustomListDisplayText(false);
				this.UpdateOrAddSortDirectionListItem(dataValue, displayText, sortDirectionListItems, (int)SortDirectionCustomListItems.CustomList + 1);
			}
			else
			{
				while (sortDirectionListItems.Count > 2)
					sortDirectionListItems.RemoveAt(2);
			}
		}

		private void VerifySortRegionAddresses()
		{
			if (!this.sortRegionAddressesDirty)
			{
				return;
			}

			// Recomputes both addresses from the target region. Example for a selection of rows
			// 5–10: with a header above, the header is row 4 and column-sort data starts at 5 when
			// headers are used or 4 when not; without a header above, the header is row 5 and data
			// starts at 6 or 5.
			WorksheetRegionAddress region = this.targetSortRegionAddress;
			switch (this.sortContext)
			{
				case SortContext.Selection:
				case SortContext.WorksheetSortSettings:
					int headerFirstRowIndex = region.FirstRowIndex;

					// A header above a region starting at row 0 cannot move up, so row 0 is used
					// as the header row.
					if (this.hasHeadersAboveRegion && region.FirstRowIndex != 0)
					{
						headerFirstRowIndex -= 1;
					}

					this.headerRegionAddress = new WorksheetRegionAddress(headerFirstRowIndex, headerFirstRowIndex, region.FirstColumnIndex, region.LastColumnIndex);

					switch (this.SortOrientation)
					{
						case WorksheetSortType.SortColumns:
							int dataFirstRowIndex;
							if (this.hasHeadersAboveRegion)
							{
								dataFirstRowIndex = this.myDataHasHeaders ? region.FirstRowIndex : headerFirstRowIndex;
							}
							else
							{
								dataFirstRowIndex = this.myDataHasHeaders ? region.FirstRowIndex + 1 : region.FirstRowIndex;
							}
							this.dataRegionAddress = new WorksheetRegionAddress(dataFirstRowIndex, region.LastRowIndex, region.FirstColumnIndex, region.LastColumnIndex);
							break;
						case WorksheetSortType.SortRows:
							// Row sorting has no header row, so the data starts at the computed
							// header row and covers every row through the last.
							this.dataRegionAddress = new WorksheetRegionAddress(headerFirstRowIndex, region.LastRowIndex, region.FirstColumnIndex, region.LastColumnIndex);
							break;
					}
					break;

				case SortContext.FilterRegion:
					{
						WorksheetFilterSettings filterSettings = this.worksheet.FilterSettings;
						WorksheetRegion sortAndFilterAreaRegion = filterSettings.SortAndFilterAreaRegion;
						// The data region is invalid when the filter has no sort-and-filter area;
						// GetIndexOffset and the color lists check for that.
						this.dataRegionAddress = sortAndFilterAreaRegion != null ? sortAndFilterAreaRegion.Address : WorksheetRegionAddress.InvalidReference;
						WorksheetRegionAddress filterRegionAddress = filterSettings.Region.Address;
						this.headerRegionAddress = new WorksheetRegionAddress(filterRegionAddress.FirstRowIndex, filterRegionAddress.FirstRowIndex, filterRegionAddress.FirstColumnIndex, filterRegionAddress.LastColumnIndex);
					}
					break;

				case SortContext.Table:
					this.dataRegionAddress = this.worksheetTable.DataAreaRegion.Address;
					this.headerRegionAddress = this.worksheetTable.HeaderRowRegion.Address;
					break;
			}
			// The callback runs on each recomputation, so selection follows orientation and header
			// changes.
			if (this.initSelection != null)
			{
				this.initSelection(this.dataRegionAddress);
			}
			// Cleared last, after the callback, so a read during the callback recomputes again.
			this.sortRegionAddressesDirty = false;
		}

		#endregion // Verify

		#endregion // UpdateSortDirection

		#region ApplySort

		internal bool ApplySort(out ApplySortErrorInfo applySortErrorInfo)
		{
			ObservableCollection<SortConditionWrapper> sortConditionWrappers = this.SortConditionWrappers;
			SortCondition spreadsheetSortCondition;
			switch (this.sortContext)
			{
				case SortContext.FilterRegion:
					// Case sensitivity is written before conditions are built, so a failing row
					// returns false with this value already stored while the existing conditions
					// stay as they were.
					RelativeIndexSortSettings filterSortSettings = worksheet.FilterSettings.SortSettings;
					filterSortSettings.CaseSensitive = this.CaseSensitive;

					List<KeyValuePair<RelativeIndex, SortCondition>> filterConditions = new List<KeyValuePair<RelativeIndex, SortCondition>>();

					foreach (SortConditionWrapper sortConditionWrapper in sortConditionWrappers)
					{
						var columnIndex = new RelativeIndex(sortConditionWrapper.RelativeColumnIndex);

						// A row that cannot form a condition stops the whole apply with that row's
						// error info.
						if (!sortConditionWrapper.TryCreateSortCondition(out spreadsheetSortCondition, out applySortErrorInfo))
						{
							return false;
						}

						filterConditions.Add(new KeyValuePair<RelativeIndex, SortCondition>(columnIndex, spreadsheetSortCondition));
					}

					// An empty list leaves the existing conditions as they are; otherwise they are
					// cleared and replaced, and an exception from the collection becomes error
					// info.
					if (filterConditions.Count > 0)
					{
						try
						{
							filterSortSettings.SortConditions.Clear();
							filterSortSettings.SortConditions.AddRange(filterConditions);
						}
						catch (Exception ex)
						{
							applySortErrorInfo = BuildApplySortErrorInfoFromException(ex);
							return false;
						}
					}

					applySortErrorInfo = null;
					return true;

				case SortContext.Selection:
				case SortContext.WorksheetSortSettings:
					// Case sensitivity, orientation and the computed data region are stored on the
					// worksheet sort before the rows are converted.
					WorksheetSortSettings sortSettings = worksheet.SortSettings;
					sortSettings.CaseSensitive = this.CaseSensitive;
					sortSettings.SortType = this.SortOrientation;
					sortSettings.SetRegion(this.DataRegionAddress.ToString());
					List<KeyValuePair<RelativeIndex, SortCondition>> conditions = new List<KeyValuePair<RelativeIndex, SortCondition>>();

					foreach (SortConditionWrapper sortConditionWrapper in sortConditionWrappers)
					{
						// The relative index counts from the data region's first column or row,
						// matching the region just set.
						var columnIndex = new RelativeIndex(sortConditionWrapper.RelativeColumnIndex);

						if (!sortConditionWrapper.TryCreateSortCondition(out spreadsheetSortCondition, out applySortErrorInfo))
						{
							return false;
						}

						conditions.Add(new KeyValuePair<RelativeIndex, SortCondition>(columnIndex, spreadsheetSortCondition));
					}

					if (conditions.Count > 0)
					{
						try
						{
							if (sortSettings.SortConditions != null)
							{
								sortSettings.SortConditions.Clear();
							}
							sortSettings.SortConditions.AddRange(conditions);
						}
						catch (Exception ex)
						{
							applySortErrorInfo = BuildApplySortErrorInfoFromException(ex);
							return false;
						}
					}

					applySortErrorInfo = null;
					return true;

				case SortContext.Table:
					SortSettings<WorksheetTableColumn> tableSortSettings = worksheetTable.SortSettings;
					tableSortSettings.CaseSensitive = CaseSensitive;

					List<KeyValuePair<WorksheetTableColumn, SortCondition>> tableConditions = new List<KeyValuePair<WorksheetTableColumn, SortCondition>>();

					foreach (SortConditionWrapper sortConditionWrapper in sortConditionWrappers)
					{
						// Each row's relative index selects the table column by position.
						WorksheetTableColumn targetColumn = worksheetTable.Columns[sortConditionWrapper.RelativeColumnIndex];

						if (!sortConditionWrapper.TryCreateSortCondition(out spreadsheetSortCondition, out applySortErrorInfo))
						{
							return false;
						}

						tableConditions.Add(new KeyValuePair<WorksheetTableColumn, SortCondition>(targetColumn, spreadsheetSortCondition));
					}

					if (tableConditions.Count > 0)
					{
						try
						{
							tableSortSettings.SortConditions.Clear();
							tableSortSettings.SortConditions.AddRange(tableConditions);
						}
						catch (Exception ex)
						{
							applySortErrorInfo = BuildApplySortErrorInfoFromException(ex);
							return false;
						}
					}
					applySortErrorInfo = null;
					return true;
			}
            
            // A context not handled above reports failure with no error info.
            applySortErrorInfo = null;

            return false;
		}

		internal class ApplySortErrorInfo
		{
			internal ApplySortErrorInfo(string errorMessage)
			{
				this.ErrorMessage = errorMessage;
			}

			internal ApplySortErrorInfo(SortConditionWrapper sortConditionWrapper, string fieldName, string errorMessage)
			{
				this.SortConditionWrapper = sortConditionWrapper;
				this.FieldName = fieldName;
				this.ErrorMessage = errorMessage;
			}

			#region Public Properties

			public SortConditionWrapper SortConditionWrapper { get; private set; }
			public string FieldName { get; private set; }
			public string ErrorMessage { get; private set; }

			/// <summary>
			/// Returns -1 for errors not tied to a row, such as those built from exceptions.
			/// </summary>
			public int SortConditionIndex
			{
				get
				{
					if (this.SortConditionWrapper == null)
					{
						return -1;
					}

					return this.SortConditionWrapper.Index;
				}
			}

			#endregion // Public Properties
		}

		/// <summary>
		/// Slot positions in a sort-direction list: 0 ascending, 1 descending, and 2 for the first
		/// custom-list item, with its descending partner at 3.
		/// </summary>
		internal enum SortDirectionCustomListItems
		{
			CustomListAscending,
			CustomListDescending,
			CustomList
		}

		#endregion //ApplySort

		#region Events
		/// <summary>
		/// Notifies the property changed event handler when a property has changed.
		/// </summary>
		/// <param name="propertyName">property name</param>
		protected void OnPropertyChanged(string propertyName)
		{
			switch (propertyName)
			{
				// The dirty flag is set first so the header names and lists read regions that
				// match the new orientation; header names are rebuilt without reuse because their
				// number and meaning change.
				case "SortOrientation":
					this.sortRegionAddressesDirty = true;
					this.VerifyHeaderNames(false);
					this.VerifyColumnColumnHeaderText();
					this.VerifyColorSortDirectionList();

					this.VerifyMyDataHasHeaderEnabled();
					this.VerifyAllSortDirectionLists();
					this.VerifyAllColorSortingCriteriaListItems();
					break;

				case "MyDataHasHeaders":
					// A headers change keeps the same columns, so existing header items are
					// updated in place and rows keep their selections.
					this.VerifyHeaderNames(true);
					break;
			}

			if (this.PropertyChanged != null)
			{
				this.PropertyChanged(this, new PropertyChangedEventArgs(propertyName));
			}
		}

		#endregion // Events

		#region Event Handlers

		private void sortConditonWrappers_CollectionChanged(object sender, NotifyCollectionChangedEventArgs e)
		{
			NotifyCollectionChangedAction action = e.Action;
			switch (action)
			{
				case NotifyCollectionChangedAction.Remove:
					// When the first row is removed, the new first row needs its label refreshed.
					if (e.OldStartingIndex == 0 && this.sortConditionWrappers.Count > 0)
					{
						this.sortConditionWrappers[0].VerifySortbyLabelText();
					}
					break;

				case NotifyCollectionChangedAction.Move:
					// A move into or out of slot 0 changes which rows are first and second, so
					// both are relabeled.
					if (e.OldStartingIndex == 0 || e.NewStartingIndex == 0)
					{
						if (this.sortConditionWrappers.Count > 0)
						{
							this.sortConditionWrappers[0].VerifySortbyLabelText();
						}

						if (this.sortConditionWrappers.Count > 1)
						{
							this.sortConditionWrappers[1].VerifySortbyLabelText();
						}
					}
					break;

				case NotifyCollectionChangedAction.Add:
					// New rows set their own label; inserting at slot 0 also relabels the row
					// pushed to second place. Replace and Reset actions are not handled here.
					foreach (SortConditionWrapper sortConditionWrapper in e.NewItems)
					{
						sortConditionWrapper.VerifySortbyLabelText();
					}

					if (e.NewStartingIndex == 0 && this.sortConditionWrappers.Count > 1)
					{
						this.sortConditionWrappers[1].VerifySortbyLabelText();
					}
					break;
			}  
		}
		#endregion // Event Handlers
	}
}
