using System;
using Infragistics.Olap.Data;

namespace Infragistics.Controls.Charts
{
	/// <summary>
	/// A custom class that serves as the data context for <see cref="OlapPieChartItem"/> instances.
	/// </summary>
	public class OlapPieChartItemData
	{
		#region Public Properties

		/// <summary>
		/// Gets or sets the value.
		/// </summary>
		/// <value>The value.</value>
		public object Value
		{
			get;
			set;
		}

		/// <summary>
		/// Gets or sets the formatted value.
		/// </summary>
		/// <value>The formatted value.</value>
		public string FormattedValue
		{
			get;
			set;
		}

		/// <summary>
		/// Gets or sets the name.
		/// </summary>
		/// <value>The name.</value>
		public string Name
		{
			get;
			set;
		}

		/// <summary>
		/// Gets or sets the tuple.
		/// </summary>
		/// <value>The tuple.</value>
		public ITuple Tuple
		{
			// Slice clicks pass Members[0] of this tuple to SwitchAxisMember, so a clickable slice
			// needs a tuple with at least one member.
			get;
			set;
		}

		/// <summary>
		/// Gets or sets the full name.
		/// </summary>
		/// <value>The full name.</value>
		public string FullName
		{
			get;
			set;
		}
		#endregion // Public Properties
	}
}
