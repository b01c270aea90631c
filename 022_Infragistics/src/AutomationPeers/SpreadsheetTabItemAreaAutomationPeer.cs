using System.Collections.Generic;
using System.Linq;
using System.Collections.Specialized;
using Infragistics.Controls.Grids.Primitives;
using System.Windows.Automation.Peers;
using System.Windows.Automation.Provider;
using System.Windows.Automation;
using Infragistics.Controls.Grids.Core;
using System.Windows;

namespace Infragistics.AutomationPeers
{
	/// <summary>
	/// An automation peer for the <see cref="SpreadsheetTabItemArea"/>.
	/// </summary>
	public class SpreadsheetTabItemAreaAutomationPeer
		: System.Windows.Automation.Peers.FrameworkElementAutomationPeer
		, ISelectionProvider
	{
		#region Member Vars
		private IPropertyChangeListener _listener;
		private SpreadsheetTabManager _tabManager;
		#endregion //Member Vars

		#region Properties

		#region Internal Properties

		#region TabManager

		internal SpreadsheetTabManager TabManager
		{
			get { return _tabManager; }
			// Detaches the listener from the previous manager and attaches it to the new one.
			set { PropertyChangeListenerList.ManageListenerHelper(ref _tabManager, value, _listener, true); }
		}
		#endregion //TabManager

		#endregion //Internal Properties

		#endregion //Properties

		#region Constructor

		/// <summary>
		/// Initializes a new instance of the SpreadsheetTabItemAreaAutomationPeer class.
		/// </summary>
		public SpreadsheetTabItemAreaAutomationPeer(SpreadsheetTabItemArea owner)
			: base(owner)
		{
			// The listener is strong and routed to the instance handler, so it lives as long as
			// this peer.
			_listener = new PropertyChangeListener<SpreadsheetTabItemAreaAutomationPeer>(this, (p, sender, property, extraInfo) => p.OnSubObjectPropertyChanged(sender, property, extraInfo), isWeak: false);

			this.TabManager = owner.TabManager;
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


		#region GetClassNameCore
		/// <summary>
		/// Gets the class name of the owning element.
		/// </summary>
		/// <returns>The string 'SpreadsheetTabItemArea'</returns>
		protected override string GetClassNameCore()
		{
			return "SpreadsheetTabItemArea";
		}
		#endregion //GetClassNameCore

		#region GetPattern

		/// <summary>
		/// Returns the object that supports the specified control pattern of the element associated with this AutomationPeer.
		/// </summary>
		/// <returns>The object that supports the specified pattern, or null if unsupported.</returns>
		/// <param name="patternInterface">The pattern to be returned.</param>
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

		#region Private 

		/// <summary>
		/// Only changes to the visible tab collection matter here. They raise
		/// SelectionPatternOnInvalidated so clients call GetSelection again.
		/// </summary>
		void OnSubObjectPropertyChanged(object sender, string property, object extraInfo)
		{
			if (sender is IEnumerable<SpreadsheetTabInfo> && extraInfo is NotifyCollectionChangedEventArgs)
			{
				if (_tabManager != null && sender == _tabManager.VisibleTabs)
				{					
					base.RaiseAutomationEvent(AutomationEvents.SelectionPatternOnInvalidated);
				}
			}
		}

		private static void OnSubObjectPropertyChanged(SpreadsheetTabItemAreaAutomationPeer panel, object sender, string property, object extraInfo)
		{
			panel.OnSubObjectPropertyChanged(sender, property, extraInfo);
		}
		#endregion //Private

		#region ISelectionProvider Members

		/// <summary>
		/// Several sheet tabs can be selected at the same time.
		/// </summary>
		bool ISelectionProvider.CanSelectMultiple
		{
			get { return true; }
		}

		/// <summary>
		/// Returns providers for the selected tabs that currently have a SpreadsheetTabItem
		/// element; tabs without one are skipped. When none qualify, the result is null rather than
		/// an empty array.
		/// </summary>
		IRawElementProviderSimple[] ISelectionProvider.GetSelection()
		{
			var area = this.Owner as SpreadsheetTabItemArea;

			if (area != null && area.TabManager != null)
			{
				var list = new List<IRawElementProviderSimple>();

				foreach (var tabInfo in area.TabManager.SelectedTabs)
				{
					SpreadsheetTabItem tab = tabInfo.Element as SpreadsheetTabItem;

					if (tab != null)
					{
						// CreatePeerForElement returns the element's existing peer if one was
						// already created.
						var p = UIElementAutomationPeer.CreatePeerForElement(tab);

						if (p != null)
							list.Add(this.ProviderFromPeer(p));
					}
				}

				if (list.Count > 0)
					return list.ToArray();
			}

			return null;
		}

		/// <summary>
		/// The selection is never empty, since some sheet is always selected.
		/// </summary>
		bool ISelectionProvider.IsSelectionRequired
		{
			get { return true; }
		}
		#endregion
	}
}
