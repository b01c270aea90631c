/*
 * Describes a column inside a row: a link back to the row, its content items, an optional style
 * and an integer width, plus resolved display values.
 */
using System.Collections.Generic;
using System.Text.Json;
using Tortenix.Xperios.Client;

namespace Tortenix.Xperios.Client.TortenixImpressions
{
    public interface IColumnViewModel : IElementViewModel
    {
        IRowViewModel ParentRowViewModel { get; set; }
            
        /// <summary>
        /// Order matters here: TextAreaViewModel.ResolvedTop places each item below the items
        /// listed before it.
        /// </summary>
        List<IContentViewModel> ContentList { get; set; }
            
        IColumnStyle ColumnStyle { get; set; }

        /// <summary>
        /// Integer width that RowViewModel splits when adding columns and resets when evening them.
        /// </summary>
        int Width { get; set; }

        #region Resolved Properties

        IColumnStyle ResolvedColumnStyle { get; }
        string ResolvedBorderColour { get; }
        string ResolvedBackColour { get; }
        string ResolvedMargin { get; }
        string ResolvedPadding { get; }
        int ResolvedBorderThickness { get; }
        LayoutEnum ResolvedLayout { get; }
            
        int MinColumnWidth { get; }

        #endregion

        #region Serialising Properties

        decimal WidthPercentage { get; }

        #endregion
    }
}
