using System;
using System.Collections.Generic;
using System.Windows;
using System.Windows.Automation.Peers;
using System.Windows.Controls;
using System.Windows.Data;
using System.Windows.Input;
using Infragistics.Controls.Grids;
using Infragistics.Controls.Primitives;
using Infragistics.Controls.Schedules.Primitives;
using Infragistics.AutomationPeers;

namespace Infragistics.Controls.Schedules.Primitives
{
	/// <summary>
	/// Serves as a base class for presenters for <see cref="XamGantt"/> tasks.
	/// </summary>
	[TemplatePart(Name = ContentPanelPart, Type = typeof(GanttTaskContentPanel))]
	[TemplateVisualState(Name = StateManual, GroupName = GroupManual)]
	[TemplateVisualState(Name = StateAutomatic, GroupName = GroupManual)]
	[TemplateVisualState(Name = StateNotPlaceholder, GroupName = GroupPlaceholder)]
	[TemplateVisualState(Name = StateStartOnly, GroupName = GroupPlaceholder)]
	[TemplateVisualState(Name = StateFinishOnly, GroupName = GroupPlaceholder)]
	[TemplateVisualState(Name = StateDurationOnly, GroupName = GroupPlaceholder)]
	[TemplateVisualState(Name = StateEmptyPlaceholder, GroupName = GroupPlaceholder)]
	[TemplateVisualState(Name = "Inactive", GroupName = "ActiveStates")]
	[TemplateVisualState(Name = "Active", GroupName = "ActiveStates")]
	[TemplateVisualState(Name = "Dragging", GroupName = "DragStates")]
	[TemplateVisualState(Name = "NotDragging", GroupName = "DragStates")]
	[TemplateVisualState(Name = "DragSource", GroupName = "DragStates")]
	public abstract class GanttTaskPresenterBase : Control, ISupportPropertyChangeNotifications, ITypedSupportPropertyChangeNotifications<object, string>
	{
		#region Constants

		/// <summary>
		/// Each group and state name must match a VisualStateGroup or VisualState name in the
		/// control template, because ChangeVisualState selects states by these strings.
		/// </summary>
		internal const string GroupManual = "ManualStates";
		internal const string StateManual = "Manual";
		internal const string StateAutomatic = "Automatic";

		internal const string GroupPlaceholder = "PlaceholderStates";
		internal const string StateNotPlaceholder = "NotPlaceholder";
		internal const string StateStartOnly = "StartOnly";
		internal const string StateFinishOnly = "FinishOnly";
		internal const string StateDurationOnly = "DurationOnly";
		internal const string StateEmptyPlaceholder = "EmptyPlaceholder";

		private const string ContentPanelPart = "ContentPanel";
		#endregion //Constants

		#region Static members

		#region AllowedDragAreaTypes

		/// <summary>
		/// Read-only to outside code; only code inside this assembly can change which drag areas
		/// are allowed. The default is None.
		/// </summary>
		private static readonly DependencyPropertyKey AllowedDragAreaTypesPropertyKey = DependencyPropertyUtilities.RegisterReadOnly("AllowedDragAreaTypes",
			typeof(AllowedGanttTaskDragAreaTypes), typeof(GanttTaskPresenterBase),
			AllowedGanttTaskDragAreaTypes.None, OnAllowedDragAreaTypesChanged);

		/// <summary>
		/// Identifies the <see cref="AllowedDragAreaTypes"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty AllowedDragAreaTypesProperty = AllowedDragAreaTypesPropertyKey.DependencyProperty;

		/// <summary>
		/// Handles the DependencyPropertyChanged event for the AllowedDragAreaTypes dependency property.
		/// </summary>
		/// <param name="d">The source of the event.</param>
		/// <param name="e">Provides data for the event.</param>
		private static void OnAllowedDragAreaTypesChanged(DependencyObject d, DependencyPropertyChangedEventArgs e)
		{
			GanttTaskPresenterBase presenter = (GanttTaskPresenterBase)d;
		}
		#endregion //AllowedDragAreaTypes

		#region BarHeight

		/// <summary>
		/// Identifies the <see cref="BarHeight"/> dependency property
		/// </summary>
		public static readonly DependencyProperty BarHeightProperty = DependencyPropertyUtilities.Register("BarHeight",
			typeof(double), typeof(GanttTaskPresenterBase), DependencyPropertyUtilities.CreateMetadata(12.0));

		#endregion //BarHeight

		#region IsDragPreview

		/// <summary>
		/// This property has no change callback, so setting it does not switch to the Dragging
		/// state by itself. The state is applied on the next ChangeVisualState call.
		/// </summary>
		private static readonly DependencyPropertyKey IsDragPreviewPropertyKey = DependencyPropertyUtilities.RegisterReadOnly("IsDragPreview",
			typeof(bool), typeof(GanttTaskPresenterBase), KnownBoxes.FalseBox, null);

		/// <summary>
		/// Identifies the <see cref="IsDragPreview"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty IsDragPreviewProperty = IsDragPreviewPropertyKey.DependencyProperty;

		#endregion //IsDragPreview

		#region IsDragSource

		/// <summary>
		/// The key is internal so that drag code in this assembly can mark the source bar. Its
		/// callback refreshes the visual state so the DragSource state shows at once.
		/// </summary>
		internal static readonly DependencyPropertyKey IsDragSourcePropertyKey = DependencyPropertyUtilities.RegisterReadOnly("IsDragSource",
			typeof(bool), typeof(GanttTaskPresenterBase), KnownBoxes.FalseBox, OnIsDragSourceChanged);

		/// <summary>
		/// Identifies the <see cref="IsDragSource"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty IsDragSourceProperty = IsDragSourcePropertyKey.DependencyProperty;

		/// <summary>
		/// Handles the DependencyPropertyChanged event for the IsDragSource dependency property.
		/// </summary>
		/// <param name="d">The source of the event.</param>
		/// <param name="e">Provides data for the event.</param>
		private static void OnIsDragSourceChanged(DependencyObject d, DependencyPropertyChangedEventArgs e)
		{
			((GanttTaskPresenterBase)d).UpdateVisualState();
		}
		#endregion //IsDragSource

		#region IsMouseOverRow

		private static readonly DependencyPropertyKey IsMouseOverRowPropertyKey = DependencyPropertyUtilities.RegisterReadOnly("IsMouseOverRow",
			typeof(bool), typeof(GanttTaskPresenterBase), KnownBoxes.FalseBox, OnIsMouseOverRowChanged);

		/// <summary>
		/// Identifies the IsMouseOverRow dependency property.
		/// </summary>
		public static readonly DependencyProperty IsMouseOverRowProperty = IsMouseOverRowPropertyKey.DependencyProperty;

		/// <summary>
		/// Handles the DependencyPropertyChanged event for the IsMouseOverRow dependency property.
		/// </summary>
		/// <param name="d">The source of the event.</param>
		/// <param name="e">Provides data for the event.</param>
		private static void OnIsMouseOverRowChanged(DependencyObject d, DependencyPropertyChangedEventArgs e)
		{
			GanttTaskPresenterBase presenter = (GanttTaskPresenterBase)d;
		}
		#endregion //IsMouseOverRow

		#region IsRowSelected

		private static readonly DependencyPropertyKey IsRowSelectedPropertyKey = DependencyPropertyUtilities.RegisterReadOnly("IsRowSelected",
			typeof(bool), typeof(GanttTaskPresenterBase), KnownBoxes.FalseBox, null);

		/// <summary>
		/// Identifies the <see cref="IsRowSelected"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty IsRowSelectedProperty = IsRowSelectedPropertyKey.DependencyProperty;

		#endregion //IsRowSelected

		#region Task

		/// <summary>
		/// Identifies the <see cref="Task"/> dependency property
		/// </summary>
		public static readonly DependencyProperty TaskProperty = DependencyPropertyUtilities.Register("Task",
			typeof(IProjectTask), typeof(GanttTaskPresenterBase), DependencyPropertyUtilities.CreateMetadata(null, OnTaskChanged));

		/// <summary>
		/// Handles changing of the value of the <see cref="Task"/> property.
		/// </summary>
		/// <param name="d">Object whose property is being changed.</param>
		/// <param name="e">Event data.</param>
		private static void OnTaskChanged(DependencyObject d, DependencyPropertyChangedEventArgs e)
		{
			// The task is cached in a field. The visual state is refreshed because the new task
			// may come with different TaskStates.
			GanttTaskPresenterBase presenter = (GanttTaskPresenterBase)d;
			presenter._task = (IProjectTask)e.NewValue;

			presenter.UpdateVisualState();
		}
		#endregion //Task

		#region TaskAdornmentVisibility

		/// <summary>
		/// Identifies the <see cref="TaskAdornmentVisibility"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty TaskAdornmentVisibilityProperty = DependencyPropertyUtilities.Register("TaskAdornmentVisibility",
			typeof(Visibility), typeof(GanttTaskPresenterBase), DependencyPropertyUtilities.CreateMetadata(KnownBoxes.VisibilityVisibleBox));

		#endregion //TaskAdornmentVisibility

		#region TaskStates

		/// <summary>
		/// Identifies the <see cref="TaskStates"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty TaskStatesProperty = DependencyPropertyUtilities.Register("TaskStates",
			typeof(ProjectTaskStates), typeof(GanttTaskPresenterBase), DependencyPropertyUtilities.CreateMetadata(ProjectTaskStates.None, OnTaskStatesChanged));

		/// <summary>
		/// Handles changing of the <see cref="TaskStates"/> dependency property.
		/// </summary>
		/// <param name="d">The element on which the property is being changed.</param>
		/// <param name="e">The arguments for the change event.</param>
		private static void OnTaskStatesChanged(DependencyObject d, DependencyPropertyChangedEventArgs e)
		{
			((GanttTaskPresenterBase)d).OnTaskStatesChanged((ProjectTaskStates)e.OldValue, (ProjectTaskStates)e.NewValue);
		}
		#endregion //TaskStates

		#region CurrentMargin

		/// <summary>
		/// This property is bound to this control's own Margin in OnApplyTemplate, so its change
		/// callback is how Margin changes reach the listeners.
		/// </summary>
		internal static readonly DependencyProperty CurrentMarginProperty = DependencyPropertyUtilities.Register("CurrentMargin",
			typeof(Thickness), typeof(GanttTaskPresenterBase), DependencyPropertyUtilities.CreateMetadata(default(Thickness),
			OnCurrentMarginChanged));

		/// <summary>
		/// Occurs when the value of the <see cref="CurrentMargin"/> property has been changed.
		/// </summary>
		/// <param name="d">The object whose property has been changed.</param>
		/// <param name="e">An instance containing the event data.</param>
		private static void OnCurrentMarginChanged(DependencyObject d, DependencyPropertyChangedEventArgs e)
		{
			GanttTaskPresenterBase presenter = (GanttTaskPresenterBase)d;
			// Listeners receive the property name and the previous Thickness as extra info.
			presenter.NotifyListeners(presenter, DependencyPropertyUtilities.GetName(e.Property), e.OldValue);
		}

		#endregion //CurrentMargin

		#endregion //Static members

		#region Member variables

		/// <summary>
		/// Null when the template has no ContentPanel part.
		/// </summary>
		private GanttTaskContentPanel _contentPanel;
		private IProjectTask _task;
		/// <summary>
		/// Holds whatever ListenerList.Add returns. Null means there are no listeners, and
		/// NotifyListeners then does nothing.
		/// </summary>
		private object _listeners;
		private GanttTaskContentPositionInfo _positionInfo;
		/// <summary>
		/// Set only while a left-button press is being tracked with mouse capture. Losing capture
		/// clears it, so later move and up events neither drag nor select.
		/// </summary>
		private Point? _mouseDownPoint;
		private Size _lastMeasureSize;
		/// <summary>
		/// Null when the press did not land inside a GanttTaskDragAreaBase. Such a press can select
		/// the row but can never start a drag.
		/// </summary>
		private AllowedGanttTaskDragAreaTypes? _mouseDownAreaType;
		private CustomCursorHelper _cursorHelper;
		#endregion //Member variables


		#region Constructor

		#region GanttTaskPresenterBase

		/// <summary>
		/// Initializes a new <see cref="GanttTaskPresenterBase"/>.
		/// </summary>
		protected GanttTaskPresenterBase()
		{
			_cursorHelper = new CustomCursorHelper(this, true);
		}
		#endregion //GanttTaskPresenterBase

		#endregion //Constructor

		#region Base class overrides

		#region OnCreateAutomationPeer
		/// <summary>
		/// Instantiates the object that manages UI Automation for the control.
		/// </summary>
		/// <returns></returns>
		protected override AutomationPeer OnCreateAutomationPeer()
		{
			return new Infragistics.AutomationPeers.GanttTaskPresenterBaseAutomationPeer(this);
		} 
		#endregion //OnCreateAutomationPeer

		#region MeasureOverride

		protected override Size MeasureOverride(Size availableSize)
		{
			// Kept so that LastMeasureSize reports the available size from the most recent measure
			// pass.
			this._lastMeasureSize = availableSize;
			return base.MeasureOverride(availableSize);
		}
		#endregion //MeasureOverride

		#region OnApplyTemplate

		/// <summary>
		/// Called when the visual tree has been regenerated.
		/// </summary>
		public override void OnApplyTemplate()
		{
			base.OnApplyTemplate();

			// The part is optional. Without it, PositionInfo becomes null, and listeners are told
			// if it was set before.
			this._contentPanel = this.GetTemplateChild(ContentPanelPart) as GanttTaskContentPanel;
			this.PositionInfo = _contentPanel == null ? null : _contentPanel.PositionInfo;
			// Runs on every template application, and each call replaces the previous binding on
			// CurrentMargin.
			this.SetBinding(GanttTaskPresenterBase.CurrentMarginProperty, new Binding("Margin") { Source = this });

			// No transitions here, so the freshly applied template shows its states immediately.
			this.ChangeVisualState(false);
		}
		#endregion //OnApplyTemplate

		#region OnLostMouseCapture
		/// <summary>
		/// Called when this object loses mouse capture.
		/// </summary>
		/// <param name="e">Event arguments.</param>
		protected override void OnLostMouseCapture(MouseEventArgs e)
		{
			base.OnLostMouseCapture(e);

			// Capture loss ends any press in progress, so the cursor set on mouse down is undone.
			this._cursorHelper.HideTemplate();
			this._cursorHelper.Clear();

			this._mouseDownPoint = null;
		}
		#endregion //OnLostMouseCapture

		#region OnMouseLeftButtonDown
		/// <summary>
		/// Called when the left mouse button is pressed.
		/// </summary>
		/// <param name="e">Event arguments.</param>
		protected override void OnMouseLeftButtonDown(MouseButtonEventArgs e)
		{
			// A press already handled by a child element is left alone apart from the base call.
			if (e.Handled == false)
			{
				var xamGantt = PresentationUtilities.GetVisualAncestor<XamGantt>(this, null, null);

				// While touch actions are being queued, the decision is handed to XamGantt. It
				// later calls ProcessDeferredDown with either a select or a drag action. Marking
				// the event handled keeps the direct press path from also running.
				if (xamGantt != null && xamGantt.ShouldQueueTouchActions)
				{
					xamGantt.EnqueueTouchAction((a) => this.ProcessDeferredDown(a, e));
					e.Handled = true;
					return;
				}

				this._mouseDownPoint = e.GetPosition(this);
				// The area type comes from the nearest drag-area ancestor of the element actually
				// hit, for example a resize edge rather than the bar body.
				this._mouseDownAreaType = PresentationUtilities.GetVisualAncestor<GanttTaskDragAreaBase>(e.OriginalSource as DependencyObject, null, null)?.CurrentAreaType;

				if (this._mouseDownAreaType.HasValue)
				{
					// The cursor is chosen for the area and updated from this event, so the right
					// cursor shows before any movement.
					GanttCursors.InitializeCursorHelper(this._mouseDownAreaType.Value, this._cursorHelper);
					this._cursorHelper.ProcessMouseMove(e);
				}

				// If capture cannot be taken, the press is forgotten so that move and up events do
				// not act on it.
				if (this.CaptureMouse() == false)
					this._mouseDownPoint = null;

				e.Handled = true;
			}

			base.OnMouseLeftButtonDown(e);
		}
		#endregion //OnMouseLeftButtonDown

		#region OnMouseMove

		protected override void OnMouseMove(MouseEventArgs e)
		{
			base.OnMouseMove(e);

			if (this._mouseDownPoint.HasValue)
			{
				var point = e.GetPosition(this);
				// A copy is taken first because ReleaseMouseCapture below raises LostMouseCapture,
				// which clears _mouseDownPoint.
				var mouseDownPoint = this._mouseDownPoint.Value;

				if (this._mouseDownAreaType.HasValue)
				{
					// Movement of more than 4 DIPs on either axis starts a drag. For example, a
					// press at (10,10) and a move to (15,11) starts one, since X moved 5. A move
					// to (13,14) does not.
					if (Math.Abs(point.X - mouseDownPoint.X) > 4.0 || Math.Abs(point.Y - mouseDownPoint.Y) > 4.0)
					{
						// Capture is released before the drag begins. Because the release also
						// clears _mouseDownPoint, later moves cannot start a second drag.
						this.ReleaseMouseCapture();

						this.InitiateDrag(mouseDownPoint, this._mouseDownAreaType.Value);
					}
				}

				// Moves are consumed during a tracked press even when they stay below the
				// threshold.
				e.Handled = true;
			}	
		}

		#endregion //OnMouseMove

		#region OnMouseLeftButtonUp

		/// <summary>
		/// Called before an event on this instance occurs.
		/// </summary>
		/// <param name="e">Event arguments.</param>
		protected override void OnMouseLeftButtonUp(MouseButtonEventArgs e)
		{
			// store mouse down point
			var mouseDownPoint = this._mouseDownPoint;

			// release mouse capture
			this.EndMouseCapture();

			// No value here means either no press was tracked or a drag already took over, so
			// nothing is selected.
			if (mouseDownPoint.HasValue)
			{
				e.Handled = true;

				// get current mouse position
				var upPoint = e.GetPosition(this);

				// if mouse hasn't moved more than a distance of 4 pixels...
				if (Math.Abs(upPoint.X - mouseDownPoint.Value.X) <= 4.0 && Math.Abs(upPoint.Y - mouseDownPoint.Value.Y) <= 4.0)
				{
					// get xamGantt control
					var xamGantt = PresentationUtilities.GetVisualAncestor<XamGantt>(this, null, null);

					// Selection only happens when this bar sits inside a XamGantt.
					if (xamGantt != null)
						xamGantt.SelectRow(this.Task, InvokeAction.Mouse);
				}
			}

			// call base class OnMouseLeftButtonUp
			base.OnMouseLeftButtonUp(e);
		}
		#endregion //OnMouseLeftButtonUp

		#endregion //Base class overrides

		#region Properties

		#region Public Properties

		#region AllowedDragAreaTypes
		/// <summary>
		/// Gets a <see cref="AllowedGanttTaskDragAreaTypes"/> that specifies which <see cref="GanttTaskDragAreaBase"/>s are allowed to be dragged.
		/// </summary>
		/// <value>
		/// A set of zero or more flags specifying which <see cref="GanttTaskDragAreaBase"/>s are allowed to be dragged.
		/// </value>
		public AllowedGanttTaskDragAreaTypes AllowedDragAreaTypes
		{
			get { return (AllowedGanttTaskDragAreaTypes)this.GetValue(AllowedDragAreaTypesProperty); }
			internal set { this.SetValue(AllowedDragAreaTypesPropertyKey, value); }
		} 
		#endregion //AllowedDragAreaTypes

		#region BarHeight
		/// <summary>
		/// Gets/sets the height of the task bar.
		/// </summary>
		/// <value>The height of the task bar.</value>
		/// <remarks>
		/// <para class="body">
		/// The <see cref="BarHeight"/> property specifies the height of the task bar in device independent pixels.
		/// </para> 
		/// </remarks>
		public double BarHeight
		{
			get
			{
				return (double)this.GetValue(BarHeightProperty);
			}
			set
			{
				this.SetValue(BarHeightProperty, value);
			}
		} 
		#endregion //BarHeight

		#region IsDragPreview
		/// <summary>
		/// Gets a value indicating whether this object is the preview <see cref="GanttTaskPresenterBase"/> for a drag
		/// operation.
		/// </summary>
		public bool IsDragPreview
		{
			get { return (bool)this.GetValue(IsDragPreviewProperty); }
			internal set { this.SetValue(IsDragPreviewPropertyKey, value); }
		}
		#endregion //IsDragPreview

		#region IsDragSource
		/// <summary>
		/// Gets a value indicating whether this object is the source for a drag operation.
		/// </summary>
		public bool IsDragSource
		{
			get { return (bool)this.GetValue(IsDragSourceProperty); }
			internal set { this.SetValue(IsDragSourcePropertyKey, value); }
		}
		#endregion //IsDragSource

		#region IsMouseOverRow
		/// <summary>
		/// Returns whether the mouse is currently over a row.
		/// </summary>
		public bool IsMouseOverRow
		{
			get { return (bool)this.GetValue(IsMouseOverRowProperty); }
			internal set { this.SetValue(IsMouseOverRowPropertyKey, value); }
		}
		#endregion //IsMouseOverRow

		#region IsRowSelected
		/// <summary>
		/// Returns whether the associated <see cref="Task"/> is selected.
		/// </summary>
		public bool IsRowSelected
		{
			get { return (bool)this.GetValue(IsRowSelectedProperty); }
			internal set { this.SetValue(IsRowSelectedPropertyKey, value); }
		}
		#endregion //IsRowSelected

		#region Task
		/// <summary>
		/// The associated <see cref="Task"/> for this <see cref="GanttTaskPresenterBase"/>.
		/// </summary>
		public IProjectTask Task
		{
			get
			{
				return (IProjectTask)this.GetValue(TaskProperty);
			}
			set
			{
				this.SetValue(TaskProperty, value);
			}
		} 
		#endregion //Task

		#region TaskAdornmentVisibility

		/// <summary>
		/// Gets or sets a value indicating whether the task adornments will be visible for this task bar.
		/// </summary>
		/// <remarks>
		/// <para class="body">The task adornments can be accessed via the <see cref="XamGantt.GetGanttAdornment"/> method.</para>
		/// </remarks>
		public Visibility TaskAdornmentVisibility
		{
			get { return (Visibility)this.GetValue(TaskAdornmentVisibilityProperty); }
			set { this.SetValue(TaskAdornmentVisibilityProperty, value); }
		}
		#endregion //TaskAdornmentVisibility

		#region TaskStates
		/// <summary>
		/// Returns a flags enumerator indicating the <see cref="ProjectTaskStates"/> of the task associated with this
		/// <see cref="GanttTaskPresenterBase"/>.
		/// </summary>
		public ProjectTaskStates TaskStates
		{
			get
			{
				return (ProjectTaskStates)this.GetValue(TaskStatesProperty);
			}
			set
			{
				this.SetValue(TaskStatesProperty, value);
			}
		} 
		#endregion //TaskStates
		#endregion //Public Properties

		#region Internal Properties

		#region ContentPanel

		internal GanttTaskContentPanel ContentPanel
		{
			get { return this._contentPanel; }
		}
		#endregion //ContentPanel

		#region CurrentMargin
		/// <summary>
		/// Gets the current margin for this object.
		/// </summary>
		internal Thickness CurrentMargin
		{
			get
			{
				return (Thickness)this.GetValue(CurrentMarginProperty);
			}
			private set
			{
				this.SetValue(CurrentMarginProperty, value);
			}
		} 
		#endregion //CurrentMargin

		#region LastMeasureSize
		/// <summary>
		/// The available size used in the most recent <see cref="GanttTaskPresenterBase.MeasureOverride"/> call.
		/// </summary>
		internal Size LastMeasureSize
		{
			get { return this._lastMeasureSize; }
		}
		#endregion //LastMeasureSize

		#region PositionInfo
		/// <summary>
		/// Gets the position info of this <see cref="GanttTaskPresenterBase"/>.
		/// </summary>
		internal GanttTaskContentPositionInfo PositionInfo
		{
			get { return this._positionInfo; }
			private set
			{
				// Listeners hear only about reference changes. Setting the same instance again is
				// silent.
				if (value != this._positionInfo)
				{
					GanttTaskContentPositionInfo oldValue = this._positionInfo;
					this._positionInfo = value;

					this.NotifyListeners(this, "PositionInfo", oldValue);
				}	
			}
		} 
		#endregion //PositionInfo

		#endregion //Internal Properties

		#endregion //Properties

		#region Methods

		#region Internal Methods

		#region CloneForDragOperation
		/// <summary>
		/// Clones this <see cref="GanttTaskPresenterBase"/> for drag operation.
		/// </summary>
		/// <returns></returns>
		internal GanttTaskPresenterBase CloneForDragOperation()
		{
			// The clone copies only Task, TaskStates and BarHeight, and every other property keeps
			// its default. The concrete type must have a public parameterless constructor for
			// Activator.CreateInstance to build it.
			GanttTaskPresenterBase clone = Activator.CreateInstance(this.GetType()) as GanttTaskPresenterBase;
			clone.Task = this.Task;
			clone.TaskStates = this.TaskStates;
			clone.BarHeight = this.BarHeight;
			return clone;
		}
		#endregion //CloneForDragOperation

		#region NotifyListeners

		/// <summary>
		/// Virtual so subclasses can add to or reroute notifications. It does nothing when no
		/// listener was ever added.
		/// </summary>
		internal virtual void NotifyListeners(object sender, string property, object extraInfo)
		{
			if (this._listeners != null)
				ListenerList.RaisePropertyChanged<object, string>(this._listeners, sender, property, extraInfo);
		}
		#endregion //NotifyListeners

		#region ChangeVisualState
		internal virtual void ChangeVisualState(bool useTransitions)
		{
			// Each state group is set from current values on every call, so the order of property
			// changes does not matter.
			var state = this.TaskStates;
			if ((state & ProjectTaskStates.ManuallyScheduled) != 0)
			{
				VisualStateUtilities.GoToState(this, useTransitions,
					GanttTaskPresenterBase.StateManual,
					GanttTaskPresenterBase.StateAutomatic);
			}
			else
			{
				VisualStateManager.GoToState(this, GanttTaskPresenterBase.StateAutomatic, useTransitions);
			}

			if ((state & ProjectTaskStates.Active) == 0)
				VisualStateUtilities.GoToState(this, useTransitions, "Inactive", "Active");
			else
				VisualStateManager.GoToState(this, "Active", useTransitions);

			// A drag preview takes precedence over a drag source, so a bar marked as both shows
			// Dragging.
			if (this.IsDragPreview == true)
				VisualStateUtilities.GoToState(this, useTransitions, "Dragging", "NotDragging");
			else if (this.IsDragSource == true)
				VisualStateUtilities.GoToState(this, useTransitions, "DragSource", "NotDragging");
			else
				VisualStateManager.GoToState(this, "NotDragging", useTransitions);

			// Placeholder flags are checked in a fixed order: start, then finish, then duration,
			// then generic placeholder. A task flagged with both PlaceholderStart and
			// PlaceholderFinish shows StartOnly.
			if ((state & ProjectTaskStates.PlaceholderStart) != 0)
			{
				VisualStateUtilities.GoToState(this, useTransitions,
					GanttTaskPresenterBase.StateStartOnly,
					GanttTaskPresenterBase.StateNotPlaceholder);
			}
			else if ((state & ProjectTaskStates.PlaceholderFinish) != 0)
			{
				VisualStateUtilities.GoToState(this, useTransitions,
					GanttTaskPresenterBase.StateFinishOnly,
					GanttTaskPresenterBase.StateNotPlaceholder);
			}
			else if ((state & ProjectTaskStates.PlaceholderDuration) != 0)
			{
				VisualStateUtilities.GoToState(this, useTransitions,
					GanttTaskPresenterBase.StateDurationOnly,
					GanttTaskPresenterBase.StateNotPlaceholder);
			}
			else if ((state & ProjectTaskStates.Placeholder) != 0)
			{
				VisualStateUtilities.GoToState(this, useTransitions,
					GanttTaskPresenterBase.StateEmptyPlaceholder,
					GanttTaskPresenterBase.StateNotPlaceholder);
			}
			else
			{
				VisualStateManager.GoToState(this, StateNotPlaceholder, useTransitions);
			}
		}
		#endregion //ChangeVisualState

		#region EndMouseCapture
		private void EndMouseCapture()
		{
			// Capture is released only while this control is tracking a press, so capture taken
			// for other reasons is left in place.
			if (this._mouseDownPoint.HasValue)
			{
				this.ReleaseMouseCapture();
			}
		}
		#endregion //EndMouseCapture

		#region InitiateDrag
		/// <summary>
		/// Called when this <see cref="GanttTaskPresenterBase"/> is to participate in a drag-and-drop operation.
		/// </summary>
		/// <param name="mouseDownPoint">The initial point at which the mouse was clicked.</param>
		/// <param name="areaType">The type of the <see cref="GanttTaskDragAreaBase"/> experiencing the mouse down event.</param>
		/// <param name="isAutomationPeerMove">Indicates whether the move was called by the automation peer.</param>
		/// <param name="deltaX">The horizontal offset passed on to the drag operation.</param>
		/// <param name="deltaY">The vertical offset passed on to the drag operation.</param>
		/// <returns>
		/// True if a drag operation was successfully initiated, otherwise false.
		/// </returns>
		internal bool InitiateDrag(Point mouseDownPoint, AllowedGanttTaskDragAreaTypes areaType, bool isAutomationPeerMove = false, double deltaX = 0.0, double deltaY = 0.0)
		{
			var xamGantt = PresentationUtilities.GetVisualAncestor<XamGantt>(this, null, null);

			// Returns false when there is no XamGantt ancestor or when BeginDrag refuses the drag.
			return (xamGantt != null && xamGantt.BeginDrag(this, areaType, mouseDownPoint, isAutomationPeerMove, deltaX, deltaY));
		}
		#endregion //InitiateDrag

		#region ProcessDeferredDown

		private void ProcessDeferredDown(ScrollInfoTouchAction action, MouseButtonEventArgs e)
		{
			// Called later from the queued touch action, so capture from the original press is
			// dropped first.
			this.ReleaseMouseCapture();

			var xamGantt = PresentationUtilities.GetVisualAncestor<XamGantt>(this, null, null);

			if (xamGantt == null)
				return;

			if (action == ScrollInfoTouchAction.Select)
			{
				xamGantt.SelectRow(this.Task, InvokeAction.Mouse);
			}
			else
			{
				// The drag area is looked up again from the original event's source. The position
				// is computed when this deferred call runs, not when the press happened.
				var dragArea = PresentationUtilities.GetVisualAncestor<GanttTaskDragAreaBase>(e.OriginalSource as DependencyObject, null, null);

				if (dragArea != null)
					this.InitiateDrag(e.GetPosition(this), dragArea.CurrentAreaType);
			}
		}
		#endregion //ProcessDeferredDown

		#region UpdateVisualState

		/// <summary>
		/// Used for changes at run time, so transitions are played.
		/// </summary>
		internal void UpdateVisualState()
		{
			this.ChangeVisualState(true);
		}
		#endregion //UpdateVisualState

		#region OnTaskStatesChanged
		/// <summary>
		/// Virtual hook that gives subclasses the old and new flags. The base only refreshes the
		/// visual state.
		/// </summary>
		internal virtual void OnTaskStatesChanged(ProjectTaskStates oldValue, ProjectTaskStates newValue)
		{
			this.UpdateVisualState();
		}
		#endregion //OnTaskStatesChanged

		#endregion //Internal Methods

		#region Private Methods

		#region ITypedSupportPropertyChangeNotifications<object,string> Members
		void ITypedSupportPropertyChangeNotifications<object, string>.AddListener(ITypedPropertyChangeListener<object, string> listener, bool useWeakReference)
		{
			// The listener may be held weakly, so it does not have to be removed for it to be
			// collected.
			this._listeners = ListenerList.Add(this._listeners, listener, useWeakReference);
		}

		void ITypedSupportPropertyChangeNotifications<object, string>.RemoveListener(ITypedPropertyChangeListener<object, string> listener)
		{
			this._listeners = ListenerList.Remove(this._listeners, listener);
		}
		#endregion //ITypedSupportPropertyChangeNotifications<object,string> Members

		#endregion //Private Methods

		#endregion //Methods

		#region Abstract methods
		/// <summary>
		/// Each concrete presenter supplies the resource id used to look up its default automation
		/// name.
		/// </summary>
		internal abstract string DefaultAutomationNameResourceId
        {
            get;
        } 
		#endregion //Abstract methods
    }
}
