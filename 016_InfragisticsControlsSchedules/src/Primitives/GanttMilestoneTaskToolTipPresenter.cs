/*
 * Gives milestone tasks a tooltip presenter type of their own; it differs from its base only in
 * its default style key, so a theme can style milestone tooltips on their own.
 */
using System.Windows;
using System.Windows.Controls;
using System.ComponentModel;

namespace Infragistics.Controls.Schedules.Primitives
{
	/// <summary>
	/// The tooltip presenter to be used for <see cref="MilestoneTask"/>s.
	/// </summary>
	[DesignTimeVisible(false)]
	public class GanttMilestoneTaskToolTipPresenter : GanttTaskToolTipPresenterBase
	{
		#region Constructor

		#region Static constructor

		static GanttMilestoneTaskToolTipPresenter()
		{
			// The static constructor runs once, before the type is first used, and this override
			// makes WPF look up the theme style keyed by this type rather than the base type's
			// style.
			DefaultStyleKeyProperty.OverrideMetadata(typeof(GanttMilestoneTaskToolTipPresenter), new FrameworkPropertyMetadata(typeof(GanttMilestoneTaskToolTipPresenter)));
		}
		#endregion //Static constructor

		#region Public Constructor
		#region GanttMilestoneTaskToolTipPresenter
		/// <summary>
		/// Initializes a new <see cref="GanttMilestoneTaskToolTipPresenter"/>.
		/// </summary>
		public GanttMilestoneTaskToolTipPresenter()
		{
		}
		#endregion //GanttMilestoneTaskToolTipPresenter
		#endregion //Public Constructor

		#endregion //Constructor
	}
}
