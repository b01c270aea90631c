using System.Windows;
using System.Windows.Controls;
using System.ComponentModel;

namespace Infragistics.Controls.Schedules.Primitives
{
	/// <summary>
	/// Serves as a base class for presenters for <see cref="XamGantt"/> summary tasks.
	/// </summary>
	[DesignTimeVisible(false)]
	public class GanttSummaryTaskPresenter : GanttTaskPresenter
	{
		#region Constructor

		#region Static constructor

		/// <summary>
		/// Points the default style key at this type, so summary task bars get their own theme
		/// style.
		/// </summary>
		static GanttSummaryTaskPresenter()
		{
			DefaultStyleKeyProperty.OverrideMetadata(typeof(GanttSummaryTaskPresenter), new FrameworkPropertyMetadata(typeof(GanttSummaryTaskPresenter)));
		}
		#endregion //Static constructor

		#region Public Constructor
		#region GanttSummaryTaskPresenter
		/// <summary>
		/// Initializes a new <see cref="GanttSummaryTaskPresenter"/>.
		/// </summary>
		public GanttSummaryTaskPresenter()
		{
		}
		#endregion //GanttSummaryTaskPresenter
		#endregion //Public Constructor

		#endregion //Constructor
	}
}
