using System.Collections.Generic;
using System.Windows.Controls;
using System.Windows;

namespace Infragistics.Controls.Charts
{
    /// <summary>
    /// Measure fills row heights and positions through the abstract hooks. Arrange then reads
    /// RowsPosition and ColumnsPosition with indexers, so every label's RowIndex and ColumnIndex
    /// must have an entry or a KeyNotFoundException is thrown.
    /// </summary>
    public abstract class OlapLabelPanel : HorizontalAxisLabelPanel
    {
        #region Members

        /// <summary>
        /// Gets/sets dictionary that stores all rows heights
        /// </summary>
        internal Dictionary<int, double> RowsHeight;

        /// <summary>
        /// Gets/sets dictionary that stores positions of rows
        /// </summary>
        internal Dictionary<int, double> RowsPosition;

        /// <summary>
        /// Gets/sets dictionary that stores all column widths
        /// </summary>
        internal Dictionary<int, double> ColumnsWidth;

        /// <summary>
        /// Gets/sets dictionary that stores positions of columns
        /// </summary>
        internal Dictionary<int, double> ColumnsPosition;

        #endregion Members

        #region Constructor

        /// <summary>
        /// Creates a new <see cref="OlapLabelPanel"/> instance
        /// </summary>
        public OlapLabelPanel()
			: base()
		{
            RowsHeight = new Dictionary<int, double>();
            RowsPosition = new Dictionary<int,double>();
            ColumnsWidth = new Dictionary<int, double>();
            ColumnsPosition = new Dictionary<int, double>();
		}
        #endregion Constructor

        #region Properties

        /// <summary>
        /// Gets the <see cref="OlapAxis"/> used to populate the labels of the panel
        /// </summary>
        protected OlapAxis OlapAxis
        {
            get { return this.Axis as OlapAxis;}
        }

        /// <summary>
        /// Gets the number of breadths (rows) laid out by the panel
        /// </summary>
        public int BreadthCount { get; internal set; }
 
        #endregion Properties
 
        #region Methods

        #region Measure
 

        /// <summary>
        /// Measures elements inside the <see cref="OlapLabelPanel"/>
        /// </summary>
        /// <param name="availableSize">The <see cref="Size"/> that represents the available space for this element.</param>
        /// <returns>The <see cref="Size"/> that represents the calculated size of this element.</returns>
        protected override System.Windows.Size MeasureOverride(System.Windows.Size availableSize)
        {
            // Row heights are rebuilt on every pass, so a row can shrink when its labels get
            // smaller.
            ClearBreadthDimensions();

            Size desiredSize = new Size();
            OlapAxis axis = OlapAxis;
            for (int x = 0; x < axis.LabelControls.Count; x++)
            {
                OlapLabelControl label = axis.LabelControls[x];
                Size controlAvailableSize = availableSize;
                // The first measure uses the full available size to get the label's natural width,
                // which IsDesiredSizeBigger compares against its columns.
                label.Measure(availableSize);
                if (this.IsDesiredSizeBigger(label))
                {
                    // A label wider than its columns is left aligned and measured again inside the
                    // size GetMeasuredSize returns. Other labels are centered.
                    label.HorizontalContentAlignment = System.Windows.HorizontalAlignment.Left;
                    controlAvailableSize = this.GetMeasuredSize(label, availableSize);                    
                }
                else
                {
                    label.HorizontalContentAlignment = System.Windows.HorizontalAlignment.Center;
                }
                label.EnsureVisualState();
                label.Measure(controlAvailableSize);  

                // Runs after the second measure, so row height reflects the constrained size, for
                // example wrapped text.
                CompareBreadthDimension(label);

                // Width adds up every label's desired width, whatever row the label sits in.
                desiredSize.Width += label.DesiredSize.Width;
            }
            // Desired height is the total of all row heights.
            desiredSize.Height = EstimateBreadthPositions();
            return desiredSize;
        }

        #endregion Measure

        #region Arrange
        /// <summary>
        /// Arranges the elements and its children within the <see cref="OlapLabelPanel"/> 
        /// </summary>
        /// <param name="finalSize">The <see cref="Size"/> representing the final area within the parent element that this element should use to arrange itself and its children.</param>
        /// <returns>The <see cref="Size"/> that represents the arranged size of this element and its children.</returns>
        protected override System.Windows.Size ArrangeOverride(System.Windows.Size finalSize)
        {
            OlapAxis axis = OlapAxis;
            for (int x = 0; x < axis.LabelControls.Count; x++)
            {
                OlapLabelControl label = axis.LabelControls[x];
                Rect arrangeSize = GetArrangeSize(label);
                label.Arrange(arrangeSize);
          
            }
            return finalSize;
        }


        /// <summary>
        /// Sums the widths and heights of the spanned columns and rows. An index without an entry
        /// adds 0. For example, ColumnIndex 2, ColumnSpan 3 and widths {2:40, 3:30} give a width of
        /// 70.
        /// </summary>
        private Rect GetArrangeSize(OlapLabelControl ctrl)
        {
            Rect r = new Rect();
            r.X = ColumnsPosition[ctrl.Label.ColumnIndex];
            r.Y = RowsPosition[ctrl.Label.RowIndex];

            int currentColumnIndex = ctrl.Label.ColumnIndex;
            for (int x = 0; x < ctrl.Label.ColumnSpan; x++)
            {
                double width;
                 ColumnsWidth.TryGetValue(currentColumnIndex, out width);
                 r.Width += width;
                currentColumnIndex++;
            }

            // Walks the spanned rows starting at RowIndex, reusing the column counter.
            currentColumnIndex = ctrl.Label.RowIndex;
            for (int x = 0; x < ctrl.Label.RowSpan; x++)
            {
                double height;
                RowsHeight.TryGetValue(currentColumnIndex, out height);
                r.Height += height;
                currentColumnIndex++;
            }
            return r;
        }
        #endregion Arrange

        /// <summary>
        /// Gets the size that the control will arrange itself within
        /// </summary>
        /// <param name="control"></param>
        /// <param name="availableSize"></param>
        /// <returns></returns>
        protected abstract Size GetMeasuredSize(OlapLabelControl control, Size availableSize);
 

        /// <summary>
        /// Estimates breadth position for each label
        /// </summary>
        /// <returns></returns>
        protected abstract double EstimateBreadthPositions();

        /// <summary>
        /// Clears dimensions of each every breadthj
        /// </summary>
        protected abstract void ClearBreadthDimensions();

        /// <summary>
        /// Compares the dimension of breadths
        /// </summary>
        /// <param name="control"></param>
        protected abstract void CompareBreadthDimension(OlapLabelControl control);

        /// <summary>
        /// Determines if the size desired for the control is bigger than the size available
        /// </summary>
        protected abstract bool IsDesiredSizeBigger(OlapLabelControl control);
        #endregion Methods
    }

    public class OlapLabelPanelHorizontal : OlapLabelPanel
    {
        /// <summary>
        /// Estimates breadth position for each label
        /// </summary>
        /// <returns></returns>
        protected override double EstimateBreadthPositions()
        {
            // Positions are cumulative heights. With BreadthCount 3 and heights {0:20, 2:15}, the
            // positions are 0, 20, 20 and the method returns 35. Row indexes at or above
            // BreadthCount get no position.
            this.RowsPosition.Clear();
            double y = 0;
            for (int i = 0; i < this.BreadthCount; i++)
            {
                double height;
                //Calculate position of the row for current index
                RowsPosition.Add(i, y);
                RowsHeight.TryGetValue(i, out height);
                y = y + height;
            }
            return y;
        }
         
        /// <summary>
        /// Keeps the tallest desired height seen for each row during this measure pass.
        /// </summary>
        protected override void CompareBreadthDimension(OlapLabelControl ctrl)
        {
            double height;
            if (!RowsHeight.TryGetValue(ctrl.Label.RowIndex, out height))
            {
                this.RowsHeight.Add(ctrl.Label.RowIndex, ctrl.DesiredSize.Height);
            }
            else if (ctrl.DesiredSize.Height > height)
            {
                RowsHeight[ctrl.Label.RowIndex] = ctrl.DesiredSize.Height;
            }
        }
         
        protected override void ClearBreadthDimensions()
        {
            RowsHeight.Clear();
        }

        /// <summary>
        /// Constrains the width to the label's starting column only, not its whole span. The
        /// indexer needs an entry for that column.
        /// </summary>
        protected override Size GetMeasuredSize(OlapLabelControl control, Size availableSize)
        {
            return new Size(ColumnsWidth[control.Label.ColumnIndex], availableSize.Height);
        }

        /// <summary>
        /// Missing column widths count as 0. With ColumnSpan 0 the total is 0, so any positive
        /// desired width counts as bigger.
        /// </summary>
        protected override bool IsDesiredSizeBigger(OlapLabelControl control)
        {
            double totalWidth = 0;
            int currentColumnIndex = control.Label.ColumnIndex;
            for (int x = 0; x < control.Label.ColumnSpan; x++)
            {
                double width;
                ColumnsWidth.TryGetValue(currentColumnIndex, out width);
                totalWidth += width;
                currentColumnIndex++;
            }
            return control.DesiredSize.Width > totalWidth;
        }
    }

    /// <summary>
    /// Every label is treated as too wide, so each one is left aligned and measured again at an
    /// empty size. The desired height is always 0, and row dictionaries are never filled.
    /// </summary>
    internal class OlapLabelPaneVertical : OlapLabelPanel
    {

        protected override void CompareBreadthDimension(OlapLabelControl ctrl)
        {

        }

        protected override double EstimateBreadthPositions()
        {
            return 0;
        }

        protected override void ClearBreadthDimensions()
        {
        }

        protected override Size GetMeasuredSize(OlapLabelControl control, Size availableSize)
        {
            return new Size();
        }

        protected override bool IsDesiredSizeBigger(OlapLabelControl control)
        {
            return true;
        }

    }
}
