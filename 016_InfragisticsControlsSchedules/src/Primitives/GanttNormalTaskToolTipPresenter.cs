using System.Windows;
using System.Windows.Controls;
using System.ComponentModel;

namespace Infragistics.Controls.Schedules.Primitives
{
	/// <summary>
	/// The tooltip presenter to be used for <see cref="NormalTask"/>s.
	/// </summary>
	[DesignTimeVisible(false)]
	public class GanttNormalTaskToolTipPresenter : GanttTaskToolTipPresenterBase
	{
		#region Constructor

		#region Static constructor

		/// <summary>
		/// Points the default style key at this type, so normal-task tooltips get their own theme
		/// style.
		/// </summary>
		static GanttNormalTaskToolTipPresenter()
		{
			DefaultStyleKeyProperty.OverrideMetadata(typeof(GanttNormalTaskToolTipPresenter), new FrameworkPropertyMetadata(typeof(GanttNormalTaskToolTipPresenter)));
		}
		#endregion //Static constructor

		#region Public Constructor
		#region GanttNormalTaskToolTipPresenter
		/// <summary>
		/// Initializes a new <see cref="GanttNormalTaskToolTipPresenter"/>.
		/// </summary>
		public GanttNormalTaskToolTipPresenter()
		{
		}
		#endregion //GanttNormalTaskToolTipPresenter
		#endregion //Public Constructor

		#endregion //Constructor
	}
}
