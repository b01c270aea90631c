namespace Infragistics.Math
{
    /// <summary>
    /// Type of statistics to calculate.
    /// </summary>
    /// <remarks>
    /// <para class="body">
    /// A statistic may be calculated either for a <see cref="StatisticsType.Sample"/> or for a <see cref="StatisticsType.Population"/>.
    /// </para>
    /// </remarks>
	public enum StatisticsType
	{
        /// <summary>
        /// A data set inclusive of all members of a specified group.
        /// </summary>
        Population,
        /// <summary>
        /// A subset of members selected from a larger group.  
        /// </summary>
        Sample,
    }
}
