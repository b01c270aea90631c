/*
 * Turns a cell fill description into a WPF brush for painting a cell's background. No fill gives
 * null, a solid fill gives a plain brush of the background colour, and each supported pattern
 * gives a tiled DrawingBrush. A tiled brush is built from one small tile made of 1×1-unit cells,
 * each painted with either the pattern colour or the background colour. Both colours come from the
 * fill's colour infos through GetResolvedColor and are turned into brushes by CreateBrush. The
 * method keeps no state between calls, so every call returns new brush objects.
 */
using System.Windows;
using System.Windows.Controls;
using System.Windows.Media;
using System.Windows.Markup;
using Infragistics.Documents.Excel;
using System.Diagnostics.CodeAnalysis;
using Infragistics.Controls.Grids.Primitives;
using System.Security;
using System.Windows.Automation.Peers;
using System.Windows.Automation.Provider;
using Infragistics.Controls.Grids.Automation;
using Infragistics.Controls.Editors.Primitives;
using Infragistics.Controls.Editors;
using System.Windows.Controls.Primitives;
using Infragistics.Documents.Excel.ConditionalFormatting;
using Infragistics.Controls.Grids.Serialization;


namespace Infragistics.Controls.Grids.Core
{
    #region SpreadsheetUtilities
    internal static partial class SpreadsheetUtilities
    {
        #region CreatePatternBrush
        /// <summary>
        /// Picks the result in three steps: the None and Solid styles return early, each listed
        /// pattern style sets a tile size and fills it with non-overlapping rectangles, and any
        /// other style returns null. Rectangle coordinates are in device-independent units because
        /// ViewportUnits is Absolute and Stretch is None, so one tile cell is one unit on screen at
        /// any cell size. Callers must be ready for null as well as for a brush.
        /// </summary>
        internal static Brush CreatePatternBrush(CellFillPattern fill)
        {
            // The background brush is built before the style checks because the Solid case returns
            // it directly and every pattern case uses it for its gaps. It is also built when the
            // style is None, even though that result is then thrown away.
            Brush backgroundBrush = CreateBrush(fill.BackgroundColorInfo.GetResolvedColor());
            // No pattern means no brush, not a transparent brush, so callers must handle null
            // here.
            if (fill.PatternStyle == FillPatternStyle.None)
                return null;

            // A solid fill uses only the background colour. The pattern colour is never read on
            // this path.
            if (fill.PatternStyle == FillPatternStyle.Solid)
                return backgroundBrush;

            // The pattern colour is resolved only once the fill is known to be a real pattern, and
            // only pattern tiles use it.
            Brush foregroundBrush = CreateBrush(fill.PatternColorInfo.GetResolvedColor());

            // The DrawingGroup collects the rectangles of one tile. It is attached to the brush
            // only after the switch, so the default branch returns before any drawing is used.
            DrawingBrush drawingBrush = new DrawingBrush();
            DrawingGroup dg = new DrawingGroup();

            // Left/Top alignment anchors the drawing at the viewport origin. Every case below
            // paints every cell of its tile, so the drawing's bounds match the viewport and
            // alignment never moves or trims the tile.
            drawingBrush.AlignmentX = AlignmentX.Left;
            drawingBrush.AlignmentY = AlignmentY.Top;
            // Tiling repeats the single tile across the whole painted area. Without it only one
            // small tile would be drawn in the corner.
            drawingBrush.TileMode = TileMode.Tile;
            // Stretch.None keeps each rectangle at its unit size instead of scaling the tile to
            // fit the viewport.
            drawingBrush.Stretch = Stretch.None;
            // With absolute units the Viewport rectangles below are sizes in device-independent
            // units, not fractions of the painted element, so the pattern's density does not
            // change with cell size.
            drawingBrush.ViewportUnits = BrushMappingMode.Absolute;

            // Each case sets Viewport to the tile size and then adds rectangles that exactly cover
            // the tile without overlapping. If a change leaves a cell uncovered, that cell shows
            // through as transparent, and if two rectangles overlap, the later one wins.
            switch (fill.PatternStyle)
            {
                // A 4×2 tile where 6 of the 8 cells are pattern colour: row 0 is pattern for x 0–2
                // and background at x 3; row 1 is pattern at x 0, background at x 1, and pattern
                // for x 2–3.
                case FillPatternStyle.Gray75percent:
                    // The tile is 4 units wide and 2 units tall. The rectangles below must stay
                    // inside this rectangle.
                    drawingBrush.Viewport = new Rect(0, 0, 4, 2);

                    dg.Children.Add(new GeometryDrawing(
                      foregroundBrush,
                      null,
                      new RectangleGeometry(new Rect(0, 0, 3, 1))
                    ));
                    dg.Children.Add(new GeometryDrawing(
                      backgroundBrush,
                      null,
                      new RectangleGeometry(new Rect(3, 0, 1, 1))
                    ));
                    // Row 1 starts here. Its background cell sits at x 1 while row 0's sits at x
                    // 3, so the background dots are staggered by two columns from row to row
                    // instead of lining up in a column.
                    dg.Children.Add(new GeometryDrawing(
                      foregroundBrush,
                      null,
                      new RectangleGeometry(new Rect(0, 1, 1, 1))
                    ));
                    dg.Children.Add(new GeometryDrawing(
                      backgroundBrush,
                      null,
                      new RectangleGeometry(new Rect(1, 1, 1, 1))
                    ));
                    dg.Children.Add(new GeometryDrawing(
                      foregroundBrush,
                      null,
                      new RectangleGeometry(new Rect(2, 1, 2, 1))
                    ));
                    break;

                // A 2×2 checkerboard: pattern colour at (0,0) and (1,1), background at (1,0) and
                // (0,1), so 2 of 4 cells are pattern colour.
                case FillPatternStyle.Gray50percent:
                    // A 2×2 tile is the smallest that gives an alternating checkerboard when
                    // repeated in both directions.
                    drawingBrush.Viewport = new Rect(0, 0, 2, 2);

                    dg.Children.Add(new GeometryDrawing(
                      foregroundBrush,
                      null,
                      new RectangleGeometry(new Rect(0, 0, 1, 1))
                    ));
                    dg.Children.Add(new GeometryDrawing(
                      backgroundBrush,
                      null,
                      new RectangleGeometry(new Rect(1, 0, 1, 1))
                    ));
                    dg.Children.Add(new GeometryDrawing(
                      backgroundBrush,
                      null,
                      new RectangleGeometry(new Rect(0, 1, 1, 1))
                    ));
                    dg.Children.Add(new GeometryDrawing(
                      foregroundBrush,
                      null,
                      new RectangleGeometry(new Rect(1, 1, 1, 1))
                    ));
                    break;
                // A 4×2 tile with only 2 of 8 cells in pattern colour: (0,0) and (2,1). Everything
                // else is background.
                case FillPatternStyle.Gray25percent:
                    // Same tile size as the 75% case, with the roles of the colours largely
                    // swapped: the pattern cells sit two columns apart on alternate rows.
                    drawingBrush.Viewport = new Rect(0, 0, 4, 2);

                    dg.Children.Add(new GeometryDrawing(
                      foregroundBrush,
                      null,
                      new RectangleGeometry(new Rect(0, 0, 1, 1))
                    ));
                    dg.Children.Add(new GeometryDrawing(
                      backgroundBrush,
                      null,
                      new RectangleGeometry(new Rect(1, 0, 3, 1))
                    ));
                    dg.Children.Add(new GeometryDrawing(
                      backgroundBrush,
                      null,
                      new RectangleGeometry(new Rect(0, 1, 2, 1))
                    ));
                    dg.Children.Add(new GeometryDrawing(
                      foregroundBrush,
                      null,
                      new RectangleGeometry(new Rect(2, 1, 1, 1))
                    ));
                    dg.Children.Add(new GeometryDrawing(
                      backgroundBrush,
                      null,
                      new RectangleGeometry(new Rect(3, 1, 1, 1))
                    ));
                    break;

                // A 4×4 tile with 2 of 16 cells in pattern colour, at (0,0) and (2,2). Rows 1 and
                // 3 are entirely background.
                case FillPatternStyle.Gray12percent:
                    // The tile grows to 4×4 so that the two pattern dots per tile give a lower
                    // density than the 4×2 tile above.
                    drawingBrush.Viewport = new Rect(0, 0, 4, 4);

                    dg.Children.Add(new GeometryDrawing(
                      foregroundBrush,
                      null,
                      new RectangleGeometry(new Rect(0, 0, 1, 1))
                    ));
                    dg.Children.Add(new GeometryDrawing(
                      backgroundBrush,
                      null,
                      new RectangleGeometry(new Rect(1, 0, 3, 1))
                    ));
                    dg.Children.Add(new GeometryDrawing(
                      backgroundBrush,
                      null,
                      new RectangleGeometry(new Rect(0, 1, 4, 1))
                    ));
                    dg.Children.Add(new GeometryDrawing(
                      backgroundBrush,
                      null,
                      new RectangleGeometry(new Rect(0, 2, 2, 1))
                    ));
                    dg.Children.Add(new GeometryDrawing(
                      foregroundBrush,
                      null,
                      new RectangleGeometry(new Rect(2, 2, 1, 1))
                    ));
                    dg.Children.Add(new GeometryDrawing(
                      backgroundBrush,
                      null,
                      new RectangleGeometry(new Rect(3, 2, 1, 1))
                    ));
                    dg.Children.Add(new GeometryDrawing(
                      backgroundBrush,
                      null,
                      new RectangleGeometry(new Rect(0, 3, 4, 1))
                    ));
                    break;

                // An 8×4 tile with 2 of 32 cells in pattern colour, at (0,0) and (4,2). Rows 1 and
                // 3 are full background strips 8 units wide.
                case FillPatternStyle.Gray6percent:
                    // This is the only tile 8 units wide. Doubling the width of the 4×4 layout
                    // halves the density again while keeping the dots staggered.
                    drawingBrush.Viewport = new Rect(0, 0, 8, 4);

                    dg.Children.Add(new GeometryDrawing(
                      foregroundBrush,
                      null,
                      new RectangleGeometry(new Rect(0, 0, 1, 1))
                    ));
                    dg.Children.Add(new GeometryDrawing(
                      backgroundBrush,
                      null,
                      new RectangleGeometry(new Rect(1, 0, 7, 1))
                    ));
                    dg.Children.Add(new GeometryDrawing(
                      backgroundBrush,
                      null,
                      new RectangleGeometry(new Rect(0, 1, 8, 1))
                    ));
                    dg.Children.Add(new GeometryDrawing(
                      backgroundBrush,
                      null,
                      new RectangleGeometry(new Rect(0, 2, 4, 1))
                    ));
                    dg.Children.Add(new GeometryDrawing(
                      foregroundBrush,
                      null,
                      new RectangleGeometry(new Rect(4, 2, 1, 1))
                    ));
                    dg.Children.Add(new GeometryDrawing(
                      backgroundBrush,
                      null,
                      new RectangleGeometry(new Rect(5, 2, 3, 1))
                    ));
                    dg.Children.Add(new GeometryDrawing(
                      backgroundBrush,
                      null,
                      new RectangleGeometry(new Rect(0, 3, 8, 1))
                    ));
                    break;

                // A 4×1 tile with background at x 0, pattern at x 1–2 and background at x 3. When
                // repeated horizontally this gives 2-unit-wide pattern columns every 4 units.
                // Height 1 is enough because every row is the same.
                case FillPatternStyle.VerticalStripe:
                    drawingBrush.Viewport = new Rect(0, 0, 4, 1);

                    dg.Children.Add(new GeometryDrawing(
                      backgroundBrush,
                      null,
                      new RectangleGeometry(new Rect(0, 0, 1, 1))
                    ));
                    dg.Children.Add(new GeometryDrawing(
                      foregroundBrush,
                      null,
                      new RectangleGeometry(new Rect(1, 0, 2, 1))
                    ));
                    dg.Children.Add(new GeometryDrawing(
                      backgroundBrush,
                      null,
                      new RectangleGeometry(new Rect(3, 0, 1, 1))
                    ));
                    break;

                case FillPatternStyle.HorizontalStripe:
                    // A 1×4 tile with pattern at rows 0 and 3 and background at rows 1–2. When
                    // repeated vertically, row 3 of one tile meets row 0 of the next, so the
                    // pattern bands are 2 units tall every 4 units, just as in the vertical
                    // stripe.
                    drawingBrush.Viewport = new Rect(0, 0, 1, 4);

                    dg.Children.Add(new GeometryDrawing(
                      foregroundBrush,
                      null,
                      new RectangleGeometry(new Rect(0, 0, 1, 1))
                    ));
                    dg.Children.Add(new GeometryDrawing(
                      backgroundBrush,
                      null,
                      new RectangleGeometry(new Rect(0, 1, 1, 2))
                    ));
                    dg.Children.Add(new GeometryDrawing(
                      foregroundBrush,
                      null,
                      new RectangleGeometry(new Rect(0, 3, 1, 1))
                    ));
                    break;

                // Each row has a 2-unit pattern run that moves one column right per row, wrapping
                // around the tile edge: x 2–3, then x 3 and 0, then x 0–1, then x 1–2. Tiled, this
                // forms stripes running from top-left to bottom-right.
                case FillPatternStyle.ReverseDiagonalStripe:
                    // A 4×4 tile is needed because the run takes four rows to shift through all
                    // four columns and return to its start.
                    drawingBrush.Viewport = new Rect(0, 0, 4, 4);

                    dg.Children.Add(new GeometryDrawing(
                      backgroundBrush,
                      null,
                      new RectangleGeometry(new Rect(0, 0, 2, 1))
                    ));
                    dg.Children.Add(new GeometryDrawing(
                      foregroundBrush,
                      null,
                      new RectangleGeometry(new Rect(2, 0, 2, 1))
                    ));
                    dg.Children.Add(new GeometryDrawing(
                      foregroundBrush,
                      null,
                      new RectangleGeometry(new Rect(0, 1, 1, 1))
                    ));
                    dg.Children.Add(new GeometryDrawing(
                      backgroundBrush,
                      null,
                      new RectangleGeometry(new Rect(1, 1, 2, 1))
                    ));
                    dg.Children.Add(new GeometryDrawing(
                      foregroundBrush,
                      null,
                      new RectangleGeometry(new Rect(3, 1, 1, 1))
                    ));
                    dg.Children.Add(new GeometryDrawing(
                      foregroundBrush,
                      null,
                      new RectangleGeometry(new Rect(0, 2, 2, 1))
                    ));
                    dg.Children.Add(new GeometryDrawing(
                      backgroundBrush,
                      null,
                      new RectangleGeometry(new Rect(2, 2, 2, 1))
                    ));
                    dg.Children.Add(new GeometryDrawing(
                      backgroundBrush,
                      null,
                      new RectangleGeometry(new Rect(0, 3, 1, 1))
                    ));
                    dg.Children.Add(new GeometryDrawing(
                      foregroundBrush,
                      null,
                      new RectangleGeometry(new Rect(1, 3, 2, 1))
                    ));
                    dg.Children.Add(new GeometryDrawing(
                      backgroundBrush,
                      null,
                      new RectangleGeometry(new Rect(3, 3, 1, 1))
                    ));
                    break;

                // The mirror of the stripe above: the 2-unit pattern run moves one column left per
                // row (x 2–3, x 1–2, x 0–1, then x 3 and 0 wrapping), so tiled stripes run from
                // top-right to bottom-left.
                case FillPatternStyle.DiagonalStripe:
                    drawingBrush.Viewport = new Rect(0, 0, 4, 4);

                    dg.Children.Add(new GeometryDrawing(
                      backgroundBrush,
                      null,
                      new RectangleGeometry(new Rect(0, 0, 2, 1))
                    ));
                    dg.Children.Add(new GeometryDrawing(
                      foregroundBrush,
                      null,
                      new RectangleGeometry(new Rect(2, 0, 2, 1))
                    ));
                    dg.Children.Add(new GeometryDrawing(
                      backgroundBrush,
                      null,
                      new RectangleGeometry(new Rect(0, 1, 1, 1))
                    ));
                    dg.Children.Add(new GeometryDrawing(
                      foregroundBrush,
                      null,
                      new RectangleGeometry(new Rect(1, 1, 2, 1))
                    ));
                    dg.Children.Add(new GeometryDrawing(
                      backgroundBrush,
                      null,
                      new RectangleGeometry(new Rect(3, 1, 1, 1))
                    ));
                    dg.Children.Add(new GeometryDrawing(
                      foregroundBrush,
                      null,
                      new RectangleGeometry(new Rect(0, 2, 2, 1))
                    ));
                    dg.Children.Add(new GeometryDrawing(
                      backgroundBrush,
                      null,
                      new RectangleGeometry(new Rect(2, 2, 2, 1))
                    ));
                    dg.Children.Add(new GeometryDrawing(
                      foregroundBrush,
                      null,
                      new RectangleGeometry(new Rect(0, 3, 1, 1))
                    ));
                    dg.Children.Add(new GeometryDrawing(
                      backgroundBrush,
                      null,
                      new RectangleGeometry(new Rect(1, 3, 2, 1))
                    ));
                    dg.Children.Add(new GeometryDrawing(
                      foregroundBrush,
                      null,
                      new RectangleGeometry(new Rect(3, 3, 1, 1))
                    ));
                    break;

                // Rows 0–1 are pattern at x 2–3 and rows 2–3 are pattern at x 0–1. This makes a
                // checkerboard of 2×2 blocks with 8 of 16 cells in pattern colour.
                case FillPatternStyle.DiagonalCrosshatch:
                    drawingBrush.Viewport = new Rect(0, 0, 4, 4);

                    dg.Children.Add(new GeometryDrawing(
                      backgroundBrush,
                      null,
                      new RectangleGeometry(new Rect(0, 0, 2, 1))
                    ));
                    dg.Children.Add(new GeometryDrawing(
                      foregroundBrush,
                      null,
                      new RectangleGeometry(new Rect(2, 0, 2, 1))
                    ));
                    dg.Children.Add(new GeometryDrawing(
                      backgroundBrush,
                      null,
                      new RectangleGeometry(new Rect(0, 1, 2, 1))
                    ));
                    dg.Children.Add(new GeometryDrawing(
                      foregroundBrush,
                      null,
                      new RectangleGeometry(new Rect(2, 1, 2, 1))
                    ));
                    dg.Children.Add(new GeometryDrawing(
                      foregroundBrush,
                      null,
                      new RectangleGeometry(new Rect(0, 2, 2, 1))
                    ));
                    dg.Children.Add(new GeometryDrawing(
                      backgroundBrush,
                      null,
                      new RectangleGeometry(new Rect(2, 2, 2, 1))
                    ));
                    dg.Children.Add(new GeometryDrawing(
                      foregroundBrush,
                      null,
                      new RectangleGeometry(new Rect(0, 3, 2, 1))
                    ));
                    dg.Children.Add(new GeometryDrawing(
                      backgroundBrush,
                      null,
                      new RectangleGeometry(new Rect(2, 3, 2, 1))
                    ));
                    break;

                // Like the crosshatch above, but rows 1 and 3 are fully pattern colour. Only the
                // 2×2-cell background gaps at x 0–1 in row 0 and x 2–3 in row 2 remain, so 12 of
                // 16 cells are pattern colour.
                case FillPatternStyle.ThickDiagonalCrosshatch:
                    drawingBrush.Viewport = new Rect(0, 0, 4, 4);

                    dg.Children.Add(new GeometryDrawing(
                      backgroundBrush,
                      null,
                      new RectangleGeometry(new Rect(0, 0, 2, 1))
                    ));
                    dg.Children.Add(new GeometryDrawing(
                      foregroundBrush,
                      null,
                      new RectangleGeometry(new Rect(2, 0, 2, 1))
                    ));
                    dg.Children.Add(new GeometryDrawing(
                      foregroundBrush,
                      null,
                      new RectangleGeometry(new Rect(0, 1, 4, 1))
                    ));
                    dg.Children.Add(new GeometryDrawing(
                      foregroundBrush,
                      null,
                      new RectangleGeometry(new Rect(0, 2, 2, 1))
                    ));
                    dg.Children.Add(new GeometryDrawing(
                      backgroundBrush,
                      null,
                      new RectangleGeometry(new Rect(2, 2, 2, 1))
                    ));
                    dg.Children.Add(new GeometryDrawing(
                      foregroundBrush,
                      null,
                      new RectangleGeometry(new Rect(0, 3, 4, 1))
                    ));
                    break;

                // A 1×4 tile with rows 0–2 background and row 3 pattern: a 1-unit line every 4
                // rows, half the thickness of the 2-unit horizontal stripe.
                case FillPatternStyle.ThinHorizontalStripe:
                    drawingBrush.Viewport = new Rect(0, 0, 1, 4);

                    dg.Children.Add(new GeometryDrawing(
                      backgroundBrush,
                      null,
                      new RectangleGeometry(new Rect(0, 0, 1, 3))
                    ));
                    dg.Children.Add(new GeometryDrawing(
                      foregroundBrush,
                      null,
                      new RectangleGeometry(new Rect(0, 3, 1, 1))
                    ));

                    break;

                // A 4×1 tile with only x 1 in pattern colour: a 1-unit column every 4 units, the
                // thin counterpart of the 2-unit vertical stripe.
                case FillPatternStyle.ThinVerticalStripe:
                    drawingBrush.Viewport = new Rect(0, 0, 4, 1);

                    dg.Children.Add(new GeometryDrawing(
                      backgroundBrush,
                      null,
                      new RectangleGeometry(new Rect(0, 0, 1, 1))
                    ));
                    dg.Children.Add(new GeometryDrawing(
                      foregroundBrush,
                      null,
                      new RectangleGeometry(new Rect(1, 0, 1, 1))
                    ));
                    dg.Children.Add(new GeometryDrawing(
                      backgroundBrush,
                      null,
                      new RectangleGeometry(new Rect(2, 0, 2, 1))
                    ));
                    break;

                // A single pattern cell per row that moves one column right per row with
                // wrap-around: x 2, x 3, x 0, x 1. Tiled, this gives 1-unit lines running from
                // top-left to bottom-right.
                case FillPatternStyle.ThinReverseDiagonalStripe:
                    drawingBrush.Viewport = new Rect(0, 0, 4, 4);

                    dg.Children.Add(new GeometryDrawing(
                      backgroundBrush,
                      null,
                      new RectangleGeometry(new Rect(0, 0, 2, 1))
                    ));
                    dg.Children.Add(new GeometryDrawing(
                      foregroundBrush,
                      null,
                      new RectangleGeometry(new Rect(2, 0, 1, 1))
                    ));
                    dg.Children.Add(new GeometryDrawing(
                      backgroundBrush,
                      null,
                      new RectangleGeometry(new Rect(3, 0, 1, 1))
                    ));
                    dg.Children.Add(new GeometryDrawing(
                      backgroundBrush,
                      null,
                      new RectangleGeometry(new Rect(0, 1, 3, 1))
                    ));
                    dg.Children.Add(new GeometryDrawing(
                      foregroundBrush,
                      null,
                      new RectangleGeometry(new Rect(3, 1, 1, 1))
                    ));
                    dg.Children.Add(new GeometryDrawing(
                      foregroundBrush,
                      null,
                      new RectangleGeometry(new Rect(0, 2, 1, 1))
                    ));
                    dg.Children.Add(new GeometryDrawing(
                      backgroundBrush,
                      null,
                      new RectangleGeometry(new Rect(1, 2, 3, 1))
                    ));
                    dg.Children.Add(new GeometryDrawing(
                      backgroundBrush,
                      null,
                      new RectangleGeometry(new Rect(0, 3, 1, 1))
                    ));
                    dg.Children.Add(new GeometryDrawing(
                      foregroundBrush,
                      null,
                      new RectangleGeometry(new Rect(1, 3, 1, 1))
                    ));
                    dg.Children.Add(new GeometryDrawing(
                      backgroundBrush,
                      null,
                      new RectangleGeometry(new Rect(2, 3, 2, 1))
                    ));
                    break;

                // The mirror of the thin stripe above: the single pattern cell moves one column
                // left per row (x 3, x 2, x 1, x 0), so the tiled lines run from top-right to
                // bottom-left.
                case FillPatternStyle.ThinDiagonalStripe:
                    drawingBrush.Viewport = new Rect(0, 0, 4, 4);

                    dg.Children.Add(new GeometryDrawing(
                      backgroundBrush,
                      null,
                      new RectangleGeometry(new Rect(0, 0, 3, 1))
                    ));
                    dg.Children.Add(new GeometryDrawing(
                      foregroundBrush,
                      null,
                      new RectangleGeometry(new Rect(3, 0, 1, 1))
                    ));
                    dg.Children.Add(new GeometryDrawing(
                      backgroundBrush,
                      null,
                      new RectangleGeometry(new Rect(0, 1, 2, 1))
                    ));
                    dg.Children.Add(new GeometryDrawing(
                      foregroundBrush,
                      null,
                      new RectangleGeometry(new Rect(2, 1, 1, 1))
                    ));
                    dg.Children.Add(new GeometryDrawing(
                      backgroundBrush,
                      null,
                      new RectangleGeometry(new Rect(3, 1, 1, 1))
                    ));
                    dg.Children.Add(new GeometryDrawing(
                      backgroundBrush,
                      null,
                      new RectangleGeometry(new Rect(0, 2, 1, 1))
                    ));
                    dg.Children.Add(new GeometryDrawing(
                      foregroundBrush,
                      null,
                      new RectangleGeometry(new Rect(1, 2, 1, 1))
                    ));
                    dg.Children.Add(new GeometryDrawing(
                      backgroundBrush,
                      null,
                      new RectangleGeometry(new Rect(2, 2, 2, 1))
                    ));
                    dg.Children.Add(new GeometryDrawing(
                      foregroundBrush,
                      null,
                      new RectangleGeometry(new Rect(0, 3, 1, 1))
                    ));
                    dg.Children.Add(new GeometryDrawing(
                      backgroundBrush,
                      null,
                      new RectangleGeometry(new Rect(1, 3, 3, 1))
                    ));
                    break;

                // Column x 1 is pattern in rows 0–2 and all of row 3 is pattern, giving a grid of
                // 1-unit lines with one vertical and one horizontal line per 4×4 tile; 7 of 16
                // cells are pattern colour.
                case FillPatternStyle.ThinHorizontalCrosshatch:
                    drawingBrush.Viewport = new Rect(0, 0, 4, 4);

                    dg.Children.Add(new GeometryDrawing(
                      backgroundBrush,
                      null,
                      new RectangleGeometry(new Rect(0, 0, 1, 1))
                    ));
                    dg.Children.Add(new GeometryDrawing(
                      foregroundBrush,
                      null,
                      new RectangleGeometry(new Rect(1, 0, 1, 1))
                    ));
                    dg.Children.Add(new GeometryDrawing(
                      backgroundBrush,
                      null,
                      new RectangleGeometry(new Rect(2, 0, 2, 1))
                    ));
                    dg.Children.Add(new GeometryDrawing(
                      backgroundBrush,
                      null,
                      new RectangleGeometry(new Rect(0, 1, 1, 1))
                    ));
                    dg.Children.Add(new GeometryDrawing(
                      foregroundBrush,
                      null,
                      new RectangleGeometry(new Rect(1, 1, 1, 1))
                    ));
                    dg.Children.Add(new GeometryDrawing(
                      backgroundBrush,
                      null,
                      new RectangleGeometry(new Rect(2, 1, 2, 1))
                    ));
                    dg.Children.Add(new GeometryDrawing(
                      backgroundBrush,
                      null,
                      new RectangleGeometry(new Rect(0, 2, 1, 1))
                    ));
                    dg.Children.Add(new GeometryDrawing(
                      foregroundBrush,
                      null,
                      new RectangleGeometry(new Rect(1, 2, 1, 1))
                    ));
                    dg.Children.Add(new GeometryDrawing(
                      backgroundBrush,
                      null,
                      new RectangleGeometry(new Rect(2, 2, 2, 1))
                    ));
                    dg.Children.Add(new GeometryDrawing(
                      foregroundBrush,
                      null,
                      new RectangleGeometry(new Rect(0, 3, 4, 1))
                    ));
                    break;

                // Rows 0 and 2 are pattern at x 0 and x 2, row 1 at x 3 and row 3 at x 1. The dots
                // of two diagonal directions cross in a lattice, with 6 of 16 cells in pattern
                // colour.
                case FillPatternStyle.ThinDiagonalCrosshatch:
                    drawingBrush.Viewport = new Rect(0, 0, 4, 4);

                    dg.Children.Add(new GeometryDrawing(
                      foregroundBrush,
                      null,
                      new RectangleGeometry(new Rect(0, 0, 1, 1))
                    ));
                    dg.Children.Add(new GeometryDrawing(
                      backgroundBrush,
                      null,
                      new RectangleGeometry(new Rect(1, 0, 1, 1))
                    ));
                    dg.Children.Add(new GeometryDrawing(
                      foregroundBrush,
                      null,
                      new RectangleGeometry(new Rect(2, 0, 1, 1))
                    ));
                    dg.Children.Add(new GeometryDrawing(
                      backgroundBrush,
                      null,
                      new RectangleGeometry(new Rect(3, 0, 1, 1))
                    ));
                    dg.Children.Add(new GeometryDrawing(
                      backgroundBrush,
                      null,
                      new RectangleGeometry(new Rect(0, 1, 3, 1))
                    ));
                    dg.Children.Add(new GeometryDrawing(
                      foregroundBrush,
                      null,
                      new RectangleGeometry(new Rect(3, 1, 1, 1))
                    ));
                    dg.Children.Add(new GeometryDrawing(
                      foregroundBrush,
                      null,
                      new RectangleGeometry(new Rect(0, 2, 1, 1))
                    ));
                    dg.Children.Add(new GeometryDrawing(
                      backgroundBrush,
                      null,
                      new RectangleGeometry(new Rect(1, 2, 1, 1))
                    ));
                    dg.Children.Add(new GeometryDrawing(
                      foregroundBrush,
                      null,
                      new RectangleGeometry(new Rect(2, 2, 1, 1))
                    ));
                    dg.Children.Add(new GeometryDrawing(
                      backgroundBrush,
                      null,
                      new RectangleGeometry(new Rect(3, 2, 1, 1))
                    ));
                    dg.Children.Add(new GeometryDrawing(
                      backgroundBrush,
                      null,
                      new RectangleGeometry(new Rect(0, 3, 1, 1))
                    ));
                    dg.Children.Add(new GeometryDrawing(
                      foregroundBrush,
                      null,
                      new RectangleGeometry(new Rect(1, 3, 1, 1))
                    ));
                    dg.Children.Add(new GeometryDrawing(
                      backgroundBrush,
                      null,
                      new RectangleGeometry(new Rect(2, 3, 2, 1))
                    ));
                    break;

                // Any style without a case, including values added to the enum later, gets no
                // brush instead of an empty tiled brush. This return also skips the Drawing
                // assignment below.
                default:
                    return null;
            }

            // The group is attached only after a case has filled it, so the brush always has a
            // complete tile.
            drawingBrush.Drawing = dg;

            // The brush returned here is new on each call and is not frozen in this method.
            return drawingBrush;
        }
        #endregion 
    }
    #endregion 
}
