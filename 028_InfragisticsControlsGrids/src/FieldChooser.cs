using System;
using System.Collections;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.Collections.Specialized;
using System.ComponentModel;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using Infragistics.DragDrop;
using Infragistics.Olap;
using Infragistics.Olap.Data;
using IList = System.Collections.IList;

namespace Infragistics.Controls.Grids
{
    /// <summary>
    /// This is the field chooser control used to display the list of available fields that can be added to the pivot grid.
    /// </summary>
    [TemplateVisualStateAttribute(GroupName = "CommonStates", Name = "Normal")]
    [TemplateVisualStateAttribute(GroupName = "CommonStates", Name = "Opened")]
    public class FieldChooser : Control
    {
        #region Members

        /// <summary>
        /// DP for StaysOpenProperty.
        /// </summary>
        public static readonly DependencyProperty StaysOpenProperty = DependencyProperty.Register("StaysOpen", typeof(bool), typeof(FieldChooser), null);

        /// <summary>
        /// DP for RowsItemsSourceProperty.
        /// </summary>
        public static readonly DependencyProperty RowsItemsSourceProperty = DependencyProperty.Register("RowsItemsSource", typeof(System.Collections.IEnumerable), typeof(FieldChooser), new PropertyMetadata(OnRowsItemsSourceChanged));

        /// <summary>
        /// DP for FiltersItemsSourceProperty.
        /// </summary>
        public static readonly DependencyProperty FiltersItemsSourceProperty = DependencyProperty.Register("FiltersItemsSource", typeof(System.Collections.IEnumerable), typeof(FieldChooser), new PropertyMetadata(OnFiltersItemsSourceChanged));

        /// <summary>
        /// DP for ColumnsItemsSourceProperty.
        /// </summary>
        public static readonly DependencyProperty ColumnsItemsSourceProperty = DependencyProperty.Register("ColumnsItemsSource", typeof(System.Collections.IEnumerable), typeof(FieldChooser), new PropertyMetadata(OnColumnsItemsSourceChanged));

        /// <summary>
        /// DP for MeasuresItemsSourceProperty.
        /// </summary>
        public static readonly DependencyProperty MeasuresItemsSourceProperty = DependencyProperty.Register("MeasuresItemsSource", typeof(System.Collections.IEnumerable), typeof(FieldChooser), new PropertyMetadata(OnMeasuresItemsSourceChanged));

        /// <summary>
        /// DP for IsOpenProperty.
        /// </summary>
        public static readonly DependencyProperty IsOpenProperty = DependencyProperty.Register("IsOpen", typeof(bool), typeof(FieldChooser), new PropertyMetadata(OnIsOpenChanged));

        /// <summary>
        /// DP for DefaultItemTemplateProperty.
        /// </summary>
        public static readonly DependencyProperty DefaultItemTemplateProperty = DependencyProperty.Register("DefaultItemTemplate", typeof(DataTemplate), typeof(FieldChooser), new PropertyMetadata(OnDefaultItemTemplateChanged));

        /// <summary>
        /// DP for RowsGroupHeaderProperty.
        /// </summary>
        public static readonly DependencyProperty RowsGroupHeaderProperty = DependencyProperty.Register("RowsGroupHeader", typeof(object), typeof(FieldChooser), new PropertyMetadata(OnRowsGroupHeaderChanged));

        /// <summary>
        /// DP for ColumnsGroupHeaderProperty.
        /// </summary>
        public static readonly DependencyProperty ColumnsGroupHeaderProperty = DependencyProperty.Register("ColumnsGroupHeader", typeof(object), typeof(FieldChooser), new PropertyMetadata(OnColumnsGroupHeaderChanged));

        /// <summary>
        /// DP for FiltersGroupHeaderProperty.
        /// </summary>
        public static readonly DependencyProperty FiltersGroupHeaderProperty = DependencyProperty.Register("FiltersGroupHeader", typeof(object), typeof(FieldChooser), new PropertyMetadata(OnFiltersGroupHeaderChanged));

        /// <summary>
        /// DP for MeasuresGroupHeaderProperty.
        /// </summary>
        public static readonly DependencyProperty MeasuresGroupHeaderProperty = DependencyProperty.Register("MeasuresGroupHeader", typeof(object), typeof(FieldChooser), new PropertyMetadata(OnMeasuresGroupHeaderChanged));

        /// <summary>
        /// DP for GroupHeaderTemplateProperty.
        /// </summary>
        public static readonly DependencyProperty GroupHeaderTemplateProperty = DependencyProperty.Register("GroupHeaderTemplate", typeof(DataTemplate), typeof(FieldChooser), new PropertyMetadata(OnGroupHeaderTemplateChanged));

        /// <summary>
        /// DP for MaxDropDownHeight.
        /// </summary>
        public static readonly DependencyProperty MaxDropDownHeightProperty = DependencyProperty.Register("MaxDropDownHeight", typeof(double), typeof(FieldChooser), null);
        
        /// <summary>
        /// Backing list of SelectedItems; only ItemSelectionChanged changes it.
        /// </summary>
        private IList<FieldChooserItem> _selectedItemsList;
        /// <summary>
        /// Items whose tick state changed since the last close. They are written to the data source
        /// and the list is emptied when the panel closes.
        /// </summary>
        private IList<FieldChooserItem> _selectionChangedItems = new List<FieldChooserItem>();
        private Panel _rowsGroupPanel;
        private Panel _columnsGroupPanel;
        private Panel _filtersGroupPanel;
        private Panel _measuresGroupPanel;
        private XamPivotGrid _owner;
        private IOlapViewModel _olapViewModel;

        #endregion // Members

        #region Events

        /// <summary>
        /// Event triggered when the IsOpen property changes.
        /// </summary>
        public event EventHandler<EventArgs> IsOpenChanged;

        /// <summary>
        /// Event triggered when an item is selected/deselected.
        /// </summary>
        public event EventHandler<FieldChooserSelectionChangedEventArgs> SelectionChanged;

        /// <summary>
        /// Raised when field chooser item needs to update the data source.
        /// </summary>
        public event EventHandler<FieldChooserDataSourceUpdateEventArgs> DataSourceUpdate;

        #endregion // Events

        #region Constructor
        /// <summary>
         /// Constructor.
         /// </summary>
         public FieldChooser()
         {
             this.DefaultStyleKey = typeof(FieldChooser);
 
             // SelectedItems wraps the list rather than copying it, so it reflects later ticks
             // while callers cannot modify it.
             this._selectedItemsList = new List<FieldChooserItem>();
             this.SelectedItems = new ReadOnlyCollection<FieldChooserItem>(this._selectedItemsList);
             
             // Set as a local value because the property is registered without metadata, which
             // would leave its default at 0. Positive infinity places no cap on the drop-down
             // height.
             this.MaxDropDownHeight = Double.PositiveInfinity;
         }
         #endregion // Constructor

        #region Properties

        #region Public

        #region DisplayMemberPath
        /// <summary>
        /// Gets or sets the display member path used by the groups.
        /// </summary>
        public string DisplayMemberPath
        {
            get; set;
        }
        #endregion // DisplayMemberPath

        #region FieldUniqueNameMemberPath
        /// <summary>
        /// Gets or sets the name of the property holding the unique name of a field.
        /// </summary>
        public string FieldUniqueNameMemberPath
        {
            get; set;
        }
        #endregion // FieldUniqueNameMemberPath

        #region FieldOrdinalMemberPath
        /// <summary>
        /// Gets or sets the name of the property holding the ordinal of a field.
        /// </summary>
        public string FieldOrdinalMemberPath
        {
            get; set;
        }
        #endregion // FieldOrdinalMemberPath

        #region StaysOpen

        /// <summary>
        /// Gets or sets if the field chooser should stay open.
        /// </summary>
        /// <p class="body">
        /// If set to <b>false</b>, the field chooser will close when clicking outside of the expanded field chooser area. This setting
        /// is usually set to true when the field chooser is open in dialog form.
        /// </p>
        /// <seealso cref="IsOpen"/>
        public bool StaysOpen
        {
            get 
            {
                return (bool)this.GetValue(StaysOpenProperty);
            }
            set
            {
                this.SetValue(FieldChooser.StaysOpenProperty, value);
            }
        }
        #endregion // StaysOpen
        #region IsOpen
        /// <summary>
        /// Gets or sets if the field chooser is opened.
        /// </summary>
        /// <p class="body">
        /// Should be <b>true</b> - if opened; otherwise, the field chooser is colapsed.
        /// </p>
        /// <seealso cref="StaysOpen"/>
        public bool IsOpen
        {
            get
            {
                return (bool)this.GetValue(IsOpenProperty);
            }
            set
            {
                this.SetValue(FieldChooser.IsOpenProperty, value);
            }
        }
        #endregion // IsOpen
        #region SelectedItems
        /// <summary>
        /// Gets a collection of selected items.
        /// </summary>
        public ReadOnlyCollection<FieldChooserItem> SelectedItems
        {
            get; private set;
        }
        #endregion // SelectedItems
        #region RowsGroup
        /// <summary>
        /// Gets the rows group.
        /// </summary>
        public FieldChooserGroup RowsGroup
        {
            get; protected set;
        }
        #endregion // RowsGroup
        #region ColumnsGroup
        /// <summary>
        /// Gets the columns group.
        /// </summary>
        public FieldChooserGroup ColumnsGroup
        {
            get; protected set;
        }
        #endregion // ColumnsGroup
        #region FiltersGroup
        /// <summary>
        /// Gets the filters group.
        /// </summary>
        public FieldChooserGroup FiltersGroup
        {
            get; protected set;
        }
        #endregion // FiltersGroup
        #region MeasuresGroup
        /// <summary>
        /// Gets the measures group.
        /// </summary>
        public FieldChooserGroup MeasuresGroup
        {
            get; protected set;
        }
        #endregion // MeasuresGroup
        #region RowsGroupHeader
        /// <summary>
        /// Gets or sets the rows group header.
        /// </summary>
        public object RowsGroupHeader
        {
            get
            {
                return this.GetValue(RowsGroupHeaderProperty);
            }
            set
            {
                this.SetValue(RowsGroupHeaderProperty, value);
            }
        }
        #endregion // RowsGroupHeader
        #region ColumnsGroupHeader
        /// <summary>
        /// Gets or sets the columns group header.
        /// </summary>
        public object ColumnsGroupHeader
        {
            get
            {
                return this.GetValue(ColumnsGroupHeaderProperty);
            }
            set
            {
                this.SetValue(ColumnsGroupHeaderProperty, value);
            }
        }
        #endregion // ColumnsGroupHeader
        #region FiltersGroupHeader
        /// <summary>
        /// Gets or sets the filters group header.
        /// </summary>
        public object FiltersGroupHeader
        {
            get
            {
                return this.GetValue(FiltersGroupHeaderProperty);
            }
            set
            {
                this.SetValue(FiltersGroupHeaderProperty, value);
            }
        }
        #endregion // FiltersGroupHeader
        #region MeasuresGroupHeader
        /// <summary>
        /// Gets or sets the measures group header.
        /// </summary>
        public object MeasuresGroupHeader
        {
            get
            {
                return this.GetValue(MeasuresGroupHeaderProperty);
            }
            set
            {
                this.SetValue(MeasuresGroupHeaderProperty, value);
            }
        }
        #endregion // MeasuresGroupHeader
        #region GroupHeaderTemplate
        /// <summary>
        /// Gets or sets the group header template.
        /// </summary>
        public DataTemplate GroupHeaderTemplate
        {
            get 
            { 
                return (DataTemplate)this.GetValue(FieldChooser.GroupHeaderTemplateProperty); 
            }
            set 
            { 
                this.SetValue(FieldChooser.GroupHeaderTemplateProperty, value); 
            }
        }
        #endregion // GroupHeaderTemplate
        #region RowsItemsSource
        /// <summary>
        /// Gets or sets the items source for the rows group.
        /// </summary>
        public System.Collections.IEnumerable RowsItemsSource
        {
            get
            {
                return (System.Collections.IEnumerable)this.GetValue(RowsItemsSourceProperty);
            }
            set
            {
                this.SetValue(RowsItemsSourceProperty, value);
            }
        }
        #endregion // RowsItemsSource
        #region FiltersItemsSource
        /// <summary>
        /// Gets or sets the items source for the filters group.
        /// </summary>
        public System.Collections.IEnumerable FiltersItemsSource
        {
            get
            {
                return (System.Collections.IEnumerable)this.GetValue(FiltersItemsSourceProperty);
            }
            set
            {
                this.SetValue(FiltersItemsSourceProperty, value);
            }
        }
        #endregion // FiltersItemsSource
        #region ColumnsItemsSource
        /// <summary>
        /// Gets or sets the items source for the columns group.
        /// </summary>
        public System.Collections.IEnumerable ColumnsItemsSource
        {
            get
            {
                return (System.Collections.IEnumerable)this.GetValue(ColumnsItemsSourceProperty);
            }
            set
            {
                this.SetValue(ColumnsItemsSourceProperty, value);
            }
        }
        #endregion // ColumnsItemsSource
        #region MeasuresItemsSource
        /// <summary>
        /// Gets or sets the items source for the measures group.
        /// </summary>
        public System.Collections.IEnumerable MeasuresItemsSource
        {
            get
            {
                return (System.Collections.IEnumerable)this.GetValue(MeasuresItemsSourceProperty);
            }
            set
            {
                this.SetValue(MeasuresItemsSourceProperty, value);
            }
        }
        #endregion // MeasuresItemsSource
        #region DefaultItemTemplate
        /// <summary>
        /// Gets or sets the default item template.
        /// </summary>
        public DataTemplate DefaultItemTemplate
        {
            get
            {
                return (DataTemplate)this.GetValue(DefaultItemTemplateProperty);
            }
            set
            {
                this.SetValue(DefaultItemTemplateProperty, value);
            }
        }
        #endregion // DefaultItemTemplate
        #region MaxDropDownHeight
        /// <summary>
        /// Gets or sets height of the field chooser expanded content.
        /// </summary>
        public double MaxDropDownHeight
        {
            get
            {
                return (double)this.GetValue(MaxDropDownHeightProperty);
            }
            set
            {
                this.SetValue(MaxDropDownHeightProperty, value);
            }
        }
        #endregion // MaxDropDownHeight

        #region Rows
        /// <summary>
        /// Gets a collection of items in the Rows group. This is a convenience method for accessing <see cref="FieldChooser.RowsGroup"/> Items.
        /// </summary>
        public ItemCollection Rows
        {
            // Reading this property creates and hosts an empty rows group when none exists. The
            // Columns, Filters and Measures getters do the same for their groups.
            get
            {
                if (this.RowsGroup == null)
                {
                    this.SetChooserGroup(ChooserGroupType.Rows, new FieldChooserGroup(ChooserGroupType.Rows));
                }
                return this.RowsGroup.Items;
            }
        }
        #endregion // Rows
        #region Columns
        /// <summary>
        /// Gets a collection of items in the Columns group. This is a convenience method for accessing <see cref="FieldChooser.ColumnsGroup"/> Items.
        /// </summary>
        public ItemCollection Columns
        {
            get
            {
                if (this.ColumnsGroup == null)
                {
                    this.SetChooserGroup(ChooserGroupType.Columns, new FieldChooserGroup(ChooserGroupType.Columns));
                }
                return this.ColumnsGroup.Items;
            }
        }
        #endregion // Columns
        #region Filters
        /// <summary>
        /// Gets a collection of items in the Filters group. This is a convenience method for accessing <see cref="FieldChooser.FiltersGroup"/> Items.
        /// </summary>
        public ItemCollection Filters
        {
            get
            {
                if (this.FiltersGroup == null)
                {
                    this.SetChooserGroup(ChooserGroupType.Filters, new FieldChooserGroup(ChooserGroupType.Filters));
                }
                return this.FiltersGroup.Items;
            }
        }
        #endregion // Filters

        #region Measures
        /// <summary>
        /// Gets a collection of items in the Measures group. This is a convenience method for accessing <see cref="FieldChooser.MeasuresGroup"/> Items.
        /// </summary>
        public ItemCollection Measures
        {
            get
            {
                if (this.MeasuresGroup == null)
                {
                    this.SetChooserGroup(ChooserGroupType.Measures, new FieldChooserGroup(ChooserGroupType.Measures));
                }
                return this.MeasuresGroup.Items;
            }
        }
        #endregion // Measures

        #endregion // Public

        #region Internal
        /// <summary>
        /// Changing the owner unhooks the old grid's PropertyChanged event and its area events
        /// before the new ones are hooked, so a detached grid no longer drives this chooser. A new
        /// owner without a data source leaves _olapViewModel null until its DataSource property
        /// changes.
        /// </summary>
        internal XamPivotGrid Owner
        {
            get
            {
                return this._owner;
            }
            set
            {
                if (this._owner != value)
                {
                    if (this._owner != null)
                    {
                        this._owner.PropertyChanged -= XamPivotGrid_PropertyChanged;
                        if (this._olapViewModel != null)
                        {
                            UnsubscribeDataSource();
                        }
                    }
                    this._owner = value;
                    if (this._owner != null)
                    {
                        this._owner.PropertyChanged += XamPivotGrid_PropertyChanged;
                        SubscribeDataSource(this._owner.DataSource);
                    }
                }
            }
        }

        #endregion // Internal

        #endregion // Properties

        #region Methods

        #region Override Methods
        /// <summary>
        /// A re-template first detaches the groups from the old panels, since an element can have
        /// only one parent. Then the named parts are looked up. A part missing from the template
        /// leaves its panel null, and that group is kept but not shown.
        /// </summary>
        public override void OnApplyTemplate()
        {
            base.OnApplyTemplate();

            if (this._rowsGroupPanel != null)
	        {
                this._rowsGroupPanel.Children.Clear();
	        }
            if (this._columnsGroupPanel != null)
            {
                this._columnsGroupPanel.Children.Clear();
            }
            if (this._filtersGroupPanel != null)
            {
                this._filtersGroupPanel.Children.Clear();
            }
            if (this._measuresGroupPanel != null)
            {
                this._measuresGroupPanel.Children.Clear();
            }
            this._rowsGroupPanel = this.GetTemplateChild("RowsGroupPanel") as Panel;
            this._columnsGroupPanel = this.GetTemplateChild("ColumnsGroupPanel") as Panel;
            this._filtersGroupPanel = this.GetTemplateChild("FiltersGroupPanel") as Panel;
            this._measuresGroupPanel = this.GetTemplateChild("MeasuresGroupPanel") as Panel;

            
            // Passing each group back to SetChooserGroup hosts it in the new panel and reapplies
            // the current template, header and display path. A group that is still null stays
            // null.
            this.SetChooserGroup(ChooserGroupType.Rows, this.RowsGroup);
            this.SetChooserGroup(ChooserGroupType.Columns, this.ColumnsGroup);
            this.SetChooserGroup(ChooserGroupType.Filters, this.FiltersGroup);
            this.SetChooserGroup(ChooserGroupType.Measures, this.MeasuresGroup);
        }
        #endregion // Override Methods

        #region Protected Methods

        /// <summary>
        /// Called when a field chooser item is selected or deselected.
        /// </summary>
        /// <param name="args">Event args containing the state and item changing.</param>
        protected virtual void OnItemIsSelectedChanged(FieldChooserSelectionChangedEventArgs args)
        {
            if (this.SelectionChanged != null)
            {
                this.SelectionChanged(this, args);
            }
        }

        /// <summary>
        /// Called when a group item property changes about what data model object to use to update the data source.
        /// </summary>
        /// <param name="args">Event args containing the insert index, the item and the target collection.</param>
        protected virtual void OnDataSourceUpdate(FieldChooserDataSourceUpdateEventArgs args)
        {
            if (this.DataSourceUpdate != null)
            {
                this.DataSourceUpdate(this, args);
            }
        }

        /// <summary>
        /// Called when the <see cref="FieldChooser.IsOpen"/> property changes.
        /// </summary>
        protected virtual void OnIsOpenChanged()
        {
            if (this.IsOpenChanged != null)
            {
                this.IsOpenChanged(this, EventArgs.Empty);
            }
        }

        /// <summary>
        /// Change the control's visual state(s) used when a field chooser item is hovered with the mouse.
        /// </summary>
        /// <param name="stateName">The name of the state to go to</param>
        /// <param name="useTransitions">true to use transitions when updating the visual state, false to snap directly to the new visual state.</param>
        protected virtual void GoToState(string stateName, bool useTransitions)
        {
            VisualStateManager.GoToState(this, stateName, useTransitions);
        }
        #endregion // Protected Methods        
        
        #region Internal Methods

        /// <summary>
        /// Item selection/deselection.
        /// </summary>
        /// <param name="item">The item.</param>
        internal void ItemSelectionChanged(FieldChooserItem item)
        {
            FieldChooserSelectionChangedEventArgs args = new FieldChooserSelectionChangedEventArgs(item);

            //update internal list of selected items
            if (this._selectedItemsList.Contains(item))
            {
                this._selectedItemsList.Remove(item);
            }
            else
            {
                this._selectedItemsList.Add(item);
            }
            this.OnItemIsSelectedChanged(args);

            if (item.IsSyncToDataSource)
            {
                return;
            }
            if (this._selectionChangedItems.Contains(item))
            {
                this._selectionChangedItems.Remove(item);
            }
            else
            {
                this._selectionChangedItems.Add(item);
            }
        }

        #endregion //Internal Methods

        #region Private Methods

        #region Data Source


        /// <summary>
        /// Raises DataSourceUpdate with the computed index, and a handler may replace args.Index.
        /// With no handler, the computed index comes back unchanged. Handlers run before the
        /// insert, so targetCollection does not yet hold newAreaItem.
        /// </summary>
        private int GetItemInsertIndex(int index, FieldChooserItem item, IAreaItemViewModel newAreaItem, IList<IAreaItemViewModel> targetCollection)
        {
            FieldChooserDataSourceUpdateEventArgs args = new FieldChooserDataSourceUpdateEventArgs(index, item, newAreaItem, targetCollection);
            this.OnDataSourceUpdate(args);
            return args.Index;
        }
        
        #endregion // Data Source

        #region Dependency Property Changed
        private static void OnGroupHeaderTemplateChanged(DependencyObject d, DependencyPropertyChangedEventArgs e)
        {
            FieldChooser fieldChooser = (FieldChooser)d;
            fieldChooser.GroupHeaderTemplateChanged((DataTemplate)e.NewValue);
        }
        private static void OnDefaultItemTemplateChanged(DependencyObject d, DependencyPropertyChangedEventArgs e)
        {
            FieldChooser fieldChooser = (FieldChooser)d;
            fieldChooser.OnDefaultItemsTemplateChanged((DataTemplate)e.OldValue, (DataTemplate)e.NewValue);
        }
        /// <summary>
        /// The visual state switches without transitions before any pending ticks are applied.
        /// </summary>
        private static void OnIsOpenChanged(DependencyObject d, DependencyPropertyChangedEventArgs e)
        {
            FieldChooser fieldChooser = (FieldChooser)d;
            if (fieldChooser.IsOpen)
            {
                fieldChooser.GoToState("Opened", false);
            }
            else
            {
                fieldChooser.GoToState("Normal", false);
            }

            fieldChooser.RaiseIsOpenChanged();
        }
        private static void OnRowsItemsSourceChanged(DependencyObject d, DependencyPropertyChangedEventArgs e)
        {
            FieldChooser fieldChooser = (FieldChooser)d;
            fieldChooser.OnChooserGroupItemsSourceChanged((System.Collections.IEnumerable)e.OldValue, (System.Collections.IEnumerable)e.NewValue, ChooserGroupType.Rows);
        }
        private static void OnColumnsItemsSourceChanged(DependencyObject d, DependencyPropertyChangedEventArgs e)
        {
            FieldChooser fieldChooser = (FieldChooser)d;
            fieldChooser.OnChooserGroupItemsSourceChanged((System.Collections.IEnumerable)e.OldValue, (System.Collections.IEnumerable)e.NewValue, ChooserGroupType.Columns);
        }
        private static void OnMeasuresItemsSourceChanged(DependencyObject d, DependencyPropertyChangedEventArgs e)
        {
            FieldChooser fieldChooser = (FieldChooser)d;
            fieldChooser.OnChooserGroupItemsSourceChanged((System.Collections.IEnumerable)e.OldValue, (System.Collections.IEnumerable)e.NewValue, ChooserGroupType.Measures);
        }
        private static void OnFiltersItemsSourceChanged(DependencyObject d, DependencyPropertyChangedEventArgs e)
        {
            FieldChooser fieldChooser = (FieldChooser)d;
            fieldChooser.OnChooserGroupItemsSourceChanged((System.Collections.IEnumerable)e.OldValue, (System.Collections.IEnumerable)e.NewValue, ChooserGroupType.Filters);
        }
        private static void OnRowsGroupHeaderChanged(DependencyObject d, DependencyPropertyChangedEventArgs e)
        {
            FieldChooser fieldChooser = (FieldChooser)d;
            fieldChooser.OnChooserGroupHeaderChanged(e.NewValue, ChooserGroupType.Rows);
        }
        private static void OnColumnsGroupHeaderChanged(DependencyObject d, DependencyPropertyChangedEventArgs e)
        {
            FieldChooser fieldChooser = (FieldChooser)d;
            fieldChooser.OnChooserGroupHeaderChanged(e.NewValue, ChooserGroupType.Columns);
        }
        private static void OnFiltersGroupHeaderChanged(DependencyObject d, DependencyPropertyChangedEventArgs e)
        {
            FieldChooser fieldChooser = (FieldChooser)d;
            fieldChooser.OnChooserGroupHeaderChanged(e.NewValue, ChooserGroupType.Filters);
        }
        private static void OnMeasuresGroupHeaderChanged(DependencyObject d, DependencyPropertyChangedEventArgs e)
        {
            FieldChooser fieldChooser = (FieldChooser)d;
            fieldChooser.OnChooserGroupHeaderChanged(e.NewValue, ChooserGroupType.Measures);
        }


        /// <summary>
        /// Reaches existing groups only. Groups created later get the template from
        /// PrepareChoserGroup.
        /// </summary>
        private void GroupHeaderTemplateChanged(DataTemplate dataTemplate)
        {
            if (this.RowsGroup != null)
            {
                this.RowsGroup.HeaderTemplate = dataTemplate;
            }
            if (this.ColumnsGroup != null)
            {
                this.ColumnsGroup.HeaderTemplate = dataTemplate;
            }
            if (this.FiltersGroup!= null)
            {
                this.FiltersGroup.HeaderTemplate = dataTemplate;
            }
            if (this.MeasuresGroup != null)
            {
                this.MeasuresGroup.HeaderTemplate = dataTemplate;
            }
        }
        private void OnDefaultItemsTemplateChanged(DataTemplate oldValue, DataTemplate newValue)
        {
            if (newValue != null &&  this.RowsGroup != null)
            {
                this.RowsGroup.ItemTemplate = newValue;
            }
            if (newValue != null && this.ColumnsGroup != null)
            {
                this.ColumnsGroup.ItemTemplate = newValue;
            }
            if (newValue != null && this.FiltersGroup != null)
            {
                this.FiltersGroup.ItemTemplate = newValue;
            }
            if (newValue != null && this.MeasuresGroup != null)
            {
                this.MeasuresGroup.ItemTemplate = newValue;
            }
        }
        
        /// <summary>
        /// Runs on every IsOpen change. Pending ticks are applied only when the panel closes, and
        /// only with an owner, a data source and at least one pending item. IsOpenChanged is raised
        /// afterwards, so its handlers already see the updated areas.
        /// </summary>
        private void RaiseIsOpenChanged()
        {
            //process selected items when field chooser is closed
            if (!IsOpen && this.Owner != null && this.Owner.DataSource != null && this._selectionChangedItems.Count > 0) 
            {
                // All area edits below are made with deferred layout on. The saved value is put
                // back afterwards, not a fixed false, so a deferral that was already on stays on.
                bool defferedLayoutUpdate = this.Owner.DataSource.DeferredLayoutUpdate;
                this.Owner.DataSource.DeferredLayoutUpdate = true;

                // Groups are applied in the order rows, columns, filters, measures. Pending items
                // of a group that was never created are dropped by the Clear below.
                if (this.RowsGroup != null)
                {
                    ProcessSelectedItems(this.Owner.DataSource, this.Owner.DataSource.Rows, ChooserGroupType.Rows);
                }
                if (this.ColumnsGroup != null)
                {
                    ProcessSelectedItems(this.Owner.DataSource, this.Owner.DataSource.Columns, ChooserGroupType.Columns);
                }
                if (this.FiltersGroup != null)
                {
                    ProcessSelectedItems(this.Owner.DataSource, this.Owner.DataSource.Filters, ChooserGroupType.Filters);
                }
                if (this.MeasuresGroup != null)
                {
                    ProcessSelectedItems(this.Owner.DataSource, this.Owner.DataSource.Measures, ChooserGroupType.Measures);
                }
                // Ticks toggled after this point start a fresh batch for the next close.
                this._selectionChangedItems.Clear();
                this.Owner.DataSource.DeferredLayoutUpdate = defferedLayoutUpdate;
            }
            this.OnIsOpenChanged();
        }


        /// <summary>
        /// The value is stored even when null, so the sync and the unsubscribe logic see that there
        /// is no data source. A non-null view model must expose non-null Rows, Columns, Filters and
        /// Measures.
        /// </summary>
        private void SubscribeDataSource(IOlapViewModel olapViewModel)
        {
            this._olapViewModel = olapViewModel;
            if (this._olapViewModel == null)
            {
                return;
            }
            this._olapViewModel.Rows.CollectionChanged += DataSourceRows_CollectionChanged;
            this._olapViewModel.Columns.CollectionChanged += DataSourceColumns_CollectionChanged;
            this._olapViewModel.Filters.CollectionChanged += DataSourceFilters_CollectionChanged;
            this._olapViewModel.Measures.CollectionChanged += DataSourceMeasures_CollectionChanged;
        }

        /// <summary>
        /// Without a data source, nothing can be ticked, so all selected items are cleared.
        /// Otherwise each group recomputes its ticks from the areas.
        /// </summary>
        private void SyncCheckedItemsToDataSource()
        {
            if (this._olapViewModel == null)
            {
                foreach (FieldChooserItem item in this.SelectedItems)
                {
                    item.IsSelected = false;
                }
                return;
            }

            VerifyGroupItemIsSelected(ChooserGroupType.Rows);
            VerifyGroupItemIsSelected(ChooserGroupType.Columns);
            VerifyGroupItemIsSelected(ChooserGroupType.Filters);
            VerifyGroupItemIsSelected(ChooserGroupType.Measures);
        }


        private void ProcessSelectedItems(IOlapViewModel olapViewModel, AreaItemsCollection collection, ChooserGroupType groupType)
        {
            foreach (FieldChooserItem item in this._selectionChangedItems)
            {
                if (item.ChooserGroup.GroupType == groupType)
                {
                    ProcessChangedAreaItemData(item, olapViewModel, collection);
                }
            }
        }
        /// <summary>
        /// Applies one pending tick change to the area that matches the item's group. Whether the
        /// field is already in that area decides the outcome, not the item's IsSelected state. If
        /// it is there, the field is removed. If not, it is added: taken from another area when one
        /// holds it, otherwise built from the cube. Nothing changes when there is no data source or
        /// cube, or when the cube has no field with the item's unique name.
        /// </summary>
        private void ProcessChangedAreaItemData(FieldChooserItem item, IOlapViewModel dataSource, AreaItemsCollection itemsCollection)
        {
            if (dataSource == null)
            {
                return;
            }
            if (dataSource.Cube == null)
            {
                return;
            }

           
            IAreaItemViewModel selectedItem;
            // Measures are matched by measure unique name and every other group by hierarchy
            // unique name. Area entries of any other view model type are skipped by the OfType
            // filter.
            if (item.ChooserGroup.GroupType == ChooserGroupType.Measures)
            {
                selectedItem = itemsCollection.OfType<IMeasureViewModel>().FirstOrDefault(mvm => mvm.Measure.UniqueName == item.FieldUniqueName);   
            }
            else
            {
                selectedItem = itemsCollection.OfType<IFilterViewModel>().FirstOrDefault(fvm => fvm.Hierarchy.UniqueName == item.FieldUniqueName);
            }

            if (selectedItem == null)
            {
                //handle switch of area location
                AreaItemsCollection sourceCollection;
                // The flag is raised before the removal from the source area and lowered only
                // after the insert below, so it stays up across both halves of the move.
                if (TryGetAreaItem(dataSource, item.FieldUniqueName, item.ChooserGroup.GroupType, out selectedItem, out sourceCollection))
                {
                    dataSource.IsSwitchingAreaItemLocation = true;
                    sourceCollection.Remove(selectedItem);
                }


                //add item
                if (selectedItem == null)
                {
                    if (item.ChooserGroup.GroupType == ChooserGroupType.Measures)
                    {
                        IMeasure measure = dataSource.Cube.Measures.FirstOrDefault(m => m.UniqueName == item.FieldUniqueName);
                        if (measure == null)
                        {
                            return;
                        }
                        selectedItem = dataSource.CreateMeasureViewModel(measure);                       
                    }
                    else
                    {
                        IHierarchy hierarchy = dataSource.Cube.Dimensions.SelectMany(d => d.Hierarchies).FirstOrDefault(h => h.UniqueName == item.FieldUniqueName);
                        if (hierarchy == null)
                        {
                            return;
                        }
                        // An existing filter view model for the hierarchy is reused before a new
                        // one is created. The cast requires the data source to derive from
                        // DataSourceBase; any other IOlapViewModel throws InvalidCastException
                        // here.
                        selectedItem = ((DataSourceBase)dataSource).GetFilterViewModelFromHierarchy(hierarchy);
                        if (selectedItem == null)
                        {
                            selectedItem = dataSource.CreateFilterViewModel(hierarchy);
                        }                        
                    }
                }

                // The computed position may be -1 (no position) or the item's FieldOrdinal when
                // the area is empty; see GetInsertIndex.
                int newItemIndex = GetInsertIndex(item, itemsCollection);

                //insert index may be overriden by item using DataSourceUpdate event
                newItemIndex = GetItemInsertIndex(newItemIndex, item, selectedItem, itemsCollection);

                // -1, or any index past Count, appends the field. For example, FieldOrdinal 4 into
                // an empty area appends at index 0 instead of throwing.
                if (newItemIndex == -1 || newItemIndex > itemsCollection.Count)
                {
                    itemsCollection.Add(selectedItem);                   
                }
                else
                {
                    itemsCollection.Insert(newItemIndex, selectedItem);                   
                }

                dataSource.IsSwitchingAreaItemLocation = false;
            }
            else
            {
                // The field is already in the target area, so the pending change was an untick and
                // the field leaves the area.
                itemsCollection.Remove(selectedItem);               
            }           
        }

        /// <summary>
        /// Looks for the field in every area except the target, in the order rows, columns,
        /// filters. The first hit wins, and its collection is returned so the caller can remove the
        /// field from it. The measures area is never searched and only filter entries are compared,
        /// so only hierarchy fields move between areas.
        /// </summary>
        private bool TryGetAreaItem(IOlapViewModel dataSource, string fieldUniqueName, ChooserGroupType groupType, out IAreaItemViewModel areaItemViewModel, out AreaItemsCollection itemCollection)
        {
            areaItemViewModel = null;
            itemCollection = null;
            if (groupType != ChooserGroupType.Rows)
            {
                areaItemViewModel = dataSource.Rows.OfType<IFilterViewModel>().FirstOrDefault(fvm => fvm.Hierarchy.UniqueName == fieldUniqueName);
                if (areaItemViewModel != null)
                {
                    itemCollection = dataSource.Rows;
                    return true;
                }
            }
            if (groupType != ChooserGroupType.Columns)
            {
                areaItemViewModel = dataSource.Columns.OfType<IFilterViewModel>().FirstOrDefault(fvm => fvm.Hierarchy.UniqueName == fieldUniqueName);
                if (areaItemViewModel != null)
                {
                    itemCollection = dataSource.Columns;
                    return true;
                }
            }
            if (groupType != ChooserGroupType.Filters)
            {
                areaItemViewModel = dataSource.Filters.OfType<IFilterViewModel>().FirstOrDefault(fvm => fvm.Hierarchy.UniqueName == fieldUniqueName);
                if (areaItemViewModel != null)
                {
                    itemCollection = dataSource.Filters;
                    return true;
                }
            }
            return false;
        }
        /// <summary>
        /// Picks a position so the ticked fields of one group keep their chooser ordinal order
        /// inside the area. An empty area returns the item's FieldOrdinal as is. Otherwise each
        /// area entry is matched by unique name to a ticked item of the same group. The new field
        /// goes before the first matched entry with a larger ordinal. Failing that, it goes right
        /// after the last matched entry. If no entry matches, the result is -1, which means append.
        /// Example: the area holds A (ordinal 1) at 0 and B (ordinal 5) at 1. A new field with
        /// ordinal 3 gets index 1, and one with ordinal 7 gets index 2.
        /// </summary>
        private int GetInsertIndex(FieldChooserItem item, AreaItemsCollection items)
        {
            if (items.Count == 0)
            {
                return item.FieldOrdinal;
            }

            int newItemIndex = -1;
            int earlySelectedItemIndex = -1;
            // This is a deferred query, so the group filter runs again on each FirstOrDefault in
            // the loop. The item being placed is ticked too, but it is not in the area yet, so it
            // never matches an entry.
            IEnumerable<FieldChooserItem> selectedItems = this.SelectedItems.Where(i => i.ChooserGroup == item.ChooserGroup);

            for (int j = 0; j < items.Count; j++)
            {
                IAreaItemViewModel areaItem = items[j];
              
                FieldChooserItem selectedItem = null;
                // Entries of the measures area are cast without a check, so every entry there must
                // be an IMeasureViewModel; any other type throws InvalidCastException. In other
                // areas, entries that are not filters are skipped.
                if (item.ChooserGroup.GroupType == ChooserGroupType.Measures)
                {
                    selectedItem = selectedItems.FirstOrDefault(chi => chi.FieldUniqueName == ((IMeasureViewModel)areaItem).Measure.UniqueName);
                }
                else
                {
                    IFilterViewModel filter = areaItem as IFilterViewModel;
                    if (filter == null)
                    {
                        continue;
                    }
                    selectedItem = selectedItems.FirstOrDefault(chi => chi.FieldUniqueName == filter.Hierarchy.UniqueName);
                }

                if (selectedItem != null)
                {
                    earlySelectedItemIndex = j;
                    // The comparison is strict. An equal ordinal does not stop the walk, so the
                    // new field lands after the entry with the same ordinal.
                    if (item.FieldOrdinal < selectedItem.FieldOrdinal)
                    {
                        newItemIndex = j;
                        break;
                    }
                }
            }
            if (newItemIndex == -1 && earlySelectedItemIndex != -1)
            {                
                newItemIndex = earlySelectedItemIndex + 1;
            }
            return newItemIndex;
        }
        /// <summary>
        /// Unhooks from the same instance that was hooked, then clears the reference so a second
        /// call does nothing.
        /// </summary>
        private void UnsubscribeDataSource()
        {
            if (this._olapViewModel == null)
            {
                return;
            }
            this._olapViewModel.Rows.CollectionChanged -= DataSourceRows_CollectionChanged;
            this._olapViewModel.Columns.CollectionChanged -= DataSourceColumns_CollectionChanged;
            this._olapViewModel.Filters.CollectionChanged -= DataSourceFilters_CollectionChanged;
            this._olapViewModel.Measures.CollectionChanged -= DataSourceMeasures_CollectionChanged;
            this._olapViewModel = null;
        }
        /// <summary>
        /// When the grid's DataSource is swapped, the chooser unhooks the old areas, hooks the new
        /// ones and recomputes every tick against them.
        /// </summary>
        private void XamPivotGrid_PropertyChanged(object sender, PropertyChangedEventArgs e)
        {
            if (e.PropertyName == "DataSource")
            {
                UnsubscribeDataSource();
                SubscribeDataSource(this._owner.DataSource);
                // This must follow SubscribeDataSource, because the sync reads _olapViewModel.
                // With no new data source, every ticked item is unticked.
                SyncCheckedItemsToDataSource();
            }
        }

        private void VerifyGroupItemIsSelected(ChooserGroupType groupType)
        {
            FieldChooserGroup chooserGroup = this.GetChooserGroup(groupType);
            if (chooserGroup != null)
            {
                VerifyGroupItemIsSelected(chooserGroup);
            }
        }
        /// <summary>
        /// Group items may be FieldChooserItem instances or data items. For a data item the
        /// generated container is used. A container that has not been generated yet comes back null
        /// and is skipped, as is an item not attached to a group.
        /// </summary>
        private void VerifyGroupItemIsSelected(FieldChooserGroup chooserGroup)
        {
            foreach (object item in chooserGroup.Items)
            {
                FieldChooserItem chooserItem = item as FieldChooserItem;
                if (chooserItem == null)
                {
                    chooserItem = chooserGroup.ItemContainerGenerator.ContainerFromItem(item) as FieldChooserItem;
                }
                if (chooserItem != null && chooserItem.ChooserGroup != null)
                {
                    chooserItem.VerifyItemIsSelected();
                }
            }
        }


        /// <summary>
        /// When a field lands in the rows area, its chooser item is moved over from whichever other
        /// group lists it, and then the rows ticks are recomputed. The columns and filters handlers
        /// below follow the same steps.
        /// </summary>
        private void DataSourceRows_CollectionChanged(object sender, System.Collections.Specialized.NotifyCollectionChangedEventArgs e)
        {
            if (e.NewItems != null)
            {
                VerifyNewItemGroup(e.NewItems, ChooserGroupType.Rows);
            }
            VerifyGroupItemIsSelected(ChooserGroupType.Rows);
        }
        private void DataSourceColumns_CollectionChanged(object sender, System.Collections.Specialized.NotifyCollectionChangedEventArgs e)
        {
            if (e.NewItems != null)
            {
                VerifyNewItemGroup(e.NewItems, ChooserGroupType.Columns);
            }
            VerifyGroupItemIsSelected(ChooserGroupType.Columns);
        }
        private void DataSourceFilters_CollectionChanged(object sender, System.Collections.Specialized.NotifyCollectionChangedEventArgs e)
        {
            if (e.NewItems != null)
            {
                VerifyNewItemGroup(e.NewItems, ChooserGroupType.Filters);
            }
            VerifyGroupItemIsSelected(ChooserGroupType.Filters);
        }

        /// <summary>
        /// Measures only get their ticks recomputed; measure items are never moved between groups.
        /// </summary>
        private void DataSourceMeasures_CollectionChanged(object sender, System.Collections.Specialized.NotifyCollectionChangedEventArgs e)
        {
            VerifyGroupItemIsSelected(ChooserGroupType.Measures);
        }

        /// <summary>
        /// Moves a chooser item into the group whose area just received the matching field. The
        /// move happens only when the target group's ItemsSource is an IList that raises change
        /// notifications. The item is added to the target only after the removal from its current
        /// group reports success, so it is not listed twice.
        /// </summary>
        private void VerifyNewItemGroup(IList items, ChooserGroupType groupType)
        {

            if (items == null)
            {
                return;
            }

            FieldChooserGroup groupToInspect = GetChooserGroup(groupType);
            if (groupToInspect == null)
            {
                return;
            }

            FieldChooserGroup sourceGroup = null;
            object sourceItem = null;
            if (TryGetSourceItemFromGroup(items, groupToInspect, out sourceItem, out sourceGroup))
            {
                
                IList targetList = GetTargetList(groupToInspect);
                // The source group always has an observable IList source, because
                // GetSourceItemFromGroup returns null for any other group. The removal here
                // therefore edits that list.
                if (targetList != null && RemoveGroupItem(sourceGroup, sourceItem))
                {
                    targetList.Add(sourceItem);
                }
            }
        }


        /// <summary>
        /// Attempts to remove the specified <paramref name="item"/> from the specified <paramref name="chooserGroup"/>.
        /// </summary>
        /// <returns><c>true</c> if the item could be removed.</returns>
        private bool RemoveGroupItem(FieldChooserGroup chooserGroup, object item)
        {
            // if there is no items source then simply remove the item from the Items collection.
            if (chooserGroup.ItemsSource == null)
            {
                chooserGroup.Items.Remove(item);
                return true;
            }

            // try to get an IList reference from the items source.
            IList sourceList = chooserGroup.ItemsSource as IList;

            // if the ItemsSource is an IList then remove the item from the list if that collection supports
            // automatic updates
            if (sourceList != null)
            {
                // Only observable lists are edited. A plain IList is left as it is but still
                // reported as removed.
                if (chooserGroup.ItemsSource is INotifyCollectionChanged)
	            {
                    sourceList.Remove(item);
	            }

                return true;
            }

            return false;
        }

        /// <summary>
        /// If the specified group's ItemsSource is an IList which supports automatic updates, that list is returned.
        /// </summary>
        private IList GetTargetList(FieldChooserGroup chooserGroup)
        {
            // if there is an items source and it is an IList which supports automatic updates then use it for the target list.
            if (chooserGroup.ItemsSource != null)
            {
                IList nextList = chooserGroup.ItemsSource as IList;

                if (nextList != null && chooserGroup.ItemsSource is INotifyCollectionChanged)
	            {
		            return nextList;
	            }
            }
            return null;
        }

        /// <summary>
        /// Returns a reference to a <b>FilterViewModel</b> that exists in the ItemsSource of a group other than the specified <paramref name="targetGroup"/>.
        /// </summary>
        /// <param name="items">List whose items will be compared.</param>
        /// <param name="targetGroup">The group that we are attempting to move the FilterViewModel to.</param>
        /// <param name="sourceItem">A <b>FilterViewModel</b> that should be added to the target group and removed from its current group.</param>
        /// <param name="sourceGroup">The group from which the FilterViewModel came.</param>
        private bool TryGetSourceItemFromGroup(IList items, FieldChooserGroup targetGroup, out object sourceItem, out FieldChooserGroup sourceGroup)
        {
            // The measures group is never a source, because only rows, columns and filters are
            // checked.
            sourceGroup = null;
            sourceItem = null;

            // first check the rows group since we are required to always have a rows group
            if (targetGroup.GroupType != ChooserGroupType.Rows)
            {
                sourceItem = GetSourceItemFromGroup(items, ChooserGroupType.Rows);
                if (sourceItem != null)
                {
                    sourceGroup = RowsGroup;
                    return true;
                }
            }

            // now check the columns group
            if (targetGroup.GroupType != ChooserGroupType.Columns)
            {
                sourceItem = GetSourceItemFromGroup(items, ChooserGroupType.Columns);
                if (sourceItem != null)
                {
                    sourceGroup = ColumnsGroup;
                    return true;
                }
            }

            // now check the filters group
            if (targetGroup.GroupType != ChooserGroupType.Filters)
            {
                sourceItem = GetSourceItemFromGroup(items, ChooserGroupType.Filters);
                if (sourceItem != null)
                {
                    sourceGroup = FiltersGroup;
                    return true;
                }
            }

            return false;
        }

        /// <summary>
        /// Returns a reference to an item that should be moved to a new collection.
        /// </summary>
        /// <param name="items">The collection of one or more <b>FilterViewModel</b> which were added.</param>
        /// <param name="groupType">The group we are testing for existence of a <b>FilterViewModel</b> item.</param>
        /// <returns>An object in the specified group that matches the filter item with the specified <i>uniqueName</i>; otherwise <b>null</b>.</returns>
        private object GetSourceItemFromGroup(IList items, ChooserGroupType groupType)
        {
            // get the target group based on the specified type.
            FieldChooserGroup chooserGroup = GetChooserGroup(groupType);

            // check whether we got the reference
            if (chooserGroup == null)
            {
                return null;
            }

            // check if its items source is not null
            if (chooserGroup.ItemsSource == null)
            {
                return null;
            }

            // attempt to get an IList reference from the items source
            IList sourceList = chooserGroup.ItemsSource as IList;

            // check whether we don't have a reference or if it doesn't support notifications
            if (sourceList == null || ((sourceList is INotifyCollectionChanged) == false))
            {
                return null;
            }

            // iterate over all the filters in each hierarchy
            foreach (var nextItem in items)
            {
                // get a reference to the next filter
                IFilterViewModel nextFilter = nextItem as IFilterViewModel;

                // check whether we are dealing with a filter or if we got a dragItem (meaning an event originated from a custom field which we don't track in the chooser)
                if (nextFilter != null)
                {
                    // iterate over each item in the group which we are checking
                    foreach (var nextPotentialItem in chooserGroup.Items)
                    {
                        var nextFieldItem = nextPotentialItem as FieldChooserItem;
                        if (nextFieldItem != null)
                        {
                            if (nextFieldItem.FieldUniqueName == nextFilter.Hierarchy.UniqueName)
                            {
                                // The first match across all added items is returned, so at most
                                // one chooser item moves per change notification.
                                return nextPotentialItem;
                            }
                            continue;
                        }

                        // extract the unique names for the current filter in the list and the FilterViewModel
                        string nextUniqueName = (string)nextPotentialItem.GetType().GetProperty(this.FieldUniqueNameMemberPath).GetValue(nextPotentialItem, null);

                        // check whether they are equivalent
                        if (nextUniqueName == nextFilter.Hierarchy.UniqueName)
                        {
                            return nextPotentialItem;
                        }
                    }
                }
            }

            return null;
        }

        /// <summary>
        /// Gets the chooser group.
        /// </summary>
        /// <param name="groupType">Type of the group.</param>
        private FieldChooserGroup GetChooserGroup(ChooserGroupType groupType)
        {
            // Any unlisted value falls back to the measures group.
            switch (groupType)
            {
                case ChooserGroupType.Rows:
                    return this.RowsGroup;
                case ChooserGroupType.Columns:
                    return this.ColumnsGroup;
                case ChooserGroupType.Filters:
                    return this.FiltersGroup;
                case ChooserGroupType.Measures:
                    return this.MeasuresGroup;
                default:
                    return this.MeasuresGroup;
            }
        }
        /// <summary>
        /// The old group is detached from this chooser and its panel before the new one is assigned
        /// and prepared. Any type other than rows, columns or filters is treated as measures, as in
        /// GetChooserGroup and GetGroupHeader.
        /// </summary>
        private void SetChooserGroup(ChooserGroupType groupType, FieldChooserGroup value)
        {
            switch (groupType)
            {
                case ChooserGroupType.Rows:
                    this.CleanChooserGroup(this.RowsGroup, this._rowsGroupPanel);
                    this.RowsGroup = value;
                    this.PrepareChoserGroup(this.RowsGroup, this._rowsGroupPanel, ChooserGroupType.Rows);
                    break;
                case ChooserGroupType.Columns:
                    this.CleanChooserGroup(this.ColumnsGroup, this._columnsGroupPanel);
                    this.ColumnsGroup = value;
                    this.PrepareChoserGroup(this.ColumnsGroup, this._columnsGroupPanel, ChooserGroupType.Columns);
                    break;
                case ChooserGroupType.Filters:
                    this.CleanChooserGroup(this.FiltersGroup, this._filtersGroupPanel);
                    this.FiltersGroup = value;
                    this.PrepareChoserGroup(this.FiltersGroup, this._filtersGroupPanel, ChooserGroupType.Filters);
                    break;
                default:
                    this.CleanChooserGroup(this.MeasuresGroup, this._measuresGroupPanel);
                    this.MeasuresGroup = value;
                    this.PrepareChoserGroup(this.MeasuresGroup, this._measuresGroupPanel, ChooserGroupType.Measures);
                    break;
            }
        }
        private void CleanChooserGroup(FieldChooserGroup group, Panel hostPanel)
        {
            if (group != null)
            {
                // A replaced group is left with no reference back to this chooser and no item
                // template.
                group.FieldChooser = null;
                group.ItemTemplate = null;
                if (hostPanel != null)
                {
                    hostPanel.Children.Remove(group);
                }
            }
        }
        /// <summary>
        /// Settings are copied when the group is attached. DisplayMemberPath is a plain property,
        /// so changing it later does not reach groups that are already prepared.
        /// </summary>
        private void PrepareChoserGroup(FieldChooserGroup group, Panel hostPanel, ChooserGroupType groupType)
        {
            if (group != null)
            {
                group.FieldChooser = this;
                group.ItemTemplate = this.DefaultItemTemplate;
                group.DisplayMemberPath = this.DisplayMemberPath;
                group.Header = this.GetGroupHeader(groupType);
                group.HeaderTemplate = this.GroupHeaderTemplate;
                if (hostPanel != null)
                {
                    hostPanel.Children.Add(group);
                }
            }
        }
        private object GetGroupHeader(ChooserGroupType groupType)
        {
            switch (groupType)
            {
                case ChooserGroupType.Rows:
                    return this.RowsGroupHeader;
                case ChooserGroupType.Columns:
                    return this.ColumnsGroupHeader;
                case ChooserGroupType.Filters:
                    return this.FiltersGroupHeader;
                case ChooserGroupType.Measures:
                    return this.MeasuresGroupHeader;
                default:
                    return this.MeasuresGroupHeader;
            }
        }


        /// <summary>
        /// Setting an items source before the template is applied creates the group, and the group
        /// is hosted once a panel exists. A null source clears ItemsSource but keeps the group.
        /// </summary>
        private void OnChooserGroupItemsSourceChanged(System.Collections.IEnumerable oldValue, System.Collections.IEnumerable newValue, ChooserGroupType groupType)
        {
            FieldChooserGroup chooserGroup = this.GetChooserGroup(groupType);
            if (chooserGroup == null)
            {
                chooserGroup = new FieldChooserGroup(groupType);
                this.SetChooserGroup(groupType, chooserGroup);
            }
            chooserGroup.ItemsSource = newValue;
        }
        /// <summary>
        /// Reaches existing groups only. Groups created later read their header through
        /// GetGroupHeader when prepared.
        /// </summary>
        private void OnChooserGroupHeaderChanged(object newValue, ChooserGroupType groupType)
        {
            switch (groupType)
            {
                case ChooserGroupType.Rows:
                    if (this.RowsGroup != null)
                    {
                        this.RowsGroup.Header = newValue;
                    }
                    break;
                case ChooserGroupType.Columns:
                    if (this.ColumnsGroup != null)
                    {
                        this.ColumnsGroup.Header = newValue;
                    }
                    break;
                case ChooserGroupType.Filters:
                    if (this.FiltersGroup != null)
                    {
                        this.FiltersGroup.Header = newValue;
                    }
                    break;
                default:
                    if (this.MeasuresGroup != null)
                    {
                        this.MeasuresGroup.Header = newValue;
                    }
                    break;
            }
        } 
        #endregion // Dependency Property Changed

        #endregion // Private Methods

        #endregion

    }
}
