/*
 * A WPF control that carries the data a drag tooltip shows while a task bar is dragged in a
 * XamGantt: the drag operation, a title, the task's start, finish, duration, deadline and
 * complete-through values, a preview element, and a visibility for each date or duration field.
 * Most of these are read-only dependency properties whose setters are internal and use private
 * DependencyPropertyKeys, so code in this assembly fills them in and templates or outside code can
 * only read or bind them. Task and TaskStates are ordinary read-write properties. For layout,
 * ArrangeOverride records the largest size the control has been arranged at, and MeasureOverride
 * raises its desired size to that record, capped by the available size, so the tooltip does not
 * shrink back as its content changes.
 */
using Infragistics.Collections;
using System;
using System.Windows;
using System.Windows.Controls;
using System.Linq;
using System.ComponentModel;

namespace Infragistics.Controls.Schedules.Primitives
{
	/// <summary>
	/// Represents the area that contains the content for the <see cref="XamGantt"/> drag-drop tooltip area.
	/// </summary>
	[DesignTimeVisible( false )]
	public class GanttTaskDragToolTipPresenter : System.Windows.Controls.Control
	{
		#region Static fields

		/// <summary>
		/// Each read-only property is registered through a private key, and its public identifier
		/// is taken from that key further down. Writing the value needs the key, because WPF
		/// rejects SetValue on a read-only property when it is given only the public
		/// DependencyProperty. The complete-through, deadline and duration visibilities default to
		/// Collapsed.
		/// </summary>
		private static readonly DependencyPropertyKey ComputedTaskCompleteThroughVisibilityPropertyKey	=
			Infragistics.DependencyPropertyUtilities.RegisterReadOnly( "ComputedTaskCompleteThroughVisibility", typeof( Visibility ), typeof( GanttTaskDragToolTipPresenter ), Infragistics.KnownBoxes.VisibilityCollapsedBox, null );

		private static readonly DependencyPropertyKey ComputedTaskDeadlineVisibilityPropertyKey		=
			Infragistics.DependencyPropertyUtilities.RegisterReadOnly( "ComputedTaskDeadlineVisibility", typeof( Visibility ), typeof( GanttTaskDragToolTipPresenter ), Infragistics.KnownBoxes.VisibilityCollapsedBox, null );

		private static readonly DependencyPropertyKey ComputedTaskDurationVisibilityPropertyKey		=
			Infragistics.DependencyPropertyUtilities.RegisterReadOnly( "ComputedTaskDurationVisibility", typeof( Visibility ), typeof( GanttTaskDragToolTipPresenter ), Infragistics.KnownBoxes.VisibilityCollapsedBox, null );

		/// <summary>
		/// Finish and Start visibility default to Visible, unlike the three visibilities above, so
		/// a tooltip whose visibilities are never set shows only the start and finish rows.
		/// </summary>
		private static readonly DependencyPropertyKey ComputedTaskFinishVisibilityPropertyKey		=
			Infragistics.DependencyPropertyUtilities.RegisterReadOnly( "ComputedTaskFinishVisibility", typeof( Visibility ), typeof( GanttTaskDragToolTipPresenter ), Infragistics.KnownBoxes.VisibilityVisibleBox, null );

		private static readonly DependencyPropertyKey ComputedTaskStartVisibilityPropertyKey		=
			Infragistics.DependencyPropertyUtilities.RegisterReadOnly( "ComputedTaskStartVisibility", typeof( Visibility ), typeof( GanttTaskDragToolTipPresenter ), Infragistics.KnownBoxes.VisibilityVisibleBox, null );

		/// <summary>
		/// DragOperation defaults to MoveTask until internal code sets the operation for the
		/// current drag.
		/// </summary>
		private static readonly DependencyPropertyKey DragOperationPropertyKey						=
			Infragistics.DependencyPropertyUtilities.RegisterReadOnly( "DragOperation", typeof( GanttTaskBarDragOperation ), typeof( GanttTaskDragToolTipPresenter ), GanttTaskBarDragOperation.MoveTask, null );

		/// <summary>
		/// The date and duration values are nullable and default to null, so a field that has not
		/// been set reads as null rather than as DateTime.MinValue or a zero duration.
		/// </summary>
		private static readonly DependencyPropertyKey TaskCompleteThroughPropertyKey				=
			Infragistics.DependencyPropertyUtilities.RegisterReadOnly( "TaskCompleteThrough", typeof( DateTime? ), typeof( GanttTaskDragToolTipPresenter ), null, null );

		private static readonly DependencyPropertyKey TaskDeadlinePropertyKey						=
			Infragistics.DependencyPropertyUtilities.RegisterReadOnly( "TaskDeadline", typeof( DateTime? ), typeof( GanttTaskDragToolTipPresenter ), null, null );

		private static readonly DependencyPropertyKey TaskDurationPropertyKey						=
			Infragistics.DependencyPropertyUtilities.RegisterReadOnly( "TaskDuration", typeof( ProjectDuration? ), typeof( GanttTaskDragToolTipPresenter ), null, null );

		private static readonly DependencyPropertyKey TaskFinishPropertyKey							=
			Infragistics.DependencyPropertyUtilities.RegisterReadOnly( "TaskFinish", typeof( DateTime? ), typeof( GanttTaskDragToolTipPresenter ), null, null );

		private static readonly DependencyPropertyKey TaskPreviewElementPropertyKey					=
			Infragistics.DependencyPropertyUtilities.RegisterReadOnly( "TaskPreviewElement", typeof( UIElement ), typeof( GanttTaskDragToolTipPresenter ), null, null );

		private static readonly DependencyPropertyKey TaskStartPropertyKey							=
			Infragistics.DependencyPropertyUtilities.RegisterReadOnly( "TaskStart", typeof( DateTime? ), typeof( GanttTaskDragToolTipPresenter ), null, null );
		/// <summary>
		/// Title defaults to null, so a template binding to it shows nothing until a title is set.
		/// </summary>
		private static readonly DependencyPropertyKey TitlePropertyKey								= Infragistics.DependencyPropertyUtilities.RegisterReadOnly( "Title", typeof( string ), typeof( GanttTaskDragToolTipPresenter ), null, null );

		/// <summary>
		/// These public identifiers come from the keys and serve GetValue calls, bindings and
		/// property metadata lookups. They cannot be used to write the value.
		/// </summary>
		public static readonly DependencyProperty ComputedTaskCompleteThroughVisibilityProperty	= ComputedTaskCompleteThroughVisibilityPropertyKey.DependencyProperty;
		public static readonly DependencyProperty ComputedTaskDeadlineVisibilityProperty			= ComputedTaskDeadlineVisibilityPropertyKey.DependencyProperty;
		public static readonly DependencyProperty ComputedTaskDurationVisibilityProperty			= ComputedTaskDurationVisibilityPropertyKey.DependencyProperty;
		public static readonly DependencyProperty ComputedTaskFinishVisibilityProperty				= ComputedTaskFinishVisibilityPropertyKey.DependencyProperty;
		public static readonly DependencyProperty ComputedTaskStartVisibilityProperty				= ComputedTaskStartVisibilityPropertyKey.DependencyProperty;
		public static readonly DependencyProperty DragOperationProperty								= DragOperationPropertyKey.DependencyProperty;
		public static readonly DependencyProperty TaskCompleteThroughProperty						= TaskCompleteThroughPropertyKey.DependencyProperty;
		public static readonly DependencyProperty TaskDeadlineProperty								= TaskDeadlinePropertyKey.DependencyProperty;
		public static readonly DependencyProperty TaskDurationProperty								= TaskDurationPropertyKey.DependencyProperty;
		public static readonly DependencyProperty TaskFinishProperty								= TaskFinishPropertyKey.DependencyProperty;
		public static readonly DependencyProperty TaskPreviewElementProperty						= TaskPreviewElementPropertyKey.DependencyProperty;
		public static readonly DependencyProperty TaskStartProperty									= TaskStartPropertyKey.DependencyProperty;
		public static readonly DependencyProperty TitleProperty										= TitlePropertyKey.DependencyProperty;

		/// <summary>
		/// Task and TaskStates are registered with Register instead of RegisterReadOnly, so any
		/// caller may set them. TaskStates starts at ProjectTaskStates.None.
		/// </summary>
		public static readonly DependencyProperty TaskProperty										= Infragistics.DependencyPropertyUtilities.Register( "Task", typeof( IProjectTask ), typeof( GanttTaskDragToolTipPresenter ), Infragistics.DependencyPropertyUtilities.CreateMetadata( null ) );
		public static readonly DependencyProperty TaskStatesProperty								= Infragistics.DependencyPropertyUtilities.Register( "TaskStates", typeof( ProjectTaskStates ), typeof( GanttTaskDragToolTipPresenter ), Infragistics.DependencyPropertyUtilities.CreateMetadata( ProjectTaskStates.None ) ); 
		#endregion Static fields

		#region Member Variables

		/// <summary>
		/// The largest width and height seen in any arrange pass. It starts at zero, only ever
		/// grows, and nothing in this class resets it.
		/// </summary>
		private Size _maxArrangeSize = new Size(0, 0);

		#endregion Member Variables

		#region Constructor

		static GanttTaskDragToolTipPresenter( )
		{
			// Points the default style key at this type, so WPF looks up the control template for
			// this class in the theme resources. Without it the control would fall back to the
			// base Control style, which has no template.
			DefaultStyleKeyProperty.OverrideMetadata( typeof( GanttTaskDragToolTipPresenter ), new FrameworkPropertyMetadata( typeof( GanttTaskDragToolTipPresenter ) ) );
		}
		
		/// <summary>
		/// Initializes a new instance of the <see cref="GanttTaskDragToolTipPresenter"/> class.
		/// </summary>
		public GanttTaskDragToolTipPresenter()
		{
		}

		#endregion Constructor

		#region Overrides

		#region OnArrange
		/// <summary>
		/// Override of the ArrangeOverride method
		/// 
		/// </summary>
		/// <param name="finalSize"></param>
		/// <returns></returns>
		protected override Size ArrangeOverride(Size finalSize)
		{
			// Width and height are tracked separately. Arranging at 200x40 and then at 150x60
			// leaves the record at 200x60.
			_maxArrangeSize.Width = Math.Max(finalSize.Width, _maxArrangeSize.Width);
			_maxArrangeSize.Height = Math.Max(finalSize.Height, _maxArrangeSize.Height);

			// The base arrange lays out the template child at the size given. Only the record
			// above is added on top of it.
			return base.ArrangeOverride(finalSize);
		}
		#endregion OnArrange

		#region MeasureOverride
		/// <summary>
		/// Override of the MeasureOverride method
		/// </summary>
		/// <param name="availableSize"></param>
		/// <returns></returns>
		protected override Size MeasureOverride(Size availableSize)
		{
			// The base measure gives the natural size of the templated content for the current
			// values.
			Size newSize = base.MeasureOverride(availableSize);

			// The width is raised only when the content wants less than the record, and then only
			// up to the available width. With a natural width of 150, a record of 200 and 300
			// available, the result is 200. With 180 available it is 180. An infinite available
			// width lets the full record through.
			if (newSize.Width < _maxArrangeSize.Width)
			{
				newSize.Width = Math.Min(_maxArrangeSize.Width, availableSize.Width);
			}

			// The height follows the same rule as the width, independently. A natural height of 40
			// with a record of 60 and infinite space available measures as 60.
			if (newSize.Height < _maxArrangeSize.Height)
			{
				newSize.Height = Math.Min(_maxArrangeSize.Height, availableSize.Height);
			}


			// The desired size is now at least as large as the content wants, or as large as
			// earlier arrangements, whichever is larger, within the space offered.
			return newSize;
		}
		#endregion MeasureOverride

		#endregion //Overrides 
		
		#region Properties

		#region Public Properties

		#region ComputedTaskCompleteThroughVisibility

		/// <summary>
		/// Gets the <see cref="Visibility"/> to use for the Complete Through information.
		/// </summary>
		/// <seealso cref="GanttTaskDragToolTipPresenter.ComputedTaskCompleteThroughVisibilityProperty"/>
		public Visibility ComputedTaskCompleteThroughVisibility
		{
			get
			{
				// GetValue returns the registered default, Collapsed, until internal code sets a
				// value through the key.
				return (Visibility)this.GetValue( GanttTaskDragToolTipPresenter.ComputedTaskCompleteThroughVisibilityProperty );
			}
			// Internal setters write through the private key. Setting this value from outside this
			// assembly is therefore not possible, not even through a binding or style setter that
			// targets the property.
			internal set
			{
				this.SetValue( GanttTaskDragToolTipPresenter.ComputedTaskCompleteThroughVisibilityPropertyKey, value );
			}
		}

		#endregion //ComputedTaskCompleteThroughVisibility

		#region ComputedTaskDeadlineVisibility

		/// <summary>
		/// Gets the <see cref="Visibility"/> to use for the Deadline information.
		/// </summary>
		/// <seealso cref="GanttTaskDragToolTipPresenter.ComputedTaskDeadlineVisibilityProperty"/>
		public Visibility ComputedTaskDeadlineVisibility
		{
			get
			{
				return (Visibility)this.GetValue( GanttTaskDragToolTipPresenter.ComputedTaskDeadlineVisibilityProperty );
			}
			internal set
			{
				this.SetValue( GanttTaskDragToolTipPresenter.ComputedTaskDeadlineVisibilityPropertyKey, value );
			}
		}

		#endregion //ComputedTaskDeadlineVisibility

		#region ComputedTaskDurationVisibility

		/// <summary>
		/// Gets the <see cref="Visibility"/> to use for the Duration information.
		/// </summary>
		/// <seealso cref="GanttTaskDragToolTipPresenter.ComputedTaskDurationVisibilityProperty"/>
		public Visibility ComputedTaskDurationVisibility
		{
			get
			{
				return (Visibility)this.GetValue( GanttTaskDragToolTipPresenter.ComputedTaskDurationVisibilityProperty );
			}
			internal set
			{
				this.SetValue( GanttTaskDragToolTipPresenter.ComputedTaskDurationVisibilityPropertyKey, value );
			}
		}

		#endregion //ComputedTaskDurationVisibility

		#region ComputedTaskFinishVisibility

		/// <summary>
		/// Gets the <see cref="Visibility"/> to use for the Finish information.
		/// </summary>
		/// <seealso cref="GanttTaskDragToolTipPresenter.ComputedTaskFinishVisibilityProperty"/>
		public Visibility ComputedTaskFinishVisibility
		{
			get
			{
				// Unlike the deadline and duration visibilities, this one reads as Visible when
				// unset.
				return (Visibility)this.GetValue( GanttTaskDragToolTipPresenter.ComputedTaskFinishVisibilityProperty );
			}
			internal set
			{
				this.SetValue( GanttTaskDragToolTipPresenter.ComputedTaskFinishVisibilityPropertyKey, value );
			}
		}

		#endregion //ComputedTaskFinishVisibility

		#region ComputedTaskStartVisibility

		/// <summary>
		/// Gets the <see cref="Visibility"/> to use for the Start information.
		/// </summary>
		/// <seealso cref="GanttTaskDragToolTipPresenter.ComputedTaskStartVisibilityProperty"/>
		public Visibility ComputedTaskStartVisibility
		{
			get
			{
				return (Visibility)this.GetValue( GanttTaskDragToolTipPresenter.ComputedTaskStartVisibilityProperty );
			}
			internal set
			{
				this.SetValue( GanttTaskDragToolTipPresenter.ComputedTaskStartVisibilityPropertyKey, value );
			}
		}

		#endregion //ComputedTaskStartVisibility

		#region DragOperation

		/// <summary>
		/// Gets the <see cref="GanttTaskBarDragOperation"/> that indicates the operation being performed by the current drag operation.
		/// </summary>
		/// <seealso cref="GanttTaskDragToolTipPresenter.DragOperationProperty"/>
		public GanttTaskBarDragOperation DragOperation
		{
			get
			{
				// The cast is safe while unset because the registered default is a
				// GanttTaskBarDragOperation value, MoveTask.
				return (GanttTaskBarDragOperation)this.GetValue( GanttTaskDragToolTipPresenter.DragOperationProperty );
			}
			internal set
			{
				this.SetValue( GanttTaskDragToolTipPresenter.DragOperationPropertyKey, value );
			}
		}

		#endregion //DragOperation

		#region Task

		/// <summary>
		/// Gets/sets the <see cref="IProjectTask"/> being edited.
		/// </summary>
		/// <seealso cref="GanttTaskDragToolTipPresenter.TaskProperty"/>
		public IProjectTask Task
		{
			get
			{
				return (IProjectTask)this.GetValue( GanttTaskDragToolTipPresenter.TaskProperty );
			}
			// The setter takes the public identifier directly because Task is a read-write
			// property, unlike the key-based setters around it.
			set
			{
				this.SetValue( GanttTaskDragToolTipPresenter.TaskProperty, value );
			}
		}

		#endregion //Task

		#region TaskCompleteThrough

		/// <summary>
		/// Gets the <see cref="DateTime"/> that the task has been completed through.
		/// </summary>
		/// <seealso cref="GanttTaskDragToolTipPresenter.TaskCompleteThroughProperty"/>
		public DateTime? TaskCompleteThrough
		{
			get
			{
				// A boxed DateTime unboxes directly to DateTime?, and the null default gives null,
				// so this cast never fails for values stored through the key.
				return (DateTime?)this.GetValue( GanttTaskDragToolTipPresenter.TaskCompleteThroughProperty );
			}
			internal set
			{
				this.SetValue( GanttTaskDragToolTipPresenter.TaskCompleteThroughPropertyKey, value );
			}
		}

		#endregion //TaskCompleteThrough

		#region TaskDeadline

		/// <summary>
		/// Gets the resolved <see cref="DateTime"/> that the task must be complete by. May be null.
		/// </summary>
		/// <seealso cref="GanttTaskDragToolTipPresenter.TaskDeadlineProperty"/>
		public DateTime? TaskDeadline
		{
			get
			{
				return (DateTime?)this.GetValue( GanttTaskDragToolTipPresenter.TaskDeadlineProperty );
			}
			internal set
			{
				// Storing null clears the displayed deadline, but it does not change
				// ComputedTaskDeadlineVisibility, which is kept as a separate value.
				this.SetValue( GanttTaskDragToolTipPresenter.TaskDeadlinePropertyKey, value );
			}
		}

		#endregion //TaskDeadline

		#region TaskDuration

		/// <summary>
		/// Gets the <see cref="ProjectDuration"/> for the task being dragged.
		/// </summary>
		/// <seealso cref="GanttTaskDragToolTipPresenter.TaskDurationProperty"/>
		public ProjectDuration? TaskDuration
		{
			get
			{
				// The stored value is either null or a boxed ProjectDuration, and both cast to
				// ProjectDuration? without error.
				return (ProjectDuration?)this.GetValue( GanttTaskDragToolTipPresenter.TaskDurationProperty );
			}
			internal set
			{
				this.SetValue( GanttTaskDragToolTipPresenter.TaskDurationPropertyKey, value );
			}
		}

		#endregion //TaskDuration

		#region TaskFinish

		/// <summary>
		/// Gets the resolved <see cref="DateTime"/> for when the task to be finished.
		/// </summary>
		/// <seealso cref="GanttTaskDragToolTipPresenter.TaskFinishProperty"/>
		public DateTime? TaskFinish
		{
			get
			{
				return (DateTime?)this.GetValue( GanttTaskDragToolTipPresenter.TaskFinishProperty );
			}
			internal set
			{
				// The finish date and its visibility are independent values. Setting TaskFinish to
				// null leaves the Finish row Visible by default.
				this.SetValue( GanttTaskDragToolTipPresenter.TaskFinishPropertyKey, value );
			}
		}

		#endregion //TaskFinish

		#region TaskPreviewElement

		/// <summary>
		/// Gets the <see cref="UIElement"/> which was dragged.
		/// </summary>
		/// <seealso cref="GanttTaskDragToolTipPresenter.TaskPreviewElementProperty"/>
		public UIElement TaskPreviewElement
		{
			get
			{
				// The value reads as null until an element is assigned. A template that presents
				// it should allow for that empty case.
				return (UIElement)this.GetValue( GanttTaskDragToolTipPresenter.TaskPreviewElementProperty );
			}
			internal set
			{
				this.SetValue( GanttTaskDragToolTipPresenter.TaskPreviewElementPropertyKey, value );
			}
		}

		#endregion //TaskPreviewElement

		#region TaskStart

		/// <summary>
		/// Gets the resolved <see cref="DateTime"/> for when the task to start.
		/// </summary>
		/// <seealso cref="GanttTaskDragToolTipPresenter.TaskStartProperty"/>
		public DateTime? TaskStart
		{
			get
			{
				return (DateTime?)this.GetValue( GanttTaskDragToolTipPresenter.TaskStartProperty );
			}
			internal set
			{
				// The start date is stored as given. No ordering against TaskFinish is enforced
				// here.
				this.SetValue( GanttTaskDragToolTipPresenter.TaskStartPropertyKey, value );
			}
		}

		#endregion //TaskStart

		#region TaskStates

		/// <summary>
		/// Gets/sets the <see cref="ProjectTaskStates"/> of the <see cref="GanttTaskDragToolTipPresenter.Task"/>.
		/// </summary>
		/// <seealso cref="GanttTaskDragToolTipPresenter.TaskStatesProperty"/>
		public ProjectTaskStates TaskStates
		{
			get
			{
				// Reads as ProjectTaskStates.None until it is set. Because the setter is public,
				// any caller can change it during a drag.
				return (ProjectTaskStates)this.GetValue( GanttTaskDragToolTipPresenter.TaskStatesProperty );
			}
			set
			{
				this.SetValue( GanttTaskDragToolTipPresenter.TaskStatesProperty, value );
			}
		}

		#endregion //TaskStates

		#region Title

		/// <summary>
		/// Gets the title that describes the drag operation being performed.
		/// </summary>
		/// <seealso cref="GanttTaskDragToolTipPresenter.TitleProperty"/>
		public string Title
		{
			get
			{
				return (string)this.GetValue( GanttTaskDragToolTipPresenter.TitleProperty );
			}
			// The title is written only through the key by internal code, and it stays null until
			// then.
			internal set
			{
				this.SetValue( GanttTaskDragToolTipPresenter.TitlePropertyKey, value );
			}
		}

		#endregion //Title

		#endregion //Public Properties 
		
		#endregion //Properties
	}
}
