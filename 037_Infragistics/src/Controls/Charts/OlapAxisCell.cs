namespace Infragistics.Controls.Charts
{
    /// <summary>
    /// Provides information about an Olap Axis Cell
    /// </summary>
    public class OlapAxisCell
    {
        /// <summary>
        /// Gets index of the cell's row within its hierarchy
        /// </summary>
        public int RowIndex { get; set; }

        /// <summary>
        /// Gets index of the cell's column within its hierarchy
        /// </summary>
        public int ColumnIndex { get; set; }

        /// <summary>
        /// Gets the cell object
        /// </summary>
        public Olap.Data.ICell Cell { get; set; }

        /// <summary>
        /// Gets the tuple for the cell's row
        /// </summary>
        public Olap.Data.ITuple RowTuple { get; set; }

        /// <summary>
        /// Gets the tuple for the cell's column
        /// </summary>
        public Olap.Data.ITuple ColumnTuple { get; set; }
    }
}
