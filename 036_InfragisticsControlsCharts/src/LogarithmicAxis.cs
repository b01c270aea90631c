using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Linq;
using System.Windows;

namespace Infragistics.Controls.Charts
{
	/// <summary>
	/// A logarithmic axis for the Surface Chart
	/// </summary>
	public class LogarithmicAxis : SurfaceChartAxis
	{
		#region Constants

		internal const string MinimumValuePropertyName = "MinimumValue";
        internal const string MaximumValuePropertyName = "MaximumValue";
        private const string LogarithmBasePropertyName = "LogarithmBase";
		#endregion // Constants

		#region Private members

		#endregion // Private members

		static LogarithmicAxis()
		{
			DefaultStyleKeyProperty.OverrideMetadata(typeof(LogarithmicAxis), new FrameworkPropertyMetadata(typeof(LogarithmicAxis)));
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
		public static readonly DependencyProperty MinimumValueProperty = DependencyProperty.Register(MinimumValuePropertyName, typeof(double), typeof(LogarithmicAxis), new PropertyMetadata(double.NaN,
			(o, e) =>
			{
				(o as LogarithmicAxis).OnPropertyChanged(new PropertyChangedEventArgs(MinimumValuePropertyName));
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
		public static readonly DependencyProperty MaximumValueProperty = DependencyProperty.Register(MaximumValuePropertyName, typeof(double), typeof(LogarithmicAxis), new PropertyMetadata(double.NaN,
			(o, e) =>
			{
				(o as LogarithmicAxis).OnPropertyChanged(new PropertyChangedEventArgs(MaximumValuePropertyName));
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
			// Log scale: with range 1 to 100, 10 gives 0.5. The result is only defined when the
			// minimum and value are above zero.
			double value = (Math.Log(unscaledValue) - Math.Log(this.ActualMinimumValue)) /
					(Math.Log(this.ActualMaximumValue) - Math.Log(this.ActualMinimumValue));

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

			// Inverts the log scaling; with range 1 to 100, 0.5 gives 10.
			return Math.Exp(scaledValue * (Math.Log(this.ActualMaximumValue) - Math.Log(this.ActualMinimumValue)) + Math.Log(this.ActualMinimumValue));
		}

		/// <summary>
		/// Handles auto scale.
		/// </summary>
		/// <returns>Trues if any scaling properties have changed as a result.</returns>
		public override bool DoAutoRange()
		{
			double minimum = double.IsNaN(this.MinimumValue) ? double.PositiveInfinity : this.MinimumValue;
			double maximum = double.IsNaN(this.MaximumValue) ? double.NegativeInfinity : this.MaximumValue;

			#region Calculate scaling range by querying tracked values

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

						minimum = double.IsNaN(this.MinimumValue) ? Math.Min(minimum, values.Minimum) : minimum;
						maximum = double.IsNaN(this.MaximumValue) ? Math.Max(maximum, values.Maximum) : maximum;
					}

				}
			}

			#endregion // Calculate scaling range by querying tracked values

			#region Handle invalid settings
			// A log axis cannot reach zero or below. The minimum becomes 1 when the maximum is
			// above 1, or else the power of the base at or below the maximum; for example, with
			// base 10 a maximum of 0.05 gives 0.01.
			if (minimum <= 0)
			{
				if (maximum > 1)
				{
					minimum = 1;
				}
				else
				{
					// With a maximum that is zero or below, Math.Log gives NaN or an infinity, so
					// this minimum is not a usable number.
					minimum = Math.Pow(this.LogarithmBase, Math.Floor(Math.Log(maximum, this.LogarithmBase)));
				}
			}

			#endregion // Handle invalid settings

			if (this.ActualMinimumValue != minimum ||
				this.ActualMaximumValue != maximum)
			{
				this.ActualMinimumValue = !double.IsInfinity(minimum) ? minimum : double.NaN;
				this.ActualMaximumValue = !double.IsInfinity(maximum) ? maximum : double.NaN;

				// Unlike the linear axis, each series is told about the change directly.
				foreach (ScatterSurface3D series in this.Scaleables)
				{
					series.ScaleChanged(this);
				}

				return true;
			}
			else
				return false;
		}

		#endregion // Public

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
                    this.DoAutoRange();
                    break;
                case LogarithmBasePropertyName:
                    // A new base can change the ticks and scaling even when the range stays the
                    // same, so series are told about it when DoAutoRange reported no change.
                    if (!this.DoAutoRange())
                    {
                        foreach (ScatterSurface3D series in this.Scaleables)
                        {
                            series.ScaleChanged(this);
                        }
                    }
                    break;
            }
		}

		#endregion // Internal

        /// <summary>
        /// Identifies the <see cref="LogarithmBase"/> dependency property.
        /// </summary>
        public static readonly DependencyProperty LogarithmBaseProperty = DependencyProperty.Register(LogarithmBasePropertyName, typeof(double), typeof(LogarithmicAxis), new PropertyMetadata(10.0,
            (oo, ee) =>
            {
                LogarithmicAxis o = oo as LogarithmicAxis;
                o.OnPropertyChanged(new PropertyChangedEventArgs<double>(LogarithmBasePropertyName, (double)ee.OldValue, (double)ee.NewValue));
            }));

        /// <summary>
        /// The Logarithm base.
        /// </summary>
        public double LogarithmBase
        {
            get
            {
                return (double)this.GetValue(LogarithmBaseProperty);
            }
            set
            {
                this.SetValue(LogarithmBaseProperty, value);
            }
        }

		/// <summary>
		/// Lookup for major point values.
		/// </summary>
		/// <returns>List of values.</returns>
        public override IEnumerable<double> MajorValues()
        {
            // Ticks are the whole powers of the base between the range ends. double.Epsilon guards
            // against taking the log of zero or a negative value.
            int start = (int)Math.Floor(Math.Log(Math.Max(double.Epsilon, this.ActualMinimumValue), this.LogarithmBase));
            int lastIndex = (int)Math.Ceiling(Math.Log(Math.Max(double.Epsilon, this.ActualMaximumValue), this.LogarithmBase));

            for (int i = start; i <= lastIndex; i++)
            {
                double logIndex = (double)i;
                double value = Math.Pow(this.LogarithmBase, logIndex);
                // The lowest power can fall below the minimum and is still returned, but powers
                // above the maximum are left out. For example, with base 10 and a range of 2 to
                // 500, the ticks are 1, 10 and 100.
                if (value <= this.ActualMaximumValue)
                    yield return value;
            }
        }        

		#endregion // Methods
	}
}
