using System.Windows;
using System.Windows.Controls;
using System.Windows.Media;

namespace Infragistics.Controls.Grids
{
    /// <summary>
    /// Represents a control that is used for drawing the content of data cells representing KPIs in the <see cref="XamPivotGrid"/> showing corresponding images depending on the computed value. 
    /// </summary>
    public class KpiImagesCellControl : Control
    {
        #region Ctors
        /// <summary>
        /// Initializes a new instance of the <see cref="KpiImagesCellControl"/> class.
        /// </summary>
        public KpiImagesCellControl()
        {
            // Setting DefaultStyleKey makes WPF use the theme style keyed on KpiImagesCellControl.
            this.DefaultStyleKey = typeof(KpiImagesCellControl);
        }
        #endregion //Ctors

        #region Value Dependency Property

        /// <summary>
        /// Identifies the <see cref="Value"/> dependency property
        /// </summary>
        public static readonly DependencyProperty ValueProperty = DependencyProperty.Register("Value",
            typeof(object), typeof(KpiImagesCellControl), new PropertyMetadata(ValuePropertyChanged));

        /// <summary>
        /// Gets or sets the value of the data cell bound to this element.
        /// </summary>
        public object Value
        {
            get { return this.GetValue(ValueProperty) as object; }
            set { this.SetValue(ValueProperty, value); }
        }
        #endregion //Value Dependency Property

        #region Private Methods

        /// <summary>
        /// Value and all three source properties share this handler, so changing an image
        /// re-resolves it against the current Value.
        /// </summary>
        private static void ValuePropertyChanged(DependencyObject sender, DependencyPropertyChangedEventArgs e)
        {
            KpiImagesCellControl control = sender as KpiImagesCellControl;
            // e.NewValue belongs to whichever property changed. Clearing a source to null
            // therefore resolves nothing, and ResolvedSource keeps its previous image. A null
            // Value also resolves nothing.
            if (e.NewValue != null && control.Value != null)
            {
                double result = -2;
                // Value is read from the control rather than from e.NewValue, because the change
                // may have come from a source property. "NaN" parses and falls through to
                // ZeroSource.
                if (double.TryParse(control.Value.ToString(), out result))
                {
                    // When the matching image is missing, resolution falls through to ZeroSource.
                    // For example, Value -3 with NegativeSource null and ZeroSource set shows
                    // ZeroSource. If ZeroSource is also null, the previous image stays.
                    if (result < 0 && control.NegativeSource != null)
                    {
                        control.SetValue(ResolvedSourceProperty, control.NegativeSource);
                    }
                    else if (result > 0 && control.PositiveSource != null)
                    {
                        control.SetValue(ResolvedSourceProperty, control.PositiveSource);
                    }
                    else if (control.ZeroSource != null)
                    {
                        control.SetValue(ResolvedSourceProperty, control.ZeroSource);
                    }
                }
            }
        }
        #endregion //Private Methods

        #region ResolvedSource Dependency Property

        /// <summary>
        /// Identifies the <see cref="ResolvedSource"/> dependency property
        /// </summary>
        public static readonly DependencyProperty ResolvedSourceProperty = DependencyProperty.Register("ResolvedSource",
            typeof(ImageSource), typeof(KpiImagesCellControl), new PropertyMetadata(null));

        /// <summary>
        /// Gets or sets the ResolvedSource of the associated KpiImagesCellControl. The Source to be displayed in the associated control based on the computed Value.
        /// </summary>
        public ImageSource ResolvedSource
        {
            get { return this.GetValue(ResolvedSourceProperty) as ImageSource; }
            internal set { this.SetValue(ResolvedSourceProperty, value); }
        }
        #endregion // ResolvedSource Dependency Property

        #region Positive Dependency Property

        /// <summary>
        /// Identifies the <see cref="PositiveSource"/> dependency property
        /// </summary>
        public static readonly DependencyProperty PositiveSourceProperty = DependencyProperty.Register("PositiveSource",
            typeof(ImageSource), typeof(KpiImagesCellControl), new PropertyMetadata(ValuePropertyChanged));

        /// <summary>
        /// Gets or sets the PositiveSource of the associated KpiImagesCellControl.
        /// </summary>
        public ImageSource PositiveSource
        {
            get { return this.GetValue(PositiveSourceProperty) as ImageSource; }
            set { this.SetValue(PositiveSourceProperty, value); }
        }
        #endregion // PositiveSource Dependency Property

        #region Zero Dependency Property

        /// <summary>
        /// Identifies the <see cref="ZeroSource"/> dependency property
        /// </summary>
        public static readonly DependencyProperty ZeroSourceProperty = DependencyProperty.Register("ZeroSource",
            typeof(ImageSource), typeof(KpiImagesCellControl), new PropertyMetadata(ValuePropertyChanged));

        /// <summary>
        /// Gets or sets the ZeroSource of the associated KpiImagesCellControl.
        /// </summary>
        public ImageSource ZeroSource
        {
            get { return this.GetValue(ZeroSourceProperty) as ImageSource; }
            set { this.SetValue(ZeroSourceProperty, value); }
        }
        #endregion // ZeroSource Dependency Property

        #region Negative Dependency Property

        /// <summary>
        /// Identifies the <see cref="NegativeSource"/> dependency property
        /// </summary>
        public static readonly DependencyProperty NegativeSourceProperty = DependencyProperty.Register("NegativeSource",
            typeof(ImageSource), typeof(KpiImagesCellControl), new PropertyMetadata(ValuePropertyChanged));

        /// <summary>
        /// Gets or sets the NegativeSource of the associated KpiImagesCellControl.
        /// </summary>
        public ImageSource NegativeSource
        {
            get { return this.GetValue(NegativeSourceProperty) as ImageSource; }
            set { this.SetValue(NegativeSourceProperty, value); }
        }
        #endregion // NegativeSource Dependency Property
    }
}
