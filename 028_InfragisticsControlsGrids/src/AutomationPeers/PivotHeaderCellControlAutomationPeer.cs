/*
 * Exposes a pivot grid header cell control to UI Automation as a data item that supports the
 * value, selection item, expand/collapse and invoke patterns, all served by the peer itself
 * through GetPattern. Row and column header cells are told apart by casting the control's Cell,
 * and selection reads and writes go through the grid's SelectionSettings collections and its
 * SelectRow and SelectColumn methods. The peer keeps the last reported selection state in
 * lastIsSelected and listens to the grid's selected cells, rows and columns, so it raises an
 * IsSelected change only when that state flips. Expand and collapse map straight onto the
 * control's IsExpanded property.
 */
using System.Windows.Automation.Peers;
using Infragistics.Shared;

namespace Infragistics.Controls.Grids.AutomationPeers
{
    using System;
    using System.Collections.Generic;
    using System.ComponentModel;
    using System.Linq;
    using System.Windows;
    using System.Windows.Automation;
    using System.Windows.Automation.Provider;
    using System.Collections.Specialized;
    using Infragistics.Controls;
    using Infragistics.Controls.Grids;
    using Infragistics.Olap.Data;

    public class PivotHeaderCellControlAutomationPeer : FrameworkElementAutomationPeer, IValueProvider, ISelectionItemProvider, IExpandCollapseProvider, IInvokeProvider
    {
        #region Constructors and Destructors

        /// <summary>
        /// Reads the current selection state before subscribing, so the first collection change is
        /// compared against the real starting value rather than the field's default of false.
        /// </summary>
        public PivotHeaderCellControlAutomationPeer(PivotHeaderCellControl cellControl)
            : base(cellControl)
        {
            this.CellControl = cellControl;
            this.lastIsSelected = this.IsSelected;
            // Only the control's own property changes are watched here; the cell's PropertyChanged
            // handler is attached when the Cell property changes, in CellControl_PropertyChanged.
            this.CellControl.PropertyChanged += CellControl_PropertyChanged;

            // With no cell yet there is no grid to listen to, and the selection subscriptions are
            // made later, when the Cell property changes.
            if (this.CellControl.Cell != null)
            {
                // All three selection collections share one handler, because a change in any of
                // them can change this header's selection.
                this.CellControl.Cell.Grid.SelectionSettings.SelectedCells.CollectionChanged += this.SelectedCells_SelectionChanged;
                this.CellControl.Cell.Grid.SelectionSettings.SelectedRows.CollectionChanged += this.SelectedCells_SelectionChanged;
                this.CellControl.Cell.Grid.SelectionSettings.SelectedColumns.CollectionChanged += this.SelectedCells_SelectionChanged;
            }
        }

        #endregion

        #region Public Properties

        /// <summary>
        /// The header cell control the peer reports on; every pattern member reads through it, and
        /// most of them return a neutral result or do nothing when its Cell is null.
        /// </summary>
        public PivotHeaderCellControl CellControl { get; set; }

        #endregion

        #region Implemented Interfaces

        #region IValueProvider

        /// <summary>
        /// Always true: the value is the member caption, and SetValue ignores what it is given.
        /// </summary>
        public bool IsReadOnly
        {
            get
            {
                return true;
            }
        }

        /// <summary>
        /// Returns the caption of the header's OLAP member, or an empty string when the header cell
        /// or its member is null.
        /// </summary>
        public string Value
        {
            get
            {
                var result = string.Empty;
                if (this.CellControl.HeaderCell != null)
                {
                    if (this.CellControl.HeaderCell.Member != null)
                    {
                        result = this.CellControl.HeaderCell.Member.Caption;
                    }
                }

                return result;
            }
        }

        /// <summary>
        /// Does nothing, in line with IsReadOnly.
        /// </summary>
        public void SetValue(string value) { }

        #endregion

        #region ISelectionItemProvider

        /// <summary>
        /// Row header cells report the selection of RealRowSelect and column header cells that of
        /// RealColumn; any other cell type, a null cell or a null grid gives false.
        /// </summary>
        public bool IsSelected
        {
            get
            {
                if (this.CellControl.Cell != null)
                {
                    if (this.CellControl.Cell.Grid != null)
                    {
                        var cell = this.CellControl.Cell as PivotRowHeaderCell;
                        if (cell != null)
                        {
                            return cell.RealRowSelect.IsSelected;
                        }
                        else
                        {
                            var cell2 = this.CellControl.Cell as PivotColumnHeaderCell;
                            if (cell2 != null)
                            {
                                return cell2.RealColumn.IsSelected;
                            }
                        }
                    }
                }
                return false;
            }
        }

        /// <summary>
        /// Only a row header cell whose data row has a control has a container: the peer of that
        /// row control, reused if one already exists and created otherwise. Column headers and rows
        /// without a control give null.
        /// </summary>
        public IRawElementProviderSimple SelectionContainer
        {
            get
            {
                if (this.CellControl.Cell != null)
                {
                    if (this.CellControl.Cell.Grid != null)
                    {
                        var cell = this.CellControl.Cell as PivotHeaderCell;
                        if (cell != null)
                        {
                            var cell2 = cell as PivotRowHeaderCell;
                            if (cell2 != null)
                            {
                                if (cell2.DataRow != null)
                                {
                                    if (cell2.DataRow.Control != null)
                                    {
                                        var peer = UIElementAutomationPeer.FromElement(cell2.DataRow.Control) ?? UIElementAutomationPeer.CreatePeerForElement(cell2.DataRow.Control);
                                        return ProviderFromPeer(peer);
                                    }
                                }
                            }
                        }
                    }
                }
                return null;
            }
        }


        /// <summary>
        /// How a header joins the selection depends on the grid's selection type for its axis. With
        /// no SelectionSettings or with Single, the grid's SelectRow or SelectColumn is called as a
        /// click on the header. With Multiple, every data row or column the header spans is added
        /// to the selected collection. Any other selection type leaves the selection unchanged.
        /// </summary>
        public void AddToSelection()
        {
            if (this.CellControl.Cell != null)
            {
                if (this.CellControl.Cell.Grid != null)
                {
                    var cell = this.CellControl.Cell as PivotRowHeaderCell;
                    if (cell != null)
                    {
                        if (cell.Grid.SelectionSettings == null || cell.Grid.SelectionSettings.RowSelection == PivotSelectionType.Single)
                        {
                            cell.Grid.SelectRow(cell.RealRowSelect, PivotInvokeAction.Click, cell.RealRowSpanSelect);
                        }
                        else
                        {
                            if (cell.Grid.SelectionSettings.RowSelection == PivotSelectionType.Multiple)
                            {
                                var grid = cell.Grid;
                                var index = cell.RealRowSelect.Index;
                                // Adds indexes from the header's start up to start plus
                                // RealRowSpan minus one; a header at index 4 spanning 3 rows adds
                                // data rows 4, 5 and 6.
                                for (var count = index; count < index + cell.RealRowSpan; count++)
                                {
                                    grid.SelectionSettings.SelectedRows.Add(grid.DataRows[count]);
                                }
                            }
                        }
                    }
                    else
                    {
                        var cell2 = this.CellControl.Cell as PivotColumnHeaderCell;
                        if (cell2 != null)
                        {
                            if (cell2.Grid.SelectionSettings == null || cell2.Grid.SelectionSettings.ColumnSelection == PivotSelectionType.Single)
                            {
                                cell2.Grid.SelectColumn(cell2.RealColumn, PivotInvokeAction.Click, cell2.RealColumnSpan);
                            }
                            else
                            {
                                if (cell2.Grid.SelectionSettings.ColumnSelection == PivotSelectionType.Multiple)
                                {
                                    var grid = cell2.Grid;
                                    // Same range rule for columns: a header at index 2 with a span
                                    // of 2 adds data columns 2 and 3.
                                    var index = cell2.RealColumn.Index;
                                    for (var count = index; count < index + cell2.RealColumnSpan; count++)
                                    {
                                        grid.SelectionSettings.SelectedColumns.Add(grid.DataColumns[count]);
                                    }
                                }
                            }
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Removes every data row or column under the header's span from the grid's selected
        /// collection, whatever the selection type; the range is the same one AddToSelection adds
        /// in Multiple mode.
        /// </summary>
        public void RemoveFromSelection()
        {
            if (this.CellControl.Cell != null)
            {
                if (this.CellControl.Cell.Grid != null)
                {
                    var cell = this.CellControl.Cell as PivotRowHeaderCell;
                    if (cell != null)
                    {
                        var grid = cell.Grid;
                        var index = cell.RealRowSelect.Index;
                        for (var count = index; count < index + cell.RealRowSpan; count++)
                        {
                            grid.SelectionSettings.SelectedRows.Remove(grid.DataRows[count]);
                        }
                    }
                    else
                    {
                        var cell2 = this.CellControl.Cell as PivotColumnHeaderCell;
                        if (cell2 != null)
                        {
                            var grid = cell2.Grid;
                            var index = cell2.RealColumn.Index;
                            for (var count = index; count < index + cell2.RealColumnSpan; count++)
                            {
                                grid.SelectionSettings.SelectedColumns.Remove(grid.DataColumns[count]);
                            }
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Selects the header as a click would, through SelectRow or SelectColumn with the header's
        /// span; unlike AddToSelection, the selection type is not consulted.
        /// </summary>
        public void Select()
        {
            if (this.CellControl != null && this.CellControl.Cell != null)
            {
                var cell = this.CellControl.Cell as PivotRowHeaderCell;
                if (cell != null)
                {
                    cell.Grid.SelectRow(cell.RealRowSelect, PivotInvokeAction.Click, cell.RealRowSpanSelect);
                }

                var cell2 = this.CellControl.Cell as PivotColumnHeaderCell;
                if (cell2 != null)
                {
                    cell2.Grid.SelectColumn(cell2.RealColumn, PivotInvokeAction.Click, cell2.RealColumnSpan);
                }
            }
        }

        #endregion

        #region ExpandCollapseState

        /// <summary>
        /// Maps IsExpanded onto Expanded or Collapsed; the pattern's other states are never
        /// reported.
        /// </summary>
        public ExpandCollapseState ExpandCollapseState
        {
            get
            {
                if (!this.CellControl.IsExpanded)
                {
                    return ExpandCollapseState.Collapsed;
                }
                else
                {
                    return ExpandCollapseState.Expanded;
                }
            }
        }

        /// <summary>
        /// Sets the control's IsExpanded; the peer raises no automation event here itself.
        /// </summary>
        public void Collapse()
        {
            this.CellControl.IsExpanded = false;
        }

        public void Expand()
        {
            this.CellControl.IsExpanded = true;
        }

        #endregion

        #region Invoked

        /// <summary>
        /// Invoking acts like a click on the cell; with no cell it does nothing.
        /// </summary>
        public void Invoke()
        {
            if (this.CellControl.Cell != null)
            {
                this.CellControl.Cell.OnCellClick();
            }
        }

        #endregion

        #endregion

        #region Methods

        protected override AutomationControlType GetAutomationControlTypeCore()
        {
            return AutomationControlType.DataItem;
        }

        /// <summary>
        /// Uses the runtime type name of the owning element, so derived header controls report
        /// their own class.
        /// </summary>
        protected override string GetClassNameCore()
        {
            return this.Owner.GetType().Name;
        }

        /// <summary>
        /// The name falls back in order: the control's Name, then the cell's ToString text if that
        /// is not empty, then the control's type name.
        /// </summary>
        protected override string GetNameCore()
        {
            if (string.IsNullOrEmpty(this.CellControl.Name))
            {
                if (this.CellControl.Cell != null)
                {
                    string temp = this.CellControl.Cell.ToString();
                    if (!string.IsNullOrEmpty(temp))
                    {
                        return temp;
                    }
                }
                return this.CellControl.GetType().Name;
            }

            return this.CellControl.Name;
        }

        /// <summary>
        /// Any pattern other than these four goes to the base lookup.
        /// </summary>
        public override object GetPattern(PatternInterface patternInterface)
        {
            if (patternInterface == PatternInterface.ExpandCollapse ||
                patternInterface == PatternInterface.SelectionItem ||
                patternInterface == PatternInterface.Value ||
                patternInterface == PatternInterface.Invoke)
            {
                return this;
            }

            return base.GetPattern(patternInterface);
        }

        #region PropertyChanging

        /// <summary>
        /// Raises the ExpandCollapseState change only when some client listens for property
        /// changes, skipping the work otherwise.
        /// </summary>
        public void RaiseExpandCollapseChangedEvent(ExpandCollapseState oldValue, ExpandCollapseState newValue)
        {
            if (AutomationPeer.ListenerExists(AutomationEvents.PropertyChanged))
            {
                RaisePropertyChangedEvent(ExpandCollapsePatternIdentifiers.ExpandCollapseStateProperty, oldValue, newValue);
            }
        }

        /// <summary>
        /// Same listener check for the IsSelected property; it is called only from the selection
        /// handler, after the state has really changed.
        /// </summary>
        private void RaiseSceectionChangedEvent(bool oldValue, bool newValue)
        {
            if (AutomationPeer.ListenerExists(AutomationEvents.PropertyChanged))
            {
                RaisePropertyChangedEvent(SelectionItemPatternIdentifiers.IsSelectedProperty, oldValue, newValue);
            }
        }

        #endregion

        #region Event handlers

        #region CellControl_PropertyChanged

        /// <summary>
        /// When the cell changes, the peer subscribes to the new cell and its grid's selection
        /// collections. Handlers are removed first, so they are not attached twice.
        /// </summary>
        void CellControl_PropertyChanged(object sender, PropertyChangedEventArgs e)
        {
            if (e.PropertyName == "Cell")
            {
                if (this.CellControl.Cell != null)
                {
                    // Takes the new cell's state as the baseline, so changing the cell does not by
                    // itself raise an IsSelected event.
                    this.lastIsSelected = this.IsSelected;
                    this.CellControl.Cell.PropertyChanged -= this.Cell_PropertyChanged;
                    this.CellControl.Cell.Grid.SelectionSettings.SelectedCells.CollectionChanged -= this.SelectedCells_SelectionChanged;
                    this.CellControl.Cell.Grid.SelectionSettings.SelectedRows.CollectionChanged -= this.SelectedCells_SelectionChanged;
                    this.CellControl.Cell.Grid.SelectionSettings.SelectedColumns.CollectionChanged -= this.SelectedCells_SelectionChanged;
                    this.CellControl.Cell.PropertyChanged += this.Cell_PropertyChanged;

                    this.CellControl.Cell.Grid.SelectionSettings.SelectedCells.CollectionChanged += this.SelectedCells_SelectionChanged;
                    this.CellControl.Cell.Grid.SelectionSettings.SelectedRows.CollectionChanged += this.SelectedCells_SelectionChanged;
                    this.CellControl.Cell.Grid.SelectionSettings.SelectedColumns.CollectionChanged += this.SelectedCells_SelectionChanged;
                }
            }

        }

        #endregion

        /// <summary>
        /// When the cell's IsToggleVisible changes, an ExpandCollapseState change is raised with
        /// values taken from the current IsExpanded: when expanded, Expanded is reported as the old
        /// value and Collapsed as the new one; when collapsed, the reverse.
        /// </summary>
        private void Cell_PropertyChanged(object sender, PropertyChangedEventArgs e)
        {
            if (e.PropertyName == "IsToggleVisible")
            {
                if (this.CellControl.IsExpanded)
                {
                    this.RaiseExpandCollapseChangedEvent(ExpandCollapseState.Expanded, ExpandCollapseState.Collapsed);
                }
                else
                {
                    this.RaiseExpandCollapseChangedEvent(ExpandCollapseState.Collapsed, ExpandCollapseState.Expanded);
                }
            }
        }

        #region SelectedCells_SelectionChanged

        /// <summary>
        /// Only this header's own state is reported, and only when it has changed.
        /// </summary>
        private void SelectedCells_SelectionChanged(object sender, NotifyCollectionChangedEventArgs e)
        {
            // With a null cell there is no selection to track, so the change is ignored.
            if (this.CellControl.Cell != null)
            {
                bool isSelected = this.IsSelected;
                if (isSelected == this.lastIsSelected)
                    return;
                // Example: with false stored and the header now selected, the event goes from
                // false to true and true is stored; a later collection change that leaves it
                // selected returns early at the comparison above.
                bool oldValue = this.lastIsSelected;
                this.lastIsSelected = isSelected;

                RaiseSceectionChangedEvent(oldValue, isSelected);
            }
        }

        /// <summary>
        /// The last selection state reported, or the baseline taken at construction or when the
        /// cell changed.
        /// </summary>
        private bool lastIsSelected;

        #endregion

        #endregion
        #endregion
    }
}
