using Infragistics.Collections;


using System;
using System.Collections;
using System.Runtime.CompilerServices;
using System.Collections.Generic;
using Infragistics.Documents.Excel;using Infragistics.Controls.Grids.Core;using Infragistics.Controls.Grids.Primitives;namespace Infragistics.Controls.Grids
{
	
	/// <summary>
	/// Wrapper class for a SpreadsheetSelection which is associated with a worksheet containing its CellRanges collection and the ActiveCellRangeIndex indicating the active cell, as well as the SpreadsheetColumn.Selected,SpreadsheetRow.Selected and SpreadsheetWorksheet.IsSelected properties.
	/// </summary>
	public class SpreadsheetSelection : Infragistics.PropertyChangeNotifierExtended, IWidgetExternalObject
	{
		#region Private/Internal Members
		
		#region Private Variables
		
		/// <summary>
		/// Exposes the inner ranges as wrapper ranges; the adapter converts both ways between
		/// wrapper and inner range.
		/// </summary>
		private AdapterNotifyCollection<SpreadsheetCellRange, global::Infragistics.Controls.Grids.Core.SpreadsheetCellRange> _cellRanges;

		internal readonly global::Infragistics.Controls.Grids.Core.SpreadsheetSelection _implementation;
		
		#endregion //Private Variables
		
		#region Constructor
		
        /// <summary>
        /// Creates a new instance of <see cref="SpreadsheetSelection"/>.
        /// </summary>
		internal SpreadsheetSelection( global::Infragistics.Controls.Grids.Core.SpreadsheetSelection impl )
		{
			this._implementation = impl;

			// The inner selection keeps a back reference to this wrapper, so each inner selection
			// maps to one wrapper.
			this._implementation.ExternalObject = this;

			System.ComponentModel.INotifyPropertyChanged inpc = _implementation as System.ComponentModel.INotifyPropertyChanged;
			if (null != inpc)
			{
				inpc.PropertyChanged += new System.ComponentModel.PropertyChangedEventHandler(OnImplementation_PropertyChangedImpl);
			}

            // The range adapter is made after the handler is attached and needs Implementation
            // already set.
            this.OnCreateImplementation();
		}
		
		#endregion //Constructor

		#region Implementation

		internal global::Infragistics.Controls.Grids.Core.SpreadsheetSelection Implementation
		{
			get { return this._implementation; }
		}
		#endregion //Implementation
		
		#region Methods
        
		#region OnImplementation_PropertyChanged

		internal virtual void OnImplementation_PropertyChanged(string propertyName)
		{
			this.OnImplementation_PropertyChangedInternal(propertyName);
		}
		#endregion //OnImplementation_PropertyChanged
        



		#region OnImplementation_PropertyChangedImpl

		/// <summary>
		/// Name of the property this wrapper is currently pushing into the inner object; its change
		/// echo is dropped.
		/// </summary>
		protected string _innerPropertyBeingSet;
		private void OnImplementation_PropertyChangedImpl(object sender, System.ComponentModel.PropertyChangedEventArgs e)
		{
			// Skips the notification raised by our own write so it is not sent out twice.
			if (_innerPropertyBeingSet != null && e.PropertyName == _innerPropertyBeingSet)
				return;

			this.OnImplementation_PropertyChanged(e.PropertyName);
		}
		#endregion //OnImplementation_PropertyChangedImpl

		#region OnImplementation_PropertyChangedInternal
		private void OnImplementation_PropertyChangedInternal(string propertyName)
		{
			this.OnPropertyChanged(propertyName);
		}
		#endregion //OnImplementation_PropertyChangedInternal

		#endregion //Methods
		#region IWidgetExternalObject Members

		object IWidgetExternalObject.InternalObject
		{
			get { return this.Implementation; }
		}

		#endregion
		#region SetInnerProperty
		/// <summary>
		/// Saves and restores the previous name in finally, so nested sets work and an exception in
		/// setter leaves no stale suppression.
		/// </summary>
		internal static void SetInnerProperty<T>(T d, object newValue, Action<T, object> setter, string propertyName) where T : SpreadsheetSelection
		{
			string currentPropertyName = d._innerPropertyBeingSet;
			d._innerPropertyBeingSet = propertyName;
			try
			{
				setter(d, newValue);
			}
			finally
			{
				d._innerPropertyBeingSet = currentPropertyName;
			}
		}
		#endregion //SetInnerProperty
		#endregion //Private/Internal Members
		
		#region Public Members
		
		#region Properties

		#region ActiveCell

		/// <summary>
		/// Gets the active cell
		/// </summary>
		public SpreadsheetCell ActiveCell
		{
			get
			{
				// A new wrapper is made on each read, so two reads are not the same instance.
				return new SpreadsheetCell( this.Implementation.ActiveCell );
			}
		}
		#endregion //ActiveCell
        
		#region ActiveCellRangeIndex

		/// <summary>
		/// Gets the Zero based index identifying the SpreadsheetCellRange in the CellRanges that is currently active.
		/// </summary>
		public int ActiveCellRangeIndex
		{
			get
			{
				return this.Implementation.ActiveCellRangeIndex;
			}
		}
		#endregion //ActiveCellRangeIndex
        
		#region CellRanges

		/// <summary>
		/// Gets the collection of ranges that are part of the selection.
		/// </summary>
		public IList<global::Infragistics.Controls.Grids.SpreadsheetCellRange> CellRanges
		{
			get
			{
				return this._cellRanges;
			}
		}
		#endregion //CellRanges
        
		#region CellRangesAddress

		/// <summary>
		/// Gets/sets the cell address for each range separated by a comma.
		/// </summary>
		public string CellRangesAddress
		{
			get
			{
				return this.Implementation.CellRangesAddress;
			}
			set
			{
				this.Implementation.CellRangesAddress = value;
			}
		}
		#endregion //CellRangesAddress
        
		#endregion //Properties
		
		#region Methods

		#region AddActiveCellRange

		/// <summary>
		/// Adds the specified range to the list of cell ranges and then selects the range and makes it active.
		/// </summary>
		public bool AddActiveCellRange(global::Infragistics.Controls.Grids.SpreadsheetCellRange range, global::Infragistics.Controls.Grids.SpreadsheetCell activeCell, bool extendRangeForMergedCells = true)
		{
			return this.Implementation.AddActiveCellRange(
				range.Implementation, 
				activeCell.Implementation, 
				extendRangeForMergedCells);
		}
        
		/// <summary>
		/// Adds the specified range to the list of cell ranges and then selects the range and makes it active.
		/// </summary>
		public bool AddActiveCellRange(string rangeAddress, string activeCellAddress, bool extendRangeForMergedCells = true)
		{
			return this.Implementation.AddActiveCellRange(
				rangeAddress, 
				activeCellAddress, 
				extendRangeForMergedCells);
		}
                

		#endregion //AddActiveCellRange
		
		#region AddCellRange

		/// <summary>
		/// Adds a range to the <see cref="CellRanges"/> collection.
		/// </summary>
		public void AddCellRange(global::Infragistics.Controls.Grids.SpreadsheetCellRange range, bool extendRangeForMergedCells = true)
		{
			this.Implementation.AddCellRange(range.Implementation, extendRangeForMergedCells);
		}
        
		/// <summary>
		/// Adds a range to the <see cref="CellRanges"/> collection.
		/// </summary>
		public void AddCellRange(string rangeAddress, bool extendRangeForMergedCells = true)
		{
			this.Implementation.AddCellRange(rangeAddress, extendRangeForMergedCells);
		}
                

		#endregion //AddCellRange
		
		#region ClearCellRanges

		/// <summary>
		/// Clears all the ranges from the <see cref="CellRanges"/> collection.
		/// </summary>
		public bool ClearCellRanges()
		{
			return this.Implementation.ClearCellRanges();
		}
		#endregion //ClearCellRanges
        
		#region OnCreateImplementation

		private void OnCreateImplementation()
		{
			this._cellRanges = new AdapterNotifyCollection<global::Infragistics.Controls.Grids.SpreadsheetCellRange, global::Infragistics.Controls.Grids.Core.SpreadsheetCellRange>(this.Implementation.CellRanges, delegate(global::Infragistics.Controls.Grids.Core.SpreadsheetCellRange i) { return new global::Infragistics.Controls.Grids.SpreadsheetCellRange(i); }, delegate(global::Infragistics.Controls.Grids.SpreadsheetCellRange w) { return w.Implementation; });
		}
		#endregion //OnCreateImplementation
        
		#region ReplaceActiveCellRange

		/// <summary>
		/// Replaces all ranges with the specified range and makes it active.
		/// </summary>
		public bool ReplaceActiveCellRange(global::Infragistics.Controls.Grids.SpreadsheetCellRange range, global::Infragistics.Controls.Grids.SpreadsheetCell activeCell, bool extendRangeForMergedCells = true)
		{
			return this.Implementation.ReplaceActiveCellRange(
				range.Implementation, 
				activeCell.Implementation, 
				extendRangeForMergedCells);
		}
        
		/// <summary>
		/// Replaces all ranges with the specified range and makes it active.
		/// </summary>
		public bool ReplaceActiveCellRange(string rangeAddress, string activeCellAddress, bool extendRangeForMergedCells = true)
		{
			return this.Implementation.ReplaceActiveCellRange(
				rangeAddress, 
				activeCellAddress, 
				extendRangeForMergedCells);
		}
                

		#endregion //ReplaceActiveCellRange
		
		#region ResetSelection

		/// <summary>
		/// Clears all the selected ranges and then selects the specified range and makes it active.
		/// </summary>
		public bool ResetSelection(global::Infragistics.Controls.Grids.SpreadsheetCellRange range, global::Infragistics.Controls.Grids.SpreadsheetCell activeCell, bool extendRangeForMergedCells = true)
		{
			return this.Implementation.ResetSelection(
				range.Implementation, 
				activeCell.Implementation, 
				extendRangeForMergedCells);
		}
        
		/// <summary>
		/// Clears all the selected ranges and then selects the specified range and makes it active.
		/// </summary>
		public bool ResetSelection(global::Infragistics.Controls.Grids.SpreadsheetCellRange[] ranges, global::Infragistics.Controls.Grids.SpreadsheetCell activeCell, int newActiveRangeIndex, bool extendRangeForMergedCells = true)
		{
			// Each wrapper range is converted to its inner range before the call;
			// newActiveRangeIndex is a zero based index into this array.
			return this.Implementation.ResetSelection(
				WidgetUtilities.Convert<global::Infragistics.Controls.Grids.SpreadsheetCellRange, global::Infragistics.Controls.Grids.Core.SpreadsheetCellRange>(ranges, delegate(global::Infragistics.Controls.Grids.SpreadsheetCellRange range) { return range.Implementation; }), 
				activeCell.Implementation, 
				newActiveRangeIndex, 
				extendRangeForMergedCells);
		}
        
		/// <summary>
		/// Clears all the selected ranges and then selects the specified range and makes it active.
		/// </summary>
		public bool ResetSelection(string rangesAddress, string activeCellAddress, int newActiveRangeIndex, bool extendRangeForMergedCells = true)
		{
			return this.Implementation.ResetSelection(
				rangesAddress, 
				activeCellAddress, 
				newActiveRangeIndex, 
				extendRangeForMergedCells);
		}
                

		#endregion //ResetSelection
		
		#region SetActiveCell

		/// <summary>
		/// Sets the current active cell. If there are multiple SpreadsheetCellRange elements in the CellRanges then the SpreadsheetCellRange.ActiveCell may also be set, depending on the <em class="parameter">rangeIndex</em> parameter passed in .
		/// </summary>
		public bool SetActiveCell(global::Infragistics.Controls.Grids.SpreadsheetCell cell, int? rangeIndex = null)
		{
			return this.Implementation.SetActiveCell(
				cell.Implementation, 
				rangeIndex.HasValue ? (int?)rangeIndex.Value : (int?)null);
		}
        
		/// <summary>
		/// Sets the current active cell. If there are multiple SpreadsheetCellRange elements in the CellRanges then the SpreadsheetCellRange.ActiveCell may also be set, depending on the <em class="parameter">rangeIndex</em> parameter passed in .
		/// </summary>
		public bool SetActiveCell(string cellAddress, int? rangeIndex = null)
		{
			return this.Implementation.SetActiveCell(
				cellAddress, 
				rangeIndex.HasValue ? (int?)rangeIndex.Value : (int?)null);
		}
		#endregion //SetActiveCell
        
		#region UnselectRange

		/// <summary>
		/// Removes the cells occupied by the specified range (if they were part of the selected ranges).
		/// </summary>
		public void UnselectRange(global::Infragistics.Controls.Grids.SpreadsheetCellRange range)
		{
			this.Implementation.UnselectRange(range.Implementation);
		}
		#endregion //UnselectRange
        
		#endregion //Methods
		#endregion //Public Members
	}
}
