using System.Windows;
using System.Windows.Controls;
using System.ComponentModel;

namespace Infragistics.Controls.Schedules.Primitives
{
	/// <summary>
	/// Serves as a base class for presenters for <see cref="XamGantt"/> normal tasks.
	/// </summary>
	[DesignTimeVisible(false)]
	public class GanttNormalTaskPresenter : GanttTaskPresenter
	{
		#region Constructor

		#region Static constructor

		/// <summary>
		/// Points the default style key at this type, so the theme style for normal task bars is
		/// applied instead of a base-type style.
		/// </summary>
		static GanttNormalTaskPresenter()
		{
			DefaultStyleKeyProperty.OverrideMetadata(typeof(GanttNormalTaskPresenter), new FrameworkPropertyMetadata(typeof(GanttNormalTaskPresenter)));
		}
		#endregion //Static constructor

		#region Public Constructor
		#region GanttNormalTaskPresenter
		/// <summary>
		/// Initializes a new <see cref="GanttNormalTaskPresenter"/>.
		/// </summary>
		public GanttNormalTaskPresenter()
		{
		}
		#endregion //GanttNormalTaskPresenter
		#endregion //Public Constructor

		#endregion //Constructor
	}
}
