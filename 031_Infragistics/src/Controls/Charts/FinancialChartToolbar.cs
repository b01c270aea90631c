/*
 * Connects a chart toolbar's date range, selection and range selector options to a
 * FinancialChartRangeSelector found in its template, and keeps a menu's check marks matched to the
 * overlay, indicator, trend line and volume settings. Each property setter compares the new value
 * with the old one and passes real changes to OnPropertyUpdated. That method forwards the value to
 * the selector if one exists, refreshes menu check states or raises a change event.
 * OnApplyTemplate looks up the selector, column and menu, and assigning the selector copies in
 * every value stored so far. Changes made by the user flow back through the selector's
 * RangeChanged event and through UpdateFromIndicatorMenu.
 */
using System;
using System.Collections;
using System.Collections.Generic;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using Infragistics.Controls.Menus;

namespace Infragistics.Controls.Charts
{
	/// <summary>
	/// The control provides toolbar for XamDataChart control.
	/// </summary>
	[TemplatePart(Name = RangeSelectorElementName, Type = typeof(FinancialChartRangeSelector))]
    [TemplatePart(Name = RangeSelectorColumnElementName, Type = typeof(ColumnDefinition))]
    [TemplatePart(Name = MenuElementName, Type = typeof(XamMenu))]
	public class FinancialChartToolbar : Control
	{
		#region Private members...

		private const string IndicatorPickerElementName = "indicatorPicker";
		/// <summary>
		/// Template part names passed to GetTemplateChild in OnApplyTemplate; the TemplatePart
		/// attributes on the class declare the type expected for each.
		/// </summary>
		private const string RangeSelectorElementName = "rangeSelector";
		private const string OverlayPickerElementName = "overlayPicker";
		private const string TrendLineTypePickerElementName = "trendLineTypePicker";
		private const string VolumeTypePickerElementName = "volumeTypePicker";
		private const string ChartTypePickerElementName = "chartTypePicker";
		private const string RangeSelectorColumnElementName = "rangeSelectorColumn";
		private FinancialChartRangeSelector _RangeSelector;
		/// <summary>
		/// Property name constants act as the case labels in OnPropertyUpdated, so each must match
		/// the name its setter passes.
		/// </summary>
		private const string IndicatorTypesPropertyName = "IndicatorTypes";
		private FinancialIndicatorTypeCollection _IndicatorTypes;
		private const string OverlayTypesPropertyName = "OverlayTypes";
		private FinancialOverlayTypeCollection _OverlayTypes;
		private const string MenuElementName = "menu";
		private const string RangeStartPropertyName = "RangeStart";
		private DateTime _RangeStart;
		private const string RangeEndPropertyName = "RangeEnd";
		private DateTime _RangeEnd;
		private const string SelectionStartPropertyName = "SelectionStart";
		/// <summary>
		/// Selection defaults to start = MaxValue and end = MinValue, so start lies after end until
		/// both are set; the RangeSelector setter copies these values into a newly attached
		/// selector.
		/// </summary>
		private DateTime _SelectionStart = DateTime.MaxValue;
		private const string SelectionEndPropertyName = "SelectionEnd";
		private DateTime _SelectionEnd = DateTime.MinValue;
		private const string RangeSelectorOptionsPropertyName = "RangeSelectorOptions";
		private FinancialChartRangeSelectorOptionCollection _RangeSelectorOptions;

		#endregion //Private members

		#region Constructor

		/// <summary>
		/// Initializes a new instance of the <see cref="FinancialChartToolbar"/> class.
		/// </summary>
		public FinancialChartToolbar()
		{
			// Both commands are built with a reference to this toolbar and exist before any
			// template is applied.
			this.IndicatorMenuItemCommand = new FinancialChartIndicatorMenuItemCommand(this);
			this.ChartTypeMenuItemCommand = new FinancialChartTypeMenuItemCommand(this);
		}

		#endregion

		#region Private Properties

		private FinancialChartRangeSelector RangeSelector
		{
			get
			{
				return this._RangeSelector;
			}
			set
			{
				// Detach from the previous selector first, so a replaced selector no longer drives
				// this toolbar's selection or RangeChanged event.
				if (this.RangeSelector != null)
				{
					this.RangeSelector.RangeChanged -= new EventHandler(HandleRangeSelectorRangeChanged);
				}

				this._RangeSelector = value;

				if (this.RangeSelector != null)
				{
					// Push every stored value into the new selector, because setters called before
					// the template was applied skipped the selector while it was null.
					this.RangeSelector.RangeStart = this.RangeStart;
					this.RangeSelector.RangeEnd = this.RangeEnd;
					this.RangeSelector.SelectionStart = this.SelectionStart;
					this.RangeSelector.SelectionEnd = this.SelectionEnd;
					this.RangeSelector.Options = this.RangeSelectorOptions;

					this.UpdateRangeSelectorVisibility();

					// Subscribing after the values are pushed means a RangeChanged raised during
					// that initial sync is not handled here.
					this.RangeSelector.RangeChanged += new EventHandler(HandleRangeSelectorRangeChanged);
				}
			}
		}

		/// <summary>
		/// Copies the user's selection from the selector into this toolbar; the setters then write
		/// the same value back to the selector, and their equality check ends the round trip.
		/// RangeChanged is raised with null event args.
		/// </summary>
		private void HandleRangeSelectorRangeChanged(object sender, EventArgs e)
		{
			this.SelectionStart = this.RangeSelector.SelectionStart;
			this.SelectionEnd = this.RangeSelector.SelectionEnd;

			if (this.RangeChanged != null)
			{
				this.RangeChanged(this, null);
			}
		}

		#endregion //Private Properties

		#region Private Methods

		/// <summary>
		/// Single dispatch point for changes from plain setters and from dependency property
		/// callbacks. A name with no case, such as ChartTypePropertyName, has no effect here.
		/// </summary>
		private void OnPropertyUpdated(string propertyName, object oldValue, object newValue)
		{
			switch (propertyName)
			{
				case RangeStartPropertyName:
					{
						// Before the template is applied the selector is null and only the field
						// keeps the value; the RangeSelector setter applies it later.
						if (this.RangeSelector != null)
						{
							this.RangeSelector.RangeStart = this.RangeStart;
						}
						break;
					}
				case RangeEndPropertyName:
					{
						if (this.RangeSelector != null)
						{
							this.RangeSelector.RangeEnd = this.RangeEnd;
						}
						break;
					}
				case SelectionStartPropertyName:
					{
						if (this.RangeSelector != null)
						{
							this.RangeSelector.SelectionStart = this.SelectionStart;
						}
						break;
					}
				case SelectionEndPropertyName:
					{
						if (this.RangeSelector != null)
						{
							this.RangeSelector.SelectionEnd = this.SelectionEnd;
						}
						break;
					}
				case IndicatorTypesPropertyName:
					{
						this.UpdateIndicatorMenu();

						if (this.IndicatorTypesChanged != null)
						{
							this.IndicatorTypesChanged(this, EventArgs.Empty);
						}

						break;
					}
				case OverlayTypesPropertyName:
					{
						// Overlays share one menu list with indicators, trend lines and volume
						// types, so any of them changing triggers the same check-state refresh.
						this.UpdateIndicatorMenu();

						if (this.OverlayTypesChanged != null)
						{
							this.OverlayTypesChanged(this, EventArgs.Empty);
						}

						break;
					}
				case RangeSelectorOptionsPropertyName:
					{
						// The null check matters because UpdateRangeSelectorVisibility
						// dereferences RangeSelector without checking it.
						if (this.RangeSelector != null)
						{
							this.RangeSelector.Options = this.RangeSelectorOptions;
							this.UpdateRangeSelectorVisibility();
						}
						break;
					}
				case TrendLineTypePropertyName:
					{
						this.UpdateIndicatorMenu();
						break;
					}
				case VolumeTypePropertyName:
					{
						this.UpdateIndicatorMenu();
						break;
					}
			}
		}

        /// <summary>
        /// Callers must ensure RangeSelector is not null. The selector is visible only when options
        /// exist and contain at least one entry; a null or empty collection collapses it, and its
        /// grid column is set to zero width so it takes no space.
        /// </summary>
        private void UpdateRangeSelectorVisibility()
        {
            bool isVisible = this.RangeSelectorOptions != null && this.RangeSelectorOptions.Count > 0;
            this.RangeSelector.Visibility = isVisible ? Visibility.Visible : Visibility.Collapsed;
            if (this.RangeSelectorColumn != null)
            {
                this.RangeSelectorColumn.Width = isVisible ? GridLength.Auto : new GridLength(0);
            }
        }

		#endregion //Private Methods

		#region Public Properties

		/// <summary>
		/// Gets or sets the list of indicators on the toolbar.
		/// </summary>
		public FinancialIndicatorTypeCollection IndicatorTypes
		{
			get
			{
				return this._IndicatorTypes;
			}
			set
			{
				var oldValue = this.IndicatorTypes;

				// Comparing contents instead of references means that assigning a new collection
				// holding the same items, in any order, keeps the old instance and raises no
				// IndicatorTypesChanged.
				if (!FinancialChartToolbar.ListsEqual(oldValue, value))
				{
					this._IndicatorTypes = value;
					this.OnPropertyUpdated(IndicatorTypesPropertyName, oldValue, this.IndicatorTypes);
				}
			}
		}

		/// <summary>
		/// Gets or sets the list of overlays on the toolbar.
		/// </summary>
		public FinancialOverlayTypeCollection OverlayTypes
		{
			get
			{
				return this._OverlayTypes;
			}
			set
			{
				var oldValue = this.OverlayTypes;

				// Uses the same content comparison as IndicatorTypes; for example, {A, B}
				// replacing {B, A} is ignored.
				if (!FinancialChartToolbar.ListsEqual(oldValue, value))
				{
					this._OverlayTypes = value;
					this.OnPropertyUpdated(OverlayTypesPropertyName, oldValue, this.OverlayTypes);
				}
			}
		}

		private ColumnDefinition RangeSelectorColumn { get; set; }
        private XamMenu Menu { get; set; }
        #endregion Public Properties

        #region Overrides

        /// <summary>
		/// Called when the template has been applied.
		/// </summary>
		public override void OnApplyTemplate()
		{
			base.OnApplyTemplate();

			// Each lookup uses an 'as' cast, so a missing or mistyped template part yields null,
			// and the code using these members checks for null before using them.
			this.RangeSelector = this.GetTemplateChild(RangeSelectorElementName) as FinancialChartRangeSelector;
			this.RangeSelectorColumn = this.GetTemplateChild(RangeSelectorColumnElementName) as ColumnDefinition;
			this.Menu = this.GetTemplateChild(MenuElementName) as XamMenu;
			// The menu exists only now, so its check marks are set from the values already stored.
			this.UpdateIndicatorMenu();
		}

		#endregion //Overrides

		#region Events

		/// <summary>
		/// The event is raised when the range is changed.
		/// </summary>
		public event EventHandler RangeChanged;

		/// <summary>
		/// The event is raised when indicator types are changed.
		/// </summary>
		public event EventHandler IndicatorTypesChanged;

		/// <summary>
		/// The event is raised when overlay types are changed.
		/// </summary>
		public event EventHandler OverlayTypesChanged;

		#endregion //Events

		#region Public Properties

		/// <summary>
		/// Gets or sets the start of the range exposed by the range limiting slider selector.
		/// </summary>
		public DateTime RangeStart
		{
			get
			{
				return this._RangeStart;
			}
			set
			{
				var oldValue = this.RangeStart;

				// An unchanged date is ignored, so OnPropertyUpdated runs and the selector is
				// touched only on a real change.
				if (value != oldValue)
				{
					this._RangeStart = value;
					this.OnPropertyUpdated(RangeStartPropertyName, oldValue, this.RangeStart);
				}
			}
		}

		/// <summary>
		/// Gets or sets the end of the range exposed by the range limiting slider selector.
		/// </summary>
		public DateTime RangeEnd
		{
			get
			{
				return this._RangeEnd;
			}
			set
			{
				var oldValue = this.RangeEnd;

				if (value != oldValue)
				{
					this._RangeEnd = value;
					this.OnPropertyUpdated(RangeEndPropertyName, oldValue, this.RangeEnd);
				}
			}
		}

		/// <summary>
		/// Gets or sets the start of the selection exposed by the range limiting slider selector.
		/// </summary>
		public DateTime SelectionStart
		{
			get
			{
				return this._SelectionStart;
			}
			set
			{
				var oldValue = this.SelectionStart;

				if (value != oldValue)
				{
					this._SelectionStart = value;
					this.OnPropertyUpdated(SelectionStartPropertyName, oldValue, this.SelectionStart);
				}
			}
		}

		/// <summary>
		/// Gets or sets the end of the selection exposed by the range limiting slider selector.
		/// </summary>
		public DateTime SelectionEnd
		{
			get
			{
				return this._SelectionEnd;
			}
			set
			{
				var oldValue = this.SelectionEnd;

				if (value != oldValue)
				{
					this._SelectionEnd = value;
					this.OnPropertyUpdated(SelectionEndPropertyName, oldValue, this.SelectionEnd);
				}
			}
		}

		/// <summary>
		/// The selector part of the export is null when no template has supplied a selector.
		/// </summary>
		internal VisualData.FinancialChartToolbarVisualData ExportVisualData()
		{
			return new VisualData.FinancialChartToolbarVisualData()
				   {
					   RangeSelector = this.RangeSelector == null ? null : this.RangeSelector.ExportVisualData()
				   };
		}

		/// <summary>
		/// Does nothing until OnApplyTemplate has found a selector.
		/// </summary>
		internal void UpdateRangeSelectorUI()
		{
			if (this.RangeSelector != null)
			{
				this.RangeSelector.UpdateUI();
			}
		}

		/// <summary>
		/// Gets or sets the range selector options collection.
		/// </summary>
		public FinancialChartRangeSelectorOptionCollection RangeSelectorOptions
		{
			get
			{
				return this._RangeSelectorOptions;
			}
			set
			{
				var oldValue = this.RangeSelectorOptions;

				// Unlike the two type lists, these options are not compared with ListsEqual.
				if (value != oldValue)
				{
					this._RangeSelectorOptions = value;
					this.OnPropertyUpdated(RangeSelectorOptionsPropertyName, oldValue, this.RangeSelectorOptions);
				}
			}
		}

		/// <summary>
		/// Gets or sets the command responsible for excuting indicator item commands.
		/// </summary>
		public FinancialChartIndicatorMenuItemCommand IndicatorMenuItemCommand { get; set; }

		/// <summary>
		/// Gets or sets the command responsible for excuting chart type item commands.
		/// </summary>
		public FinancialChartTypeMenuItemCommand ChartTypeMenuItemCommand { get; set; }

		/// <summary>
		/// Rebuilds all four settings from the checked children of the first top-level menu item,
		/// the same item UpdateIndicatorMenu reads; it returns early when there is no menu or that
		/// item is not a XamMenuItem.
		/// </summary>
		internal void UpdateFromIndicatorMenu()
		{
            if (this.Menu == null || this.Menu.Items.Count == 0)
			{
				return;
			}

            XamMenuItem rootItem = this.Menu.Items[0] as XamMenuItem;
			if (rootItem == null)
			{
				return;
			}

			FinancialOverlayTypeCollection newOverlays = new FinancialOverlayTypeCollection();
			// Settings with no checked item fall back to None or to an empty collection.
			TrendLineType newTrendLineType = TrendLineType.None;
			FinancialChartVolumeType newVolumeType = FinancialChartVolumeType.None;
			FinancialIndicatorTypeCollection newIndicators = new FinancialIndicatorTypeCollection();

            // The foreach casts each child to FinancialChartIndicatorMenuItem, so a child of any
            // other type throws InvalidCastException.
            foreach (FinancialChartIndicatorMenuItem item in rootItem.Items)
			{
				if (item.IsChecked)
				{
					object content = item.Content;
					if (content is FinancialOverlayType)
					{
						newOverlays.Add((FinancialOverlayType)content);
					}
					else if (content is TrendLineType)
					{
						// If several trend line items are checked, the last one in menu order
						// wins, and the same applies to volume types.
						newTrendLineType = (TrendLineType)content;
					}
					else if (content is FinancialChartVolumeType)
					{
						newVolumeType = (FinancialChartVolumeType)content;
					}
					else if (content is FinancialIndicatorType)
					{
						newIndicators.Add((FinancialIndicatorType)content);
					}
				}
			}

			// Each assignment can call UpdateIndicatorMenu again, which redraws the check marks
			// from the stored values. For example, if two trend line items were checked and the
			// second is stored, the first becomes unchecked once TrendLineType changes.
			this.OverlayTypes = newOverlays;
			this.IndicatorTypes = newIndicators;
			this.TrendLineType = newTrendLineType;
			this.VolumeType = newVolumeType;
		}

		/// <summary>
		/// Sets every item's check mark from the current settings, leaving the menu as a read-out
		/// of the stored state; it returns early under the same conditions as
		/// UpdateFromIndicatorMenu.
		/// </summary>
		private void UpdateIndicatorMenu()
		{
            if (this.Menu == null || this.Menu.Items.Count == 0)
			{
				return;
			}

            XamMenuItem rootItem = this.Menu.Items[0] as XamMenuItem;
			if (rootItem == null)
			{
				return;
			}

            foreach (FinancialChartIndicatorMenuItem item in rootItem.Items)
			{
                FinancialChartIndicatorMenuItem indicatorItem = item;
				// An item is checked only when its content has one of the four handled types and
				// matches the stored value; a null collection leaves the matching items unchecked,
				// and content of any other type is always unchecked.
				indicatorItem.IsChecked =
                    (item.Content is FinancialOverlayType && this.OverlayTypes != null && this.OverlayTypes.Contains((FinancialOverlayType)item.Content)) ||
                    (item.Content is FinancialIndicatorType && this.IndicatorTypes != null && this.IndicatorTypes.Contains((FinancialIndicatorType)item.Content)) ||
					(item.Content is TrendLineType && this.TrendLineType == (TrendLineType)item.Content) ||
					(item.Content is FinancialChartVolumeType && this.VolumeType == (FinancialChartVolumeType)item.Content);
			}
		}

		#endregion Public Properties

		#region Dependency Properties

		#region TrendLineTypeProperty

		/// <summary>
		/// The change callback sends TrendLineType changes through OnPropertyUpdated, which
		/// refreshes the menu's check marks.
		/// </summary>
		private const string TrendLineTypePropertyName = "TrendLineType";

		/// <summary>
		/// Identifies the <see cref="TrendLineType"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty TrendLineTypeProperty =
			DependencyProperty.Register(TrendLineTypePropertyName, typeof(TrendLineType), typeof(FinancialChartToolbar),
			new PropertyMetadata(TrendLineType.None,
			(oo, ee) => ((FinancialChartToolbar)oo).OnPropertyUpdated(TrendLineTypePropertyName, ee.OldValue, ee.NewValue)));

		/// <summary>
		/// Gets or sets the type of the trend line.
		/// </summary>
		public TrendLineType TrendLineType
		{
			get
			{
				return (TrendLineType)this.GetValue(FinancialChartToolbar.TrendLineTypeProperty);
			}
			set
			{
				this.SetValue(FinancialChartToolbar.TrendLineTypeProperty, value);
			}
		}

		#endregion //TrendLineTypeProperty

		#region VolumeTypeProperty

		/// <summary>
		/// Like TrendLineType, changes are sent through OnPropertyUpdated to refresh the menu.
		/// </summary>
		private const string VolumeTypePropertyName = "VolumeType";

		/// <summary>
		/// Identifies the <see cref="VolumeType"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty VolumeTypeProperty =
			DependencyProperty.Register(VolumeTypePropertyName, typeof(FinancialChartVolumeType), typeof(FinancialChartToolbar),
			new PropertyMetadata(FinancialChartVolumeType.None,
			(oo, ee) => ((FinancialChartToolbar)oo).OnPropertyUpdated(VolumeTypePropertyName, ee.OldValue, ee.NewValue)));

		/// <summary>
		/// Gets or sets the type of the volume series for the <see cref="FinancialChart"/>.
		/// </summary>
		/// <seealso cref="VolumeTypeProperty"/>
		public FinancialChartVolumeType VolumeType
		{
			get
			{
				return (FinancialChartVolumeType)this.GetValue(FinancialChartToolbar.VolumeTypeProperty);
			}
			set
			{
				this.SetValue(FinancialChartToolbar.VolumeTypeProperty, value);
			}
		}

		#endregion //VolumeTypeProperty

		#region ChartTypeProperty

		/// <summary>
		/// Its callback reaches OnPropertyUpdated, but no case there handles this name.
		/// </summary>
		private const string ChartTypePropertyName = "ChartType";

		/// <summary>
		/// Identifies the <see cref="ChartType"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty ChartTypeProperty = DependencyProperty.Register(
			ChartTypePropertyName,
			typeof(FinancialChartType),
			typeof(FinancialChartToolbar),
			new PropertyMetadata(
				FinancialChartType.Auto,
				(oo, ee) => ((FinancialChartToolbar)oo)
					.OnPropertyUpdated(ChartTypePropertyName, ee.OldValue, ee.NewValue)));

		/// <summary>
		/// Gets or sets the type of the series for the <see cref="FinancialChart"/>.
		/// </summary>
		public FinancialChartType ChartType
		{
			get
			{
				return (FinancialChartType)this.GetValue(FinancialChartToolbar.ChartTypeProperty);
			}
			set
			{
				this.SetValue(FinancialChartToolbar.ChartTypeProperty, value);
			}
		}

		#endregion //ChartTypeProperty

		#endregion

		/// <summary>
		/// Points the default style key at this type, so the control takes its template from the
		/// matching default style.
		/// </summary>
		static FinancialChartToolbar()
		{
			DefaultStyleKeyProperty.OverrideMetadata(typeof(FinancialChartToolbar), new FrameworkPropertyMetadata(typeof(FinancialChartToolbar)));
		}

        /// <summary>
        /// Order-insensitive comparison: both lists must have the same count, and each item of the
        /// first must occur somewhere in the second. Duplicates are not tallied, so {A, A, B} and
        /// {A, B, B} compare equal.
        /// </summary>
        internal static bool ListsEqual(System.Collections.IList one, System.Collections.IList two)
        {
            // Covers the same instance and both being null.
            if (ReferenceEquals(one, two))
            {
                return true;
            }

            // Exactly one null means the lists differ; after this check both are non-null, so the
            // Count access below is safe from null.
            if ((one == null && two != null) || (one != null && two == null))
            {
                return false;
            }

            if (one.Count != two.Count)
            {
                return false;
            }

            foreach (var item in one)
            {
                if (!two.Contains(item))
                {
                    return false;
                }
            }

            return true;
        }
	}
}
