using System;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Controls.Primitives;
using Infragistics.Olap.Data.Base;
using Infragistics.Olap.Data;

namespace Infragistics.Controls.Charts
{
	/// <summary>
	/// Custom panel used in <see cref="XamOlapPieChart"/>.
	/// </summary>
	public class OlapPieChartItemsPanel : Panel
	{
		#region Member Variables

		/// <summary>
		/// These are set in MeasureOverride and reused by ArrangeOverride. Arrange therefore
		/// assumes a measure pass has run for the current children.
		/// </summary>
		private int _calculatedColumns;
		private int _calculatedRows;
		private Size _itemSize;

		#endregion // Member Variables

		#region Constructors

		/// <summary>
		/// Initializes a new instance of the <see cref="OlapPieChartItemsPanel"/> class.
		/// </summary>
		public OlapPieChartItemsPanel()
		{
		} 
		#endregion // Constructors

		#region Base class overrides

		#region MeasureOverride
		/// <summary>
		/// Measures the override.
		/// </summary>
		/// <param name="availableSize">Size of the available.</param>
		/// <returns>The size required by the panel.</returns>
		protected override Size MeasureOverride(Size availableSize)
		{
			int itemCount = this.Children.Count;

			if (itemCount == 0)
			{
				// No children to measure
				return base.MeasureOverride(availableSize);
			}

			Size maxItemSize = new Size(0, 0);

			foreach (UIElement child in this.Children)
			{
				// Measure each child to determine the max size
				child.Measure(availableSize);

				if (child.DesiredSize.Width > maxItemSize.Width)
				{
					maxItemSize.Width = child.DesiredSize.Width;
				}

				if (child.DesiredSize.Height > maxItemSize.Height)
				{
					maxItemSize.Height = child.DesiredSize.Height;
				}
			}

			// With unbounded width, every item goes on one row, so the panel is itemCount cells
			// wide.
			if (Double.IsPositiveInfinity(availableSize.Width))
			{
				// Display in 1 row
				_calculatedRows = 1;
				_calculatedColumns = itemCount;
			}
			else
			{
				// Calculate the number of columns that fit based on the width
				_calculatedColumns = (int)Math.Floor(availableSize.Width / maxItemSize.Width);

				if (0 == _calculatedColumns)
				{
					// Always at least one column
					_calculatedColumns = 1;
				}

				_calculatedRows = (int)Math.Ceiling((double)itemCount / (double)_calculatedColumns);
			}

			// Calculate the required panel size
			double panelWidth = (maxItemSize.Width * _calculatedColumns);
			double panelHeight = (maxItemSize.Height * _calculatedRows);

			// The second pass measures each child at the uniform cell size, so its desired size
			// fits the cell it is arranged into.
			foreach (var child in this.Children)
			{
				// Remeasure children using the final item size
				((UIElement)child).Measure(maxItemSize);
			}

			_itemSize = maxItemSize;
			return new Size(panelWidth, panelHeight);
		}
		#endregion // MeasureOverride

		#region ArrangeOverride
		/// <summary>
		/// Arranges the override.
		/// </summary>
		/// <param name="finalSize">Size of the final.</param>
		/// <returns>The size used by the panel.</returns>
		protected override Size ArrangeOverride(Size finalSize)
		{
			if (this.Children.Count == 0)
			{
				// No children to arrange
				return base.ArrangeOverride(finalSize);
			}

			int index = 0;

			foreach (UIElement child in this.Children)
			{
				// Cells fill row by row. With 4 columns, index 5 lands in row 1, column 1.
				int zeroBasedRowIndex = index / _calculatedColumns;
				int zeroBasedColIndex = index % _calculatedColumns;
				index++;
				child.Arrange(new Rect(zeroBasedColIndex * _itemSize.Width, zeroBasedRowIndex * _itemSize.Height, _itemSize.Width, _itemSize.Height));
			}

			return new Size(_itemSize.Width * _calculatedColumns, _itemSize.Height * _calculatedRows);
		} 
		#endregion // ArrangeOverride
		#endregion // Base class overrides
	}
}
