/*
 * Holds the description of one change to a pivot area collection: the position, the pivot part,
 * the kind of change and the items involved. PivotCollectionModifier attaches instances of it to
 * elements.
 */
using System;
using System.Collections.Generic;
using System.Collections.ObjectModel;

namespace Infragistics.Controls.Grids
{
    public class ModifyCollectionInfo
	{
		#region Properties

		#region Index

		public int Index
		{
			get;
			set;
		}

		#endregion // Index

		#region PivotPartType

        public PivotPartType PivotPartType
        {
            get;
            set;
        }

        #endregion // PivotPartType

        #region ChangeAction

        public NeedChangeAction ChangeAction
        {
            get;
            set;
        }

        #endregion // ChangeAction

        #region Items

        private Collection<object> _items;
        /// <summary>
        /// Created on first read and read-only, so callers add to the returned collection and never
        /// see null.
        /// </summary>
        public ICollection<object> Items
        {
            get
            {
                if (this._items == null)
                {
                    this._items = new Collection<object>();
                }
                return _items;
            }
        }

        #endregion // Items

        #endregion // Properties
    }
}
