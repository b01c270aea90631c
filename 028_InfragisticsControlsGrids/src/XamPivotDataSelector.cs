/*
 * Control that lets the user build a pivot layout. It binds database, cube and measure group
 * drop-downs to an OLAP view model and hosts drop areas for filters, columns, rows and measures.
 * OnApplyTemplate fetches the template parts, and the bindings are rebuilt whenever the template
 * or DataSource changes. Schema loading waits for the first layout pass: the one-time
 * LayoutUpdated handler loads it then, and later DataSource changes load it at once. Drag-and-drop
 * notifications arrive through IPivotDragDrop and are raised as events. A drop that no handler
 * marks handled becomes a collection change on the data source.
 */
using Infragistics.Controls.Grids.Primitives;
using System;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Data;
using Infragistics.Olap;
using Infragistics.Olap.Data;
using System.Windows.Input;
using Infragistics;
using Infragistics.DragDrop;
using Infragistics.Windows.Licensing;
using System.ComponentModel;
using Infragistics.Windows.Internal;

namespace Infragistics.Controls.Grids
{
    /// <summary>
    /// Represents the control that is responsible for allowing the user to insert new fields(measures and dimensions) 
    /// </summary>
    [TemplateVisualState(GroupName = "DataSourceTypeVisualParts", Name = "Normal")]
    [TemplateVisualState(GroupName = "DataSourceTypeVisualParts", Name = "FlatDataSource")]
    [UltraLicense("XamPivotDataSelector", UltraLicenseAttribute.WpfProductType.DataVisualization)]
    [LicenseProvider(typeof(UltraLicenseProvider))]
    public class XamPivotDataSelector : Control, IPivotViewModel, IPivotStringSetting, ICommandTarget, IPivotDragDrop
    {
        #region Private Members

        /// <summary>
        /// Set by OnApplyTemplate. The first LayoutUpdated reads it and calls ApplyTemplate if the
        /// template was never applied.
        /// </summary>
        private bool _isTemplateApplied = false;
        /// <summary>
        /// False until the first layout pass. Until then DataSourceChanged leaves schema loading to
        /// the LayoutUpdated handler.
        /// </summary>
        private bool _isLayoutUpdated = false;
        /// <summary>
        /// Created in the constructor and replaceable through StringSetting.
        /// </summary>
        private PivotStringSettings _setting;

        /// <summary>
        /// Template parts. Each stays null until OnApplyTemplate finds a part of that name and
        /// type, so the internal uses check for null and the public getters can return null.
        /// </summary>
        private FieldsDropAreaControl _rowsDropArea;
        private FieldsDropAreaControl _columnsDropArea;
        private FieldsDropAreaControl _filtersDropArea;
        private FieldsDropAreaControl _measuresDropArea;
        private Dropdown _databasesDropDown;
        private Dropdown _cubesDropDown;
        private Dropdown _measureGroupsDropDown;
        #endregion // Private Members

        #region Constructors

        /// <summary>
        /// Creates a new instance of the XamPivotDataSelector
        /// </summary>
        public XamPivotDataSelector()
        {
            bool isInDesignMode = System.ComponentModel.DesignerProperties.GetIsInDesignMode(this);

            this.DefaultStyleKey = typeof(XamPivotDataSelector);
            // Subscribes for the first layout pass only; the handler detaches itself after it
            // runs.
            this.LayoutUpdated += new EventHandler(XamPivotDataSelector_LayoutUpdated);

            _setting = new PivotStringSettings();
            Infragistics.Windows.Utilities.ValidateLicense(typeof(XamPivotDataSelector), this);
        }
        #endregion // Constructors

        #region Public Methods

        #region DataSource
        /// <summary>
        /// The data source of the PivotDataSelector
        /// </summary>
        public IOlapViewModel DataSource
        {
            get { return (IOlapViewModel)GetValue(XamPivotDataSelector.DataSourceProperty); }
            set { SetValue(XamPivotDataSelector.DataSourceProperty, value); }
        }

        /// <summary>
        /// Identifies the <see cref="XamPivotDataSelector.DataSource"/> dependency property.
        /// </summary>
        public static readonly DependencyProperty DataSourceProperty = DependencyProperty.Register("DataSource"
            , typeof(IOlapViewModel)
            , typeof(XamPivotDataSelector)
            , new PropertyMetadata(DataSourceChanged));

        /// <summary>
        /// Rebinds the drop-downs and resets the visual state whenever a different source is
        /// assigned.
        /// </summary>
        private static void DataSourceChanged(DependencyObject obj, DependencyPropertyChangedEventArgs e)
        {
            XamPivotDataSelector pivotDataSelector = obj as XamPivotDataSelector;
            var newValue = (e.NewValue as IOlapViewModel);
            var oldValue = (e.OldValue as IOlapViewModel);
            if (pivotDataSelector != null)
            {
                //1. If the oldValue is not null, the template should already be applied so we
                //need to clear any bindings to the previous source
                if (oldValue != null)
                {
                    // With a null old source the drop-downs were never bound, because
                    // CreateBinding returns early when DataSource is null.
                    pivotDataSelector.ClearTemplateBindings();
                }
                //2. Create the new bindings with the new data source
                pivotDataSelector.CreateBinding();
                // With a null or flat new source, CreateBinding returned early, so the drop-downs
                // keep no binding.
                pivotDataSelector.ChangeVisualState();
                // Before the first layout pass the schema is not loaded here; the LayoutUpdated
                // handler then loads the schema of whatever source is set at that time.
                if (newValue != null && pivotDataSelector._isLayoutUpdated)
                {
                    newValue.LoadSchemaAsync();
                }
            }
        }

        #endregion // DataSource
        #region PivotGrid

        /// <summary>
        /// Gets the tool area used to represent the FilterDescriptions data.
        /// </summary>
        public FieldsDropAreaControl FiltersDropArea
        {
            get { return _filtersDropArea; }
        }

        /// <summary>
        /// Gets the tool area used to represent the ColumnDescriptions data.
        /// </summary>
        public FieldsDropAreaControl ColumnsDropArea
        {
            get { return _columnsDropArea; }
        }

        /// <summary>
        /// Gets the tool area used to represent the RowDescriptions data.
        /// </summary>
        public FieldsDropAreaControl RowsDropArea
        {
            get { return _rowsDropArea; }
        }


        /// <summary>
        /// Gets the tool area used to represent the MeasureDescriptions data.
        /// </summary>
        public FieldsDropAreaControl MeasuresDropArea
        {
            get { return _measuresDropArea; }
        }

        /// <summary>
        /// Gets the Databases drop down
        /// </summary>
        public Dropdown DatabasesDropDown
        {
            get
            {
                return _databasesDropDown;
            }
        }
        /// <summary>
        /// Gets the Cubes drop down
        /// </summary>
        public Dropdown CubesDropDown
        {
            get
            {
                return this._cubesDropDown;
            }
        }
        /// <summary>
        /// Gets the MeasureGroups drop downs
        /// </summary>
        public Dropdown MeasureGroupsDropDown
        {
            get
            {
                return this._measureGroupsDropDown;
            }
        }
        #endregion // PivotGrid

        /// <summary>
        /// Indicates whether keeping the filters for all measures multiple filters structure.
        /// </summary>
        public bool EnableAdvancedFiltering
        {
            // Backed by a dependency property registered without metadata, so the value defaults
            // to false and a change triggers no callback.
            get { return (bool)GetValue(XamPivotDataSelector.EnableAdvancedFilteringProperty); }
            set { SetValue(XamPivotDataSelector.EnableAdvancedFilteringProperty, value); }
        }

        /// <summary>
        /// Identifies the <see cref="XamPivotDataSelector.EnableAdvancedFiltering"/> dependency property.
        /// </summary>
        public static readonly DependencyProperty EnableAdvancedFilteringProperty = DependencyProperty.Register("EnableAdvancedFiltering", typeof(bool), typeof(XamPivotDataSelector), null);

        #region OnApplyTemplate

        /// <summary>
        /// Raises the System.Windows.FrameworkElement.ApplyTemplate() method.
        /// </summary>
        public override void OnApplyTemplate()
        {
            base.OnApplyTemplate();
            // Recorded so the first LayoutUpdated does not call ApplyTemplate again.
            _isTemplateApplied = true;

            // Each drop area is fetched and then given this control as its PivotViewModel. A part
            // missing from the template arrives as null and is skipped.
            _filtersDropArea = this.GetTemplateChild("FiltersDropArea") as FieldsDropAreaControl;
            InitializeDropArea(_filtersDropArea);
            _columnsDropArea = this.GetTemplateChild("ColumnsDropArea") as FieldsDropAreaControl;
            InitializeDropArea(_columnsDropArea);
            _rowsDropArea = this.GetTemplateChild("RowsDropArea") as FieldsDropAreaControl;
            InitializeDropArea(_rowsDropArea);
            _measuresDropArea = this.GetTemplateChild("MeasuresDropArea") as FieldsDropAreaControl;
            InitializeDropArea(_measuresDropArea);

            // The drop-downs are only stored here; CreateBinding below binds them.
            _databasesDropDown = this.GetTemplateChild("DatabasesDropDown") as Dropdown;
            _cubesDropDown = this.GetTemplateChild("CubesDropDown") as Dropdown;
            _measureGroupsDropDown = this.GetTemplateChild("MeasureGroupsDropDown") as Dropdown;

            // Needed here because a DataSource set before the template existed was processed while
            // the drop-downs were still null and so got no bindings.
            this.CreateBinding();

            this.ChangeVisualState();
        }

        #endregion // OnApplyTemplate
        #endregion // Public Methods

        #region IPivotDragDrop Members

        /// <summary>
        /// Occurs when the user begins dragging an item that represents measure or dimension.
        /// </summary>
        public event EventHandler<PivotItemDragDropStartEventArgs> PivotItemDragStart;

        /// <summary>
        /// Returns true when the drag may go on: either no handler is subscribed, or no handler
        /// left Cancel set.
        /// </summary>
        bool IPivotDragDrop.RaisePivotItemDragStart(DragDropEventArgs dragDropEventArgs, object data)
        {
            var args = new PivotItemDragDropStartEventArgs(dragDropEventArgs, data);

            if (this.OnPivotItemDragStart(args))
                return true;

            return false;
        }

        /// <summary>
        /// Occurs when the user drag an item over one of the drop areas.
        /// </summary>
        public event EventHandler<PivotItemDragDropEventArgs> PivotItemDragEnter;

        /// <summary>
        /// Wraps the drag-drop args with the target area and the dragged item and raises
        /// PivotItemDragEnter; nothing else reacts here.
        /// </summary>
        void IPivotDragDrop.RaisePivotItemDragEnter(DragDropEventArgs dragDropEventArgs, PivotPartType pivotPartType, object data)
        {
            var args = new PivotItemDragDropEventArgs(dragDropEventArgs, pivotPartType, data);
            this.OnPivotItemDragEnter(args);
        }

        /// <summary>
        /// Occurs when an item moves out of the window of one of the drop areas.
        /// </summary>
        public event EventHandler<PivotItemDragDropEventArgs> PivotItemDragLeave;

        void IPivotDragDrop.RaisePivotItemDragLeave(DragDropEventArgs dragDropEventArgs, PivotPartType pivotPartType, object data)
        {
            var args = new PivotItemDragDropEventArgs(dragDropEventArgs, pivotPartType, data);
            this.OnPivotItemDragLeave(args);
        }

        /// <summary>
        /// Occurs when the user drops a item over one of the drop areas.
        /// </summary>
        public event EventHandler<PivotItemDragDropEventArgs> PivotItemDrop;

        /// <summary>
        /// PivotItemDrop is raised first, and a handler that sets Handled skips all default
        /// handling. Otherwise a drop that carries a change action is turned into a
        /// ModifyCollectionInfo for the target area and applied to the matching data source
        /// collection. A null changeAction means the drop only raises the event.
        /// </summary>
        void IPivotDragDrop.RaisePivotItemDrop(DragDropEventArgs dragDropEventArgs, PivotPartType pivotPartType, int index, NeedChangeAction? changeAction, object data)
        {
            var args = new PivotItemDragDropEventArgs(dragDropEventArgs, pivotPartType, data);
            this.OnPivotItemDrop(args);

            if (args.Handled)
                return;

            if (changeAction.HasValue)
            {
                // Index, area and action come straight from the drop; Items is filled below.
                ModifyCollectionInfo modifyCollectionInfo = new ModifyCollectionInfo();
                modifyCollectionInfo.Index = index;
                modifyCollectionInfo.PivotPartType = pivotPartType;
                modifyCollectionInfo.ChangeAction = changeAction.Value;

                //If data is IKpi we need to add the kpi properties
                IKpi kpi = data as IKpi;
                // A KPI is not added itself. Each of its value, goal, status, trend and weight
                // measure names that is not empty is looked up in the current cube's measures and
                // added as a measure view model, in that order. For example, a KPI with only
                // KpiValue and KpiGoal set adds two measure items, the value measure first.
                if (kpi == null)
                {
                    modifyCollectionInfo.Items.Add(data);
                }
                else
                {
                    //Add Kpi properties
                    if (!string.IsNullOrEmpty(kpi.KpiValue))
                    {
                        IMeasure measureValue = this.DataSource.Cube.Measures[kpi.KpiValue];
                        IMeasureViewModel measure = this.DataSource.CreateMeasureViewModel(measureValue);
                        modifyCollectionInfo.Items.Add(measure);
                    }
                    if (!string.IsNullOrEmpty(kpi.KpiGoal))
                    {
                        IMeasure measureValue = this.DataSource.Cube.Measures[kpi.KpiGoal];
                        IMeasureViewModel measure = this.DataSource.CreateMeasureViewModel(measureValue);
                        modifyCollectionInfo.Items.Add(measure);
                    }
                    if (!string.IsNullOrEmpty(kpi.KpiStatus))
                    {
                        IMeasure measureValue = this.DataSource.Cube.Measures[kpi.KpiStatus];
                        IMeasureViewModel measure = this.DataSource.CreateMeasureViewModel(measureValue);
                        modifyCollectionInfo.Items.Add(measure);
                    }
                    if (!string.IsNullOrEmpty(kpi.KpiTrend))
                    {
                        IMeasure measureValue = this.DataSource.Cube.Measures[kpi.KpiTrend];
                        IMeasureViewModel measure = this.DataSource.CreateMeasureViewModel(measureValue);
                        modifyCollectionInfo.Items.Add(measure);
                    }
                    if (!string.IsNullOrEmpty(kpi.KpiWeight))
                    {
                        IMeasure measureValue = this.DataSource.Cube.Measures[kpi.KpiWeight];
                        IMeasureViewModel measure = this.DataSource.CreateMeasureViewModel(measureValue);
                        modifyCollectionInfo.Items.Add(measure);
                    }
                }

                // For the delete area, the collection is the one that currently holds the dropped
                // item. Every other area maps straight to its own collection. On the delete area,
                // dropped data that is not an IAreaItemViewModel leaves collection null.
                AreaItemsCollection collection = null;
                if (pivotPartType == PivotPartType.DeleteArea)
                {
                    IAreaItemViewModel itemToRemove = data as IAreaItemViewModel;
                    if (itemToRemove != null)
                    {
                        collection = this.DataSource.GetItemsCollectionFromItem(itemToRemove);
                    }
                }
                else
                {
                    collection = this.DataSource.GetItemCollection(pivotPartType);
                }

                // Without a target collection there is nothing to modify, so the drop ends with no
                // change.
                if (collection == null)
                    return;
                this.DataSource.ModifyCollections(modifyCollectionInfo, collection);
            }
        }

        /// <summary>
        /// Occurs when the user drop a item over one of the drop areas.
        /// </summary>
        public event EventHandler<PivotItemDragDropEventArgs> PivotItemDragEnd;

        /// <summary>
        /// Raises PivotItemDragEnd with the area and the item. No default action follows.
        /// </summary>
        void IPivotDragDrop.RaisePivotItemDragEnd(DragDropEventArgs dragDropEventArgs, PivotPartType pivotPartType, object data)
        {
            var args = new PivotItemDragDropEventArgs(dragDropEventArgs, pivotPartType, data);
            this.OnPivotItemDragEnd(args);
        }

        #endregion

        #region Protected Virtual Methods

        /// <summary>
        /// Creates the binding for the drop downs provided by the control
        /// </summary>
        protected virtual void CreateBinding()
        {
            // Flat data sources have no database, cube or measure group lists, so the drop-downs
            // stay unbound. A source that is not a DataSourceBase is treated as not flat.
            if (DataSource == null || (this.DataSource is DataSourceBase && (this.DataSource as DataSourceBase).IsFlatData))
                return;
            // The drop-downs are null before the template is applied and are skipped here;
            // OnApplyTemplate calls this method again once they exist.
            if (_databasesDropDown != null)
            {
                // Each binding uses this control as Source with a path through DataSource, so the
                // drop-down lists follow the current source's Databases, Cubes and MeasureGroups.
                Binding databasesItemSourceBinding = new Binding("DataSource.Databases") { Source = this };
                _databasesDropDown.SetBinding(Dropdown.ItemsSourceProperty, databasesItemSourceBinding);

                // Two-way, so choosing a database in the drop-down writes it back to
                // DataSource.Database. The cube and measure group selections below work the same
                // way.
                Binding databaseSelectedItemBinding = new Binding("DataSource.Database") { Mode = System.Windows.Data.BindingMode.TwoWay, Source = this };
                _databasesDropDown.SetBinding(Dropdown.SelectedItemProperty, databaseSelectedItemBinding);
            }
            if (_cubesDropDown != null)
            {
                Binding cubesItemSourceBinding = new Binding("DataSource.Cubes") { Source = this };
                _cubesDropDown.SetBinding(Dropdown.ItemsSourceProperty, cubesItemSourceBinding);

                Binding cubeSelectedItemBinding = new Binding("DataSource.Cube") { Mode = System.Windows.Data.BindingMode.TwoWay, Source = this };
                _cubesDropDown.SetBinding(Dropdown.SelectedItemProperty, cubeSelectedItemBinding);
            }
            if (_measureGroupsDropDown != null)
            {
                Binding measureGroupsItemSourceBinding = new Binding("DataSource.MeasureGroups") { Source = this };
                _measureGroupsDropDown.SetBinding(Dropdown.ItemsSourceProperty, measureGroupsItemSourceBinding);

                Binding measureGroupSelectedItemBinding = new Binding("DataSource.MeasureGroup") { Mode = System.Windows.Data.BindingMode.TwoWay, Source = this };
                _measureGroupsDropDown.SetBinding(Dropdown.SelectedItemProperty, measureGroupSelectedItemBinding);
            }
        }

        /// <summary>
        /// Making changes in the visual depending of the connection type
        /// </summary>
        protected virtual void ChangeVisualState()
        {
            // A non-flat DataSourceBase goes to Normal and a flat one to FlatDataSource. A null
            // source, or one that is not a DataSourceBase, leaves the current state unchanged.
            string groupName = "Normal";

            if (this.DataSource != null && this.DataSource is DataSourceBase)
            {
                if ((this.DataSource as DataSourceBase).IsFlatData)
                {
                    groupName = "FlatDataSource";
                }
                // Entered without transitions.
                VisualStateManager.GoToState(this, groupName, false);
            }
        }

        /// <summary>
        /// Raises the PivotItemDragStart event.
        /// </summary>
        protected virtual bool OnPivotItemDragStart(PivotItemDragDropStartEventArgs args)
        {
            // The handler is copied to a local so that the null check and the call use the same
            // delegate. The other raise methods below follow the same pattern.
            EventHandler<PivotItemDragDropStartEventArgs> handler = this.PivotItemDragStart;

            if (handler != null)
            {
                handler(this, args);

                // All subscribed handlers share one args object, so the value Cancel holds after
                // they all ran decides the result.
                if (args.Cancel)
                    return false;
                return true;
            }

            // With no subscriber the drag is allowed.
            return true;
        }

        /// <summary>
        /// Raises the PivotItemDragEnter event.
        /// </summary>
        protected virtual void OnPivotItemDragEnter(PivotItemDragDropEventArgs args)
        {
            EventHandler<PivotItemDragDropEventArgs> handler = this.PivotItemDragEnter;

            if (handler != null)
                handler(this, args);
        }

        /// <summary>
        /// Raises the PivotItemDragLeave event.
        /// </summary>
        protected virtual void OnPivotItemDragLeave(PivotItemDragDropEventArgs args)
        {
            EventHandler<PivotItemDragDropEventArgs> handler = this.PivotItemDragLeave;

            if (handler != null)
                handler(this, args);
        }

        /// <summary>
        /// Raises the PivotItemDrop event.
        /// </summary>
        protected virtual void OnPivotItemDrop(PivotItemDragDropEventArgs args)
        {
            EventHandler<PivotItemDragDropEventArgs> handler = this.PivotItemDrop;

            if (handler != null)
                handler(this, args);
        }

        /// <summary>
        /// Raises the PivotItemDragEnd event.
        /// </summary>
        protected virtual void OnPivotItemDragEnd(PivotItemDragDropEventArgs args)
        {
            EventHandler<PivotItemDragDropEventArgs> handler = this.PivotItemDragEnd;

            if (handler != null)
                handler(this, args);
        }

        #endregion // Protected Virtual Methods

        #region Private Methods

        /// <summary>
        /// Clearing both properties removes the bindings that CreateBinding set, so the old
        /// source's lists and selection no longer drive the drop-downs.
        /// </summary>
        private void ClearTemplateBindings()
        {
            if (_databasesDropDown != null)
            {
                _databasesDropDown.ClearValue(Dropdown.SelectedItemProperty);
                _databasesDropDown.ClearValue(Dropdown.ItemsSourceProperty);
            }
            if (_cubesDropDown != null)
            {
                _cubesDropDown.ClearValue(Dropdown.SelectedItemProperty);
                _cubesDropDown.ClearValue(Dropdown.ItemsSourceProperty);
            }
            if (_measureGroupsDropDown != null)
            {
                _measureGroupsDropDown.ClearValue(Dropdown.SelectedItemProperty);
                _measureGroupsDropDown.ClearValue(Dropdown.ItemsSourceProperty);
            }
        }

        /// <summary>
        /// Initialize the drop area
        /// </summary>
        /// <param name="dropAreaControl">DropArea control that needs initialization</param>
        protected virtual void InitializeDropArea(FieldsDropAreaControl dropAreaControl)
        {
            // Gives the area this control as its PivotViewModel. A null area is skipped.
            if (dropAreaControl != null)
            {
                dropAreaControl.PivotViewModel = this;
            }
        }

        #endregion // Private Methods

        #region Event Handlers

        /// <summary>
        /// Runs on the first layout pass only. It applies the template if that has not happened
        /// yet, detaches itself, and marks the layout as done so later DataSource changes load
        /// their schema at once. It then loads the schema of the current source.
        /// </summary>
        private void XamPivotDataSelector_LayoutUpdated(object sender, EventArgs e)
        {
            if (!_isTemplateApplied)
                ApplyTemplate();

            // Removing a new delegate for the same method and target detaches the handler added in
            // the constructor, because delegates compare by method and target.
            this.LayoutUpdated -= new EventHandler(XamPivotDataSelector_LayoutUpdated);
            _isLayoutUpdated = true;

            if (DataSource != null)
            {
                DataSource.LoadSchemaAsync();
            }
        }
        #endregion // Event Handlers
        #region IPivotStringSetting Members

        /// <summary>
        /// The setter accepts any value, including null, and raises no change notification.
        /// </summary>
        public PivotStringSettings StringSetting
        {
            get
            {
                return _setting;
            }
            set
            {
                this._setting = value;
            }
        }
        #endregion
        #region ICommandTarget Members

        /// <summary>
        /// Only the two refresh commands are accepted. GetParameter gives them the data source,
        /// which both commands cast to IOlapViewModel.
        /// </summary>
        public bool SupportsCommand(ICommand command)
        {
            if (command is RefreshGridImmediatelyCommand || command is RefreshGridCommand)
            {
                return true;
            }

            return false;
        }

        /// <summary>
        /// Returns null for any other command.
        /// </summary>
        public object GetParameter(CommandSource source)
        {
            if (source.Command is RefreshGridImmediatelyCommand || source.Command is RefreshGridCommand)
            {
                return this.DataSource;
            }

            return null;
        }

        #endregion
    }
}
