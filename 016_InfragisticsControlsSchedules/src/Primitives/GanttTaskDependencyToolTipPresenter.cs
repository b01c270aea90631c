/*
 * Shows a tooltip for one task dependency. Assigning Dependency runs the static change callback,
 * which passes the new value to the instance method. That method binds LinkText to a resource
 * string chosen by the dependency's link type, or clears LinkText when the dependency is null.
 */
namespace Infragistics.Controls.Schedules.Primitives
{
    using System.ComponentModel;
    using System.Windows;
    using System.Windows.Data;
    using System.Windows.Controls;
    using Infragistics.Controls.Schedules;

    /// <summary>
    /// A control that is used to visualize the current <see cref="ProjectTaskDependency"/>.
    /// </summary>
    [DesignTimeVisible(false)]
    public class GanttTaskDependencyToolTipPresenter : Control
    {
        #region Constructors

        /// <summary>
        /// Initializes the <see cref="GanttTaskDependencyToolTipPresenter"/> class
        /// </summary>
        static GanttTaskDependencyToolTipPresenter()
        {
            DependencyProperty = DependencyPropertyUtilities.Register("Dependency", typeof(ProjectTaskDependency), typeof(GanttTaskDependencyToolTipPresenter), DependencyPropertyUtilities.CreateMetadata(null, new PropertyChangedCallback(OnDependencyChanged)));
            // LinkText has no change callback and is an ordinary writable dependency property, so
            // the private CLR setter only limits access through the wrapper; OnDependencyChanged
            // writes it through SetBinding and ClearValue.
            LinkTextProperty = DependencyPropertyUtilities.Register("LinkText", typeof(string), typeof(GanttTaskDependencyToolTipPresenter), DependencyPropertyUtilities.CreateMetadata((PropertyChangedCallback)null));
            // Registering the type as its own default style key lets a theme style keyed by this
            // type supply the template.
            FrameworkElement.DefaultStyleKeyProperty.OverrideMetadata(typeof(GanttTaskDependencyToolTipPresenter), new FrameworkPropertyMetadata(typeof(GanttTaskDependencyToolTipPresenter)));
        }

        #endregion //Constructors

        #region Properties

        #region Dependency

        /// <summary>
        /// Identifies the <see cref="Dependency"/> dependency property
        /// </summary>
        public static readonly DependencyProperty DependencyProperty;

        /// <summary>
        /// The cast to this class holds because the callback is registered only for this type's
        /// Dependency property.
        /// </summary>
        private static void OnDependencyChanged(DependencyObject d, DependencyPropertyChangedEventArgs e)
        {
            GanttTaskDependencyToolTipPresenter thisObj = (GanttTaskDependencyToolTipPresenter)d;
            // The property is typed ProjectTaskDependency, so the value is either a dependency or
            // null, and null takes the clearing branch.
            ProjectTaskDependency newValue = e.NewValue as ProjectTaskDependency;
            thisObj.OnDependencyChanged(newValue);
        }

        /// <summary>
        /// Indicates the <see cref="ProjectTaskDependency"/> this presenter represents.
        /// </summary>
        /// <seealso cref="DependencyProperty"/>
        public ProjectTaskDependency Dependency
        {
            get
            {
                return (ProjectTaskDependency)this.GetValue(GanttTaskDependencyToolTipPresenter.DependencyProperty);
            }
            set
            {
                this.SetValue(GanttTaskDependencyToolTipPresenter.DependencyProperty, value);
            }
        }

        #endregion //Dependency

        #region LinkText

        /// <summary>
        /// Identifies the <see cref="LinkText"/> dependency property
        /// </summary>
        public static readonly DependencyProperty LinkTextProperty;


        /// <summary>
        /// Gets the text representing the current link in UI.
        /// </summary>
        /// <seealso cref="LinkTextProperty"/>
        public string LinkText
        {
            get
            {
                return (string)this.GetValue(GanttTaskDependencyToolTipPresenter.LinkTextProperty);
            }
            private set
            {
                this.SetValue(GanttTaskDependencyToolTipPresenter.LinkTextProperty, value);
            }
        }

        #endregion //LinkText
        #endregion //Properties

        #region Methods

        #region Private

        /// <summary>
        /// Called when the current dependency changes.
        /// </summary>
        /// <param name="newValue">The new value.</param>
        private void OnDependencyChanged(ProjectTaskDependency newValue)
        {
            if (newValue != null)
            {
                // For example, a Link whose text is FinishToStart gives the resource name
                // TaskDependencyToolTip_FinishToStartLink.
                string resName = string.Format("TaskDependencyToolTip_{0}Link", newValue.Link);
                // Each change creates a new GanttResourceString as the binding source, and the new
                // binding replaces any earlier one on LinkText.
                this.SetBinding(LinkTextProperty, new Binding("Value")
                    {
                        Source = new GanttResourceString() { ResourceName = resName },
                    });
            }
            else
            {
                // Clearing removes the previous binding, so LinkText goes back to its default
                // instead of keeping the old link's text.
                this.ClearValue(LinkTextProperty);
            }
        }

        #endregion //Private
        #endregion //Methods
    }
}
