/*
 * Hosts pivot field items in a templated, horizontally scrolling items control that picks a
 * container type per item kind and keeps Empty/NonEmpty and Normal/Disabled visual states current.
 * The template's scroll viewer feeds its scrollable width into ScrollWidth by binding; for pivot
 * grid drop areas a positive width shows the horizontal scroll bar, and the repeat buttons move by
 * a tenth of that width. Containers get content and owner when prepared and lose any drag source
 * when cleared. Scrolling needs OnApplyTemplate to have found the viewer and buttons.
 */
namespace Infragistics.Controls.Grids.Primitives
{
    using System;
    using System.Windows;
    using System.Windows.Automation.Peers;
    using System.Windows.Controls;
    using System.Windows.Controls.Primitives;
    using System.Windows.Data;
    using System.Windows.Media;
    using Infragistics.Collections;
    using Infragistics.Controls.Grids.AutomationPeers;
    using Infragistics.Olap;
    using Infragistics.DragDrop;
    using Infragistics.Olap.Data;
    using System.Linq;
    using System.Windows.Markup;

    /// <summary>
    /// Represents a container control that holds PivotGrid fields. Base class for all drop area templates that host fields.
    /// </summary>

    [TemplateVisualState(Name = "Normal", GroupName = "CommonStates")]
    [TemplateVisualState(Name = "Disabled", GroupName = "CommonStates")]
    public class FieldsDropAreaControl : ItemsControl
    {

        #region Members

        /// <summary>
        /// Cached panel that holds the item containers; found lazily by ItemsHost and reset when a
        /// template is applied.
        /// </summary>
        private Panel _itemsHost;
        /// <summary>
        /// Template scroll viewer used by both scroll buttons and as the binding source of
        /// ScrollWidth; null until a template supplies one named scrollViewer.
        /// </summary>
        private ScrollViewer _scrollViewerElement;
        /// <summary>
        /// The template repeat buttons are kept so their Click handlers can be removed when a new
        /// template replaces them.
        /// </summary>
        private RepeatButton _leftButton;
        private RepeatButton _rightButton;
        #endregion //Members

        #region Constructor

        /// <summary>
        /// Initializes an instance of <see cref="FieldsDropAreaControl"/>
        /// </summary>
        public FieldsDropAreaControl()
            : base()
        {
            // set the default style key so the control can pick up the default template and style
            this.DefaultStyleKey = typeof(FieldsDropAreaControl);
            // Starts collapsed, so the scroll bar stays hidden until ScrollWidth reports a
            // positive scrollable width.
            this.ComputedHorizontalScrollBarVisibility = Visibility.Collapsed;
            this.IsEnabledChanged += new DependencyPropertyChangedEventHandler(FieldsDropAreaControl_IsEnabledChanged);
        }

        private void FieldsDropAreaControl_IsEnabledChanged(object sender, DependencyPropertyChangedEventArgs e)
        {
            string visualState = this.IsEnabled ? "Normal" : "Disabled";
            VisualStateManager.GoToState(this, visualState, false);
        }
        #endregion

        #region Methods

        /// <summary>
        /// Walks the visual tree depth first; at the first child with a drag source it detaches and
        /// clears that source's event triggers, clears the drag source on the child and returns.
        /// That return ends only the current level: later siblings are skipped, while the caller's
        /// loop goes on with its next child. Children without a drag source are searched
        /// recursively; a non-DependencyObject input does nothing.
        /// </summary>
        internal static void SetDropSourceToNull(object originalSource)
        {
            DependencyObject obj = originalSource as DependencyObject;
            if (obj != null)
            {
                int childrenCount = VisualTreeHelper.GetChildrenCount(obj);
                for (int i = 0; i < childrenCount; i++)
                {
                    System.Windows.DependencyObject child = VisualTreeHelper.GetChild(obj, i);
                    DragSource dragSource = DragDropManager.GetDragSource((DependencyObject)child);

                    if (dragSource != null)
                    {
                        var triggers = XamTriggers.GetEventTriggers(dragSource);
                        if (triggers != null)
                        {
                            foreach (var t in triggers)
                                t.Detach();

                            triggers.Clear();
                            dragSource.SetValue(XamTriggers.EventTriggersProperty, null);
                        }

                        child.ClearValue(DragDropManager.DragSourceProperty);
                        DragDropManager.SetDragSource(child, null);
                        return;

                    }
                    else
                    {
                        SetDropSourceToNull(child);
                    }
                }
            }
        }

        #endregion //Methods

        #region Properties


        /// <summary>
        /// Identifies the <see cref="ComputedHorizontalScrollBarVisibility"/> DependencyProperty.
        /// </summary>
        public static readonly DependencyProperty ComputedHorizontalScrollBarVisibilityProperty = DependencyProperty.Register("ComputedHorizontalScrollBarVisibility", typeof(Visibility), typeof(FieldsDropAreaControl), null);

        /// <summary>
        /// Gets/sets the visibility of the horizontal scroll bar.
        /// </summary>
        public Visibility ComputedHorizontalScrollBarVisibility
        {
            get
            {
                return (Visibility)this.GetValue(ComputedHorizontalScrollBarVisibilityProperty);
            }
            set
            {
                this.SetValue(ComputedHorizontalScrollBarVisibilityProperty, value);
            }
        }


        /// <summary>
        /// Gets the <see cref="PivotPartType"/> value designating the type of this drop target
        /// </summary>
        public virtual PivotPartType DropTargetType
        {
            // Reads the part type attached to this element through XamPivotGrid; the filters,
            // measures and rows drop areas override this with a fixed value.
            get
            {
                return XamPivotGrid.GetPivotPartType(this);
            }
        }

        /// <summary>
        /// Identifies the <see cref="EmptyContent"/> DependencyProperty.
        /// </summary>
        public static readonly DependencyProperty EmptyContentProperty = DependencyProperty.Register("EmptyContent", typeof(object), typeof(FieldsDropAreaControl), new PropertyMetadata(null));

        /// <summary>
        /// Gets/sets the content that will be displayed when there are no visible fields.
        /// </summary>
        public object EmptyContent
        {
            get
            {
                return (object)this.GetValue(EmptyContentProperty);
            }
            set
            {
                this.SetValue(EmptyContentProperty, value);
            }
        }

        /// <summary>
        /// Identifies the <see cref="ScrollWidth"/> DependencyProperty.
        /// </summary>
        public static readonly DependencyProperty ScrollWidthProperty = DependencyProperty.Register("ScrollWidth", typeof(double), typeof(FieldsDropAreaControl), new PropertyMetadata(ScrollWidthChanged));

        /// <summary>
        /// Gets the scrollable width.
        /// </summary>
        public double ScrollWidth
        {
            get
            {
                return (double)this.GetValue(ScrollWidthProperty);
            }
            internal set
            {
                this.SetValue(ScrollWidthProperty, value);
            }
        }

        /// <summary>
        /// Only PivotGridFieldsDropAreaControl instances react: a new width of 0 collapses the
        /// horizontal scroll bar and any positive width, such as 35.5, shows it.
        /// </summary>
        private static void ScrollWidthChanged(DependencyObject obj, DependencyPropertyChangedEventArgs e)
        {
            PivotGridFieldsDropAreaControl pivotFieldsDropAreaControl = obj as PivotGridFieldsDropAreaControl;

            if (pivotFieldsDropAreaControl != null)
            {
                pivotFieldsDropAreaControl.ComputedHorizontalScrollBarVisibility = (double)e.NewValue > 0 ? Visibility.Visible : Visibility.Collapsed;
            }
        }

        internal virtual IPivotViewModel PivotViewModel { get; set; }

        internal System.Windows.Controls.Panel ItemsHost
        {
            // Returns null without caching while there are no items or the first container is not
            // yet generated, so a later call can still find the panel, which is the visual parent
            // of container 0.
            get
            {
                if (_itemsHost == null)
                {
                    if (Items.Count <= 0)
                        return null;

                    DependencyObject anItem = this.ItemContainerGenerator.ContainerFromIndex(0);
                    if (anItem == null)
                        return null;

                    _itemsHost = VisualTreeHelper.GetParent(anItem) as System.Windows.Controls.Panel;
                }
                return _itemsHost;
            }
        }

        /// <summary>
        /// Null here; the filters, measures and rows drop areas return the matching settings of
        /// their grid.
        /// </summary>
        internal virtual HeaderAreaSettings Settings 
        {
            get { return null; }
        }

        #endregion

        #region Overrides

        /// <summary>
        /// Responds when the ApplyTemplate method is called.
        /// </summary>
        public override void OnApplyTemplate()
        {

            // Drops the cached items host because the new template can create a different panel.
            this._itemsHost = null;
            base.OnApplyTemplate();
            this.EnsureVisualState();


            // Unhooks the previous buttons before the new lookup, so old buttons stop scrolling
            // this control and a reused button gets one handler.
            if (_leftButton != null)
            {
                _leftButton.Click -= new RoutedEventHandler(LeftButton_Scroll);
            }

            if (_rightButton != null)
            {
                _rightButton.Click -= new RoutedEventHandler(RightButton_Scroll);
            }


            _scrollViewerElement = this.GetTemplateChild("scrollViewer") as ScrollViewer;
            if (_scrollViewerElement != null)
            {
                // Binds ScrollWidth to the viewer's ScrollableWidth, so content width changes
                // reach ScrollWidthChanged and toggle the scroll bar.
                Binding binding = new Binding("ScrollableWidth") { Source = _scrollViewerElement, Mode = BindingMode.OneWay };
                this.SetBinding(FieldsDropAreaControl.ScrollWidthProperty, binding);
            }

            _leftButton = this.GetTemplateChild("leftRepeat") as RepeatButton;
            if (_leftButton != null)
            {
                _leftButton.Click += new RoutedEventHandler(LeftButton_Scroll);
            }
            _rightButton = this.GetTemplateChild("rightRepeat") as RepeatButton;
            if (_rightButton != null)
            {
                _rightButton.Click += new RoutedEventHandler(RightButton_Scroll);
            }
        }

        private void LeftButton_Scroll(object sender, RoutedEventArgs e)
        {
            //Scroll left side
            if (_scrollViewerElement != null)
            {
                // Moves left by a tenth of the scrollable width, clamped at 0: with
                // ScrollableWidth 200, offset 50 becomes 30, and offset 10 gives -10, which
                // becomes 0.
                double step = _scrollViewerElement.ScrollableWidth / 10.0;
                double newStep = _scrollViewerElement.HorizontalOffset - step;
                if (newStep < 0.0)
                    newStep = 0.0;


                _scrollViewerElement.ScrollToHorizontalOffset(newStep);
            }
        }
        private void RightButton_Scroll(object sender, RoutedEventArgs e)
        {
            //Scroll right side
            if (_scrollViewerElement != null)
            {
                // Moves right by the same tenth, capped at the scrollable width: with
                // ScrollableWidth 200, offset 190 gives 210, which becomes 200.
                double step = _scrollViewerElement.ScrollableWidth / 10.0;
                double newStep = _scrollViewerElement.HorizontalOffset + step;
                if (newStep > _scrollViewerElement.ScrollableWidth)
                    newStep = _scrollViewerElement.ScrollableWidth;
                _scrollViewerElement.ScrollToHorizontalOffset(newStep);
            }
        }

        /// <summary>
        /// The item is not passed in, so it scans Items for the first item still without a
        /// container and chooses by that item's kind, testing calculated items, measure lists,
        /// measures and filters in that order. Measures and filters get filter-capable controls
        /// when the view model enables advanced filtering and its data source implements
        /// ISupportFilters. Items matching no kind are skipped; if none decides, a plain
        /// ContentControl is returned.
        /// </summary>
        protected override DependencyObject GetContainerForItemOverride()
        {
            IPivotViewModel vm = this.PivotViewModel;
            bool supportsFilters = vm != null && vm.EnableAdvancedFiltering && vm.DataSource is ISupportFilters;
            foreach (object item in Items)
            {
                if (ItemContainerGenerator.ContainerFromItem(item) == null)
                {
                    if (item is ICalculatedItemViewModel)
                    {
                        return new CalculatedFieldItemControl();
                    }
                    else if (item is IMeasureListViewModel)
                    {
                        return new FieldMeasuresItemControl();
                    }
                    else if (item is IMeasureViewModel)
                    {
                        if (supportsFilters)
                            return new MeasureFilterFieldItemControl();

                        return new MeasureFieldItemControl();
                    }
                    else if (item is IFilterViewModel)
                    {
                        if (supportsFilters)
                            return new AdvancedFilterFieldItemControl();

                        return new FilterFieldItemControl();
                    }
                }
            }
            return new ContentControl();
        }

        /// <summary>
        /// Items that already are FieldItemControl instances serve as their own containers and get
        /// no generated wrapper.
        /// </summary>
        protected override bool IsItemItsOwnContainerOverride(object item)
        {
            return item is FieldItemControl;
        }

        /// <summary>
        /// Casts each container to ContentControl to set its content before the base preparation,
        /// and gives field item controls a reference back to this drop area through Owner.
        /// </summary>
        protected override void PrepareContainerForItemOverride(DependencyObject element, object item)
        {

            ((ContentControl)element).Content = item;
            if (element is FieldItemControl)
            {
                (element as FieldItemControl).Owner = this;
            }
            base.PrepareContainerForItemOverride(element, item);

        }
        /// <summary>
        /// Removes any drag source and its event triggers from the container's visual subtree after
        /// the base has cleared it.
        /// </summary>
        protected override void ClearContainerForItemOverride(DependencyObject element, object item)
        {
            base.ClearContainerForItemOverride(element, item);
            this.ClearCommand(element);
            SetDropSourceToNull(element);
        }

        /// <summary>
        /// Refreshes the visual states after every items change, so going from 0 items to 1
        /// switches Empty to NonEmpty.
        /// </summary>
        protected override void OnItemsChanged(System.Collections.Specialized.NotifyCollectionChangedEventArgs e)
        {
            base.OnItemsChanged(e);
            this.EnsureVisualState();
        }



        #endregion //Overrides

        #region AutomationPeer

        protected override AutomationPeer OnCreateAutomationPeer()
        {
            return new FieldsDropAreaControlAutomationPeer(this);
        }

        #endregion AutomationPeer

        #region Helper Methods

        /// <summary>
        /// True only when the control has no local value for the property; values from styles or
        /// defaults do not count, while a locally set binding makes it false.
        /// </summary>
        internal static bool HasDefaultValue(System.Windows.DependencyObject control, DependencyProperty property)
        {
            return control.ReadLocalValue(property) == DependencyProperty.UnsetValue;
        }



        private void ClearCommand(DependencyObject element)
        {

        }

        /// <summary>
        /// Sets both state groups without transitions: Empty/NonEmpty from the item count and
        /// Normal/Disabled from IsEnabled.
        /// </summary>
        private void EnsureVisualState()
        {


            VisualStateManager.GoToState(this, this.Items.Count != 0 ? "NonEmpty" : "Empty", false);
            string visualState = this.IsEnabled ? "Normal" : "Disabled";
            VisualStateManager.GoToState(this, visualState, false);

        }

        #endregion
    }
}
