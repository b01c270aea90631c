/*
 * Exposes a pivot grid cell to UI Automation as a data item whose Value, SelectionItem and Invoke
 * patterns are all served by the peer itself. Selection is read from the cell and changed through
 * the grid's selection settings. The peer listens to the grid's selected cells, rows and columns
 * collections, compares the cell's selection with the last value it recorded on each change, and
 * raises an IsSelected property change only on a difference. When the control's Cell property
 * changes, the handlers move to the new cell's grid and the recorded value is refreshed.
 */
using System;
using System.Windows;
using System.Windows.Automation;
using System.Windows.Automation.Peers;
using System.Windows.Automation.Provider;
using Infragistics.Controls.Grids.Primitives;
using System.Collections.Specialized;
using Infragistics.Olap;
using Infragistics.Olap.Data;

namespace Infragistics.Controls.Grids.AutomationPeers
{
    public class PivotCellControlAutomationPeer :
        FrameworkElementAutomationPeer,
        IValueProvider,
        ISelectionItemProvider,
        IInvokeProvider
    {
        public PivotCellControlAutomationPeer(PivotCellControl cellControl)
            : base(cellControl)
        {
            this.CellControl = cellControl;
            // Records the starting selection as the baseline for the first comparison in
            // SelectedCells_SelectionChanged.
            this.lastIsSelected = this.IsSelected;
            this.CellControl.PropertyChanged += new System.ComponentModel.PropertyChangedEventHandler(CellControl_PropertyChanged);
            // Without a cell there is no grid to listen to; the handlers are attached later, when
            // the Cell property changes.
            if (this.CellControl.Cell != null)
            {
                this.CellControl.Cell.Grid.SelectionSettings.SelectedCells.CollectionChanged += new NotifyCollectionChangedEventHandler(SelectedCells_SelectionChanged);
                this.CellControl.Cell.Grid.SelectionSettings.SelectedRows.CollectionChanged += new NotifyCollectionChangedEventHandler(SelectedCells_SelectionChanged);
                this.CellControl.Cell.Grid.SelectionSettings.SelectedColumns.CollectionChanged += new NotifyCollectionChangedEventHandler(SelectedCells_SelectionChanged);
            }
            
        }
        public PivotCellControl CellControl 
        { 
            get; 
            set; 
        }

        #region IValueProvider
        public bool IsReadOnly
        {
            get
            {
                return true;
            }
        }

        /// <summary>
        /// Returns the data cell's formatted text, or an empty string when there is no cell, no
        /// data, or data that is not an ICell.
        /// </summary>
        public string Value
        {
            get
            {
                string value = string.Empty;
                if (this.CellControl.Cell != null && this.CellControl.PivotCell.Data != null)
                {
                    ICell datacell = this.CellControl.PivotCell.Data as ICell;
                    if (datacell != null)
                        value = datacell.FormattedValue;
                }
                return value;
            }
        }

        public void SetValue(string value)
        {
            //Not implemented
        }
        #endregion //IValueProvider

        #region ISelectionItemProvider
        /// <summary>
        /// False while the control has no cell; otherwise the pivot cell's own selection flag.
        /// </summary>
        public bool IsSelected
        {
            get 
            {
                if (this.CellControl.Cell != null)
                {
                    return this.CellControl.PivotCell.IsSelected;
                }
                return false; 
            }
        }

        /// <summary>
        /// Resolves to the provider of the data row control that holds this cell, reusing that
        /// row's peer or creating one; null when the cell, grid, PivotCell cast or row control is
        /// missing.
        /// </summary>
        public IRawElementProviderSimple SelectionContainer
        {
            get 
            {
                if (this.CellControl.Cell != null && this.CellControl.Cell.Grid != null)
                {
                    PivotCell cell = this.CellControl.Cell as PivotCell;
                    if (cell != null && cell.DataRow.Control != null)
                    {
                        AutomationPeer peer = UIElementAutomationPeer.FromElement(cell.DataRow.Control) ?? UIElementAutomationPeer.CreatePeerForElement(cell.DataRow.Control);
                        return ProviderFromPeer(peer);
                    }
                }
                return null; 
            }
        }

        /// <summary>
        /// Adds the cell to the grid's selected cells only when it is not already there, so
        /// repeated calls leave a single entry, then sets the cell's own selected flag.
        /// </summary>
        public void AddToSelection()
        {
            if (this.CellControl.Cell != null && this.CellControl.Cell.Grid != null)
            {

                if (!this.CellControl.Cell.Grid.SelectionSettings.SelectedCells.Contains((global::Infragistics.Controls.Grids.PivotCell)this.CellControl.Cell))
                {
                    this.CellControl.Cell.Grid.SelectionSettings.SelectedCells.Add((global::Infragistics.Controls.Grids.PivotCell)this.CellControl.Cell);
                }
                
                this.CellControl.PivotCell.SetSelected(true);
            }
        }

        /// <summary>
        /// Mirrors AddToSelection: removes the cell from the selected cells when present and clears
        /// its selected flag.
        /// </summary>
        public void RemoveFromSelection()
        {
            if (this.CellControl.Cell != null && this.CellControl.Cell.Grid != null)
            {

                if (this.CellControl.Cell.Grid.SelectionSettings.SelectedCells.Contains((global::Infragistics.Controls.Grids.PivotCell)this.CellControl.Cell))
                {
                    this.CellControl.Cell.Grid.SelectionSettings.SelectedCells.Remove((global::Infragistics.Controls.Grids.PivotCell)this.CellControl.Cell);
                }
                this.CellControl.PivotCell.SetSelected(false);
            }
        }

        /// <summary>
        /// Delegates to the grid's SelectCell with the Click action instead of editing the selected
        /// cells collection directly.
        /// </summary>
        public void Select()
        {
            if (this.CellControl.Cell != null)
            {
                this.CellControl.Cell.Grid.SelectCell(this.CellControl.Cell as global::Infragistics.Controls.Grids.PivotCell, PivotInvokeAction.Click);
            }
        }

        #endregion

        #region IInvokeProvider
        /// <summary>
        /// Runs the cell's click handling first, then makes the pivot cell the grid's active cell.
        /// </summary>
        public void Invoke()
        {
            if (this.CellControl.Cell != null)
            {
                this.CellControl.Cell.OnCellClick();
                this.CellControl.Cell.Grid.ActiveCell = this.CellControl.PivotCell;
            }
        }
        #endregion

        #region FrameworkElementAutomationPeer
        protected override AutomationControlType GetAutomationControlTypeCore()
        {
            return AutomationControlType.DataItem; 
        }

        protected override string GetClassNameCore()
        {
            return this.Owner.GetType().Name;
        }

        protected override string GetNameCore()
        {
            if (string.IsNullOrEmpty(this.CellControl.Name))
                return this.CellControl.GetType().Name;
            return this.CellControl.Name;
        }

        /// <summary>
        /// The peer itself implements each of these three patterns, so it returns itself; other
        /// patterns go to the base peer.
        /// </summary>
        public override object GetPattern(PatternInterface patternInterface)
        {

            if (patternInterface == PatternInterface.Value)
                return this;
            if (patternInterface == PatternInterface.SelectionItem)
                return this;
            if (patternInterface == PatternInterface.Invoke)
                return this;

            return base.GetPattern(patternInterface);
        }
        #endregion

        #region help methods

        /// <summary>
        /// Selection state last reported to automation; it starts from the constructor's reading
        /// and is reset on each Cell change, so the first change after a new cell is compared with
        /// that cell's state.
        /// </summary>
        private bool lastIsSelected;

        /// <summary>
        /// Builds no event when no automation client listens for property changes.
        /// </summary>
        private void RaiseSceectionChangedEvent(bool oldValue, bool newValue)
        {
            if (ListenerExists(AutomationEvents.PropertyChanged))
            {
                RaisePropertyChangedEvent(SelectionItemPatternIdentifiers.IsSelectedProperty, oldValue, newValue);
            }
        }

        void CellControl_PropertyChanged(object sender, System.ComponentModel.PropertyChangedEventArgs e)
        {
            // Handlers are removed and added again each time Cell changes, so they are not
            // attached twice to the same collections.
            if (e.PropertyName == "Cell")
            {
                // Without a grid and its selection settings there is nothing to attach to, so the
                // stored state and handlers stay as they were.
                if (this.CellControl == null || this.CellControl.Cell == null || this.CellControl.Cell.Grid == null || this.CellControl.Cell.Grid.SelectionSettings == null)
                    return;
                this.lastIsSelected = this.IsSelected;
                this.CellControl.Cell.Grid.SelectionSettings.SelectedCells.CollectionChanged -= new NotifyCollectionChangedEventHandler(SelectedCells_SelectionChanged);
                this.CellControl.Cell.Grid.SelectionSettings.SelectedRows.CollectionChanged -= new NotifyCollectionChangedEventHandler(SelectedCells_SelectionChanged);
                this.CellControl.Cell.Grid.SelectionSettings.SelectedColumns.CollectionChanged -= new NotifyCollectionChangedEventHandler(SelectedCells_SelectionChanged);
                this.CellControl.Cell.Grid.SelectionSettings.SelectedCells.CollectionChanged += new NotifyCollectionChangedEventHandler(SelectedCells_SelectionChanged);
                this.CellControl.Cell.Grid.SelectionSettings.SelectedRows.CollectionChanged += new NotifyCollectionChangedEventHandler(SelectedCells_SelectionChanged);
                this.CellControl.Cell.Grid.SelectionSettings.SelectedColumns.CollectionChanged += new NotifyCollectionChangedEventHandler(SelectedCells_SelectionChanged);
            }
        }

        void SelectedCells_SelectionChanged(object sender, NotifyCollectionChangedEventArgs e)
        {
            // A change can come from any cell, row or column selection, so the cell's state is
            // read again rather than taken from the event args.
            if (this.CellControl == null || this.CellControl.Cell == null || this.CellControl.Cell.Grid == null || this.CellControl.Cell.Grid.SelectionSettings == null)
                return;

            // Only this cell's own state is reported, and only when it has changed.
            bool isSelected = this.IsSelected;
            // Example: stored value false and cell now selected, so the stored value becomes true
            // and the event carries false to true; a later change that leaves the cell selected
            // raises nothing.
            if (isSelected == this.lastIsSelected)
                return;
            bool oldValue = this.lastIsSelected;
            this.lastIsSelected = isSelected;
            RaiseSceectionChangedEvent(oldValue, isSelected);
        }
        #endregion
    }

}
