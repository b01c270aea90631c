/*
 * A base layer that tracks the visible timescale bands of a TimescaleAreaBase and routes change
 * notifications into one virtual OnSubObjectPropertyChanged. The constructor registers a listener
 * on the area and reads the current visible bands. When the area reports a TimescaleData change,
 * the bands are read again, and a different bands list invalidates measure. Dispose removes the
 * listener from the area and clears the bands.
 */
using System.Collections.Generic;
using Infragistics.Controls.Primitives;
using Infragistics.Controls.Schedules;
using System.Windows;

namespace Infragistics.Controls.Schedules.Primitives
{
    internal abstract class TimescaleIntervalBasedGenerator : ElementLayer<TimescaleAreaBase> 
    {
        private PropertyChangeListener<TimescaleIntervalBasedGenerator> _itemsListener;
        private IList<TimescaleBandData> _visibleBands;

        protected TimescaleIntervalBasedGenerator(TimescaleAreaBase area, ElementLayerInfo layerInfo)
            : base(area, new XamlElementLayerView<TimescaleAreaBase>(), layerInfo)
        {
            // The static handler below receives the owner, so the listener can call back into the
            // instance's virtual method.
            _itemsListener = new PropertyChangeListener<TimescaleIntervalBasedGenerator>(this, OnSubObjectPropertyChanged, false);
            area.AddListener(_itemsListener, true);
            this.VerifyVisibleBands();
        }

        public override void Dispose()
        {
            base.Dispose();
            this.ViewModel.RemoveListener(_itemsListener);
            this.VisibleBands = null;
        }

        /// <summary>
        /// Exposed so derived generators can attach this same listener to objects they track, with
        /// all their changes arriving in OnSubObjectPropertyChanged.
        /// </summary>
        protected IPropertyChangeListener SubObjectListener
        {
            get { return _itemsListener; }
        }

        #region VisibleBands

        internal IList<TimescaleBandData> VisibleBands
        {
            get { return _visibleBands; }
            set
            {
                if (value != _visibleBands)
                {
                    ScheduleUtilities.ManageListenerHelper(ref _visibleBands, value, _itemsListener, true);
                    this.InvalidateMeasure();
                }
            }
        }
        #endregion //VisibleBands

        #region OnSubObjectPropertyChanged
        /// <summary>
        /// NonWorkingTimeGenerator calls this base first, so TimescaleData changes reach
        /// VerifyVisibleBands before its own checks run.
        /// </summary>
        protected virtual void OnSubObjectPropertyChanged(object dataItem, string propertyName, object extraInfo)
        {
            if (dataItem is TimescaleAreaBase && propertyName == "TimescaleData")
            {
                this.VerifyVisibleBands();
            }
        }

        private static void OnSubObjectPropertyChanged(TimescaleIntervalBasedGenerator owner, object dataItem, string propertyName, object extraInfo)
        {
            owner.OnSubObjectPropertyChanged(dataItem, propertyName, extraInfo);
        }
        #endregion //OnSubObjectPropertyChanged

        /// <summary>
        /// Invoked when the band data changes so we can verify the visible bands.
        /// </summary>
        private void VerifyVisibleBands()
		{
			TimescaleData timescaleData = this.ViewModel.TimescaleData;
			// Null TimescaleData yields null bands, which NonWorkingTimeGenerator treats as having
			// no smallest band.
			this.VisibleBands = timescaleData != null ? timescaleData.VisibleBands : null;
		}
    }
}
