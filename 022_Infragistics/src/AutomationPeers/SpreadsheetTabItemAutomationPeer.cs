/*
 * Exposes one sheet tab to UI Automation as a tab item that supports selection and
 * scroll-into-view. Selection calls are mapped onto the tab's worksheet. AddToSelection and
 * RemoveFromSelection toggle the worksheet's IsTabSelected flag, and Select makes it the
 * workbook's selected sheet. The selection container is the peer of the nearest
 * SpreadsheetTabItemArea ancestor. Each mutating selection call first requires the element to be
 * enabled and the tab item to have tab info, throwing otherwise.
 */
using System;
using System.Linq;
using System.Windows.Automation.Peers;
using Infragistics.Controls.Grids.Primitives;
using System.Windows.Automation.Provider;
using System.Windows.Automation;
using System.Windows;
using Infragistics.Controls.Grids.Core;
using Infragistics.Collections;
using Infragistics.Documents.Excel;
using Infragistics.Controls;

namespace Infragistics.AutomationPeers
{
	/// <summary>
	/// An AutomationPeer for a SpreadsheetTabItem
	/// </summary>
	public class SpreadsheetTabItemAutomationPeer 
		: FrameworkElementAutomationPeer
		, ISelectionItemProvider
		, IScrollItemProvider
	{
		public SpreadsheetTabItemAutomationPeer(SpreadsheetTabItem owner)
		: base(owner)
		{
		}

		#region Base class overrides

		#region GetAutomationControlTypeCore
		/// <summary>
		/// Gets the control type of the owning element.
		/// </summary>
		/// <returns>The value of <see cref="AutomationControlType.TabItem"/>.</returns>
		protected override AutomationControlType GetAutomationControlTypeCore()
		{
			return AutomationControlType.TabItem;
		}
		#endregion //GetAutomationControlTypeCore

		#region GetClassNameCore
		/// <summary>
		/// Gets the class name of the owning element.
		/// </summary>
		/// <returns>The string 'SpreadsheetTabItem'</returns>
		protected override string GetClassNameCore()
		{
			return "SpreadsheetTabItem";
		}
		#endregion //GetClassNameCore

		#region GetNameCore

		/// <summary>
		/// Falls back to the worksheet name only when no automation name is set. Without tab info,
		/// the base result is returned, even if it is empty.
		/// </summary>
		protected override string GetNameCore()
		{
			string name = base.GetNameCore();

			if (String.IsNullOrEmpty(name))
			{
				var tab = this.Owner as SpreadsheetTabItem;

				if (tab.Tab != null)
				{
					name = tab.Tab.Worksheet.Name;
				}
			}

			return name;
		}

		#endregion //GetNameCore	
	
		#region GetPattern
		/// <summary>
		/// This peer serves both SelectionItem and ScrollItem itself; other patterns go to the
		/// base.
		/// </summary>
		public override object GetPattern(PatternInterface patternInterface)
		{
			switch (patternInterface)
			{
				case PatternInterface.SelectionItem:
					return this;

				case PatternInterface.ScrollItem:
					return this;
			}
			return base.GetPattern(patternInterface);
		}
		#endregion //GetPattern

		#endregion //Base class overrides

		#region Properties

		#region Private Properties

		#region Tab

		private SpreadsheetTabItem Tab
		{
			get { return this.Owner as SpreadsheetTabItem; }
		}
		#endregion //Tab

		#endregion //Private Properties

		#endregion //Properties

		#region ISelectionItemProvider Members

		void ISelectionItemProvider.AddToSelection()
		{
			if (!this.IsEnabled())
			{
				throw new ElementNotEnabledException();
			}

			// Tab is the owning element and Tab.Tab its tab info. Without tab info there is no
			// worksheet to act on, so the call throws.
			var tabInfo = Tab.Tab;
			if (tabInfo == null)
			{
				throw new InvalidOperationException();
			}

			tabInfo.Worksheet.IsTabSelected = true;
		}

		bool ISelectionItemProvider.IsSelected
		{
			get { return Tab.IsSelected; }
		}

		void ISelectionItemProvider.RemoveFromSelection()
		{
			if (!this.IsEnabled())
			{
				throw new ElementNotEnabledException();
			}

			var tabInfo = Tab.Tab;
			if (tabInfo == null)
			{
				throw new InvalidOperationException();
			}

			// When the worksheet has no workbook, IsTabSelected is left unchanged as well.
			var workbook = tabInfo.Worksheet.Workbook;
			if (workbook != null && workbook.WindowOptions.SelectedWorksheet != tabInfo.Worksheet)
			{
				// don't set IsTabSelected to false for the selected tab
				tabInfo.Worksheet.IsTabSelected = false;
			}
		}

		void ISelectionItemProvider.Select()
		{
			if (!this.IsEnabled())
			{
				throw new ElementNotEnabledException();
			}

			var tabInfo = Tab.Tab;

			if (tabInfo == null)
			{
				throw new InvalidOperationException();
			}

			// Selection lives on the workbook's window options, so a worksheet without a workbook
			// cannot be selected and the call throws.
			var workbook = tabInfo.Worksheet.Workbook;
			if (workbook == null)
			{
				throw new InvalidOperationException();
			}

			workbook.WindowOptions.SetSelectedSheet(tabInfo.Worksheet, true);
		}

		IRawElementProviderSimple ISelectionItemProvider.SelectionContainer
		{
			get 
			{
				// Returns null when the tab has no SpreadsheetTabItemArea ancestor, or when that
				// area has no peer yet; FromElement does not create one.
				var tabItemArea = PresentationUtilities.GetVisualAncestor<SpreadsheetTabItemArea>(Tab, null, null);

				if (tabItemArea != null)
				{
					var peer = FromElement(tabItemArea);
					if (peer != null)
						return this.ProviderFromPeer(peer);
				}
					
				return null; 
			}
		}
		#endregion

		#region IScrollItemProvider Members

		void IScrollItemProvider.ScrollIntoView()
		{
			// Scrolling is delegated to the tab element's own BringIntoView.
			Tab.BringIntoView();
		}
		#endregion
	}
}
