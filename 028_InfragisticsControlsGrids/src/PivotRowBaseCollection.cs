using System;
using System.Collections.Specialized;
using System.ComponentModel;
using Infragistics.Collections;

namespace Infragistics.Controls.Grids
{
    /// <summary>
    /// Base class for row base collection.
    /// </summary>
    public class PivotRowBaseCollection : INotifyPropertyChanged
    {
        /// <summary>
        /// The wrapped collection that supplies the rows. Items that are not PivotRowBase come back
        /// as null from the indexer.
        /// </summary>
        private readonly ICollectionBase _actualCollection;

        public PivotRowBaseCollection(ICollectionBase actualCollection)
        {
            _actualCollection = actualCollection;
            // Every change of the wrapped collection is reported as a Count change, so bindings to
            // Count stay current.
            _actualCollection.CollectionChanged += ActualCollection_CollectionChanged;
        }

        /// <summary>
        /// Gets actual collection.
        /// </summary>
        public ICollectionBase ActualCollection
        {
            get { return _actualCollection; }
        }

        /// <summary>
        /// Gets count of collection items.
        /// </summary>
        public int Count
        {
            get { return _actualCollection.Count; }
        }

        /// <summary>
        /// Returns an element at the specified position in the collection.
        /// </summary>
        public PivotRowBase this[int index]
        {
            get { return _actualCollection[index] as PivotRowBase; }
        }

        public int IndexOf(PivotRowBase item)
        {
            return _actualCollection.IndexOf(item);
        }

        /// <summary>
        /// Removes all items from the collection.
        /// </summary>
        [EditorBrowsable(EditorBrowsableState.Never)]
        public virtual void Clear()
        {
            _actualCollection.Clear();
        }

        /// <summary>
        /// Returns an enumerator that iterates through a collection.
        /// </summary>
        /// <returns></returns>
        public System.Collections.IEnumerator GetEnumerator()
        {
            return _actualCollection.GetEnumerator();
        }

        #region INotifyPropertyChanged Members

        public event PropertyChangedEventHandler PropertyChanged;

        protected virtual void OnPropertyChanged(string name)
        {
            if (PropertyChanged != null)
            {
                PropertyChanged(this, new PropertyChangedEventArgs(name));
            }
        }

        #endregion

        /// <summary>
        /// Reports a Count change for every kind of collection change, including changes that leave
        /// the count the same.
        /// </summary>
        private void ActualCollection_CollectionChanged(object sender, NotifyCollectionChangedEventArgs e)
        {
            OnPropertyChanged("Count");
        }
    }
}
