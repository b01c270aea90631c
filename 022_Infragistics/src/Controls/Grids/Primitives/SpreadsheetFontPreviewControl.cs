/*
 * Sets up a spreadsheet control as a borderless, non-focusable preview of cell A1 for
 * SpreadsheetFontControl, which writes the font settings into that cell. Headers, gridlines,
 * scroll bars, the tab bar, the formula bar and selection visuals are all hidden. Row 0 and column
 * 0 track the control's size, so the centered cell fills it. There are no dependency properties;
 * all content arrives through the workbook.
 */
using Infragistics.Controls.Grids.Core;
using Infragistics.Controls.Grids.Core.Layouts;
using System;
using System.Windows;
using System.Windows.Media;


namespace Infragistics.Controls.Grids.Primitives
{
    /// <summary>
    /// A XamSpreadsheet that displays a preview for a spreadsheet font.
    /// </summary>
    public class SpreadsheetFontPreviewControl : XamSpreadsheet
    {
        static SpreadsheetFontPreviewControl()
        {
            // The empty focus style and Focusable=false keep the preview out of keyboard focus and
            // hide any focus rectangle.
            FocusVisualStyleProperty.OverrideMetadata(
                typeof(SpreadsheetFontPreviewControl),
                new FrameworkPropertyMetadata(SpreadsheetUtilities.CreateEmptyStyle()));
            FocusableProperty.OverrideMetadata(
                typeof(SpreadsheetFontPreviewControl),
                new FrameworkPropertyMetadata(false));
        }

        /// <summary>
        /// Initializes a new instance of the <see cref="SpreadsheetFontPreviewControl"/> class.
        /// </summary>
        public SpreadsheetFontPreviewControl()
        {
            this.IsFormulaBarVisible = false;
            this.Workbook.WindowOptions.TabBarVisible = false;
            this.Workbook.WindowOptions.ScrollBars = ScrollBars.None;
            // Later size updates and the font control both use this first worksheet, so the
            // workbook must already contain one.
            Documents.Excel.Worksheet selectedWorksheet = this.Workbook.Worksheets[0];
            selectedWorksheet.Rows[0].Cells[0].CellFormat.VerticalAlignment = Documents.Excel.VerticalCellAlignment.Center;
            // The text is centered both ways, so glyphs of any size stay in the middle of the
            // preview.
            selectedWorksheet.Rows[0].Cells[0].CellFormat.Alignment = Documents.Excel.HorizontalCellAlignment.Center;

            #pragma warning disable CS0618 // Type or member is obsolete
                        selectedWorksheet.DisplayOptions.ShowRowAndColumnHeaders = false;
            #pragma warning restore CS0618 // Type or member is obsolete

            #pragma warning disable CS0618 // Type or member is obsolete
                        selectedWorksheet.DisplayOptions.ShowGridlines = false;
            #pragma warning restore CS0618 // Type or member is obsolete

            //GOAL: hide selection rectangle

            ResourceDictionary resourceOverrides = new ResourceDictionary();
            SolidColorBrush transparentSolidColorBrush = Brushes.Transparent;
            resourceOverrides[SpreadsheetResourceId.CellSelectionHandleBorder.ToString()] = transparentSolidColorBrush;
            resourceOverrides[SpreadsheetResourceId.CellSelectionInnerBorder.ToString()] = transparentSolidColorBrush;
            resourceOverrides[SpreadsheetResourceId.CellSelectionOuterBorder.ToString()] = transparentSolidColorBrush;
            resourceOverrides[SpreadsheetResourceId.CellSelectionHandleFill.ToString()] = transparentSolidColorBrush;
            resourceOverrides[SpreadsheetResourceId.CellSelectionFill.ToString()] = transparentSolidColorBrush;
            resourceOverrides[SpreadsheetResourceId.CellSelectionDragBorder.ToString()] = transparentSolidColorBrush;

            this.ResourceProviderResolved.ResourceOverrides = resourceOverrides;

            SizeChanged += (s, a) =>
            {
                // Unlike the cell format preview, each dimension first goes through
                // Utilities.ConvertFromLogicalPixels to an int pixel count before being applied.
                int width = Utilities.ConvertFromLogicalPixels(a.NewSize.Width);
                int height = Utilities.ConvertFromLogicalPixels(a.NewSize.Height);
                // Row height is stored in twips, so the converted height is turned into twips and
                // truncated to int, while column width takes pixels directly.
                selectedWorksheet.Rows[0].Height = (int)Workbook.ConvertPixelsToTwips(Workbook, height, true);
                selectedWorksheet.Columns[0].SetWidth(width, Documents.Excel.WorksheetColumnWidthUnit.Pixels);
            };

            // A default Thickness is zero on every side, so no border is drawn;
            // SpreadsheetFontControl also sets this on the instance it hosts.
            this.BorderThickness = new Thickness();
        }
    }
}
