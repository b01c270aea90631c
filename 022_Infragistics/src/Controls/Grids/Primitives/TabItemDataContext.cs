using Infragistics.Controls.Grids.Core.Dialogs;

namespace Infragistics.Controls.Grids.Primitives
{
	/// <summary>
	/// Context information used for data context of the tab items
	/// </summary>
	internal class TabItemDataContext
	{
		#region Constructor

		/// <summary>
		/// Constructor for TabItemDataContext
		/// </summary>
		/// <param name="tab">Tab represented by this data context</param>
		/// <param name="viewModel">View model of the dialog</param>
		internal TabItemDataContext( FormatCellsDialogTab tab, FormatCellsDialogViewModel viewModel )
		{
			// Both values are fixed after construction because the setters are private. A tab's
			// template binds through ViewModel to the dialog's shared view model.
			this.Tab = tab;
			this.ViewModel = viewModel;
		}
		#endregion // Constructor

		#region Public Props

		/// <summary>
		/// Property: Tab
		/// </summary>
		public FormatCellsDialogTab Tab
		{
			get;
			private set;
		}

		/// <summary>
		/// Property: ViewModel
		/// </summary>
		public FormatCellsDialogViewModel ViewModel
		{
			get;
			private set;
		}
		#endregion Public Props
	}
}
