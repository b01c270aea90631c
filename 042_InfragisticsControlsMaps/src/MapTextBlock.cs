/*
 * Keeps a FrameworkElement, and an optional shadow copy, anchored at an Origin point on a Canvas.
 * Setting SmartPosition measures the element, asks GetOffset for the offset of the chosen position
 * and writes Canvas.Left and Canvas.Top for the element and for the shadow shifted by
 * ShadowOffset. GetSmartBounds works out the rectangle for any position without moving anything.
 * When the RenderTransform is a ScaleTransform, both paths use the scaled size, then correct the
 * offset. Opacity and Visibility write through to the shadow as well.
 */
using System.Windows;
using System.Windows.Controls;
using System.Windows.Media;

using Infragistics;

namespace Infragistics.Controls.Maps
{
	// wrapper of a framework element positioned at at the Origin
	// it can also contain a shadow text block, which is also managed via a SmartFrameworkElement
	internal class SmartFrameworkElement<T> : ISmartPlaceable
		where T : FrameworkElement
	{
		private T _element;

		// T Element
		public T Element
		{
			get { return this._element; }
			set { this._element = value; }
		}

		// used if the fil has opacity
		public T ShadowElement
		{
			get;
			set;
		}

		// the position around which this shape
		public Point Origin
		{
			get;
			set;
		}

		// distance between origin and actual element
		public double SmartSize
		{
			get;
			set;
		}

		// offset of the shadow element
		public Point ShadowOffset
		{
			get;
			set;
		}

		/// <summary>
		/// The nine positions in row order; GetSmartPositions returns this single static array.
		/// </summary>
		private static SmartPosition[] smartPositions = 
			{ 
				SmartPosition.TopLeft, SmartPosition.TopCenter, SmartPosition.TopRight, 
				SmartPosition.MiddleLeft, SmartPosition.MiddleCenter, SmartPosition.MiddleRight, 
				SmartPosition.BottomLeft, SmartPosition.BottomCenter, SmartPosition.BottomRight    
			};

		// supported SmartPositions
		public virtual SmartPosition[] GetSmartPositions()
		{
			return SmartFrameworkElement<T>.smartPositions;
		}

		// gets the bounds of the element, estimated size based on content
		internal Size GetSmartElementSize()
		{
			double w = this.Element.ActualWidth;
			double h = this.Element.ActualHeight;

			// text block is a special case
			TextBlock textBlock = this.Element as TextBlock;
			// A TextBlock is measured with FormattedText from its text, culture, flow direction,
			// font family, size and brush, so its size does not come from ActualWidth or
			// ActualHeight.
			if (null != textBlock)
			{
				FormattedText formattedText = new FormattedText(textBlock.Text,
																CultureInfoHelper.CultureToUse,
															    textBlock.FlowDirection,
																new Typeface(textBlock.FontFamily.Source),
															    textBlock.FontSize,
																textBlock.Foreground );
				w = formattedText.Width;
				h = formattedText.Height;
			}

			return new Size( w, h );
		}

		/// <summary>
		/// Uses the given position, not the stored SmartPosition, and places nothing.
		/// </summary>
		public Rect GetSmartBounds(SmartPosition position)
		{
			Size size = this.GetSmartElementSize();
			var w = size.Width;
			var h = size.Height;

			// transform if any
			Point offset;
			if ( null != Element.RenderTransform &&
				Element.RenderTransform is ScaleTransform )
			{
				ScaleTransform transform = ( ScaleTransform )Element.RenderTransform;
				w *= transform.ScaleX;
				h *= transform.ScaleY;
				offset = GetOffset( position, w, h );

				// Shifts the offset by half the size change, which suits a scale centered on the
				// element; for example, 40x10 at scale 0.5 with MiddleCenter gives (-10,-2.5) plus
				// (-10,-2.5), so (-20,-5).
				offset.X += ( w - size.Width ) / 2;
				offset.Y += ( h - size.Height ) / 2;
			}
			else
			{
				offset = GetOffset( position, w, h );
			}

			return new Rect( Origin.X + offset.X, Origin.Y + offset.Y, w, h );
		}

		#region Element opacity proxy

		public double Opacity
		{
			get { return Element.Opacity; }
			set
			{
				Element.Opacity = value;
				if ( null != ShadowElement )
					ShadowElement.Opacity = value;
			}
		}

		#endregion // Element opacity proxy

		#region Element visibility proxy

		public Visibility Visibility
		{
			get { return Element.Visibility; }
			set
			{
				Element.Visibility = value; 
				if (null != ShadowElement)
					ShadowElement.Visibility = value; 
			}
		}

		#endregion // Element visibility proxy

		#region Position

		private SmartPosition smartPosition;
		public SmartPosition SmartPosition
		{
			get { return smartPosition; }
			set
			{
				// Layout happens only in this setter, so changes to Origin, SmartSize,
				// ShadowOffset or the text reach the canvas only once SmartPosition is set again.
				smartPosition = value;

				Size size = GetSmartElementSize();

				Point offset;

				// transform if any
				if ( null != Element.RenderTransform &&
					Element.RenderTransform is ScaleTransform )
				{
					ScaleTransform transform = ( ScaleTransform )Element.RenderTransform;
					var w = size.Width * transform.ScaleX;
					var h = size.Height * transform.ScaleY;
					offset = GetOffset( smartPosition, w, h );
					offset.X += ( w - size.Width ) / 2;
					offset.Y += ( h - size.Height ) / 2;
				}
				else
				{
					offset = GetOffset( smartPosition, size.Width, size.Height );
				}

				Canvas.SetLeft(Element, Origin.X + offset.X);
				Canvas.SetTop(Element, Origin.Y + offset.Y);
				if (null != ShadowElement)
				{
					// The shadow takes the element's own position plus ShadowOffset.
					Canvas.SetLeft(ShadowElement, Origin.X + offset.X + ShadowOffset.X);
					Canvas.SetTop(ShadowElement, Origin.Y + offset.Y + ShadowOffset.Y);
				}
			}
		}

		/// <summary>
		/// For example, with w=40, h=10 and SmartSize=2, BottomLeft gives (-42,-12) and
		/// MiddleCenter (-20,-5), which centers the element on Origin.
		/// </summary>
		private Point GetOffset(SmartPosition position, double w, double h)
		{
			switch (position)
			{
				case SmartPosition.BottomLeft:
					return new Point(-w - this.SmartSize, -h - this.SmartSize);

				case SmartPosition.MiddleLeft:
					return new Point(-w * 0.5, -h - this.SmartSize);

				case SmartPosition.TopLeft:
					return new Point(this.SmartSize, -h - this.SmartSize);

				case SmartPosition.BottomCenter:
					return new Point(-w - this.SmartSize, -h * 0.5);

				case SmartPosition.MiddleCenter:
					return new Point(-w * 0.5, -h * 0.5);

				case SmartPosition.TopCenter:
					return new Point(this.SmartSize, -h * 0.5);

				case SmartPosition.BottomRight:
					return new Point(-w - this.SmartSize, this.SmartSize);

				case SmartPosition.MiddleRight:
					return new Point(-w * 0.5, this.SmartSize);

				// Any value not listed above falls back to the TopRight offset.
				default:
				case SmartPosition.TopRight:
					return new Point(this.SmartSize, this.SmartSize);
			}
		}

		#endregion
	}


	// smart wrapper over a TextBlock
	internal class SmartTextBlock : SmartFrameworkElement<TextBlock>
	{
		public SmartTextBlock()
		{
			this.Element = new TextBlock();
			// No shadow by default; a caller can assign ShadowElement afterwards.
			this.ShadowElement = null;
		}
	}
}
