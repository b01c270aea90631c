/*
 * Carries the context menu about to open in the spreadsheet, and that menu's data context. Both
 * are set in the constructor and exposed read-only.
 */
using System;
using Infragistics.Controls.Menus;
using Infragistics.Controls.Grids.Primitives;
namespace Infragistics.Controls.Grids
{
	internal class SpreadsheetContextMenuOpeningEventArgs : EventArgs
	{
		// Fields
		private XamContextMenu _menu;
		private SpreadsheetMenuDataContext _menuInfo;
		
		
		// Constructors
		internal SpreadsheetContextMenuOpeningEventArgs( XamContextMenu menu, SpreadsheetMenuDataContext menuInfo )
		{
			// Both values are stored as given, and null is not rejected.
			_menu = menu;
			_menuInfo = menuInfo;
		}
		
				
		// Properties
		public XamContextMenu ContextMenu
		{
			get
			{
				
				return _menu;
			}
		}
		
		public SpreadsheetMenuDataContext ContextMenuInfo
		{
			get
			{
				return _menuInfo;
			}
		}
	}
}
