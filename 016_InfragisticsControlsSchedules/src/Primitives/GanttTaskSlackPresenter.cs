/*
 * Defines the presenter for slack bars in a XamGantt and reuses GanttTaskPresenterBase for task
 * binding, visual states, click-to-select and starting a drag after a move of more than 4 pixels.
 * It adds only its own default style key and the automation name resource id that the abstract
 * base requires.
 */
using System.Windows;
using System.Windows.Controls;
using System.ComponentModel;

namespace Infragistics.Controls.Schedules.Primitives
{
	/// <summary>
	/// Serves as a base class for presenters for <see cref="XamGantt"/> slack.
	/// </summary>
	[DesignTimeVisible(false)]
	public class GanttTaskSlackPresenter : GanttTaskPresenterBase
	{
		#region Constructor

		#region Static constructor

		static GanttTaskSlackPresenter()
		{
			// Keys the default style to this type, so themes can give slack bars a template apart
			// from other task presenters.
			DefaultStyleKeyProperty.OverrideMetadata(typeof(GanttTaskSlackPresenter), new FrameworkPropertyMetadata(typeof(GanttTaskSlackPresenter)));
		}
		#endregion //Static constructor

		#region Public Constructor
		#region GanttTaskSlackPresenter
		/// <summary>
		/// Initializes a new <see cref="GanttTaskSlackPresenter"/>.
		/// </summary>
		public GanttTaskSlackPresenter()
		{
		}
		#endregion //GanttTaskSlackPresenter
		#endregion //Public Constructor

		#endregion //Constructor

		#region Abstract methods
		#region DefaultAutomationNameResourceId

		private const string DefaultAutomationNameResourceIdPrivate = "DefaultTaskBarAutomationName_Slack";
		/// <summary>
		/// Implements the abstract base member. It returns a fixed resource key, not display text.
		/// </summary>
		internal override string DefaultAutomationNameResourceId
		{
			get { return GanttTaskSlackPresenter.DefaultAutomationNameResourceIdPrivate; }
		}
		#endregion //DefaultAutomationNameResourceId
		#endregion //Abstract methods
	}
}
