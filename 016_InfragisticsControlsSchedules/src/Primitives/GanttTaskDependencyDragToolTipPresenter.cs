using System;
using System.ComponentModel;
using System.Windows;
using System.Windows.Controls;
using Infragistics.Controls.Schedules;

namespace Infragistics.Controls.Schedules.Primitives
{
	/// <summary>
	/// A control that is used to visualize the current <see cref="ProjectTaskDependency"/>.
	/// </summary>
	[DesignTimeVisible(false)]
	public class GanttTaskDependencyDragToolTipPresenter : Control
	{
	
		#region Fields


		/// <summary>
		/// Largest width and height this presenter has ever been arranged at. It starts at 0x0 and
		/// each dimension only grows.
		/// </summary>
		private Size _maxArrangeSize;
		#endregion // Fields

		#region Constructors

		/// <summary>
		/// Initializes the <see cref="GanttTaskDependencyDragToolTipPresenter"/> class
		/// </summary>
		static GanttTaskDependencyDragToolTipPresenter()
		{
			// Read-only registration, so only the internal setters below can change these values,
			// through the key. SourceAreaType defaults to Start, and every other property defaults
			// to null.
			SourceLabelPropertyKey = DependencyPropertyUtilities.RegisterReadOnly("SourceLabel", typeof(string), typeof(GanttTaskDependencyDragToolTipPresenter), null, null);
			SourceLabelProperty = SourceLabelPropertyKey.DependencyProperty;

			SourceAreaTypePropertyKey = DependencyPropertyUtilities.RegisterReadOnly("SourceAreaType", typeof(GanttTaskDependencyDragAreaType), typeof(GanttTaskDependencyDragToolTipPresenter), GanttTaskDependencyDragAreaType.Start, null);
			SourceAreaTypeProperty = SourceAreaTypePropertyKey.DependencyProperty;

			SourceTaskPropertyKey = DependencyPropertyUtilities.RegisterReadOnly("SourceTask", typeof(IProjectTask), typeof(GanttTaskDependencyDragToolTipPresenter), null, null);
			SourceTaskProperty = SourceTaskPropertyKey.DependencyProperty;

			SourceTaskIdTextPropertyKey = DependencyPropertyUtilities.RegisterReadOnly("SourceTaskIdText", typeof(string), typeof(GanttTaskDependencyDragToolTipPresenter), null, null);
			SourceTaskIdTextProperty = SourceTaskIdTextPropertyKey.DependencyProperty;

			// TargetAreaType is nullable, so its null default means no target area applies.
			TargetAreaTypePropertyKey = DependencyPropertyUtilities.RegisterReadOnly("TargetAreaType", typeof(GanttTaskDependencyDragAreaType?), typeof(GanttTaskDependencyDragToolTipPresenter), null, null);
			TargetAreaTypeProperty = TargetAreaTypePropertyKey.DependencyProperty;

			// TargetLinkType is also nullable. It stays null until a link type results from the
			// drag.
			TargetLinkTypePropertyKey = DependencyPropertyUtilities.RegisterReadOnly("TargetLinkType", typeof(ProjectTaskLinkType?), typeof(GanttTaskDependencyDragToolTipPresenter), null, null);
			TargetLinkTypeProperty = TargetLinkTypePropertyKey.DependencyProperty;

			TargetLabelPropertyKey = DependencyPropertyUtilities.RegisterReadOnly("TargetLabel", typeof(string), typeof(GanttTaskDependencyDragToolTipPresenter), null, null);
			TargetLabelProperty = TargetLabelPropertyKey.DependencyProperty;

			TargetTaskPropertyKey = DependencyPropertyUtilities.RegisterReadOnly("TargetTask", typeof(IProjectTask), typeof(GanttTaskDependencyDragToolTipPresenter), null, null);
			TargetTaskProperty = TargetTaskPropertyKey.DependencyProperty;

			TargetTaskIdTextPropertyKey = DependencyPropertyUtilities.RegisterReadOnly("TargetTaskIdText", typeof(string), typeof(GanttTaskDependencyDragToolTipPresenter), null, null);
			TargetTaskIdTextProperty = TargetTaskIdTextPropertyKey.DependencyProperty;

			TitlePropertyKey = DependencyPropertyUtilities.RegisterReadOnly("Title", typeof(string), typeof(GanttTaskDependencyDragToolTipPresenter), null, null);
			TitleProperty = TitlePropertyKey.DependencyProperty;

			// Makes the theme style keyed on this type supply the template. Without it the control
			// would use the Control style and show nothing.
			FrameworkElement.DefaultStyleKeyProperty.OverrideMetadata(typeof(GanttTaskDependencyDragToolTipPresenter), new FrameworkPropertyMetadata(typeof(GanttTaskDependencyDragToolTipPresenter)));
		}

		#endregion // Constructors	
	
		#region Base class overrides

		/// <summary>
		/// Provides the behavior for the Arrange pass of Silverlight layout. Classes can override this method to define their own Arrange pass behavior.
		/// </summary>
		/// <param name="finalSize">The final area within the parent that this object should use to arrange itself and its children.</param>
		/// <returns>The actual size that is used after the element is arranged in layout.</returns>
		protected override Size ArrangeOverride(Size finalSize)
		{
			// Each dimension is tracked on its own. For example, arranging at 120x40 and then at
			// 90x60 leaves 120x60.
			if (finalSize.Width > _maxArrangeSize.Width)
			{
				this._maxArrangeSize.Width = finalSize.Width;
			}
			if (finalSize.Height > _maxArrangeSize.Height)
			{
				this._maxArrangeSize.Height = finalSize.Height;
			}
			return base.ArrangeOverride(finalSize);
		}

		/// <summary>
		/// Provides the behavior for the Measure pass of Silverlight layout. Classes can override this method to define their own Measure pass behavior.
		/// </summary>
		/// <param name="availableSize">The available size that the parent element can give to the child elements.</param>
		/// <returns>The size that this element determines it needs during layout, based on its calculations of child element sizes.</returns>
		protected override Size MeasureOverride(Size availableSize)
		{
			// The desired size is raised to the largest arranged size, capped by what the parent
			// offers. So the presenter does not shrink when shorter labels replace longer ones
			// during a drag.
			Size desiredSize = base.MeasureOverride(availableSize);
			if (desiredSize.Width < this._maxArrangeSize.Width)
			{
				// With content wanting 80 and 120 already arranged, an available width of 100
				// gives 100, and an infinite one gives 120.
				desiredSize.Width = Math.Min(_maxArrangeSize.Width, availableSize.Width);
			}
			if (desiredSize.Height < this._maxArrangeSize.Height)
			{
				// The height follows the same rule as the width.
				desiredSize.Height = Math.Min(_maxArrangeSize.Height, availableSize.Height);
			}
			return desiredSize;
		}

		#endregion //Base class overrides
	
		#region Properties

		#region SourceLabel

		static readonly DependencyPropertyKey SourceLabelPropertyKey;

		/// <summary>
		/// Identifies the <see cref="SourceLabel"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty SourceLabelProperty;

		/// <summary>
		/// Indicates the string to show in UI for the source of the current drag operations.
		/// </summary>
		/// <seealso cref="SourceLabelProperty"/>
		public string SourceLabel
		{
			get 
			{
				return (string)this.GetValue(SourceLabelProperty);
			}
			// The write must go through the key, because calling SetValue with the public
			// read-only property throws.
			internal set 
			{
				this.SetValue(SourceLabelPropertyKey, value);
			}
		}

		#endregion //SourceLabel	
	
		#region SourceAreaType

		static readonly DependencyPropertyKey SourceAreaTypePropertyKey;

		/// <summary>
		/// Identifies the <see cref="SourceAreaType"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty SourceAreaTypeProperty;

		/// <summary>
		/// Indicates the <see cref="GanttTaskDependencyDragAreaType"/> of the source of the current drag operations.
		/// </summary>
		/// <seealso cref="SourceAreaTypeProperty"/>
		public GanttTaskDependencyDragAreaType SourceAreaType
		{
			get
			{
				// The unboxing cast cannot meet null here, because the registered default is
				// Start.
				return (GanttTaskDependencyDragAreaType)this.GetValue(SourceAreaTypeProperty);
			}
			internal set
			{
				this.SetValue(SourceAreaTypePropertyKey, value);
			}
		}

		#endregion //SourceAreaType

		#region SourceTask

		static readonly DependencyPropertyKey SourceTaskPropertyKey;

		/// <summary>
		/// Identifies the <see cref="SourceTask"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty SourceTaskProperty;

		/// <summary>
		/// Indicates the task representing the source of the current drag operations.
		/// </summary>
		/// <seealso cref="SourceTaskProperty"/>
		public IProjectTask SourceTask
		{
			get
			{
				return (IProjectTask)this.GetValue(SourceTaskProperty);
			}
			internal set
			{
				this.SetValue(SourceTaskPropertyKey, value);
			}
		}

		#endregion //SourceTask

		#region SourceTaskIdText

		static readonly DependencyPropertyKey SourceTaskIdTextPropertyKey;

		/// <summary>
		/// Identifies the <see cref="SourceTaskIdText"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty SourceTaskIdTextProperty;

		/// <summary>
		/// Indicates the Id property of the source of the current drag operations.
		/// </summary>
		/// <seealso cref="SourceTaskIdTextProperty"/>
		public string SourceTaskIdText
		{
			get
			{
				return (string)this.GetValue(SourceTaskIdTextProperty);
			}
			internal set
			{
				this.SetValue(SourceTaskIdTextPropertyKey, value);
			}
		}

		#endregion //SourceTaskIdText

		#region TargetAreaType

		static readonly DependencyPropertyKey TargetAreaTypePropertyKey;

		/// <summary>
		/// Identifies the <see cref="TargetAreaType"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty TargetAreaTypeProperty;

		/// <summary>
		/// Indicates the <see cref="GanttTaskDependencyDragAreaType"/> of the target of the current drag operations or <c>null</c> if none applies.
		/// </summary>
		/// <seealso cref="TargetAreaTypeProperty"/>
		public GanttTaskDependencyDragAreaType? TargetAreaType
		{
			get
			{
				// A null stored value unboxes to a null nullable, which is the "no target" case.
				return (GanttTaskDependencyDragAreaType?)this.GetValue(TargetAreaTypeProperty);
			}
			internal set
			{
				this.SetValue(TargetAreaTypePropertyKey, value);
			}
		}

		#endregion //TargetAreaType

		#region TargetLinkType

		static readonly DependencyPropertyKey TargetLinkTypePropertyKey;

		/// <summary>
		/// Identifies the <see cref="TargetLinkType"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty TargetLinkTypeProperty;

		/// <summary>
		/// Indicates the <see cref="ProjectTaskLinkType"/> of the ultimate dependency that will result if the current drag operation is completed.
		/// </summary>
		/// <seealso cref="TargetLinkTypeProperty"/>
		public ProjectTaskLinkType? TargetLinkType
		{
			get
			{
				// A null value here means no link type has been determined for the drag.
				return (ProjectTaskLinkType?)this.GetValue(TargetLinkTypeProperty);
			}
			internal set
			{
				this.SetValue(TargetLinkTypePropertyKey, value);
			}
		}

		#endregion //TargetLinkType

		#region TargetLabel

		static readonly DependencyPropertyKey TargetLabelPropertyKey;

		/// <summary>
		/// Identifies the <see cref="TargetLabel"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty TargetLabelProperty;

		/// <summary>
		/// Indicates the string to show in UI for the target of the current drag operations.
		/// </summary>
		/// <seealso cref="TargetLabelProperty"/>
		public string TargetLabel
		{
			get 
			{
				return (string)this.GetValue(TargetLabelProperty);
			}
			internal set 
			{
				this.SetValue(TargetLabelPropertyKey, value);
			}
		}

		#endregion //TargetLabel	
	
		#region TargetTask

		static readonly DependencyPropertyKey TargetTaskPropertyKey;

		/// <summary>
		/// Identifies the <see cref="TargetTask"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty TargetTaskProperty;

		/// <summary>
		/// Indicates the task representing the target of the current drag operations.
		/// </summary>
		/// <seealso cref="TargetTaskProperty"/>
		public IProjectTask TargetTask
		{
			get 
			{
				return (IProjectTask)this.GetValue(TargetTaskProperty);
			}
			internal set 
			{
				this.SetValue(TargetTaskPropertyKey, value);
			}
		}

		#endregion //TargetTask	
	
		#region TargetTaskIdText

		static readonly DependencyPropertyKey TargetTaskIdTextPropertyKey;

		/// <summary>
		/// Identifies the <see cref="TargetTaskIdText"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty TargetTaskIdTextProperty;

		/// <summary>
		/// Indicates the Id property of the target of the current drag operations.
		/// </summary>
		/// <seealso cref="TargetTaskIdTextProperty"/>
		public string TargetTaskIdText
		{
			get 
			{
				return (string)this.GetValue(TargetTaskIdTextProperty);
			}
			internal set 
			{
				this.SetValue(TargetTaskIdTextPropertyKey, value);
			}
		}

		#endregion //TargetTaskIdText	

		#region Title

		static readonly DependencyPropertyKey TitlePropertyKey;

		/// <summary>
		/// Identifies the <see cref="Title"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty TitleProperty;

		/// <summary>
		/// Indicates the aggregated string to show in UI representing the current drag operation.
		/// </summary>
		/// <seealso cref="TitleProperty"/>
		public string Title
		{
			get 
			{
				return (string)this.GetValue(TitleProperty);
			}
			// Title is set separately from the source and target values. Nothing here composes it
			// from them.
			internal set 
			{
				this.SetValue(TitlePropertyKey, value);
			}
		}

		#endregion //TitleProperty
	
		#endregion // Properties
	}
}
