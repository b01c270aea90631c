/*
 * Builds and lays out NonWorkingTimeArea elements over the non-working parts of the timescale's
 * smallest visible interval band. MeasureOverride first locates that band. Depending on the
 * highlight style, it then either asks the subclass for non-working ranges or merges runs of
 * intervals the subclass reports as having no working time. Areas are reused from a pool; those in
 * use are measured and the rest removed. ArrangeOverride places each area at the position the
 * timescale area gives for its range and clips the layer to the final size. Changes to the band,
 * its intervals, the bands list or the time zone token invalidate layout.
 */
using System;
using System.Collections.Generic;
using Infragistics.Controls.Primitives;
using Infragistics.Controls.Schedules;
using System.Windows;
using System.Collections.Specialized;

namespace Infragistics.Controls.Schedules.Primitives
{
    internal abstract class NonWorkingTimeGenerator : TimescaleIntervalBasedGenerator
    {
        /// <summary>
        /// The visible band whose Band is the timescale's SmallestIntervalBand; listeners stay
        /// attached to its Band and Intervals while it is held.
        /// </summary>
        private TimescaleBandData _smallestBand;
        /// <summary>
        /// Pool kept in the same order the areas were added to the view's children; after a
        /// measure, the first elementIndex entries are in use and the rest have been removed.
        /// </summary>
        private List<NonWorkingTimeArea> _elements;
        /// <summary>
        /// Created on the first measure and assigned as the view's Clip; each arrange resets its
        /// rect to the full final size.
        /// </summary>
        private System.Windows.Media.RectangleGeometry _clipGeometry;
        /// <summary>
        /// Selects how MeasureOverride finds non-working time; with None no areas are produced, so
        /// any existing ones are removed.
        /// </summary>
        private NonWorkingTimeHighlightStyle _nonWorkingTimeHighlightStyle;
        private TimeZoneToken _localTimeZoneToken;

        /// <summary>
        /// Subclasses return the non-working ranges within the band's combined ranges; a null
        /// result yields no areas.
        /// </summary>
        protected abstract IList<DateRange> GetNonWorkingTimes(IList<DateRange> ranges);

        /// <summary>
        /// Used by the interval-by-interval style: any interval for which this returns false is
        /// shown as non-working.
        /// </summary>
        protected abstract bool HasWorkingTime(DateRange interval);

        public NonWorkingTimeGenerator(TimescaleAreaBase timescaleArea, ElementLayerInfo layerInfo)
            : base(timescaleArea, layerInfo)
        {
            _elements = new List<NonWorkingTimeArea>();
            // Only the initial token is copied here; later changes arrive through
            // OnSubObjectPropertyChanged.
            this.LocalToken = timescaleArea.LocalTimeZoneToken;
        }

        #region Generator Overrides

        #region ArrangeOverride

        protected internal override Rect ArrangeOverride(Size finalSize)
		{
			TimescaleAreaBase timescaleArea = this.ViewModel;
			Rect maxRect = new Rect(0, 0, finalSize.Width, finalSize.Height);
			Rect rect = maxRect;
			// Every area spans the full height; only X and Width change from one element to the
			// next.
			Rect childRect = new Rect(0, 0, 0, finalSize.Height);

			for (int i = _elements.Count - 1; i >= 0; i--)
			{
                NonWorkingTimeArea element = _elements[i];
				DateRange dr = element.DateRange;
                ItemPosition? nullablePosition = timescaleArea.GetPosition(dr, 0, true);
				// A range with no position on the timescale is moved out of view instead of being
				// arranged.
				if (null == nullablePosition)
				{
					PanelHelper.ArrangeOutOfView(element);
					continue;
				}
				childRect.X = nullablePosition.Value.Start;
				childRect.Width = nullablePosition.Value.Extent;
				element.Arrange(childRect);
				// The result starts as the full final rect and grows to cover every arranged area,
				// so it is never smaller than finalSize.
				rect.Union(childRect);
			}

			// _clipGeometry is created in MeasureOverride, so this relies on a measure pass having
			// run first.
			_clipGeometry.Rect = maxRect;
			PanelHelper.ArrangeReleasedElements(this.ToView());
			return rect;
        }
        #endregion //ArrangeOverride	
    
        #region MeasureOverride
        protected internal override System.Windows.Size MeasureOverride(System.Windows.Size availableSize)
		{
			if (null == _clipGeometry)
			{
				// Clipping the view cuts off areas that extend past the rect set in
				// ArrangeOverride.
				this.ToView().Clip = _clipGeometry = new System.Windows.Media.RectangleGeometry();
			}

			// Refreshing the band first also moves the listeners to the current band before its
			// intervals are read.
			this.VerifySmallestBand();

            System.Windows.Size childSize = availableSize;
            TimescaleBandData timescaleBandData = this.SmallestBand;
            TimescaleAreaBase timescale = this.ViewModel;
            int elementIndex = 0;
            NonWorkingTimeHighlightStyle style = _nonWorkingTimeHighlightStyle;

            // With no smallest band, or with style None, elementIndex stays 0 and the trailing
            // loop removes every pooled area.
            if (timescaleBandData != null && style != NonWorkingTimeHighlightStyle.None)
            {
                if (style == NonWorkingTimeHighlightStyle.ActualNonWorkingHours)
                {
                    DateRange[] ranges = DateRange.CombineRanges(timescaleBandData.Intervals);

                    IList<DateRange> nonWorkingTimes = this.GetNonWorkingTimes(ranges);
                    if (nonWorkingTimes != null)
                    {
                        foreach (DateRange interval in nonWorkingTimes)
                        {
                            // Each returned range takes the next pooled area in order, so the
                            // number of areas in use equals the number of ranges.
                            NonWorkingTimeArea element = this.GetNextElement(elementIndex);
                            element.DateRange = interval;
                            elementIndex++;
                        }
                    }
                }
                else
                {
                    // check for any time that is not working time
                    DateRange? nullableLastNonWorkingInterval = null;
                    // Walks the intervals in order and merges each run of back-to-back non-working
                    // intervals into one area.
                    foreach (DateRange interval in timescaleBandData.Intervals)
                    {
                        if (this.HasWorkingTime(interval))
                        {
                            nullableLastNonWorkingInterval = null;
                            continue;
                        }
                        DateRange currentNonWorkingInterval = interval;
                        NonWorkingTimeArea area = null;

                        // Example: 18:00–24:00 is non-working and takes the area at index n;
                        // 00:00–06:00 starts where it ended, so the area at elementIndex-1 is
                        // reused and becomes 18:00–06:00. A gap or a working interval between them
                        // starts a new area. elementIndex is at least 1 here, because a last
                        // interval is only recorded after an area was taken.
                        if (nullableLastNonWorkingInterval.HasValue && nullableLastNonWorkingInterval.Value.End == interval.Start)
                        {
                            // we had a non-working interval immediately previous to this one
                            // so just extend the area determined by that element
                            area = _elements[elementIndex - 1];
                            // Widens the local copy back to the run's start, so the stored last
                            // interval spans the whole merged run for the next comparison.
                            currentNonWorkingInterval.Start = nullableLastNonWorkingInterval.Value.Start;
                        }
                        else
                        {
                            area = this.GetNextElement(elementIndex);
                            elementIndex++;
                        }

                        nullableLastNonWorkingInterval = currentNonWorkingInterval;
                        area.DateRange = currentNonWorkingInterval;
                    }
                }

                // measure the elements
                for (int i = 0; i < elementIndex; i++)
                {
                    NonWorkingTimeArea element = _elements[i];
                    DateRange dr = element.DateRange;
                    // Width is the range's extent on the timescale and height stays as given; a
                    // range with no position is measured at zero width.
                    ItemPosition? nullablePosition = timescale.GetPosition(dr, 0, true);
                    if (null != nullablePosition)
                    {
                        childSize.Width = nullablePosition.Value.Extent;
                        element.Measure(childSize);
                    }
                    else
                    {
                        childSize.Width = 0;
                        element.Measure(childSize);
                    }
                }
            }

			// remove any excess elements after the number used
			for (int i = _elements.Count - 1; i >= elementIndex; i--)
			{
                // Areas left over from an earlier, larger pass are dropped from both the pool and
                // the view; iterating from the end keeps the remaining indexes valid as items are
                // removed.
                NonWorkingTimeArea element = _elements[i];
				_elements.RemoveAt(i);
				this.ToView().Children.Remove(element);
			}

			// Reports no desired size; the areas get their space from ArrangeOverride.
			return new System.Windows.Size();
		}
		#endregion //MeasureOverride

        #region OnSubObjectPropertyChanged

        protected override void OnSubObjectPropertyChanged(object dataItem, string propertyName, object extraInfo)
        {
            base.OnSubObjectPropertyChanged(dataItem, propertyName, extraInfo);

            if (dataItem is IList<TimescaleBandData>)
            {
                // On the bands list, only collection-change notifications trigger a remeasure.
                if (extraInfo is NotifyCollectionChangedEventArgs)
                {
                    this.InvalidateMeasure();
                }
            }
            else if (dataItem is TimescaleBand)
            {
                // A new intervals version means the areas must be regenerated from the band's
                // intervals.
                if (propertyName == "IntervalsVersion")
                {
                    this.InvalidateMeasure();
                }
            }
            else if (dataItem is IList<DateRange>)
            {
                // A change reported by an intervals list invalidates only arrange, so positions
                // are recomputed from the existing ranges.
                this.InvalidateArrange();
            }
            else if (dataItem is TimescaleAreaBase && propertyName == "LocalTimeZoneToken")
            {
                // Routed through LocalToken, which invalidates measure only when the token
                // actually differs.
                this.LocalToken = ((TimescaleAreaBase)dataItem).LocalTimeZoneToken;
            }
        }
        #endregion //OnSubObjectPropertyChanged		
    
        #region Dispose
        public override void Dispose()
        {
            base.Dispose();
            // Assigning null detaches the listeners from the band and its intervals.
            this.SmallestBand = null;
        }
        #endregion //Dispose		
    
        #endregion //Generator Overrides

        #region Properties

        #region LocalToken

		protected TimeZoneToken LocalToken
		{
            get { return _localTimeZoneToken; }
			set
			{
                if (value != _localTimeZoneToken)
                {
                    _localTimeZoneToken = value;
                    this.InvalidateMeasure();
                }
			}
        }
        #endregion //LocalToken	
    
        #region NonWorkingTimeHighlightStyle

        protected NonWorkingTimeHighlightStyle NonWorkingTimeHighlightStyle
        {
            get { return _nonWorkingTimeHighlightStyle; }
            set
            {
                if (value != _nonWorkingTimeHighlightStyle)
                {
                    _nonWorkingTimeHighlightStyle = value;
                    this.InvalidateMeasure();
                }
            }
        }
        #endregion //NonWorkingTimeHighlightStyle	
    
        #region SmallestBand

		private TimescaleBandData SmallestBand
		{
            get { return _smallestBand; }
			set 
			{
                // Listeners move from the old band to the new one, so notifications come only from
                // the band currently in use.
                if (value != _smallestBand)
                {
                    if (_smallestBand != null)
                    {
                        ScheduleUtilities.RemoveListener(_smallestBand.Band, this.SubObjectListener);
                        ScheduleUtilities.RemoveListener(_smallestBand.Intervals, this.SubObjectListener);
                    }

                    _smallestBand = value;

                    if (_smallestBand != null)
                    {
                        ScheduleUtilities.AddListener(_smallestBand.Band, this.SubObjectListener, true);
                        ScheduleUtilities.AddListener(_smallestBand.Intervals, this.SubObjectListener, true);
                    }
                }
			}
        }
        #endregion //SmallestBand	
        
        #endregion //Properties

        #region Methods

        #region Private Methods

        #region GetNextElement

        private NonWorkingTimeArea GetNextElement(int elementIndex)
		{
            NonWorkingTimeArea area;
			// Indexes are requested in order from 0, so elementIndex is never past Count; at Count
			// a new area is appended to both the pool and the view.
			if (elementIndex < _elements.Count)
			{
				area = _elements[elementIndex];
			}
			else
			{
                area = new NonWorkingTimeArea();
				_elements.Add(area);
				this.ToView().Children.Add(area);
			}

			return area;
		}

        #endregion //GetNextElement

        #region VerifySmallestBand

        private void VerifySmallestBand()
		{
			TimescaleBandData spanBandData = null;
			IList<TimescaleBandData> visibleBands = this.VisibleBands;
			TimescaleBase timescale = this.ViewModel.Timescale;

			if (visibleBands != null && timescale != null)
			{
				TimescaleBandBase smallestIntervalBand = timescale.SmallestIntervalBand;
				foreach (TimescaleBandData band in visibleBands)
				{
					// Compared by reference; if no visible band matches, or bands or timescale are
					// null, SmallestBand becomes null and no areas are generated.
					if (band.Band == smallestIntervalBand)
					{
						spanBandData = band;
						break;
					}
				}
			}

			this.SmallestBand = spanBandData;
		}

        #endregion //VerifySmallestBand	
        
        #endregion //Private Methods

        #endregion //Methods

    }
}
