namespace Infragistics.Math
{
	/// <summary>
	/// Enum describing the orientation of a vector.
	/// </summary>
	public enum VectorType
	{
        ///<summary>
        ///Row vector contains only one row.
        ///</summary>
        ///<remarks>
        ///<para class="body">
        ///The number of rows is one and the number of columns is the length of the vector.
        ///</para>
        ///</remarks>
		Row,
        ///<summary>
        ///Column vector contains only one column.
        ///</summary>
        ///<remarks>
        ///<para class="body">
        ///The number of rows is the length of the vector and the number of columns is one.
        ///</para>
        ///</remarks>
		Column
	}
}
