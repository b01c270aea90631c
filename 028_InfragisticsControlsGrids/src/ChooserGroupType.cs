namespace Infragistics.Controls.Grids
{
    /// <summary>
    /// The groups into which a chooser item can be placed.
    /// </summary>
    public enum ChooserGroupType
    {
        /// <summary>
        /// Rows, columns and filters are axis groups. Measures holds the value fields.
        /// </summary>
        Rows,
        Columns,
        Filters,
        Measures
    }
}
