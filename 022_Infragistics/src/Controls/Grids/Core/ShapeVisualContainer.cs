using System;
using System.Collections.Generic;
using Infragistics.Controls.Primitives;
using System.Windows;
using System.Windows.Media;
using Infragistics.Documents.Excel;
using Infragistics.Controls.Grids.Primitives;
using System.Windows.Media.TextFormatting;

namespace Infragistics.Controls.Grids.Core
{
    /// <summary>
    /// Hosts shape visuals. Each child is tied to its SpreadsheetShape through an attached
    /// property, which decides where it is arranged and measured.
    /// </summary>
    internal class ShapeVisualContainer : Infragistics.Controls.Primitives.VisualContainer
    {
        #region Attached Properties

        #region SpreadsheetShape

        /// <summary>
        /// Identifies the <see cref="SpreadsheetShape"/> dependency property
        /// </summary>
        public static readonly DependencyProperty SpreadsheetShapeProperty = DependencyProperty.RegisterAttached("SpreadsheetShape",
            typeof(SpreadsheetShape), typeof(ShapeVisualContainer), new PropertyMetadata(null));

        /// <summary>
        /// Returns the value of the <see cref="SpreadsheetShape"/> attached property for the specified object.
        /// </summary>
        /// <param name="obj">DependencyObject from which the property value is read.</param>
        /// <returns>The SpreadsheetShape property value for the element.</returns>
        public static SpreadsheetShape GetSpreadsheetShape(DependencyObject obj)
        {
            return (SpreadsheetShape)obj.GetValue(ShapeVisualContainer.SpreadsheetShapeProperty);
        }

        /// <summary>
        /// Sets the value of the <see cref="SpreadsheetShape"/> attached property to the specified object
        /// </summary>
        /// <param name="obj"></param>
        /// <param name="value"></param>
        public static void SetSpreadsheetShape(DependencyObject obj, SpreadsheetShape value)
        {
            obj.SetValue(ShapeVisualContainer.SpreadsheetShapeProperty, value);
        }

        #endregion // SpreadsheetShape

        #endregion // Attached Properties

        protected override Size ArrangeOverride(Size finalSize)
        {
            int count = this.VisualChildrenCount;

            for (int i = 0; i < count; i++)
            {
                Visual v = this.GetVisualChild(i);
                SpreadsheetShape shape = GetSpreadsheetShape(v);

                if (shape != null)
                {
                    UIElement element = v as UIElement;

                    // for ui element based shapes like pictures 
                    if (element != null && shape != null)
                    {
                        if (!shape.Bounds.IsEmpty)
                            element.Arrange(shape.Bounds);
                    }

                    ShapeDrawingVisual dv = v as ShapeDrawingVisual;

                    // Drawn shapes are redrawn and positioned by ArrangeShape instead of by
                    // element arrange.
                    if (dv != null)
                        this.ArrangeShape(dv);
                }
            }

            return base.ArrangeOverride(finalSize);
        }

        protected override Size MeasureOverride(Size availableSize)
        {
            int count = this.VisualChildrenCount;

            for (int i = 0; i < count; i++)
            {
                Visual v = this.GetVisualChild(i);
                UIElement element = v as UIElement;

                if (element != null)
                {
                    SpreadsheetShape shape = GetSpreadsheetShape(element);

                    if (shape != null)
                    {
                        if (!shape.Bounds.IsEmpty)
                            element.Measure(shape.Bounds.Size);
                    }
                }
            }

            return base.MeasureOverride(availableSize);
        }

        // The shape generators may need a text formatter to compute the layout but calling to the pane owner
        // can cause us to create/preparerenderer/teardownrenderer/release a framework element so we should
        // calling from the owner and instead use a func provided by the owner.
        //
        internal Func<TextFormatter> GetFormatter { get; set; }

        /// <summary>
        /// Redraws only when the shape's DrawVersion differs from the version stored on the visual,
        /// then sets flip and rotation and moves the visual to the shape's bounds.
        /// </summary>
        private void ArrangeShape(ShapeDrawingVisual visual)
        {
            SpreadsheetShape ss = visual.Shape;
            Rect bounds = ss.Bounds;

            // Rotations that are multiples of 360 are treated as no rotation.
            bool hasTransforms = ss.FlipHorizontalResolved || ss.FlipVerticalResolved || ss.TotalRotation % 360 != 0;
            MatrixTransform mt = visual.Transform as MatrixTransform;

            if (ss.DrawVersion != visual.DrawVersion)
            {
                // Store the version of the ss that we last drew the visual with.
                //
                visual.DrawVersion = ss.DrawVersion;

                using (DrawingContext dc = visual.RenderOpen())
                {
                    // Drawing happens at the origin; position comes from Offset, so moving a shape
                    // needs no redraw.
                    DrawShape(ss, dc, new Rect(0, 0, bounds.Width, bounds.Height));
                }
            }

            if (hasTransforms)
            {
                // NOTE: what this does not account for is the rounding - e.g. the drawing is happening on a rect which
                // has been rounded to pixel boundaries. so the actual rotation point drawn is not accurate so when we do the
                // transform, the rotation/flip looks a bit oddball instead of appearing exactly where the shape is drawn.
                double cx = bounds.Width / 2, cy = bounds.Height / 2;

                if (mt == null)
                    visual.Transform = mt = new MatrixTransform();

                // NOTE: we have to do the matrix combinartions in the proper order since there are 2 things going on here
                //		 1) the arrangerect is bounds
                //		 2) the transform applies a translation
                //
                Matrix matrix = Matrix.Identity;
                // Flip is applied before rotation, both about the shape's centre. For a 100 by 50
                // shape the centre is 50, 25.
                matrix.ScaleAt(ss.FlipHorizontalResolved ? -1 : 1, ss.FlipVerticalResolved ? -1 : 1, cx, cy);
                matrix.RotateAt(ss.TotalRotation, cx, cy);

                mt.Matrix = matrix;
            }
            else if (mt != null)
                mt.Matrix = Matrix.Identity;

            // Offset is set on every arrange, including when nothing was redrawn.
            visual.Offset = new Vector(bounds.X, bounds.Y);
        }

        private void DrawShape(SpreadsheetShape ssShape, DrawingContext dc, Rect relativeRect)
        {
            WorksheetShape shape = ssShape.Shape;

            if (shape is WorksheetImage)
            {
                WorksheetImage imageShape = (WorksheetImage)shape;
                System.Drawing.Bitmap bitmap = imageShape.Image as System.Drawing.Bitmap;

                if (bitmap != null)
                {
                    ImageSource source = SpreadsheetUtilities.ConvertToImageSource(bitmap, ExcelImage.ToNativeFormat(((IWorksheetImage)imageShape).PreferredFormat));

                    if (source != null)
                    {
                        // only outline/fill when we have an image to draw over it
                        if (imageShape.CanHaveOutline || imageShape.CanHaveFill)
                        {
                            ShapeFill fill = SpreadsheetUtilities.GetShapeFill(imageShape);
                            ShapeOutline outline = SpreadsheetUtilities.GetShapeOutline(imageShape);

                            Brush fillBrush = SpreadsheetUtilities.CreateShapeFillBrush(imageShape.Worksheet, fill);
                            Pen pen = SpreadsheetUtilities.CreateShapeOutlinePen(imageShape.Worksheet, outline, 1d);

                            Rect fillRect = relativeRect;

                            if (pen != null)
                            {
                                double halfThickness = pen.Thickness / 2;
                                // The outline is drawn half a pen width outside the image so its
                                // stroke does not cover the picture; the fill then uses the
                                // original rect.
                                fillRect.Inflate(halfThickness, halfThickness);
                                dc.DrawRectangle(null, pen, fillRect);

                                fillRect.Inflate(-halfThickness, -halfThickness);
                            }

                            if (fillBrush != null)
                                dc.DrawRectangle(fillBrush, null, fillRect);
                        }

                        // The image source is frozen before it is handed to the drawing context.
                        source.Freeze();
                        dc.DrawImage(source, relativeRect);
                    }
                }
            }
            else
            {
                Rect rectangle = relativeRect;

                // Get the actual bounds of the shape's geometry. Sometimes, the user specifies the shape
                // bounds but don't make them full enough to render the entire geometry. While Excel does
                // render the shape, we should probably let the user know we clipped the geometry.
                //
                Rect geometryBounds;
                // geometryBounds receives the area the geometry actually covers and is used as the
                // text box below.
                ShapeGeometry.Draw(dc, rectangle.Width, rectangle.Height, shape, out geometryBounds);

                // don't render shapes outside the bounds 
                if (geometryBounds.Width > 0 && geometryBounds.Height > 0)
                {
                    if (shape is WorksheetShapeWithText)
                    {
                        WorksheetShapeWithText textShape = (WorksheetShapeWithText)shape;

                        if (textShape.HasText)
                        {
                            Infragistics.Documents.Excel.FormattedText text = textShape.Text;

                            Workbook workbook = textShape.Worksheet.Workbook;

                            if (geometryBounds.Width > 0 && geometryBounds.Height > 0)
                            {
                                List<MultilineFormattedText> fts = new List<MultilineFormattedText>();
                                double totalHeight = 0;
                                // When overflow is not allowed, lines that would be clipped are
                                // skipped.
                                bool limitOverflow = !ShapeGeometry.AllowOverflow(text);

                                foreach (FormattedTextParagraph para in text.Paragraphs)
                                {
                                    IGTextAlignment alignment = IGTextAlignment.Left;

                                    switch (para.Alignment)
                                    {
                                        // Default should left align.
                                        // 
                                        default:
                                        case HorizontalTextAlignment.Left:
                                            alignment = IGTextAlignment.Left;
                                            break;
                                        case HorizontalTextAlignment.Center:
                                            alignment = IGTextAlignment.Center;
                                            break;
                                        case HorizontalTextAlignment.Right:
                                            alignment = IGTextAlignment.Right;
                                            break;
                                        case HorizontalTextAlignment.Justified:
                                        case HorizontalTextAlignment.JustifiedLow:
                                            alignment = IGTextAlignment.Justify;
                                            break;
                                        case HorizontalTextAlignment.Distributed:
                                        case HorizontalTextAlignment.ThaiDistributed:
                                            alignment = IGTextAlignment.Distributed;
                                            break;
                                    }

                                    // The shape generators may need a text formatter to compute the layout but calling to the pane owner
                                    // can cause us to create/preparerenderer/teardownrenderer/release a framework element so we should
                                    // calling from the owner and instead use a func provided by the owner.
                                    //
                                    TextFormatter formatter = this.GetFormatter != null
                                        ? this.GetFormatter()
                                        : IGFormattedText.IdealTextFormatter;

                                    FormattedTextParagraphTextSource ts = new FormattedTextParagraphTextSource(workbook, para, formatter);
                                    // Paragraph properties take the run properties of the
                                    // paragraph's first run.
                                    TextRunProperties props = ts.GetTextRun(0).Properties;
                                    IGTextParagraphProperties pp = new IGTextParagraphProperties(
                                        FlowDirection.LeftToRight, props, TextWrapping.Wrap, alignment);

                                    MultilineFormattedText mft = new MultilineFormattedText(ts, props, pp,
                                        geometryBounds.Width, ts.Length, formatter);
                                    mft.SkipClippedLines = limitOverflow;

                                    totalHeight += mft.Height;
                                    fts.Add(mft);
                                }

                                IGVerticalTextAlignment valign = IGVerticalTextAlignment.Top;

                                // When the text fits, or may overflow, vertical alignment moves
                                // the whole block; centre puts 40 of text in 100 at 30 from the
                                // top.
                                if (totalHeight < geometryBounds.Height || !limitOverflow)
                                {
                                    switch (text.VerticalAlignment)
                                    {
                                        case VerticalTextAlignment.Top:
                                            geometryBounds.Y = geometryBounds.Top;
                                            break;
                                        case VerticalTextAlignment.Center:
                                            geometryBounds.Y = geometryBounds.Top + (geometryBounds.Height / 2) - (totalHeight / 2);
                                            break;
                                        case VerticalTextAlignment.Bottom:
                                            geometryBounds.Y = geometryBounds.Bottom - totalHeight;
                                            break;
                                    }
                                }
                                else if (fts.Count == 1)
                                {
                                    switch (text.VerticalAlignment)
                                    {
                                        case VerticalTextAlignment.Top:
                                            valign = IGVerticalTextAlignment.Top;
                                            break;
                                        case VerticalTextAlignment.Center:
                                            valign = IGVerticalTextAlignment.Center;
                                            break;
                                        case VerticalTextAlignment.Bottom:
                                            valign = IGVerticalTextAlignment.Bottom;
                                            break;
                                    }
                                }

                                // A single flip (horizontal or vertical, not both) would mirror
                                // the text, so it is mirrored back about the text box centre. Two
                                // flips act as a rotation and need no correction.
                                if (ssShape.FlipHorizontalResolved != ssShape.FlipVerticalResolved)
                                    dc.PushTransform(new ScaleTransform(-1, 1, geometryBounds.X + geometryBounds.Width / 2, geometryBounds.Y + geometryBounds.Height / 2));

                                foreach (MultilineFormattedText ft in fts)
                                {
                                    double heightDrawn;
                                    ft.Draw(dc, null, geometryBounds, valign, 1, 1, out heightDrawn);

                                    // Update the available area where we can draw the remaining text.
                                    //
                                    geometryBounds.Y += ft.Height;
                                    // Each paragraph takes space off the top of the box; the
                                    // height clamps at 0, which ends drawing.
                                    geometryBounds.Height = Math.Max(geometryBounds.Height - ft.Height, 0);

                                    // Stop drawing text when we've drawn it all.
                                    //
                                    if (geometryBounds.Height == 0)
                                        break;
                                }

                                // Pops only when the matching push above happened; both checks use
                                // the same condition.
                                if (ssShape.FlipHorizontalResolved != ssShape.FlipVerticalResolved)
                                    dc.Pop();
                            }
                        }
                    }
                }
            }
        }
    }
}
