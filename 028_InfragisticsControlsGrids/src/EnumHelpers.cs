using System;

namespace Infragistics.Controls.Grids
{
    /// <summary>
    /// Type of a collapsed axis
    /// </summary>
    public enum HiddenAxis
    {
        /// <summary>
        /// Default state
        /// </summary>
        None,

        /// <summary>
        /// Axes is collapsed, but its contents is merged with another axes
        /// </summary>
        Clue
    }

    /// <summary>
    /// Type of indicator content
    /// </summary>
    public enum IndicatorType
    {
        /// <summary>
        /// Actual value of the indicator
        /// </summary>
        Value,

        /// <summary>
        /// Goal value to reach
        /// </summary>
        Goal,

        /// <summary>
        /// Status indicator
        /// </summary>
        Status,

        /// <summary>
        /// Trend indicator
        /// </summary>
        Trend,

        /// <summary>
        /// Weight indicator
        /// </summary>
        Weight
    }

    /// <summary>
    /// Type of creation/deletion event  	
    /// </summary>
    public enum NeedChangeAction
    {
        /// <summary>
        /// Add new item event. 
        /// </summary>
        Add,

        /// <summary>
        /// Remove item event.
        /// </summary>
        Remove,

        /// <summary>
        /// Insert new item event.
        /// </summary>
        Insert,

        /// <summary>
        /// Swap existing items event.
        /// </summary>
        Swap
    }
}
