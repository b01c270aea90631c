/*
 * Describes a row: its style, owning impression and ordered columns, with resolved colour,
 * spacing, stack and thickness values for display.
 */
using System.Collections.Generic;
using System.Text.Json;

namespace Tortenix.Xperios.Client.TortenixImpressions
{
    public interface IRowViewModel : IElementViewModel
    {
        IRowStyle RowStyle { get; set; }
        IImpressionViewModel ImpressionViewModel { get; set; }

        List<IColumnViewModel> Columns { get; set; }

        #region Resolved Properties
        IRowStyle ResolvedRowStyle { get; }
        string ResolvedBorderColour { get; }
        string ResolvedBackColour { get; }
        string ResolvedMargin { get; }
        string ResolvedPadding { get; }
        string ResolvedStack { get; }

        int ResolvedBorderThickness { get; }
        #endregion

        /// <summary>
        /// RowViewModel resets every column width so the widths sum to its fixed width, giving the
        /// last column any remainder.
        /// </summary>
        void EvenColumnWidths(); 
    }
}
