using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Windows;
using System.Globalization;

namespace Infragistics.Controls.Editors.Primitives
{
    #region PercentEditor

    /// <summary>
    /// An object that can edit a string in percentage format as a decimal value.
    /// </summary>
    /// <remarks>
    /// <para class="body">The component exposes several properties that control the conversion between percentage format that the user
    /// sees and the editing format in which the underlying value is processed. The following table shows the various
    /// properties:</para>
    /// <list type="table">
    /// 	<listHeader>
    /// 		<term>Property</term>
    /// 		<description>Purpose</description>
    /// 	</listHeader>
    /// 	<item>
    /// 		<term><see cref="ToStringFactor"/></term>
    /// 		<description>The factor by which the underlying value is multiplied before it is formatted for display.
    /// For example, with a factor of 100 the underlying decimal value 0.02 is displayed as 2. The default is 1.</description>
    /// 	</item>
    /// 	<item>
    /// 		<term><see cref="FromStringFactor"/></term>
    /// 		<description>Handles the reverse conversion of the <see cref="ToStringFactor"/> property. The value parsed from the
    /// text is divided by this factor, so with a factor of 100 the text 2 becomes the underlying value 0.02. The default is 1.</description>
    /// 	</item>
    /// 	<item>
    /// 		<term><see cref="StringFormat"/></term>
    /// 		<description>The numeric format string used to format the scaled value for display. The default is G.</description>
    /// 	</item>
    /// 	<item>
    /// 		<term><see cref="SpinToNearestSmallChange"/></term>
    /// 		<description>If true and spinning when the value does not land on a multiple of
    /// <see cref="SmallChange"/>, spinning will reach the nearest multiple of small change
    /// in the desired direction before incrementing or decrementing by small change. This is helpful when the a
    /// small change is not a power of 10 and you wish the values to align.
    /// For example, the small change is 3 and the current value
    /// is 1 and the user presses up. Normally spinning would change 1 to 4. However if this property
    /// is true, pressing up will change 1 to 3. And then pressing up again will change 3 to 6
    /// as expected with a small change of 3.</description>
    /// 	</item>
    /// </list>
    /// </remarks>
    [DesignTimeVisible(false)]
    public class PercentEditor : SpinEditor<decimal?>
    {
        #region Members

        #region Public members

        #region FromStringFactor

        /// <summary>
        /// Identifies the <see cref="FromStringFactor"/> dependency property
        /// </summary>
        public static readonly DependencyProperty FromStringFactorProperty = DependencyPropertyUtilities.Register(
            "FromStringFactor",
            typeof(decimal),
            typeof(PercentEditor),
            DependencyPropertyUtilities.CreateMetadata(decimal.One, OnFromStringFactorChanged));

        private static void OnFromStringFactorChanged(DependencyObject d , DependencyPropertyChangedEventArgs e)
        {
            PercentEditor p = d as PercentEditor;

            decimal zero = decimal.Zero;
            // decimal.Equals(object) compares by value, so 0.00 is rejected as well as 0. Any
            // boxed value that is not a decimal never matches.
            if ( zero.Equals( e.NewValue ) )
                throw new ArgumentException("The FromStringFactor cannot be set to 0.");
        }

        /// <summary>
        /// Determines the factor by which a value typed into the editor is divided to obtain the underlying value.
        /// </summary>
        /// <remarks>
        /// <para class="body">The default value is 1. The value must not be 0.</para>
        /// </remarks>
        public decimal FromStringFactor
        {
            get { return (decimal)this.GetValue(PercentEditor.FromStringFactorProperty); }
            set { this.SetValue(PercentEditor.FromStringFactorProperty, value); }
        }

        #endregion // FromStringFactor

        #region IsNullable

        /// <summary>
        /// Identifies the <see cref="IsNullable"/> dependency property
        /// </summary>
        internal static readonly DependencyProperty IsNullableProperty = DependencyPropertyUtilities.Register(
            "IsNullable",
            typeof(System.Boolean),
            typeof(PercentEditor),
            DependencyPropertyUtilities.CreateMetadata(KnownBoxes.TrueBox, OnIsNullableChanged));

        private static void OnIsNullableChanged(DependencyObject d , DependencyPropertyChangedEventArgs e)
        {
            PercentEditor p = d as PercentEditor;
            // Reconverts the current text so the new empty-text rule takes effect without waiting
            // for the next edit.
            p.UpdateValueFromText(true);
        }

        /// <summary>
        /// Controls if the value becomes null or keeps the current value when empty text is entered into the Editor.
        /// </summary>
        internal System.Boolean IsNullable
        {
            get { return (System.Boolean)this.GetValue(PercentEditor.IsNullableProperty); }
            set { this.SetValue(PercentEditor.IsNullableProperty, value); }
        }

        #endregion IsNullable

        #region SmallChange

        /// <summary>
        /// Identifies the <see cref="SmallChange"/> dependency property
        /// </summary>
        public static readonly DependencyProperty SmallChangeProperty = DependencyPropertyUtilities.Register(
            "SmallChange",
            typeof(decimal),
            typeof(PercentEditor),
            DependencyPropertyUtilities.CreateMetadata(decimal.One));

        /// <summary>
        /// Gets/sets the value to increment or decrement by when spinning the value using the spinners, mouse wheel,
        /// arrow keys, or one of the spin commands.
        /// </summary>
        public decimal SmallChange
        {
            get { return (decimal)this.GetValue(PercentEditor.SmallChangeProperty); }
            set { this.SetValue(PercentEditor.SmallChangeProperty, value); }
        }

        #endregion // SmallChange

        #region SpinToNearestSmallChange

        /// <summary>
        /// Identifies the <see cref="SpinToNearestSmallChange"/> dependency property
        /// </summary>
        internal static readonly DependencyProperty SpinToNearestSmallChangeProperty = DependencyPropertyUtilities.Register(
            "SpinToNearestSmallChange",
            typeof(bool),
            typeof(PercentEditor),
            DependencyPropertyUtilities.CreateMetadata(KnownBoxes.FalseBox));

        internal bool SpinToNearestSmallChange
        {
            get { return (bool)this.GetValue(PercentEditor.SpinToNearestSmallChangeProperty); }
            set { this.SetValue(PercentEditor.SpinToNearestSmallChangeProperty, value); }
        }

        #endregion // SpinToNearestSmallChange

        #region StringFormat

        /// <summary>
        /// Identifies the <see cref="StringFormat"/> dependency property
        /// </summary>
        public static readonly DependencyProperty StringFormatProperty = DependencyPropertyUtilities.Register(
            "StringFormat",
            typeof(string),
            typeof(PercentEditor),
            DependencyPropertyUtilities.CreateMetadata("G", OnStringFormatChanged));

        private static void OnStringFormatChanged(DependencyObject d , DependencyPropertyChangedEventArgs e)
        {
            PercentEditor p = d as PercentEditor;
            // Reformats the displayed text with the new format string.
            p.UpdateTextFromValue();
        }

        /// <summary>
        /// Formatting used in <see cref="PercentEditor"/>.
        /// </summary>
        /// <value>String used to format values.</value>
        /// <remarks>
        /// <para class="body">
        /// This property should be set to a numeric format string,
        /// for example "P2" or "G".
        /// </para>
        /// </remarks>
        public string StringFormat
        {
            get { return (string)this.GetValue(PercentEditor.StringFormatProperty); }
            set { this.SetValue(PercentEditor.StringFormatProperty, value); }
        }

        #endregion // StringFormat

        #region ToStringFactor

        /// <summary>
        /// Identifies the <see cref="ToStringFactor"/> dependency property
        /// </summary>
        public static readonly DependencyProperty ToStringFactorProperty = DependencyPropertyUtilities.Register(
            "ToStringFactor",
            typeof(decimal),
            typeof(PercentEditor),
            DependencyPropertyUtilities.CreateMetadata(decimal.One, OnToStringFactorChanged));

        private static void OnToStringFactorChanged(DependencyObject d, DependencyPropertyChangedEventArgs e)
        {
            PercentEditor p = d as PercentEditor;

            decimal zero = decimal.Zero;
            if (zero.Equals(e.NewValue))
                throw new ArgumentException("The ToStringFactor cannot be set to 0.");
        }

        /// <summary>
        /// Determines the factor by which the value is multiplied when it is converted to a string (percentage).
        /// </summary>
        /// <remarks>
        /// <para class="body">The default value is 1. The value must not be 0.</para>
        /// </remarks>
        /// <seealso cref="PercentEditor.FromStringFactor"/> 
        public decimal ToStringFactor
        {
            get { return (decimal)this.GetValue(PercentEditor.ToStringFactorProperty); }
            set { this.SetValue(PercentEditor.ToStringFactorProperty, value); }
        }

        #endregion // ToStringFactor

        #endregion // Public members

        #endregion // Members

        #region Events

        /// <summary>
        /// Occurs when the value of the editor has changed.
        /// </summary>
        public event RoutedPropertyChangedEventHandler<decimal?> ValueChanged;

        #endregion // Events

        #region Constructor

        /// <summary>
        /// Initializes a new PercentEditor.
        /// </summary>
        public PercentEditor()
        {
        }

        #endregion // Constructor

        #region Base class overrides

        #region CompareValues

        /// <summary>
        /// Called to compare two values. A typed value is passed in rather than the <see cref="Value"/> because
        /// one of the values may not have been assigned as the <see cref="Value"/> (e.g. it may be uncommitted text).
        /// </summary>
        /// <param name="value1">The first value to be compared.</param>
        /// <param name="value2">The second value to be compared.</param>
        /// <returns>A signed integer indicating which value is greater.</returns>
        protected override int CompareValues(decimal? value1, decimal? value2)
        {
            // The default nullable comparer orders null below every number and treats two nulls as
            // equal.
            return Comparer<decimal?>.Default.Compare(value1, value2);
        }

        #endregion // CompareValues


        #region ConvertFromText

        /// <summary>
        /// Converts the text to a value.
        /// </summary>
        /// <param name="text">The current text of the editor.</param>
        /// <returns>The current text represented as a value or null</returns>
        protected override decimal? ConvertFromText(string text)
        {
            // Empty or null text either clears the value or keeps the current value, depending on
            // IsNullable.
            if (string.IsNullOrEmpty(text))
            {
                if (!IsNullable)
                    return this.Value;

                return null;
            }

            // Parsing and display both use the current culture, so the text round-trips for the
            // same user. The percent and per-mille symbols are stripped first because
            // NumberStyles.Any does not accept them, and "2%" would otherwise fail to parse.
            CultureInfo culture = CultureInfo.CurrentCulture;

            // remove any percent symbols first
            text = text.Replace(culture.NumberFormat.PercentSymbol, string.Empty);
            text = text.Replace(culture.NumberFormat.PerMilleSymbol, string.Empty);

            // decimal.Parse throws FormatException for text that is not a number and
            // OverflowException for values outside the decimal range.
            decimal d = decimal.Parse(text, NumberStyles.Any, culture);

            decimal dd = this.FromStringFactor;
            // The parsed number is scaled back to storage units. With FromStringFactor 100, the
            // text "2" or "2%" becomes 0.02. The change callback rejects a factor of 0, which
            // would otherwise divide by zero here.
            return d / dd;
        }

        #endregion // ConvertFromText

        #region ConvertToText

        /// <summary>
        /// Converts the specified value to a string that should be placed in the editable text area.
        /// </summary>
        /// <param name="value">The current value of the editor</param>
        /// <returns>A string representation of the value</returns>
        protected override string ConvertToText(decimal? value)
        {
            // A null value shows as empty text, which ConvertFromText maps back to null while
            // IsNullable is true.
            if (!value.HasValue)
                return string.Empty;

            decimal d = value.Value;
            // Scales the stored value for display. With ToStringFactor 100, 0.02 becomes 2, and
            // "G" shows it as "2". A "P" format multiplies by 100 again, so with a factor of 100
            // the value 0.02 would show as 200 %.
            d *= this.ToStringFactor;

            return d.ToString(this.StringFormat);
        }

        #endregion // ConvertToText

        #region GetDefaultNullSpinValue

        /// <summary>
        /// Returns the default value to display when transitioning from null to a spin value.
        /// </summary>
        /// <returns>The <see cref="Minimum"/> value to show when spinning upwards from null.</returns>
        internal override decimal? GetDefaultNullSpinValue()
        {
            // Spinning up from null starts at Minimum rather than at zero.
            return this.Minimum;
        }

        #endregion // GetDefaultNullSpinValue

        #region IsNullValue

        /// <summary>
        /// Determines if the object for the specified value is considered a null editor value.
        /// </summary>
        /// <param name="value">The value to test for</param>
        /// <returns>True if the value is null</returns>
        internal override bool IsNullValue(decimal? value)
        {
            return value == null;
        }

        #endregion // IsNullValue

        #region OnValueChanged

        /// <summary>
        /// Called when the <see cref="Value"/> has changed.
        /// </summary>
        /// <param name="oldValue">The previous value</param>
        /// <param name="newValue">The new editor value.</param>
        protected override void OnValueChanged(decimal? oldValue, decimal? newValue)
        {
            // The handler is copied to a local first, so a subscriber that detaches between the
            // check and the call cannot cause a null invocation.
            RoutedPropertyChangedEventHandler<decimal?> handler = this.ValueChanged;
            if (null != handler)
                handler(this, new RoutedPropertyChangedEventArgs<decimal?>(oldValue, newValue));
        }
        #endregion // OnValueChanged

        #region SpinValue

        /// <summary>
        /// Spins the specified value
        /// </summary>
        /// <param name="value">Current value</param>
        /// <param name="up">True when spinning upwards, this value is false when spinning downwards.</param>
        /// <returns>New value</returns>
        protected override decimal? SpinValue(decimal? value, bool up)
        {
            // A null value is not stepped; it is replaced by NullSpinValue.
            if (!value.HasValue)
                return this.NullSpinValue;

            decimal result = value.Value;
            decimal cur = this.SmallChange;

            // When the value is off the SmallChange grid, the first step snaps to the grid instead
            // of moving a full step. With SmallChange 3 and value 1, up gives 3 and down gives 0.
            // With SmallChange 1 and value 2.5, up gives 3 and down gives 2.
            if (this.SpinToNearestSmallChange && result % cur != 0)
            {
                // Subtracting the remainder moves a positive value down onto the grid line below
                // it. Only the up direction then adds a step, so down stops at that grid line.
                result = result - result % cur;
                if (up)
                    result += cur;
            }
            else
            {
                // On the grid, or with snapping off, one SmallChange is added or subtracted. For
                // example, 6 with SmallChange 3 becomes 9 or 3.
                decimal change = cur * (up ? 1 : -1);
                result += change;
            }

            return result;
        }
        #endregion //SpinValue

        #endregion // Base class overrides

        #region Methods

        #region Private methods

        private bool IsPercentFormat()
        {
            string format = this.StringFormat;

            if (string.IsNullOrWhiteSpace(format))
                return false;

            format = format.Trim();

            // format must start with a p/P
            if (!format.StartsWith("p", StringComparison.InvariantCultureIgnoreCase))
                return false;

            // any remaining characters must form a number
            string remaining = format.Substring(1);

            int remainingNumericValue;

            // The text after "p" may be empty or a whole number. For example, "P", "p2" and " P3 "
            // pass, while "P2x" and an empty format fail.
            if (!string.IsNullOrWhiteSpace(remaining) && !int.TryParse(remaining, out remainingNumericValue))
                return false;

            return true;
        }

        #endregion //Private methods

        #endregion //Methods
    }

    #endregion // PercentEditor
}
