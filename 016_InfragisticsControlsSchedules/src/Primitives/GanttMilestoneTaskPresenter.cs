using System.Windows;
using System.ComponentModel;

namespace Infragistics.Controls.Schedules.Primitives
{
    /// <summary>
    /// Represents a task bar representation for a task that has zero duration.
    /// </summary>
    [DesignTimeVisible(false)]
    public class GanttMilestoneTaskPresenter : GanttTaskPresenter
    {
        static GanttMilestoneTaskPresenter()
        {
            // Keys the default style to this type, so the milestone theme style applies instead of
            // the one found for the base presenter.
            DefaultStyleKeyProperty.OverrideMetadata(typeof(GanttMilestoneTaskPresenter), new FrameworkPropertyMetadata(typeof(GanttMilestoneTaskPresenter)));
        }

        /// <summary>
        /// Initializes a new instance of <see cref="GanttMilestoneTaskPresenter"/> class.
        /// </summary>
        public GanttMilestoneTaskPresenter()
        {
        }
    }
}
