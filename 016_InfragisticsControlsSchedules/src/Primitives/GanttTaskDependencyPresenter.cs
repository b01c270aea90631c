using System.Collections.Generic;
using System.ComponentModel;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using Infragistics.Controls.Schedules;
using System.Windows.Shapes;

namespace Infragistics.Controls.Schedules.Primitives
{
	/// <summary>
	/// A control that is used to visualize the current <see cref="ProjectTaskDependency"/>.
	/// </summary>
	[TemplatePart(Name = PartStartCap, Type = typeof(FrameworkElement))]
	[TemplatePart(Name = "Line1", Type = typeof(Path))]
	[TemplatePart(Name = "Line2", Type = typeof(Path))]
	[TemplatePart(Name = PartEndCap, Type = typeof(FrameworkElement))]
	[TemplatePart(Name = PartRootPanel, Type = typeof(Canvas))]
	[TemplateVisualState(Name = "Normal", GroupName = "CommonStates")]
	[TemplateVisualState(Name = "MouseOver", GroupName = "CommonStates")]
	[TemplateVisualState(Name = "Dragging", GroupName = "DragStates")]
	[TemplateVisualState(Name = "NotDragging", GroupName = "DragStates")]
	[DesignTimeVisible(false)]
	public class GanttTaskDependencyPresenter : Control
	{
		#region Fields

		private FrameworkElement	_startCap;
		private FrameworkElement	_endCap;
		private bool				_isMouseOver;
		private Canvas				_rootPanel;
		/// <summary>
		/// Starts as the shared empty array, so GetLines returns an empty array rather than null
		/// before a template is applied.
		/// </summary>
		private Path[]				_lines = EmptyPaths;

		#endregion // Fields

		#region Constants

		private const string PartStartCap = "StartCap";
		private const string PartEndCap = "EndCap";
		private const string PartLineStart = "Line";
		private const string PartRootPanel = "RootPanel";

		#endregion // Constants

		#region Constructors

		/// <summary>
		/// Initializes the <see cref="GanttTaskDependencyPresenter"/> class
		/// </summary>
		static GanttTaskDependencyPresenter()
		{
			// A plain read-write property, unlike IsDragPreview, so it can be bound or set from
			// markup.
			DependencyProperty = DependencyPropertyUtilities.Register("Dependency", typeof(ProjectTaskDependency), typeof(GanttTaskDependencyPresenter), DependencyPropertyUtilities.CreateMetadata(null, new PropertyChangedCallback(OnDependencyChanged)));
			// Read-only with a boxed false default. Only internal code can mark a presenter as the
			// drag preview.
			IsDragPreviewPropertyKey = DependencyPropertyUtilities.RegisterReadOnly("IsDragPreview", typeof(bool), typeof(GanttTaskDependencyPresenter), KnownBoxes.FalseBox, null);
			IsDragPreviewProperty = IsDragPreviewPropertyKey.DependencyProperty;
			FrameworkElement.DefaultStyleKeyProperty.OverrideMetadata(typeof(GanttTaskDependencyPresenter), new FrameworkPropertyMetadata(typeof(GanttTaskDependencyPresenter)));
		}

		#endregion // Constructors

		#region Base class overrides

		/// <summary>
		/// Invoked whenever application code or internal processes (such as a rebuilding layout pass) call <see cref="M:System.Windows.Controls.Control.ApplyTemplate"/>. In simplest terms, this means the method is called just before a UI element displays in an application. For more information, see Remarks.
		/// </summary>
		public override void OnApplyTemplate()
		{
			base.OnApplyTemplate();

			List<Path> lines = new List<Path>();
			// Looks up Line1 through Line5 and skips any that are missing or are not a Path. Array
			// order follows the name number, but after a gap the index no longer matches that
			// number.
			for (int i = 1; i <= 5; i++)
			{
				Path line = this.GetTemplateChild(PartLineStart + i.ToString()) as Path;

				if (line != null)
				{
					lines.Add(line);
				}
			}
			this._lines = lines.ToArray();

			// Each part is null when the template lacks it or gives it another type. Users of
			// EndCap, StartCap and the root panel must allow for null.
			this._endCap = this.GetTemplateChild(PartEndCap) as FrameworkElement;
			this._startCap = this.GetTemplateChild(PartStartCap) as FrameworkElement;
			this._rootPanel = this.GetTemplateChild(PartRootPanel) as Canvas;

			// Transitions are skipped so the initial state shows at once when the template is
			// applied.
			this.ChangeVisualState(false);
		}
		/// <summary>
		/// Called before the MouseEnter event occurs.
		/// </summary>
		/// <param name="e">Event data for the event.</param>
		protected override void OnMouseEnter(MouseEventArgs e)
		{
			base.OnMouseEnter(e);
			// The flag is set before the update because ChangeVisualState reads it to pick
			// MouseOver or Normal.
			this._isMouseOver = true;
			this.UpdateVisualState();
		}
		/// <summary>
		/// Called before the MouseLeave event occurs.
		/// </summary>
		/// <param name="e">Data for the event.</param>
		protected override void OnMouseLeave(MouseEventArgs e)
		{
			base.OnMouseLeave(e);
			this._isMouseOver = false;
			this.UpdateVisualState();
		}

		#endregion //Base class overrides

		#region Properties
		#region Public

		#region Dependency

		/// <summary>
		/// Identifies the <see cref="Dependency"/> dependency property
		/// </summary>
		public static readonly DependencyProperty DependencyProperty;

		private static void OnDependencyChanged(DependencyObject d, DependencyPropertyChangedEventArgs e)
		{
			GanttTaskDependencyPresenter thisObj = (GanttTaskDependencyPresenter)d;
		}

		/// <summary>
		/// Indicates the <see cref="ProjectTaskDependency"/> this presenter represents.
		/// </summary>
		/// <seealso cref="DependencyProperty"/>
		public ProjectTaskDependency Dependency
		{
			get
			{
				return (ProjectTaskDependency)this.GetValue(GanttTaskDependencyPresenter.DependencyProperty);
			}
			set
			{
				this.SetValue(GanttTaskDependencyPresenter.DependencyProperty, value);
			}
		}

        #endregion //Dependency

        #region IsDragPreview
        static readonly DependencyPropertyKey IsDragPreviewPropertyKey;
        /// <summary>
        /// This dependency property identifies the <see cref="IsDragPreview"/> property.
        /// </summary>
        public static readonly DependencyProperty IsDragPreviewProperty;
        /// <summary>
        /// Gets whether this presenter is the drag preview for a drag operation.
        /// </summary>
        /// <seealso cref="IsDragPreviewProperty"/>
        public bool IsDragPreview
        {
            get
            {
                return (bool)this.GetValue(IsDragPreviewProperty);
            }
            internal set
            {
                this.SetValue(IsDragPreviewPropertyKey, value);
            }
        }
        #endregion //IsDragPreview

        #endregion //Public

        #region Internal

        /// <summary>
        /// Null until a template supplies an EndCap part.
        /// </summary>
        internal FrameworkElement EndCap
        {
            get
            {
                return this._endCap;
            }
        }

        internal FrameworkElement StartCap
        {
            get
            {
                return this._startCap;
            }
        }
        #endregion //Internal

        #region Private
        private static readonly Path[] EmptyPaths = new Path[0];

		#endregion //Private 
		#endregion //Properties

		#region Methods

		#region Private

		#region GetLines

		/// <summary>
		/// Returns the stored array itself, not a copy, so callers share it with this presenter.
		/// </summary>
		internal Path[] GetLines()
		{
			return this._lines;
		}

		#endregion //GetLines

		#region ChangeVisualState

		/// <summary>
		/// Changes the visual state of this element.
		/// </summary>
		/// <param name="useTransitions"> set to <c>true</c> if state transitions should be used. </param>
		void ChangeVisualState(bool useTransitions)
		{
			// Both state groups are set on every call, so any refresh reapplies the drag and
			// mouse-over looks together.
			if (this.IsDragPreview)
			{
				VisualStateUtilities.GoToState(this, useTransitions, "Dragging", "NotDragging");
			}
			else
			{
				VisualStateManager.GoToState(this, "NotDragging", useTransitions);
			}

			if (this._isMouseOver)
			{
				VisualStateUtilities.GoToState(this, useTransitions, "MouseOver", "Normal");
			}
			else
			{
				VisualStateManager.GoToState(this, "Normal", useTransitions);
			}
		}
		#endregion //ChangeVisualState

		#region UpdateVisualState

		private void UpdateVisualState()
		{
			this.ChangeVisualState(true);
		}

		#endregion //UpdateVisualState		
	
		#endregion //Private

		#endregion //Methods
	}
}
