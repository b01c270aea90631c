/*
 * Supplies an alternate set of spreadsheet brushes built around one accent color.
 * GetDefaultResource overrides the base defaults in three ways. One group of ids gets a plain
 * accent brush. A second group gets a brush made by blending the accent with a fixed ARGB color.
 * Any other id falls back to the base provider. AccentColor lets callers replace the accent, and a
 * real change calls InvalidateResources.
 */
using System.Windows.Media;
using Core = Infragistics.Controls.Grids.Core;

namespace Infragistics.Controls.Grids.Primitives
{
    /// <summary>
    /// A provider of resources for <see cref="XamSpreadsheet"/>.
    /// </summary>
    public class Office2013SpreadsheetResourceProvider : SpreadsheetResourceProvider
    {
        /// <summary>
        /// Accent used by every id GetDefaultResource handles here; its alpha of 255 makes it fully
        /// opaque.
        /// </summary>
        private System.Windows.Media.Color _accentColor = System.Windows.Media.Color.FromArgb(255, 33, 115, 70);

        /// <summary>
        /// Instantiates new instance of <see cref="Office2013SpreadsheetResourceProvider"/>
        /// </summary>
        public Office2013SpreadsheetResourceProvider() : base()
        { }

        internal override object GetDefaultResource(SpreadsheetResourceId id)
        {
            // c stays null for ids that need no blend, and that null is what routes them to the
            // base default at the end.
            System.Windows.Media.Color? c = null;
            // Darken is the blend mode for every blended id except the two hot-track borders,
            // which switch it to AlphaBlend.
            var ct = Infragistics.ColorBlendMode.Darken;
            switch (id)
            {
                case SpreadsheetResourceId.RowHeaderSelectedBackground:
                case SpreadsheetResourceId.ColumnHeaderSelectedBackground:
                    c = System.Windows.Media.Color.FromArgb(204, 255, 255, 255);
                    break;
                case SpreadsheetResourceId.CellSelectionDragBorder:
                case SpreadsheetResourceId.CellSelectionDragBorderInHeader:
                case SpreadsheetResourceId.CellSelectionHandleFill:
                case SpreadsheetResourceId.SelectAllTriangleSelectedFill:
                case SpreadsheetResourceId.RowHeaderSelectedForeground:
                case SpreadsheetResourceId.RowHeaderWithSelectedCellsForeground:
                case SpreadsheetResourceId.RowHeaderHotTrackSelectedForeground:
                case SpreadsheetResourceId.ColumnHeaderSelectedForeground:
                case SpreadsheetResourceId.ColumnHeaderWithSelectedCellsForeground:
                case SpreadsheetResourceId.ColumnHeaderHotTrackSelectedForeground:
                case SpreadsheetResourceId.MultiSelectActiveCellBorder:
                case SpreadsheetResourceId.TabItemActiveForeground:
                case SpreadsheetResourceId.SelectedTabHighlight:
                    // These ids use the accent unchanged and return at once, skipping the blend
                    // below.
                    return Core.SpreadsheetUtilities.CreateBrush(this._accentColor);
                case SpreadsheetResourceId.RowHeaderHotTrackBorder:
                case SpreadsheetResourceId.ColumnHeaderHotTrackBorder:
                    // Example: RowHeaderHotTrackBorder yields ColorUtilities.Blend(accent, ARGB
                    // 214/184/184/184, AlphaBlend), while TabScrollButtonForeground keeps Darken
                    // and blends with ARGB 128/34/34/34.
                    ct = Infragistics.ColorBlendMode.AlphaBlend;
                    c = System.Windows.Media.Color.FromArgb(214, 184, 184, 184);
                    break;
                case SpreadsheetResourceId.RowHeaderHotTrackBackground:
                case SpreadsheetResourceId.ColumnHeaderHotTrackBackground:
                    c = System.Windows.Media.Color.FromArgb(179, 255, 255, 255);
                    break;
                case SpreadsheetResourceId.AddSheetButtonHotTrackForeground:
                case SpreadsheetResourceId.TabScrollButtonHotTrackForeground:
                    c = System.Windows.Media.Color.FromArgb(48, 255, 255, 255);
                    break;
                case SpreadsheetResourceId.TabScrollButtonForeground:
                    c = System.Windows.Media.Color.FromArgb(128, 34, 34, 34);
                    break;
            }

            // Only ids that set c reach the blend; an id such as CellSelectionFill leaves c null
            // and is answered by the base switch.
            if (c != null)
                return Core.SpreadsheetUtilities.CreateBrush(Infragistics.ColorUtilities.Blend(this._accentColor, c.Value, ct));

            return base.GetDefaultResource(id);
        }

        /// <summary>
        /// Returns or sets a color use to color the spreadsheet UI.
        /// </summary>
        /// <remarks>
        /// If this property is not set, default color is used which is aligned with Office 2016 style and
        /// corresponds to its default color scheme. Use this property to get color scheme similar to Office 2013 style.
        /// </remarks>
        public System.Windows.Media.Color AccentColor
        {
            get { return this._accentColor; }
            set
            {
                // Equal values are skipped so no needless invalidation happens. The base
                // GetResource caches computed defaults in _defaults, and that cache is cleared
                // only when OnPropertyChanged receives "Item[]".
                if (value != this._accentColor)
                {
                    this._accentColor = value;
                    this.InvalidateResources();
                }
            }
        }
    }
}
