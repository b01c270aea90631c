/*
 * Exposes the pivot grid to UI Automation as a data grid and serves the table, grid, scroll and
 * selection patterns from the peer itself. Table members index into the grid's DataRows and
 * DataColumns, and cells or headers without a control get a new control attached to the model, so
 * a peer can still be returned. Scrolling reads and moves the horizontal and vertical scroll bars
 * the grid exposes through IPivotScrollInfo. Selection is reported from the selected rows, or from
 * the selected cells when no rows are selected, and changes to those two collections raise a
 * selection property change.
 */
namespace Infragistics.Controls.Grids.AutomationPeers
{
    using System.Collections.Generic;
    using System.Windows;
    using System.Windows.Automation;
    using System.Windows.Automation.Peers;
    using System.Windows.Automation.Provider;
    using Infragistics.Controls;
    using Infragistics.Controls.Grids;
    using System;
    using System.Collections.Specialized;
    using System.Windows.Controls.Primitives;

    public class XamPivotGridAutomationPeer : FrameworkElementAutomationPeer, ITableProvider, IGridProvider, IScrollProvider, ISelectionProvider
    {
        #region Constructors and Destructors

        public XamPivotGridAutomationPeer(XamPivotGrid pivotGrid)
            : base(pivotGrid)
        {
            this.PivotGrid = pivotGrid;
            // Only the cell and row selection collections are watched; column selection changes
            // raise nothing from this peer.
            this.PivotGrid.SelectionSettings.SelectedCells.CollectionChanged += SelectedCells_CollectionChanged;
            this.PivotGrid.SelectionSettings.SelectedRows.CollectionChanged += SelectedRows_CollectionChanged;
        }

        #endregion

        #region Public Properties

        public XamPivotGrid PivotGrid { get; set; }

        #region IScrollProvider

        /// <summary>
        /// Null when the grid does not implement IPivotScrollInfo; the scroll members check
        /// HorizontallyScrollable before they use it.
        /// </summary>
        private ScrollBar HorizontalScrollBar
        {
            get
            {
                IPivotScrollInfo info = this.PivotGrid as IPivotScrollInfo;
                return info != null ? info.HorizontalScrollBar : null;
            }
        }

        private ScrollBar VerticalScrollBar
        {
            get
            {
                IPivotScrollInfo info = this.PivotGrid as IPivotScrollInfo;
                return info != null ? info.VerticalScrollBar : null;
            }
        }
        #endregion

        #endregion

        #region Methods
        #region ITableProvider

        /// <summary>
        /// Columns and rows for the table pattern are the data columns and data rows, with headers
        /// not counted.
        /// </summary>
        public int ColumnCount { get { return this.PivotGrid.DataColumns.Count; } }

        /// <summary>
        /// Returns the provider for the cell at the given data row and column, or null when either
        /// index is out of range. Indexing is row first, as DataRows[row].Cells[column].
        /// </summary>
        public IRawElementProviderSimple GetItem(int row, int column)
        {
            if (row >= 0 && row < this.PivotGrid.DataRows.Count && column >= 0 && column < this.PivotGrid.DataColumns.Count)
            {
                var cell = this.PivotGrid.DataRows[row].Cells[column];
                // A cell with no control gets a new PivotCellControl attached to it, so a peer can
                // be returned; this control is not placed in any visual tree here, and a new one
                // is made on each call.
                if (cell.Control == null)
                {
                    PivotCellControl cellControl = new PivotCellControl();
                    cellControl.OnAttached(cell);
                    PivotCellControlAutomationPeer peer             = new PivotCellControlAutomationPeer(cellControl);
                    return ProviderFromPeer(peer);
                }
                else
                {
                    // An existing peer for the control is reused; otherwise one is created.
                    AutomationPeer automationPeer = UIElementAutomationPeer.FromElement(cell.Control) ?? UIElementAutomationPeer.CreatePeerForElement(cell.Control);
                    return ProviderFromPeer(automationPeer);
                }
            }

            return null;
        }

        public int RowCount { get { return this.PivotGrid.DataRows.Count; } }

        #endregion

        #region IScrollProvider

        /// <summary>
        /// Each axis moves independently and only if it is scrollable; NoAmount matches no case and
        /// leaves that axis alone. ScrollBar coerces Value into its Minimum to Maximum range, so
        /// with Maximum 100, Value 90 and LargeChange 20, a large increment ends at 100.
        /// </summary>
        public void Scroll(ScrollAmount horizontalAmount, ScrollAmount verticalAmount)
        {
            if (this.HorizontallyScrollable)
            {
                switch (horizontalAmount)
                {
                    case ScrollAmount.LargeIncrement :
                        this.HorizontalScrollBar.Value += this.HorizontalScrollBar.LargeChange;
                        break;
                    
                    case ScrollAmount.SmallIncrement :
                        this.HorizontalScrollBar.Value += this.HorizontalScrollBar.SmallChange;
                        break;
                    
                    case ScrollAmount.LargeDecrement :
                        this.HorizontalScrollBar.Value -= this.HorizontalScrollBar.LargeChange;
                        break;
                    
                    case ScrollAmount.SmallDecrement :
                        this.HorizontalScrollBar.Value -= this.HorizontalScrollBar.SmallChange;
                        break;
                }
            }

            if (this.VerticallyScrollable)
            {
                switch (verticalAmount)
                {
                    case ScrollAmount.LargeIncrement:
                        this.VerticalScrollBar.Value += this.VerticalScrollBar.LargeChange;
                        break;

                    case ScrollAmount.SmallIncrement:
                        this.VerticalScrollBar.Value += this.VerticalScrollBar.SmallChange;
                        break;

                    case ScrollAmount.LargeDecrement:
                        this.VerticalScrollBar.Value -= this.VerticalScrollBar.LargeChange;
                        break;

                    case ScrollAmount.SmallDecrement:
                        this.VerticalScrollBar.Value -= this.VerticalScrollBar.SmallChange;
                        break;
                }
            }
        }

        /// <summary>
        /// Converts each percent to a fraction, clamps it to between 0 and 1 and maps it onto the
        /// bar's range: with Minimum 0 and Maximum 200, 25 gives a Value of 50, and 150 clamps to
        /// 200. NoScroll recomputes the current fraction, so that axis stays where it was.
        /// </summary>
        public void SetScrollPercent(double horizontalPercent, double verticalPercent)
        {
            if (this.HorizontallyScrollable)
            {
                double horizontalValue = horizontalPercent / 100.0;
                if (horizontalPercent == ScrollPatternIdentifiers.NoScroll)
                {
                    horizontalValue = (this.HorizontalScrollBar.Value - this.HorizontalScrollBar.Minimum) / (this.HorizontalScrollBar.Maximum - this.HorizontalScrollBar.Minimum);
                }

                if (horizontalValue > 1.0)
                {
                    horizontalValue = 1.0;
                }

                if (horizontalValue < 0.0)
                {
                    horizontalValue = 0.0;
                }

                this.HorizontalScrollBar.Value = this.HorizontalScrollBar.Minimum + ((this.HorizontalScrollBar.Maximum - this.HorizontalScrollBar.Minimum) * horizontalValue);
            }

            if (this.VerticallyScrollable)
            {
                double verticalValue = verticalPercent / 100.0;
                if (verticalPercent == ScrollPatternIdentifiers.NoScroll)
                {
                    verticalValue = (this.VerticalScrollBar.Value - this.VerticalScrollBar.Minimum) / (this.VerticalScrollBar.Maximum - this.VerticalScrollBar.Minimum);
                }

                if (verticalValue > 1.0)
                {
                    verticalValue = 1.0;
                }
                if (verticalValue < 0.0)
                {
                    verticalValue = 0.0;
                }

                this.VerticalScrollBar.Value = this.VerticalScrollBar.Minimum + ((this.VerticalScrollBar.Maximum - this.VerticalScrollBar.Minimum) * verticalValue);
            }
        }

        /// <summary>
        /// Needs a bar whose Maximum is above its Minimum; a missing bar or an empty range makes
        /// the axis not scrollable.
        /// </summary>
        public bool HorizontallyScrollable
        {
            get
            {
                return this.HorizontalScrollBar != null && this.HorizontalScrollBar.Maximum > this.HorizontalScrollBar.Minimum;
            }
        }

        public double HorizontalScrollPercent
        {
            get
            {
                if (this.HorizontallyScrollable)
                {
                    // This divides by Maximum minus Minimum, which is positive here because a bar
                    // with no range is not scrollable.
                    return (this.HorizontalScrollBar.Value - this.HorizontalScrollBar.Minimum) / (this.HorizontalScrollBar.Maximum - this.HorizontalScrollBar.Minimum) * 100.0;
                }

                // -1 is the value of ScrollPatternIdentifiers.NoScroll, reported when the axis
                // cannot scroll.
                return -1.0;
            }
        }

        /// <summary>
        /// Returns the bar's range, Maximum minus Minimum, and 0 when there is no bar.
        /// </summary>
        public double HorizontalViewSize
        {
            get
            {
                if (this.HorizontalScrollBar != null)
                {
                    return this.HorizontalScrollBar.Maximum - this.HorizontalScrollBar.Minimum;
                }

                return 0.0;
            }
        }

        public bool VerticallyScrollable
        {
            get { return this.VerticalScrollBar != null && this.VerticalScrollBar.Maximum > this.VerticalScrollBar.Minimum; }
        }

        /// <summary>
        /// Same calculation as the horizontal percent: a Value of 50 on a bar from 0 to 200 gives
        /// 25.
        /// </summary>
        public double VerticalScrollPercent
        {
            get
            {
                if (this.VerticallyScrollable)
                {
                    return (this.VerticalScrollBar.Value - this.VerticalScrollBar.Minimum) / (this.VerticalScrollBar.Maximum - this.VerticalScrollBar.Minimum) * 100.0;
                }

                return -1.0;
            }
        }

        /// <summary>
        /// As on the horizontal axis: the bar's range, or 0 without a bar.
        /// </summary>
        public double VerticalViewSize
        {
            get
            {
                if (this.VerticalScrollBar != null)
                {
                    return this.VerticalScrollBar.Maximum - this.VerticalScrollBar.Minimum;
                }

                return 0.0;
            }
        }
        #endregion

        #region ISelectionProvider

        /// <summary>
        /// True when any one of column, row or cell selection is set to Multiple.
        /// </summary>
        public bool CanSelectMultiple
        {
            get
            {
                bool columnSel = this.PivotGrid.SelectionSettings.ColumnSelection == PivotSelectionType.Multiple;
                bool rowSel = this.PivotGrid.SelectionSettings.RowSelection == PivotSelectionType.Multiple;
                bool cellSel = this.PivotGrid.SelectionSettings.CellSelection == PivotSelectionType.Multiple;

                if(columnSel || rowSel || cellSel)
                {
                    return true;
                }

                return false;
            }
        }

        /// <summary>
        /// Selected rows take precedence: when any row is selected, selected cells are not reported
        /// at all. Items with no control are skipped, so the array can be shorter than the
        /// selection.
        /// </summary>
        public IRawElementProviderSimple[] GetSelection()
        {
            List<IRawElementProviderSimple> controlls = new List<IRawElementProviderSimple>();
            if (this.PivotGrid.SelectionSettings.SelectedRows.Count > 0)
            {
                for (int i = 0; i < this.PivotGrid.SelectionSettings.SelectedRows.Count; i++)
                {
                    var obj = this.PivotGrid.SelectionSettings.SelectedRows[i].Control;
                    if (obj == null)
                    {
                        continue;
                    }
                    AutomationPeer automationPeer = UIElementAutomationPeer.FromElement(obj) ?? UIElementAutomationPeer.CreatePeerForElement(obj);
                    controlls.Add(ProviderFromPeer(automationPeer));
                }
            }
            else
            {
                for (int i = 0; i < this.PivotGrid.SelectionSettings.SelectedCells.Count; i++)
                {
                    var obj = this.PivotGrid.SelectionSettings.SelectedCells[i].Control;
                    if (obj == null)
                    {
                        continue;
                    }
                    AutomationPeer automationPeer = UIElementAutomationPeer.FromElement(obj) ?? UIElementAutomationPeer.CreatePeerForElement(obj);
                    controlls.Add(ProviderFromPeer(automationPeer));
                }
            }
            return controlls.ToArray();
        }

        /// <summary>
        /// Tells clients that an empty selection is allowed.
        /// </summary>
        public bool IsSelectionRequired { get { return false; } }
        #endregion

        #region General

        /// <summary>
        /// Table, grid, scroll and selection patterns are served by this peer; others go to the
        /// base lookup.
        /// </summary>
        public override object GetPattern(PatternInterface patternInterface)
        {
            if (patternInterface == PatternInterface.Table ||
                patternInterface == PatternInterface.Grid ||
                patternInterface == PatternInterface.Scroll ||
                patternInterface == PatternInterface.Selection)
            {
                return this;
            }

            return base.GetPattern(patternInterface);
        }

        protected override AutomationControlType GetAutomationControlTypeCore()
        {
            return AutomationControlType.DataGrid;
        }

        protected override string GetClassNameCore()
        {
            return this.PivotGrid.GetType().Name;
        }

        /// <summary>
        /// The name is the grid's Name, or its type name when Name is null or empty.
        /// </summary>
        protected override string GetNameCore()
        {
            if (string.IsNullOrEmpty(this.PivotGrid.Name))
            {
                return this.PivotGrid.GetType().Name;
            }

            return this.PivotGrid.Name;
        }

        #endregion

        #region SelectionChanged

        /// <summary>
        /// The selection property is reported as item counts rather than elements, and only when
        /// the counts differ and a client is listening.
        /// </summary>
        private void RaiseSelectionChangedEvent(int oldSelectionCount, int newSelectionCount)
        {
            if (oldSelectionCount != newSelectionCount)
            {
                if (AutomationPeer.ListenerExists(AutomationEvents.PropertyChanged))
                {
                    base.RaisePropertyChangedEvent(SelectionPatternIdentifiers.SelectionProperty, oldSelectionCount, newSelectionCount);
                }
            }
        }

        /// <summary>
        /// Only notifications that carry both OldItems and NewItems get through; with the standard
        /// collection change arguments that means Replace and Move, while Add, Remove and Reset
        /// raise nothing. A Replace of two items by one reports a change from 2 to 1.
        /// </summary>
        private void SelectedCells_CollectionChanged(object sender, NotifyCollectionChangedEventArgs e)
        {
            if (e.OldItems != null && e.NewItems != null)
            {
                RaiseSelectionChangedEvent(e.OldItems.Count, e.NewItems.Count);
            }
        }

        /// <summary>
        /// Same rule for the selected rows collection.
        /// </summary>
        private void SelectedRows_CollectionChanged(object sender, NotifyCollectionChangedEventArgs e)
        {
            if (e.OldItems != null && e.NewItems != null)
            {
                RaiseSelectionChangedEvent(e.OldItems.Count, e.NewItems.Count);
            }
        }

        #endregion

        #region HeaderControls

        /// <summary>
        /// Returns one provider for each column header cell in the layout, in layout order. A
        /// header with a control uses that control's peer; one without gets a new
        /// PivotColumnHeaderCellControl attached to the cell and wrapped in a
        /// PivotHeaderCellControlAutomationPeer.
        /// </summary>
        public IRawElementProviderSimple[] GetColumnHeaders()
        {
            var columnHeaders = new List<IRawElementProviderSimple>();
            for (int i = 0; i < this.PivotGrid.GridLayout.ColumnHeaderCells.Count; i++)
            {
                var cell = this.PivotGrid.GridLayout.ColumnHeaderCells[i];
                var control = cell.Control;
                if (control != null)
                {
                    AutomationPeer automationPeer = UIElementAutomationPeer.FromElement(control) ?? UIElementAutomationPeer.CreatePeerForElement(control);
                    columnHeaders.Add(ProviderFromPeer(automationPeer));
                }
                else
                {
                    PivotColumnHeaderCellControl cellControl = new PivotColumnHeaderCellControl();
                    cellControl.OnAttached(cell);
                    PivotHeaderCellControlAutomationPeer peer = new PivotHeaderCellControlAutomationPeer(cellControl);
                    columnHeaders.Add(ProviderFromPeer(peer));
                }
            }

            return columnHeaders.ToArray();
        }

        /// <summary>
        /// Works like GetColumnHeaders on the layout's row header cells, and builds
        /// PivotRowHeaderCellControl instances for headers that have no control.
        /// </summary>
        public IRawElementProviderSimple[] GetRowHeaders()
        {
            var rowHeaders = new List<IRawElementProviderSimple>();
            for (int i = 0; i < this.PivotGrid.GridLayout.RowHeaderCells.Count; i++)
            {
                var cell = this.PivotGrid.GridLayout.RowHeaderCells[i];
                var control = cell.Control;
                if (control != null)
                {
                    AutomationPeer automationPeer = UIElementAutomationPeer.FromElement(control) ?? UIElementAutomationPeer.CreatePeerForElement(control);
                    rowHeaders.Add(ProviderFromPeer(automationPeer));
                }
                else
                {
                    PivotRowHeaderCellControl cellControl = new PivotRowHeaderCellControl();
                    cellControl.OnAttached(cell);
                    PivotHeaderCellControlAutomationPeer peer = new PivotHeaderCellControlAutomationPeer(cellControl);
                    rowHeaders.Add(ProviderFromPeer(peer));
                }
            }

            return rowHeaders.ToArray();
        }

        /// <summary>
        /// The grid does not declare whether its items are traversed by row or by column.
        /// </summary>
        public RowOrColumnMajor RowOrColumnMajor
        {
            get
            {
                return RowOrColumnMajor.Indeterminate;
            }
        }
        #endregion

        #endregion
    }
}
