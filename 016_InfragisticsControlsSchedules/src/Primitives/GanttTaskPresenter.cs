/*
 * Works out which parts of a Gantt task bar a template should show (left shape, middle bar, right
 * shape, start link and finish link) from the task's state flags. The static constructor registers
 * five read-only Visibility dependency properties. Their private keys allow writes only from
 * inside this class, and the public identifiers let templates read and bind to them. When the task
 * states change, OnTaskStatesChanged picks one of four cases (bare placeholder, milestone,
 * summary, everything else), then sets or clears the three shape visibilities before handing off
 * to the base class. The two link visibilities change only through their internal setters.
 */
using System.Windows;

namespace Infragistics.Controls.Schedules.Primitives
{
    /// <summary>
    /// Represents a task bar representation of a normal task.
    /// </summary>
    public abstract class GanttTaskPresenter : GanttTaskPresenterBase
    {
        #region Member Vars

        /// <summary>
        /// Private write key for the finish link property. Holding it is what permits setting a
        /// read-only property, so outside code can change the value only through the internal
        /// setter.
        /// </summary>
        private static readonly DependencyPropertyKey ComputedFinishLinkVisibilityPropertyKey;

        /// <summary>
        /// Identifies the <see cref="ComputedFinishLinkVisibility"/> dependency property.
        /// </summary>
        public static readonly DependencyProperty ComputedFinishLinkVisibilityProperty;

        /// <summary>
        /// Private write key for the left shape property, used directly by OnTaskStatesChanged.
        /// </summary>
        private static readonly DependencyPropertyKey ComputedLeftShapeVisibilityPropertyKey;

        /// <summary>
        /// Identifies the  <see cref="ComputedLeftShapeVisibility"/> dependency property.
        /// </summary>
        public static readonly DependencyProperty ComputedLeftShapeVisibilityProperty;

        /// <summary>
        /// Private write key for the middle bar property. Clearing through it restores the
        /// registered default of Visible.
        /// </summary>
        private static readonly DependencyPropertyKey ComputedMiddleBarVisibilityPropertyKey;

        /// <summary>
        /// Identifies the <see cref="ComputedMiddleBarVisibility"/> dependency property.
        /// </summary>
        public static readonly DependencyProperty ComputedMiddleBarVisibilityProperty;

        /// <summary>
        /// Private write key for the right shape property, used directly by OnTaskStatesChanged.
        /// </summary>
        private static readonly DependencyPropertyKey ComputedRightShapeVisibilityPropertyKey;

        /// <summary>
        /// Identifies the <see cref="ComputedRightShapeVisibility"/> dependency property.
        /// </summary>
        public static readonly DependencyProperty ComputedRightShapeVisibilityProperty;

        /// <summary>
        /// Private write key for the start link property. Its only write path is the internal
        /// setter.
        /// </summary>
        private static readonly DependencyPropertyKey ComputedStartLinkVisibilityPropertyKey;

        /// <summary>
        /// Identifies the <see cref="ComputedStartLinkVisibility"/> dependency property.
        /// </summary>
        public static readonly DependencyProperty ComputedStartLinkVisibilityProperty;

        #endregion //Member Vars

        #region Constructor

        /// <summary>
        /// Every shape and link defaults to Collapsed except the middle bar, which defaults to
        /// Visible. Until a state change is handled, a presenter shows only the middle bar.
        /// </summary>
        static GanttTaskPresenter()
        {
            ComputedFinishLinkVisibilityPropertyKey = DependencyPropertyUtilities.RegisterReadOnly("ComputedFinishLinkVisibility",
                typeof(Visibility), typeof(GanttTaskPresenter), KnownBoxes.VisibilityCollapsedBox, null);

            // The public identifier is taken from the key, so reads through it and writes through
            // the key act on the same property.
            ComputedFinishLinkVisibilityProperty = ComputedFinishLinkVisibilityPropertyKey.DependencyProperty;

            ComputedLeftShapeVisibilityPropertyKey = DependencyPropertyUtilities.RegisterReadOnly("ComputedLeftShapeVisibility",
                typeof(Visibility), typeof(GanttTaskPresenter), KnownBoxes.VisibilityCollapsedBox, null);

            ComputedLeftShapeVisibilityProperty = ComputedLeftShapeVisibilityPropertyKey.DependencyProperty;

            // This is the only property registered with Visible as its default, which is why the
            // bare-placeholder case has to collapse it explicitly rather than clear it.
            ComputedMiddleBarVisibilityPropertyKey = DependencyPropertyUtilities.RegisterReadOnly("ComputedMiddleBarVisibility",
                typeof(Visibility), typeof(GanttTaskPresenter), KnownBoxes.VisibilityVisibleBox, null);

            ComputedMiddleBarVisibilityProperty = ComputedMiddleBarVisibilityPropertyKey.DependencyProperty;

            ComputedRightShapeVisibilityPropertyKey = DependencyPropertyUtilities.RegisterReadOnly("ComputedRightShapeVisibility",
                typeof(Visibility), typeof(GanttTaskPresenter), KnownBoxes.VisibilityCollapsedBox, null);

            ComputedRightShapeVisibilityProperty = ComputedRightShapeVisibilityPropertyKey.DependencyProperty;

            ComputedStartLinkVisibilityPropertyKey = DependencyPropertyUtilities.RegisterReadOnly("ComputedStartLinkVisibility",
                typeof(Visibility), typeof(GanttTaskPresenter), KnownBoxes.VisibilityCollapsedBox, null);

            ComputedStartLinkVisibilityProperty = ComputedStartLinkVisibilityPropertyKey.DependencyProperty;
        }

        /// <summary>
        /// An abstract class with an internal constructor can only be subclassed inside this
        /// assembly, for example by the milestone presenter.
        /// </summary>
        internal GanttTaskPresenter()
        {
        }
        #endregion //Constructor

        #region Overrides

        internal override string DefaultAutomationNameResourceId
        {
            // Resource key for the default automation name of a normal task bar. The progress
            // presenter returns its own key for the same purpose.
            get { return "DefaultTaskBarAutomationName_Task"; }
        }

        /// <summary>
        /// The cases are checked in order and the first match wins. A task with both Milestone and
        /// Summary set, shown by a milestone presenter, takes the milestone case.
        /// </summary>
        internal override void OnTaskStatesChanged(ProjectTaskStates oldValue, ProjectTaskStates newValue)
        {
            // Masking keeps only the four placeholder bits, so the test holds only when
            // Placeholder is set alone. Placeholder alone matches. Placeholder|PlaceholderStart
            // does not match and falls through to the later cases.
            if ((newValue & (ProjectTaskStates.PlaceholderStart | ProjectTaskStates.PlaceholderFinish | ProjectTaskStates.PlaceholderDuration | ProjectTaskStates.Placeholder)) == ProjectTaskStates.Placeholder)
            {
                // Clearing returns both shapes to their Collapsed default. The middle bar is set
                // instead of cleared because its default is Visible, so the result is that nothing
                // is drawn.
                base.ClearValue(GanttTaskPresenter.ComputedRightShapeVisibilityPropertyKey);
                base.ClearValue(GanttTaskPresenter.ComputedLeftShapeVisibilityPropertyKey);
                base.SetValue(GanttTaskPresenter.ComputedMiddleBarVisibilityPropertyKey, KnownBoxes.VisibilityCollapsedBox);
            }
            else if ((newValue & ProjectTaskStates.Milestone) != ProjectTaskStates.None && this is GanttMilestoneTaskPresenter)
            {
                // Applies only when the presenter is a milestone presenter, and exactly one shape
                // is shown. Milestone|PlaceholderStart gives left Visible and right Collapsed.
                // Milestone without PlaceholderStart gives right Visible and left Collapsed. The
                // middle bar is always Collapsed here.
                SetValue(GanttTaskPresenter.ComputedLeftShapeVisibilityPropertyKey, (newValue & ProjectTaskStates.PlaceholderStart) != ProjectTaskStates.None ? KnownBoxes.VisibilityVisibleBox : KnownBoxes.VisibilityCollapsedBox);
                SetValue(GanttTaskPresenter.ComputedRightShapeVisibilityPropertyKey, (newValue & ProjectTaskStates.PlaceholderStart) != ProjectTaskStates.None ? KnownBoxes.VisibilityCollapsedBox : KnownBoxes.VisibilityVisibleBox);
                SetValue(GanttTaskPresenter.ComputedMiddleBarVisibilityPropertyKey, KnownBoxes.VisibilityCollapsedBox);
            }
            else if ((newValue & ProjectTaskStates.Summary) != ProjectTaskStates.None)
            {
                // Summary|PlaceholderStart gives left Visible, right Collapsed and middle
                // Collapsed. Summary|PlaceholderDuration collapses both shapes but keeps the
                // middle bar Visible. Summary with no placeholder bits shows all three.
                SetValue(GanttTaskPresenter.ComputedLeftShapeVisibilityPropertyKey, (newValue & (ProjectTaskStates.PlaceholderFinish | ProjectTaskStates.PlaceholderDuration)) != ProjectTaskStates.None ? KnownBoxes.VisibilityCollapsedBox : KnownBoxes.VisibilityVisibleBox);
                SetValue(GanttTaskPresenter.ComputedRightShapeVisibilityPropertyKey, (newValue & (ProjectTaskStates.PlaceholderStart | ProjectTaskStates.PlaceholderDuration)) != ProjectTaskStates.None ? KnownBoxes.VisibilityCollapsedBox : KnownBoxes.VisibilityVisibleBox);
                //No middle bar when placeholder.
                SetValue(GanttTaskPresenter.ComputedMiddleBarVisibilityPropertyKey, (newValue & (ProjectTaskStates.PlaceholderStart | ProjectTaskStates.PlaceholderFinish)) != ProjectTaskStates.None ? KnownBoxes.VisibilityCollapsedBox : KnownBoxes.VisibilityVisibleBox);
            }
            else
            {
                // OR-ing in Active and ManuallyScheduled leaves newValue unchanged only when both
                // bits are already set. So the second test is true whenever either flag is
                // missing. Such tasks, and any with PlaceholderDuration, take the clearing branch.
                if ((newValue & ProjectTaskStates.PlaceholderDuration) != ProjectTaskStates.None || (newValue | (ProjectTaskStates.Active | ProjectTaskStates.ManuallyScheduled)) != newValue)
                {
                    // Clearing all three restores the defaults: shapes Collapsed and middle bar
                    // Visible, which gives a plain bar.
                    base.ClearValue(GanttTaskPresenter.ComputedRightShapeVisibilityPropertyKey);
                    base.ClearValue(GanttTaskPresenter.ComputedLeftShapeVisibilityPropertyKey);
                    base.ClearValue(GanttTaskPresenter.ComputedMiddleBarVisibilityPropertyKey);
                }
                else
                {
                    // Reached only when Active and ManuallyScheduled are both set and
                    // PlaceholderDuration is not. Adding PlaceholderFinish gives right Visible,
                    // left Collapsed and middle Collapsed. With neither start nor finish
                    // placeholder, all three are Visible.
                    SetValue(GanttTaskPresenter.ComputedRightShapeVisibilityPropertyKey, (newValue & ProjectTaskStates.PlaceholderStart) == ProjectTaskStates.None ? KnownBoxes.VisibilityVisibleBox : KnownBoxes.VisibilityCollapsedBox);
                    SetValue(GanttTaskPresenter.ComputedLeftShapeVisibilityPropertyKey, (newValue & ProjectTaskStates.PlaceholderFinish) == ProjectTaskStates.None ? KnownBoxes.VisibilityVisibleBox : KnownBoxes.VisibilityCollapsedBox);
                    SetValue(GanttTaskPresenter.ComputedMiddleBarVisibilityPropertyKey, (newValue & (ProjectTaskStates.PlaceholderStart | ProjectTaskStates.PlaceholderFinish)) != ProjectTaskStates.None ? KnownBoxes.VisibilityCollapsedBox : KnownBoxes.VisibilityVisibleBox);
                }
            }

            // Runs after the visibilities are updated, so the base class sees the new values.
            base.OnTaskStatesChanged(oldValue, newValue);
        }

        #endregion //Overrides

        #region Properties

        #region ComputedFinishLinkVisibility

        /// <summary>
        /// Gets/sets whether the finish link portion of the task should be displayed.
        /// </summary>
        /// <seealso cref="ComputedFinishLinkVisibilityProperty"/>
        public Visibility ComputedFinishLinkVisibility
        {
            get
            {
                // GetValue returns a boxed object, so it is unboxed to Visibility.
                return (Visibility)this.GetValue(ComputedFinishLinkVisibilityProperty);
            }
            internal set
            {
                // Writes through the private key. This is the only way the finish link visibility
                // changes.
                this.SetValue(ComputedFinishLinkVisibilityPropertyKey, value);
            }
        }

        #endregion //ComputedFinishLinkVisibility

        #region ComputedLeftShapeVisibility

        /// <summary>
        /// Gets whether the left shape portion of the task should be displayed.
        /// </summary>
        /// <seealso cref="ComputedLeftShapeVisibilityProperty"/>
        public Visibility ComputedLeftShapeVisibility
        {
            get
            {
                return (Visibility)this.GetValue(ComputedLeftShapeVisibilityProperty);
            }
            private set
            {
                // Writes through the key. OnTaskStatesChanged calls SetValue and ClearValue with
                // the key directly rather than using this setter.
                this.SetValue(ComputedLeftShapeVisibilityPropertyKey, value);
            }
        }

        #endregion //ComputedLeftShapeVisibility

        #region ComputedMiddleBarVisibility

        /// <summary>
        /// Gets whether the middle bar portion of the task should be displayed.
        /// </summary>
        /// <seealso cref="ComputedMiddleBarVisibilityProperty"/>
        public Visibility ComputedMiddleBarVisibility
        {
            get
            {
                return (Visibility)this.GetValue(ComputedMiddleBarVisibilityProperty);
            }
            private set
            {
                this.SetValue(ComputedMiddleBarVisibilityPropertyKey, value);
            }
        }

        #endregion //ComputedMiddleBarVisibility

        #region ComputedRightShapeVisibility

        /// <summary>
        /// Gets whether the right shape portion of the task should be displayed.
        /// </summary>
        /// <seealso cref="GanttTaskPresenter.ComputedRightShapeVisibilityProperty"/>
        public Visibility ComputedRightShapeVisibility
        {
            get
            {
                return (Visibility)this.GetValue(ComputedRightShapeVisibilityProperty);
            }
            private set
            {
                this.SetValue(ComputedRightShapeVisibilityPropertyKey, value);
            }
        }

        #endregion //ComputedRightShapeVisibility

        #region ComputedStartLinkVisibility

        /// <summary>
        /// Gets/sets whether the start link portion of the task should be displayed.
        /// </summary>
        /// <seealso cref="GanttTaskPresenter.ComputedStartLinkVisibilityProperty"/>
        public Visibility ComputedStartLinkVisibility
        {
            get
            {
                return (Visibility)this.GetValue(ComputedStartLinkVisibilityProperty);
            }
            internal set
            {
                // Writes through the private key. This is the only way the start link visibility
                // changes.
                this.SetValue(ComputedStartLinkVisibilityPropertyKey, value);
            }
        }

        #endregion //ComputedStartLinkVisibility

        #endregion //Properties
    }
}
