using System;
using System.Windows;
using System.Windows.Media;
using System.Windows.Threading;
using Infragistics.Windows;

namespace Infragistics.Controls.Grids.Primitives
{
    /// <summary>
    /// Draws an optional fill, an optional outline and formatted text. The formatted text is cached
    /// and rebuilt only under the width rules in GetFormattedText.
    /// </summary>
    internal class ChartTextElement : FrameworkElement
    {
        private Func<double, IGFormattedText> _formatCreator;
        private IGVerticalTextAlignment _verticalAlignment;
        private Brush _fillBrush;
        private Pen _outlinePen;
        private IGFormattedText _formattedText;
        private double _lastWidth; 

        // make sure no one news this
        internal ChartTextElement() 
        {
        }

        /// <summary>
        /// The outline thickness is removed from the available width before formatting and then
        /// added back to both dimensions. For example, with 100 available and a 2 pen, the text is
        /// formatted at 98 and the desired width is the text width plus 2.
        /// </summary>
        protected override Size MeasureOverride(Size availableSize)
        {
            double outlineThickness = _outlinePen != null ? _outlinePen.Thickness : 0;

            double availableWidth = availableSize.Width - outlineThickness;

            IGFormattedText formattedText = this.GetFormattedText(availableWidth);

            // Use WidthIncludingTrailingWhitespace, because sometimes the width calculated here does not match what really happens when we go to
            // arrange the text and it really takes more height than we told it it would.
            Size size = new Size(formattedText.WidthIncludingTrailingWhitespace, formattedText.Height);

            // The size needs to include the outline as well as the fill.
            if (_outlinePen != null)
            {
                size.Width += _outlinePen.Thickness;
                size.Height += _outlinePen.Thickness;
            }

            return size;
        }

        protected override void OnRender(DrawingContext drawingContext)
        {
            Size renderSize = this.RenderSize;

            Rect renderRect = new Rect(0, 0, renderSize.Width, renderSize.Height);

            // The rectangle shrinks by half the pen thickness on every side, so the stroke, which
            // is centered on the edge, stays inside the render size. For example, 100x40 with a 2
            // pen gives the rectangle (1,1,98,38).
            if (_outlinePen != null)
                renderRect = Infragistics.RectUtil.Inflate(renderRect, -_outlinePen.Thickness / 2);

            if (_fillBrush != null)
                drawingContext.DrawRectangle(_fillBrush, null, renderRect);

            if (_outlinePen != null)
                drawingContext.DrawRectangle(null, _outlinePen, renderRect);

            double minHorizontalMargin;
            // The text is formatted at the inner width, after the outline inset has been applied.
            IGFormattedText formattedText = this.GetFormattedText(renderRect.Width);
            formattedText.Draw(drawingContext, null, renderRect, _verticalAlignment, 1, 1, out minHorizontalMargin);
        }

        /// <summary>
        /// The cached text is kept when the requested width equals _lastWidth. It is also kept when
        /// the last width was infinite and the new width is either infinite or no wider than the
        /// cached text.
        /// </summary>
        private IGFormattedText GetFormattedText(double width)
        {
            // If the width changed, create a a new formatted text
            if (_formattedText != null && width != _lastWidth)
            {
                if (double.IsInfinity(_lastWidth) == false ||
                    (double.IsInfinity(width) == false && width > _formattedText.WidthIncludingTrailingWhitespace))
                {
                    _formattedText = null;
                }
            }

            if (_formattedText == null)
            {
                // The requested width is stored before clamping, so an infinite measure is
                // remembered as infinite.
                _lastWidth = width;

                // The infinite values need to be converted to something finite.
                if (double.IsInfinity(width))
                    width = 0;
                else if (width > 3579139.4066666)
                    width = 3579139.4066666;

                // Initialize must have supplied _formatCreator before the first measure or render.
                _formattedText = _formatCreator(width);
            }

            return _formattedText;
        }

        internal void Initialize(Func<double, IGFormattedText> formatCreator, IGVerticalTextAlignment verticalAlignment, 
            Brush fillBrush, Pen outlinePen)
        {
            _formatCreator = formatCreator;
            _verticalAlignment = verticalAlignment;
            _fillBrush = fillBrush;
            _outlinePen = outlinePen;

            // A new measure and render are requested so the new brush, pen and alignment take
            // effect.
            this.InvalidateMeasure();
            this.InvalidateVisual();
        }
    }
}
