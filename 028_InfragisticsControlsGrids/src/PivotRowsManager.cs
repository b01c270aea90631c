using System.ComponentModel;

namespace Infragistics.Controls.Grids
{
    /// <summary>
    /// Class that manages rows for row data panel. 
    /// </summary>
    public class PivotRowsManager
    {
        /// <summary>
        /// Supplies rows and the row count to the row data panel.
        /// </summary>
        public PivotRowsManager(XamPivotGrid grid)
        {
            Grid = grid;
        }

        /// <summary>
        /// The rows are cleared in either case. Super compact layout only adds an earlier Clear
        /// call.
        /// </summary>
        protected internal virtual void Initialize()
        {
            if (Grid.AllowSuperCompactLayout)
            {
                Init();
            }
            Clear();
        }

        private void Init()
        {
            Clear();
        }

        /// <summary>
        /// Gets the row with specified index. 
        /// </summary>
        /// <param name="index">predicted index</param>
        /// <returns></returns>
        public virtual PivotRowBase GetRow(int index)
        {
            // Reading a row also stamps its VisibleIndex with the requested index.
            var row = Grid.GridLayout.Rows[index];
            row.VisibleIndex = index;
            return row;
        }

        /// <summary>
        /// Gets the row info.
        /// </summary>
        /// <param name="row">The row.</param>
        /// <returns></returns>
        public virtual object GetRowInfo(PivotRowBase row)
        {
            return null;
        }

        /// <summary>
        /// Gets the index of the visible row.
        /// </summary>
        /// <param name="row">The row.</param>
        /// <returns></returns>
        public virtual int GetRowVisibleIndex(PivotRowBase row)
        {
            return row.Index;
        }

        /// <summary>
        /// Gets pivot grid.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public XamPivotGrid Grid { get; set; }

        /// <summary>
        /// Gets the rows count.
        /// </summary>
        /// <value>The rows count.</value>
        public virtual int RowsCount
        {
            get
            {
                // In both branches the count is taken from Grid.DataRows.
                if (Grid.AllowSuperCompactLayout)
                {
                    var ds = Grid.DataSource;
                    return Grid.DataRows.Count;
                }
                return Grid.DataRows.Count;
            }
        }

        /// <summary>
        /// Has no effect here.
        /// </summary>
        public virtual void Clear()
        {
        }

        /// <summary>
        /// Has no effect here.
        /// </summary>
        public virtual void SwitchRow(PivotRowBase pivotRowBase)
        {

        }
    }
}
