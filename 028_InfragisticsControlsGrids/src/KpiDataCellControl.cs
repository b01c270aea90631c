using System.Windows;
using System.Windows.Controls;

namespace Infragistics.Controls.Grids
{
    /// <summary>
	/// Represents a control that is used for drawing the content of data cells representing KPIs in the <see cref="XamPivotGrid"/> showing up and down arrows depending on the computed value. 
	/// </summary>
    public class KpiDataCellControl : ContentControl
	{
        #region Value Dependency Property

        /// <summary>
        /// Identifies the <see cref="Value"/> dependency property
        /// </summary>
        public static readonly DependencyProperty ValueProperty = DependencyProperty.Register("Value",
            typeof(object), typeof(KpiDataCellControl), new PropertyMetadata(ValuePropertyChanged));

        /// <summary>
        /// Gets or sets the value of the data cell bound to this element.
        /// </summary>
        public object Value
        {
            get { return this.GetValue(ValueProperty) as object; }
            set { this.SetValue(ValueProperty, value); }
        }
        #endregion //Value Dependency Property

        #region Ctor
        /// <summary>
		/// Initializes a new instance of the <see cref="KpiDataCellControl"/> class.
		/// </summary>
        public KpiDataCellControl()
		{
			this.DefaultStyleKey = typeof(KpiDataCellControl);
		}
        #endregion //Ctor

        #region Private Methods
        /// <summary>
        /// Each accepted value replaces Content with a new KpiDataCellContent in which exactly one
        /// of the three visibilities is Visible.
        /// </summary>
        private static void ValuePropertyChanged(DependencyObject sender, DependencyPropertyChangedEventArgs e)
        {
            // A null value leaves the previous Content in place.
            if (e.NewValue != null)
            {
                // The initial -2 is always overwritten by TryParse. A failed parse, such as "abc",
                // leaves Content unchanged. For example, "-0.5" shows Negative, "0" shows Zero and
                // "12" shows Positive.
                double result = -2;
                // ToString and TryParse both use the current culture, so a boxed double
                // round-trips. "NaN" parses but is neither below nor above zero, so it shows the
                // Zero indicator.
                if (double.TryParse(e.NewValue.ToString(), out result))
                {
                    if (result < 0)
                    {
                        (sender as KpiDataCellControl).SetValue(ContentProperty, new KpiDataCellContent
                        {
                            NegativeVisibility = Visibility.Visible,
                            ZeroVisibility = Visibility.Collapsed,
                            PositiveVisibility = Visibility.Collapsed,
                        });
                    }
                    else if (result > 0)
                    {
                        (sender as KpiDataCellControl).SetValue(ContentProperty, new KpiDataCellContent
                        {
                            PositiveVisibility = Visibility.Visible,
                            ZeroVisibility = Visibility.Collapsed,
                            NegativeVisibility = Visibility.Collapsed,
                        });
                    }
                    else
                    {
                        (sender as KpiDataCellControl).SetValue(ContentProperty, new KpiDataCellContent
                        {
                            ZeroVisibility = Visibility.Visible,
                            PositiveVisibility = Visibility.Collapsed,
                            NegativeVisibility = Visibility.Collapsed,
                        });
                    }
                }
            }
        }
        #endregion //Private Methods
    }

    /// <summary>
    /// Represents the Content of a KpiDataCell.
    /// </summary>
    public struct KpiDataCellContent
    {
        /// <summary>
        /// Gets or sets a value indicating the PositiveVisibility of the KpiDataCellContent.
        /// </summary>
        public Visibility PositiveVisibility { get; set; }
        /// <summary>
        /// Gets or sets a value indicating the ZeroVisibility of the KpiDataCellContent.
        /// </summary>
        public Visibility ZeroVisibility { get; set; }
        /// <summary>
        /// Gets or sets a value indicating the NegativeVisibility of the KpiDataCellContent.
        /// </summary>
        public Visibility NegativeVisibility { get; set; }
    }
}
