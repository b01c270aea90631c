/*
 * Header rows for the pivot layout, with a collection that creates them on demand: reading an
 * index that holds no row builds a PivotHeaderRow for the owning layout and stores it there.
 */
using Infragistics.Collections;

namespace Infragistics.Controls.Grids
{
    public class PivotHeaderRow : PivotRowBase
    {
        public PivotHeaderRow(PivotGridLayout gridLayout) : base(gridLayout)
        {
        }
    }


    public class PivotHeaderRowCollection : CollectionBase<PivotHeaderRow>
    {
        private readonly PivotGridLayout _owner;

        /// <summary>
        /// Initializes a new instance of the <see cref="PivotHeaderRowCollection"/> class.
        /// </summary>
        /// <param name="owner">The owner.</param>
        public PivotHeaderRowCollection(PivotGridLayout owner)
        {
            _owner = owner;
        }

        protected override PivotHeaderRow GetItem(int index)
        {
            var item = base.GetItem(index);
            if (item == null)
            {
                var newRow = new PivotHeaderRow(_owner) {Index = index};
				this.AddItemSilently(index, newRow);
                return newRow;
            }
            else
            {
                // Existing rows get Index reset to the requested position on every read, so it
                // follows the slot they are read from.
                item.Index = index;
                return item;
            }
        }
    }
}
