using System.ComponentModel;
using System.Windows;

namespace Infragistics.Controls.Schedules.Primitives
{
	/// <summary>
	/// Represents a task drag area to be applied on a <see cref="GanttTask"/> via a <see cref="ControlTemplate"/>.
	/// </summary>
	[DesignTimeVisible(false)]
	public class GanttTaskDragArea : GanttTaskDragAreaBase
	{
		#region Dependency Properties

		#region AreaType

		/// <summary>
		/// Identifies the <see cref="AreaType"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty AreaTypeProperty = 
			DependencyPropertyUtilities.Register("AreaType", 
				typeof(GanttTaskDragAreaType), 
				typeof(GanttTaskDragArea), 
				DependencyPropertyUtilities.CreateMetadata(GanttTaskDragAreaType.MoveTaskBar, new PropertyChangedCallback(OnAreaTypeChanged))
			);

		/// <summary>
		/// Turns the single public area type into the flag set that the base class tests against
		/// the allowed types.
		/// </summary>
		private static void OnAreaTypeChanged(DependencyObject d, DependencyPropertyChangedEventArgs e)
		{
			GanttTaskDragArea dragArea = (GanttTaskDragArea)d;
            dragArea.CurrentAreaType = ProjectUtilities.GetAllowableTaskDragStates(dragArea.AreaType);
		}
		#endregion //AreaType

		#endregion // Dependency Properties

		#region Public Properties

		#region AreaType
		/// <summary>
		/// Gets/sets the <see cref="GanttTaskDragAreaType"/> that this drag area provides.
		/// </summary>
		/// <seealso cref="AreaTypeProperty"/>
		public GanttTaskDragAreaType AreaType
		{
			get
			{
				return (GanttTaskDragAreaType)this.GetValue(AreaTypeProperty);
			}
			set
			{
				this.SetValue(AreaTypeProperty, value);
			}
		}
		#endregion //AreaType

		#endregion // Public Properties

		#region Constructor

		static GanttTaskDragArea()
		{
			// Picks up the default style keyed on this type.
			FrameworkElement.DefaultStyleKeyProperty.OverrideMetadata(typeof(GanttTaskDragArea), new FrameworkPropertyMetadata(typeof(GanttTaskDragArea)));
		}

        /// <summary>
        /// Initializes a new <see cref="GanttTaskDragArea"/>.
        /// </summary>
		public GanttTaskDragArea()
		{
            // WPF raises no change callback for a default value. Without this call,
            // CurrentAreaType would not reflect the default MoveTaskBar until AreaType is set.
            this.CurrentAreaType = ProjectUtilities.GetAllowableTaskDragStates(this.AreaType);
		}

		#endregion //Constructor
	}
}
