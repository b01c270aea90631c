namespace Infragistics.Math
{
	/// <summary>
	/// This type determines the comparative operation to use when finding values.
	/// </summary>
	internal enum FindValuesType
	{
		/// <summary>
		/// This type designates that values greater than zero should be used in order to find values above a specific threshold.
		/// </summary>
		GreaterThanZero,
		/// <summary>
		/// This type designates that values greater than or equal to zero should be used in order to find values above and up to a specific threshold.
		/// </summary>
		GreaterThanOrEqualToZero,
		/// <summary>
		/// This type designates that values less than zero should be used in order to find values below a specific threshold.
		/// </summary>
		LessThanZero,
		/// <summary>
		/// This type designates that values less than or equal to zero should be used in order to find values below and down to a specific threshold.
		/// </summary>
		LessThanOrEqualToZero,
	}
}
