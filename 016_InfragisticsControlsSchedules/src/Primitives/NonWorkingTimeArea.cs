/*
 * A templated control that marks one span of non-working time on a timescale. Its only state is a
 * DateRange, which NonWorkingTimeGenerator assigns and then uses to size and position it.
 */
using Infragistics;
using Infragistics.Controls.Schedules;
using System.Windows;
using System.ComponentModel;
using System.Windows.Controls;

namespace Infragistics.Controls.Schedules.Primitives
{
    [DesignTimeVisible(false)]
    public class NonWorkingTimeArea : Control
	{
        #region Public Dependency Properties

        #region DateRange

		/// <summary>
		/// The key is private and the CLR setter is internal, so only code in this assembly can
		/// assign the range; until then it holds DateRange.Infinite.
		/// </summary>
		private static readonly DependencyPropertyKey DateRangePropertyKey =
			DependencyPropertyUtilities.RegisterReadOnly("DateRange",
			typeof(DateRange),
			typeof(NonWorkingTimeArea),
			DateRange.Infinite,
			new PropertyChangedCallback(OnDateRangeChanged)
			);

        /// <summary>
        /// Identifies the <see cref="DateRange"/> dependency property.
        /// </summary>
		public static readonly DependencyProperty DateRangeProperty =
			DateRangePropertyKey.DependencyProperty;

		/// <summary>
		/// The callback only casts and does not react; a new range takes effect when the generator
		/// next measures and arranges.
		/// </summary>
		private static void OnDateRangeChanged(DependencyObject d, DependencyPropertyChangedEventArgs e)
		{
			// Currently nothing to do on dependency property
			NonWorkingTimeArea element = (NonWorkingTimeArea)d;
		}
        #endregion //DateRange

        #endregion //Public Dependency Properties

        #region Public Properties

        #region DateRange

		/// <summary>
        /// Returns or sets the <see cref="Infragistics.DateRange"/> spanned by this <see cref="NonWorkingTimeArea"/>
        /// </summary>
        /// <seealso cref="DateRangeProperty"/>
		public Infragistics.DateRange DateRange
		{
			get
			{
				return (Infragistics.DateRange)this.GetValue(DateRangeProperty);
			}
			internal set
			{
				this.SetValue(DateRangePropertyKey, value);
			}
		}
        #endregion //DateRange

        #endregion //Public Properties

		#region Constructor
		/// <summary>
		/// Makes the control look up the default style keyed by its own type instead of the one
		/// used for Control.
		/// </summary>
		static NonWorkingTimeArea()
		{
            FrameworkElement.DefaultStyleKeyProperty.OverrideMetadata(typeof(NonWorkingTimeArea), new FrameworkPropertyMetadata(typeof(NonWorkingTimeArea)));
        }

        /// <summary>
        /// Initializes a new <see cref="NonWorkingTimeArea"/>
        /// </summary>
		public NonWorkingTimeArea()
		{
        }
		#endregion //Constructor

	}
}
