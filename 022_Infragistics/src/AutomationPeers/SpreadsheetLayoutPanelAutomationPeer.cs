/*
 * Exposes the spreadsheet layout panel to UI Automation as a tab control. Beyond the base peers,
 * its children include one WorksheetTabItemAutomationPeer per visible tab. It is also a
 * single-selection provider whose selected item is the peer for the pane manager's worksheet. One
 * strong listener watches both the pane manager and the tab manager. Changes to the visible tab
 * collection mark the lazy peer collection dirty, which also invalidates the children, and
 * ActivePane changes reassign panes. A worksheet peer carries the active pane only when it
 * represents the active worksheet; each other peer gets null.
 */
using System.Collections.Generic;
using System.Linq;
using Infragistics.Controls.Grids.Primitives;
using System.Collections;
using System.Windows.Automation.Peers;
using System.Windows;
using Infragistics.Collections;
using Infragistics.Documents.Excel;
using Infragistics.Controls.Grids.Core;
using System.Collections.Specialized;
using System.Windows.Automation;
using System.Windows.Automation.Provider;

namespace Infragistics.AutomationPeers
{
	/// <summary>
	/// An AutomationPeer for a SpreadsheetLayoutPanel
	/// </summary>
	public class SpreadsheetLayoutPanelAutomationPeer
		: FrameworkElementAutomationPeer
		, ISelectionProvider
	{
		#region Member Vars
		/// <summary>
		/// Created in the constructor before SheetPaneManager and TabManager are assigned, because
		/// both setters call UpdateWorksheetPane, which enumerates this collection.
		/// </summary>
		private readonly WorksheetPeerCollection _worksheets;
		private SpreadsheetPaneManager _sheetPaneManager;
		private SpreadsheetTabManager _tabManager;
		private IPropertyChangeListener _listener;
		private FrameworkElement _paneAreaElement;
		#endregion //Member Vars

		#region Constructor

		/// <summary>
		/// Initializes a new instance of the SpreadsheetLayoutPanelAutomationPeer class.
		/// </summary>
		public SpreadsheetLayoutPanelAutomationPeer(SpreadsheetLayoutPanel owner)
			: base(owner)
		{
			// isWeak is false, so this peer is held strongly. The listener must exist before the
			// setters below, which attach it to each manager they receive.
			_listener = new PropertyChangeListener<SpreadsheetLayoutPanelAutomationPeer>(this, (p, sender, property, extraInfo) => p.OnSubObjectPropertyChanged(sender, property, extraInfo), isWeak: false);

			// Canvas handed to each new worksheet peer created in VerifyList.
			_paneAreaElement = owner.LayoutManager.AutomationPeerPaneCanvas;

			_worksheets = new WorksheetPeerCollection(this);

			this.SheetPaneManager = owner.LayoutManager.SheetPaneManager;
			this.TabManager = owner.LayoutManager.TabManager;
		}
		#endregion //Constructor

		#region Base class overrides
		#region GetAutomationControlTypeCore
		/// <summary>
		/// Gets the control type of the owning element.
		/// </summary>
		/// <returns>The value of <see cref="AutomationControlType.Tab"/>.</returns>
		protected override AutomationControlType GetAutomationControlTypeCore()
		{
			return AutomationControlType.Tab;
		}
		#endregion //GetAutomationControlTypeCore

		#region GetChildrenCore

		/// <summary>
		/// A null base result becomes an empty list, so the worksheet peers are still reported
		/// after whatever the base class returns.
		/// </summary>
		protected override List<AutomationPeer> GetChildrenCore()
		{
			var list = base.GetChildrenCore();

			if (list == null)
				list = new List<AutomationPeer>();

			list.AddRange(_worksheets);

			return list;
		}

		#endregion //GetChildrenCore	
    
		#region GetClassNameCore
		/// <summary>
		/// Gets the class name of the owning element.
		/// </summary>
		/// <returns>The string 'SpreadsheetLayoutPanel'</returns>
		protected override string GetClassNameCore()
		{
			return "SpreadsheetLayoutPanel";
		}
		#endregion //GetClassNameCore

		#region GetPattern
		/// <summary>
		/// Only the Selection pattern is served by this peer itself; every other pattern falls back
		/// to the base implementation.
		/// </summary>
		public override object GetPattern(PatternInterface patternInterface)
		{
			switch (patternInterface)
			{
				case PatternInterface.Selection:
					return this;
			}
			return base.GetPattern(patternInterface);
		}
		#endregion //GetPattern

		#endregion //Base class overrides

		#region Properties

		#region Internal Properties

		#region SheetPaneManager

		internal SpreadsheetPaneManager SheetPaneManager
		{
			get { return _sheetPaneManager; }
			set 
			{
				if (value != _sheetPaneManager)
				{
					// The field is passed by reference together with the listener.
					// UpdateWorksheetPane then reads _sheetPaneManager, so it sees whatever the
					// helper stored there.
					PropertyChangeListenerList.ManageListenerHelper(ref _sheetPaneManager, value, _listener, true);
					this.UpdateWorksheetPane();
				}
			}
		}
		#endregion //SheetPaneManager

		#region TabManager

		internal SpreadsheetTabManager TabManager
		{
			get { return _tabManager; }
			set 
			{
				if (value != _tabManager)
				{
					PropertyChangeListenerList.ManageListenerHelper(ref _tabManager, value, _listener, true);
					// A different tab manager can expose a different set of visible tabs, so the
					// peer list is marked dirty before panes are reassigned.
					_worksheets.Dirty();		
					this.UpdateWorksheetPane();
				}
			}
		}
		#endregion //TabManager

		#endregion //Internal Properties

		#endregion //Properties

		#region Methods

		#region Private 

		void OnSubObjectPropertyChanged(object sender, string property, object extraInfo)
		{
			// Only collection changes raised by the current tab manager's VisibleTabs rebuild the
			// peer list. Notifications from any other tab collection are ignored.
			if (sender is IEnumerable<SpreadsheetTabInfo> && extraInfo is NotifyCollectionChangedEventArgs)
			{
				if (_tabManager != null && sender == _tabManager.VisibleTabs)
				{
					_worksheets.Dirty();
				}
			}
			else
			if (sender is SpreadsheetPaneManager && property == "ActivePane")
				this.UpdateWorksheetPane();
		}

		/// <summary>
		/// Static form with the listener callback's parameter order; it forwards to the instance
		/// handler.
		/// </summary>
		private static void OnSubObjectPropertyChanged(SpreadsheetLayoutPanelAutomationPeer panel, object sender, string property, object extraInfo)
		{
			panel.OnSubObjectPropertyChanged(sender, property, extraInfo);
		}

		private void UpdateWorksheetPane()
		{
			// With no pane manager both values are null, so every peer's Pane is cleared.
			Worksheet activeWorksheet = _sheetPaneManager != null ? _sheetPaneManager.Worksheet : null;
			SpreadsheetPane activePane = _sheetPaneManager != null ? _sheetPaneManager.ActivePane : null;

			bool fireEvents = false;

			// Example: with peers for Sheet1 and Sheet2 and Sheet2 active, the Sheet2 peer gets
			// the active pane and the Sheet1 peer gets null. If neither peer's pane differs from
			// before, no event is raised.
			foreach (WorksheetTabItemAutomationPeer peer in _worksheets)
			{
				var old = peer.Pane;
				var p = peer.Worksheet == activeWorksheet ? activePane : null;
				peer.Pane = p;

				fireEvents = fireEvents || old != p;
			}

			// At most one event is raised per pass, no matter how many peers changed.
			if (fireEvents)
				base.RaiseAutomationEvent(AutomationEvents.SelectionItemPatternOnElementSelected);
		}

		#endregion //Private

		#endregion //Methods

		#region ISelectionProvider Members

		bool ISelectionProvider.CanSelectMultiple
		{
			get { return false; }
		}

		/// <summary>
		/// Yields the peer whose worksheet equals the pane manager's worksheet. It returns null
		/// when there is no pane manager or no visible-tab peer matches.
		/// </summary>
		IRawElementProviderSimple[] ISelectionProvider.GetSelection()
		{
			if (_sheetPaneManager != null)
			{
				var item = _worksheets.FirstOrDefault(p => p.Worksheet == _sheetPaneManager.Worksheet);

				if (item != null)
					return new IRawElementProviderSimple[] { this.ProviderFromPeer(item) };
			}
				
			return null;
		}

		bool ISelectionProvider.IsSelectionRequired
		{
			get { return true; }
		}
		#endregion

		#region WorksheetPeerCollection private class
		/// <summary>
		/// VerifyList fills the list from the visible tabs. DirtyCollection additionally
		/// invalidates the owner peer's automation children so they are requeried.
		/// </summary>
		private class WorksheetPeerCollection : LazyReadOnlyNotifyCollection<WorksheetTabItemAutomationPeer>
		{
			private readonly SpreadsheetLayoutPanelAutomationPeer _owner;

			internal WorksheetPeerCollection(SpreadsheetLayoutPanelAutomationPeer owner)
			{
				_owner = owner;
			}

			protected override void DirtyCollection()
			{
				base.DirtyCollection();

				// Invalidate the member peers
				AutomationPeerHelper.InvalidateChildren(_owner);
			}

			protected override void VerifyList(IList<WorksheetTabItemAutomationPeer> list)
			{
				// Indexing existing peers by worksheet lets a rebuild reuse the same peer object
				// for a sheet that is still visible. Peers for tabs no longer visible are dropped
				// by the Clear below. ToDictionary throws if two peers share a worksheet.
				var lookup = list.ToDictionary(p => p.Worksheet);

				// Reads the tab manager from the owning panel's layout manager rather than from
				// the cached _tabManager field.
				var tabManager = (_owner.Owner as SpreadsheetLayoutPanel).LayoutManager.TabManager;

				list.Clear();

				if (tabManager != null)
				{
					Worksheet activeWorksheet = _owner._sheetPaneManager != null ? _owner._sheetPaneManager.Worksheet : null;
					SpreadsheetPane activePane = _owner._sheetPaneManager != null ? _owner._sheetPaneManager.ActivePane : null;

					foreach (var tab in tabManager.VisibleTabs)
					{
						WorksheetTabItemAutomationPeer peer;

						if (!lookup.TryGetValue(tab.Worksheet, out peer))
						{
							peer = new WorksheetTabItemAutomationPeer(_owner, tab.Worksheet, _owner._paneAreaElement);
						}

						// Same pane rule as UpdateWorksheetPane: only the active worksheet's peer
						// gets the active pane.
						if (tab.Worksheet == activeWorksheet)
							peer.Pane = activePane;
						else
							peer.Pane = null;

						list.Add(peer);
					}
				}
			}

			internal void Dirty()
			{
				this.DirtyCollection();
			}
		}
		#endregion //WorksheetPeerCollection private class
	}
}
