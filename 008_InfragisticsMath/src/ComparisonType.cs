namespace Infragistics.Math
{
	/// <summary>
	/// The type of comparison to use for filtering elements against a threshold value.
	/// </summary>
	public enum ComparisonType
	{
		/// <summary>
		/// Elements must be greater than a given threshold value to be included in the result set.
		/// </summary>
		GreaterThan,
		/// <summary>
		/// Elements must be greater than or equal to a given threshold value to be included in the result set.
		/// </summary>
		GreaterThanOrEqualTo,
		/// <summary>
		/// Elements must be less than a given threshold value to be included in the result set.
		/// </summary>
		LessThan,
		/// <summary>
		/// Elements must be less than or equal to a given threshold value to be included in the result set.
		/// </summary>
		LessThanOrEqualTo,
		/// <summary>
		/// Elements must equal a given threshold value to be included in the result set.
		/// </summary>
		EqualTo,
		/// <summary>
		/// Elements must not equal a given threshold value to be included in the result set.
		/// </summary>
		NotEqualTo,
	}
}
