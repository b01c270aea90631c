using System;
using Infragistics.Controls.Grids.Primitives;
using Core = Infragistics.Controls.Grids.Core;

namespace Infragistics.Controls.Grids.Dialogs
{
    /// <summary>
    /// Both indexes are nullable; a null index means that side of the change has no active row.
    /// </summary>
    internal class ActiveRowIndexChangedEventArgs : System.EventArgs
	{
		#region Fields

		#region Private Fields

		private int? oldActiveRowIndex;
		private int? newActiveRowIndex;

		#endregion	// Private Fields

		#endregion	// Fields

		#region Constructor

		/// <summary>
		/// Initializes a new <see cref="ActiveRowIndexChangedEventArgs"/>.
		/// </summary>
		public ActiveRowIndexChangedEventArgs(int? oldActiveRowIndex, int? newActiveRowIndex)
		{
			this.oldActiveRowIndex = oldActiveRowIndex;
			this.newActiveRowIndex = newActiveRowIndex;
		}

		#endregion	// Constructor

		#region Properties

		#region Public Properties

		/// <summary>
		/// Returns the old active row index.
		/// </summary>
		public int? OldActiveRowIndex
		{
			get { return this.oldActiveRowIndex; }
		}

		/// <summary>
		/// Returns the new active row index.
		/// </summary>
		public int? NewActiveRowIndex
		{
			get { return this.newActiveRowIndex; }
		}

		#endregion	// Public Properties

		#endregion	// Properties
	}
}
