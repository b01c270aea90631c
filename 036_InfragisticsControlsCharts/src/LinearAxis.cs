using System;
using System.Collections.Generic;
using System.Windows;
using Infragistics.Controls;

namespace Infragistics.Controls.Charts
{
	/// <summary>
	/// A linear axis for the Surface Chart
	/// </summary>
	public class LinearAxis : SurfaceChartAxis
	{
		#region Constants

		internal const string MinimumValuePropertyName = "MinimumValue";
        internal const string MaximumValuePropertyName = "MaximumValue";

		#endregion // Constants

		#region Private members

		#endregion // Private members

		static LinearAxis()
		{
			// Points the default style key at this type so its own theme style is picked up rather
			// than the base axis style.
			DefaultStyleKeyProperty.OverrideMetadata(typeof(LinearAxis), new FrameworkPropertyMetadata(typeof(LinearAxis)));
		}

		#region Properties

		/// <summary>
		/// The Minimum value of the axis could be a fixed or auto calculated value.
		/// </summary>
		/// <remarks>Minimum value is a double but actually represents a value of the underlying type.</remarks>
		public double MinimumValue
		{
			get { return (double)this.GetValue(MinimumValueProperty); }
			set { this.SetValue(MinimumValueProperty, value); }
		}

		/// <summary>
		/// Identifies the <see cref="MinimumValue"/> dependency property
		/// </summary>
		public static readonly DependencyProperty MinimumValueProperty = DependencyProperty.Register(MinimumValuePropertyName, typeof(double), typeof(LinearAxis), new PropertyMetadata(double.NaN,
			(o, e)=>
			{
				(o as LinearAxis).OnPropertyChanged(new PropertyChangedEventArgs<double>(MinimumValuePropertyName, (double)e.OldValue, (double)e.NewValue));
			}));

		/// <summary>
		/// The maximum value of the axis could be a fixed or auto calculated value.
		/// </summary>
		/// <remarks>Maximum value is a double but actually represents a value of the underlying type.</remarks>
		public double MaximumValue
		{
			get { return (double)this.GetValue(MaximumValueProperty); }
			set { this.SetValue(MaximumValueProperty, value); }
		}

		/// <summary>
		/// Identifies the <see cref="MaximumValue"/> dependency property
		/// </summary>
		public static readonly DependencyProperty MaximumValueProperty = DependencyProperty.Register(MaximumValuePropertyName, typeof(double), typeof(LinearAxis), new PropertyMetadata(double.NaN,
			(o, e) =>
			{
				(o as LinearAxis).OnPropertyChanged(new PropertyChangedEventArgs<double>(MaximumValuePropertyName, (double)e.OldValue, (double)e.NewValue));
			}));

		#endregion // Properties

		#region Methods

		#region Public

		/// <summary>
		/// Gets the scaled value for the axis given an unscaled value.
		/// </summary>
		/// <param name="unscaledValue">A value of the underlying type.</param>
		/// <returns>A value between 0 and 1 corresponding to its position in the range for the axis.</returns>
		public override double GetScaledValue(double unscaledValue)
		{
			// Maps the actual range onto 0 to 1; for example, with a range of 10 to 30, the value
			// 15 gives 0.25. When the minimum equals the maximum the divisor is zero and the
			// result is NaN or infinite.
			double value = (unscaledValue - this.ActualMinimumValue) / (this.ActualMaximumValue - this.ActualMinimumValue);

			return this.IsInverted ? 1.0 - value : value;
		}

		/// <summary>
		/// Gets the unscaled value for the axis given a scaled value.
		/// </summary>
		/// <param name="scaledValue">A value between 0 and 1 corresponding to its position in the range for the axis.</param>
		/// <returns>The unscaled value.</returns>
		public override double GetUnscaledValue(double scaledValue)
		{
			if (this.IsInverted)
				scaledValue = 1.0 - scaledValue;

			// Linear interpolation that inverts the scaling after the inversion has been undone;
			// with a range of 10 to 30, 0.25 gives 15.
			return this.ActualMinimumValue * (1.0 - scaledValue) + this.ActualMaximumValue * scaledValue;
		}

		/// <summary>
		/// Handles auto scale.
		/// </summary>
		/// <returns>Trues if any scaling properties have changed as a result.</returns>
		public override bool DoAutoRange()
		{
			// NaN means "automatic". An automatic end starts at an infinity so that the first
			// Math.Min or Math.Max against data replaces it.
			double minimum = double.IsNaN(this.MinimumValue) ? double.PositiveInfinity : this.MinimumValue;
			double maximum = double.IsNaN(this.MaximumValue) ? double.NegativeInfinity : this.MaximumValue;

			#region Handle invalid settings

			if (!double.IsInfinity(minimum) && !double.IsInfinity(maximum))
			{
				// Swaps only when both ends are fixed, so a reversed setting still gives a minimum
				// that is below the maximum.
				if (minimum > maximum)
				{
					double temp = minimum;

					minimum = maximum;

					maximum = temp;
				}
			}

			#endregion // Handle invalid settings

			#region Calculate scaling range by querying tracked values

			// Data is read only when at least one end is automatic, and it widens only an automatic
			// end; a fixed end keeps its setting.
			if (double.IsNaN(this.MinimumValue) ||
				double.IsNaN(this.MaximumValue))
			{
				foreach (ScatterSurface3D series in this.Scaleables)
				{
					IFastItemColumn<double> values = series.ScaleableValues(this);
					if (values != null)
					{
						// note: it is expected that double.IsNaN(values.Minimum) will
						// always be false since any NaN entries should be culled from
						// the chart in the upstream logic

						if (double.IsInfinity(values.Minimum))
						{
							// An infinite summary value means it cannot be trusted as a bound, so
							// each value is scanned and infinities and NaNs are skipped.
							foreach (double value in values)
							{
								if (!double.IsInfinity(value) && !double.IsNaN(value))
								{
									minimum = double.IsNaN(this.MinimumValue) ? Math.Min(value, minimum) : minimum;
								}
							}
						}
						else
						{
							minimum = double.IsNaN(this.MinimumValue) ? Math.Min(minimum, values.Minimum) : minimum;
						}

						if (double.IsInfinity(values.Maximum))
						{
							foreach (double value in values)
							{
								if (!double.IsInfinity(value) && !double.IsNaN(value))
								{
									maximum = double.IsNaN(this.MaximumValue) ? Math.Max(value, maximum) : maximum;
								}
							}
						}
						else
						{
							maximum = double.IsNaN(this.MaximumValue) ? Math.Max(maximum, values.Maximum) : maximum;
						}
					}
				}

				if (!double.IsInfinity(minimum) &&
					!double.IsInfinity(maximum))
				{
					// A flat range of nonzero data is widened by 10% each way; for example, 5 and
					// 5 become 4.5 and 5.5, and -5 and -5 become -5.5 and -4.5.
					if (minimum == maximum && minimum != 0.0)
					{
						minimum *= minimum > 0.0 ? 0.9 : 1.1;
						maximum *= maximum > 0.0 ? 1.1 : 0.9;
					}

					// A flat range at zero cannot be widened by scaling, so it falls back to -1 to
					// 1.
					if (minimum == maximum && minimum == 0.0)
					{
						minimum = -1.0;
						maximum = 1.0;
					}

					// The step is about one eleventh of a rounded span, and automatic ends snap
					// outward to multiples of it. The same formula is used as the default interval
					// in GetInterval, so automatic ends fall on tick marks.
					double nice = MathUtilExtended.NiceRound(MathUtilExtended.NiceCeiling(maximum - minimum)/11.0);

					minimum = double.IsNaN(this.MinimumValue) ? Math.Floor(minimum / nice) * nice : minimum;
					maximum = double.IsNaN(this.MaximumValue) ? Math.Ceiling(maximum / nice) * nice : maximum;
				}
			}

			#endregion // Calculate scaling range by querying tracked values

			if (this.ActualMinimumValue != minimum ||
				this.ActualMaximumValue != maximum)
			{
				// An end that stays infinite, because no data was found, is stored as NaN rather
				// than as an infinity.
				this.ActualMinimumValue = !double.IsInfinity(minimum) ? minimum : double.NaN;
				this.ActualMaximumValue = !double.IsInfinity(maximum) ? maximum : double.NaN;

				// Listeners are told only when a bound actually changed, and the return value
				// reports whether it did.
				this.ScaleChanged();

				return true;
			}
			else
				return false;
		}

		#endregion Public

		#region Internal

		/// <summary>
		/// Override to get notified for changes in property values.
		/// </summary>
		/// <param name="e"></param>
		protected override void OnPropertyChanged(System.ComponentModel.PropertyChangedEventArgs e)
		{
			base.OnPropertyChanged(e);

			switch (e.PropertyName)
			{
				case MinimumValuePropertyName:
				case MaximumValuePropertyName:
                    // A new fixed bound changes the range, while tick settings only change
                    // drawing, so those need only a scale change.
                    this.DoAutoRange();
					break;
				case TickmarkMinimumValuePropertyName:
				case TickmarkMaximumValuePropertyName:
				case IntervalPropertyName:
					this.ScaleChanged();
					break;
			}
		}

        #endregion Internal

        private const string TickmarkMaximumValuePropertyName = "TickmarkMaximumValue";

        /// <summary>
        /// Identifies the <see cref="TickmarkMaximumValue"/> dependency property.
        /// </summary>
        public static readonly DependencyProperty TickmarkMaximumValueProperty = DependencyProperty.Register(TickmarkMaximumValuePropertyName, typeof(double), typeof(LinearAxis), new PropertyMetadata(double.NaN,
            (oo, ee) =>
            {
                LinearAxis o = oo as LinearAxis;
                o.OnPropertyChanged(new PropertyChangedEventArgs<double>(TickmarkMaximumValuePropertyName, (double)ee.OldValue, (double)ee.NewValue));
            }));

        private const string IntervalPropertyName = "Interval";

        /// <summary>
        /// The interval between tickmarks.
        /// </summary>
        public double Interval
        {
            get
            {
                return (double)this.GetValue(IntervalProperty);
            }
            set
            {
                this.SetValue(IntervalProperty, value);
            }
        }

        /// <summary>
        /// Identifies the <see cref="Interval"/> dependency property.
        /// </summary>
        public static readonly DependencyProperty IntervalProperty = DependencyProperty.Register(IntervalPropertyName, typeof(double), typeof(LinearAxis), new PropertyMetadata(double.NaN,
            (oo, ee) =>
            {
                LinearAxis o = oo as LinearAxis;
                o.OnPropertyChanged(new PropertyChangedEventArgs<double>(IntervalPropertyName, (double)ee.OldValue, (double)ee.NewValue));
            }));

        private const string TickmarkMinimumValuePropertyName = "TickmarkMinimumValue";

        /// <summary>
        /// The minimum tickmark value.
        /// </summary>
        public double TickmarkMinimumValue
        {
            get
            {
                return (double)this.GetValue(TickmarkMinimumValueProperty);
            }
            set
            {
                this.SetValue(TickmarkMinimumValueProperty, value);
            }
        }

        /// <summary>
        /// Identifies the <see cref="TickmarkMinimumValue"/> dependency property.
        /// </summary>
        public static readonly DependencyProperty TickmarkMinimumValueProperty = DependencyProperty.Register(TickmarkMinimumValuePropertyName, typeof(double), typeof(LinearAxis), new PropertyMetadata(double.NaN,
            (oo, ee) =>
            {
                LinearAxis o = oo as LinearAxis;
                o.OnPropertyChanged(new PropertyChangedEventArgs<double>(TickmarkMinimumValuePropertyName, (double)ee.OldValue, (double)ee.NewValue));
            }));

        /// <summary>
        /// The maximum tickmark value.
        /// </summary>
        public double TickmarkMaximumValue
        {
            get
            {
                return (double)this.GetValue(TickmarkMaximumValueProperty);
            }
            set
            {
                this.SetValue(TickmarkMaximumValueProperty, value);
            }
        }

        /// <summary>
        /// The decimal range bounds as doubles, used to check that a value can be converted to
        /// decimal without overflow.
        /// </summary>
        private static readonly double DecimalMinimumValueAsDouble = Convert.ToDouble(decimal.MinValue);
        private static readonly double DecimalMaximumValueAsDouble = Convert.ToDouble(decimal.MaxValue);


		/// <summary>
		/// Lookup for major point values.
		/// </summary>
		/// <returns>List of values.</returns>
        public override IEnumerable<double> MajorValues()
        {
            double sep = this.GetInterval();

            // If the minimum and separator values are in range for the decimal type we want
            // to use the decimal type to calculate and test our values to avoid rounding issues.
            // Basically clients should be able to rely on our behavior that if they set us 
            // to a value of 0.1 that the first major value line will be precisely at 0.1 and not 
            // 0.100000001 for example.
            bool useDecimal = this.ActualMinimumValue > DecimalMinimumValueAsDouble &&
                this.ActualMinimumValue < DecimalMaximumValueAsDouble &&
                sep > DecimalMinimumValueAsDouble &&
                sep < DecimalMaximumValueAsDouble;

            decimal intervalDecimal = useDecimal ? Convert.ToDecimal(sep) :
                decimal.MinValue;

            // Round the start and end values to the nearest interval value.
            double start = double.IsNaN(this.TickmarkMinimumValue) ? Math.Floor(this.ActualMinimumValue / sep) * sep : this.TickmarkMinimumValue;
            double end = double.IsNaN(this.TickmarkMaximumValue) ? Math.Ceiling(this.ActualMaximumValue / sep) * sep : this.TickmarkMaximumValue;

            double value = start;
            while (value <= end)
            {
                yield return value;
                // Stepping in decimal keeps values such as 0.1, 0.2, 0.3 exact, where adding
                // doubles would build up error. With a zero or NaN interval this loop would not
                // advance.
                value = useDecimal ?
                    Convert.ToDouble(Convert.ToDecimal(value) + intervalDecimal) :
                    value + sep;
            }

            // Adds the fixed tick maximum itself as the last tick when stepping did not land on
            // it.
            if (!double.IsNaN(this.TickmarkMaximumValue) &&
                 value < end + sep)
            {
                yield return this.TickmarkMaximumValue;
            }
        }

		/// <summary>
		/// Gets the interval to use.
		/// </summary>
		/// <returns></returns>
		protected override double GetInterval()
		{
			// A set interval is used only when it is not negative and gives fewer than a million
			// ticks across the range; otherwise the automatic interval is used.
			if (!double.IsNaN(this.Interval) && this.Interval >= 0d && (this.ActualMaximumValue - this.ActualMinimumValue) / this.Interval < 1e6)
				return this.Interval;
			else
                return MathUtilExtended.NiceRound((MathUtilExtended.NiceCeiling((this.ActualMaximumValue - this.ActualMinimumValue))) / 11.0);
		}

		#endregion // Methods
    }
}
