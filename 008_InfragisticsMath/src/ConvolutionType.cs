namespace Infragistics.Math
{
	/// <summary>
	/// The type of convolution to calculate.
	/// </summary>
	public enum ConvolutionType
	{
		/// <summary>
		/// Computes the full convolution of all overlapping modifier and input vector values.
		/// </summary>
		Full,
		/// <summary>
		/// Computes the convolution of the inner sections of the modifier and input value vectors.
		/// </summary>
		Center,
	}
}
