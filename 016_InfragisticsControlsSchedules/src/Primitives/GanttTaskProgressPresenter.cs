using System.Windows;
using System.ComponentModel;

namespace Infragistics.Controls.Schedules.Primitives
{
    /// <summary>
    /// Represents a progress bar representation of a task.
    /// </summary>
    [DesignTimeVisible(false)]
    public class GanttTaskProgressPresenter : GanttTaskPresenterBase
    {
        #region Properties

        #region ProgressExtent

        /// <summary>
        /// Identifies the <see cref="ProgressExtent"/> dependency property.
        /// </summary>
        public static readonly DependencyProperty ProgressExtentProperty = DependencyPropertyUtilities.Register("ProgressExtent",
            typeof(double), typeof(GanttTaskProgressPresenter), 0d, null);

        /// <summary>
        /// Returns or sets the pixel width extent of the progress bar.        
        /// </summary>        
        public double ProgressExtent
        {
            // Width in pixels, 0 by default. The internal setter leaves the value to code in this
            // assembly.
            get { return (double)this.GetValue(GanttTaskProgressPresenter.ProgressExtentProperty); }
            internal set { this.SetValue(GanttTaskProgressPresenter.ProgressExtentProperty, value); }
        }

        #endregion // ProgressExtent

        #endregion // Properties

        #region Constructor

        static GanttTaskProgressPresenter()
        {
            // Keys the default style to this type, so a progress-bar style is looked up rather
            // than the one found for the base presenter.
            DefaultStyleKeyProperty.OverrideMetadata(typeof(GanttTaskProgressPresenter), new FrameworkPropertyMetadata(typeof(GanttTaskProgressPresenter)));
        }

        /// <summary>
        /// Initializes a new instance of the <see cref="GanttTaskProgressPresenter"/> class.
        /// </summary>
        public GanttTaskProgressPresenter() 
        {
        }
        #endregion //Constructor

        #region Overrides

        /// <summary>
        /// Resource key for the default automation name, distinct from the task bar's key.
        /// </summary>
        internal override string DefaultAutomationNameResourceId
        {
            get { return "DefaultTaskBarAutomationName_Progress"; }
        }
        #endregion //Overrides
    }
}
