using Infragistics.Collections;
using Infragistics.Controls;
using Infragistics.Themes;
using Infragistics.Windows;
using Infragistics.Windows.Helpers;
using Infragistics.Windows.Licensing;
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Linq;
using System.Windows;
using System.Windows.Automation.Peers;
using System.Windows.Controls;
using System.Windows.Controls.Primitives;
using System.Windows.Input;
using System.Windows.Media;
using System.Windows.Media.Effects;
using System.Windows.Shapes;

namespace Infragistics.Controls.Maps {
    #region XamNetworkNode

    /// <summary>
    /// A visual representation of nodes and connection between the nodes.
    /// </summary>
    /// <remarks>
    /// <p class="body">The <b>XamNetworkNode</b> visually represents nodes and connection between them.
    /// Its functionality depends on multiple styles and templates. They are combined to create a layout. The connections affect the layout
    /// algorithm.</p>
    /// <p class="body">The data for the nodes (the applied part of the layout) is provided by a collection that is set in the <b>ItemsSource</b> property.</p>
    /// <p class="body">The layout of the network (nodes and lines connecting them) gets rendered inside of a <see cref="NetworkNodeNodesPanel"/>.</p>
    /// <p class="note"><b>Note:</b> The data collection set in the <b>ItemsSource</b> property must implement <b>INotifyCollectionChanged</b> or
    /// <b>INotifyPropertyChanged</b> for the component to automatically update.</p>
    /// </remarks>
    /// <seealso cref="NodeDistance"/>
    /// <seealso cref="ItemsSource"/>
    /// <seealso cref="NodeStyle"/>
    /// <seealso cref="LineStyle"/>
    /// <seealso cref="GlobalNodeLayouts"/>
    /// <seealso cref="NetworkNodeNodesPanel"/>
    /// <seealso cref="AllowToolTips"/>
    /// <seealso cref="ToolTipStyle"/>
    /// <seealso cref="LineEffect"/>
    [System.Windows.TemplatePart(Name = "NodesPanel", Type = typeof(NetworkNodeNodesPanel))]
    [StyleTypedProperty(Property = "ExpansionIndicatorStyle", StyleTargetType = typeof(ToggleButton))]
    [StyleTypedProperty(Property = "NodeStyle", StyleTargetType = typeof(NetworkNodeNodeControl))]
    [StyleTypedProperty(Property = "ToolTipStyle", StyleTargetType = typeof(ToolTip))]
    [StyleTypedProperty(Property = "LineStyle", StyleTargetType = typeof(Path))]
    [StyleTypedProperty(Property = "LineStartCapStyle", StyleTargetType = typeof(Path))]
    [StyleTypedProperty(Property = "LineEndCapStyle", StyleTargetType = typeof(Path))]
    [LicenseProvider(typeof(UltraLicenseProvider))]
    [UltraLicense("XamNetworkNode", UltraLicenseAttribute.WpfProductType.Subscription)]
    public class XamNetworkNode : SurfaceViewer
    {
        #region Constants

        private const string NodesPanelName = "NodesPanel";

        #endregion // Constants

        #region Private Fields

        /// <summary>
        /// Indicates whether network has been rendered.
        /// </summary>
        private bool _isRendered;

        /// <summary>
        /// Indicates whether network has been initialized.
        /// </summary>
        private bool _isInitialized;

        /// <summary>
        /// Collection of nodes.
        /// </summary>
        private readonly List<NetworkNodeNode> _nodes;

        /// <summary>
        /// Node data to network node map.
        /// </summary>
        private readonly Dictionary<object, NetworkNodeNode> _objectToNodeMap;

        /// <summary>
        /// Network node layout instance.
        /// </summary>
        private readonly Layout _layout;

        /// <summary>
        /// Collection of nodes displayed selected.
        /// </summary>
        private SelectedNetworkNodesCollection _selectedNodes;

        /// <summary>
        /// Indicates whether the network node has been loaded.
        /// </summary>
        private bool _isLoaded;

        /// <summary>
        /// Indicates whether network is waiting to be rendered.
        /// </summary>
        private bool _refreshPending;

        /// <summary>
        /// Active node.
        /// </summary>
        private NetworkNodeNode _activeNode;

        #endregion // Private Fields

        #region Constructor

        static XamNetworkNode()
        {
            FrameworkElement.DefaultStyleKeyProperty.OverrideMetadata(typeof(XamNetworkNode), new FrameworkPropertyMetadata(typeof(XamNetworkNode)));
            ThemeManager.RegisterControl(typeof(XamNetworkNode));
        }

        /// <summary>
        /// Initializes a new instance of the <see cref="XamNetworkNode"/> class.
        /// </summary>
        public XamNetworkNode()
        {
            this.DefaultStyleKey = typeof(XamNetworkNode);

            _objectToNodeMap = new Dictionary<object, NetworkNodeNode>();
            _nodes = new List<NetworkNodeNode>();
            _layout = new Layout(this);
            // A collection is assigned here so GlobalNodeLayouts is never null unless replaced;
            // the change callback connects it to this control.
            this.GlobalNodeLayouts = new NetworkNodeNodeLayoutCollection();
            this.NodeLayoutManager = new NetworkNodeNodeLayoutManager(this);
            // The items source raises events on this control's dispatcher so node changes run on
            // the UI thread.
            this.NodeFastItemsSource = new FastItemsSource() { Dispatcher = this.Dispatcher };
            this.NodeFastItemsSource.Event += new EventHandler<FastItemsSourceEventArgs>(NodesFastItemsSource_Event);
            this.ChildrenProperty = new FastReflectionHelper();
            // The first layout is a full structural layout.
            this.LayoutUpdateTrigger = LayoutUpdateTriggerType.GraphStructureChanged;
            // Small initial capacity, since few nodes are collapsed at once.
            this.CollapsedNodes = new List<NetworkNodeNode>(3);

            this.Loaded += new RoutedEventHandler(NetworkNode_Loaded);
            // Tab enters the control once and does not cycle through node controls.
            KeyboardNavigation.SetTabNavigation(this, KeyboardNavigationMode.Once);
            Utilities.ValidateLicense(typeof(XamNetworkNode), this);
        }

        #endregion // Constructor

        #region Events

        /// <summary>
        /// Occurs when the expansion of a node has been changed.
        /// </summary>
        public event EventHandler<NodeExpansionChangedEventArgs> NodeExpansionChanged;

        /// <summary>
        /// Raises the <b>NodeExpansionChanged</b> event.
        /// </summary>
        /// <param name="e">Data about the event.</param>
        protected virtual void OnNodeExpansionChanged(NodeExpansionChangedEventArgs e)
        {
            if (this.NodeExpansionChanged != null)
                this.NodeExpansionChanged(this, e);
        }

        internal void RaiseNodeExpansionChanged(NetworkNodeNode node)
        {
            if (this.NodeExpansionChanged != null)
                this.NodeExpansionChanged(this, new NodeExpansionChangedEventArgs(node));
        }

        /// <summary>
        /// Occurs when a <see cref="NetworkNodeNodeControl"/> is attached.
        /// </summary>
        public event EventHandler<NetworkNodeEventArgs> NodeControlAttachedEvent;

        /// <summary>
        /// Raises the <b>NodeControlAttached</b> event.
        /// </summary>
        /// <param name="e">Data about the event.</param>
        protected virtual void OnNodeControlAttachedEvent(NetworkNodeEventArgs e)
        {
            if (this.NodeControlAttachedEvent != null)
                this.NodeControlAttachedEvent(this, e);
        }

        internal void RaiseNodeControlAttachedEvent(NetworkNodeNodeControl nodeControl)
        {
            if (this.NodeControlAttachedEvent != null)
                this.NodeControlAttachedEvent(this, new NetworkNodeEventArgs(nodeControl));
        }

        /// <summary>
        /// Occurs when a <see cref="NetworkNodeNodeControl"/> is detached.
        /// </summary>
        public event EventHandler<NetworkNodeEventArgs> NodeControlDetachedEvent;

        /// <summary>
        /// Raises the <b>NodeControlDetached</b> event.
        /// </summary>
        /// <param name="e">Data about the event.</param>
        protected virtual void OnNodeControlDetachedEvent(NetworkNodeEventArgs e)
        {
            if (this.NodeControlDetachedEvent != null)
                this.NodeControlDetachedEvent(this, e);
        }

        internal void RaiseNodeControlDetachedEvent(NetworkNodeNodeControl nodeControl)
        {
            if (this.NodeControlDetachedEvent != null)
                this.NodeControlDetachedEvent(this, new NetworkNodeEventArgs(nodeControl));
        }

        /// <summary>
        /// Occurs when the <see cref="NetworkNodeNode"/> data item of <see cref="XamNetworkNode"/> is selected.
        /// </summary>
        public event EventHandler<NetworkNodeSelectionEventArgs> SelectedNodesCollectionChanged;

        internal void RaiseSelectionChanged(SelectedNetworkNodesCollection originalSelectedNodes, SelectedNetworkNodesCollection currentSelectedNodes)
        {
            this.OnSelectedNodesCollectionChanged(originalSelectedNodes, currentSelectedNodes);
        }

        /// <summary>
        /// Raises the <b>SelectedNodesCollectionChanged</b> event.
        /// </summary>
        /// <param name="originalSelectedNodes">Previously selected nodes.</param>
        /// <param name="currentSelectedNodes">Newly selected nodes.</param>
        protected virtual void OnSelectedNodesCollectionChanged(SelectedNetworkNodesCollection originalSelectedNodes, SelectedNetworkNodesCollection currentSelectedNodes)
        {
            if (this.SelectedNodesCollectionChanged != null)
            {
                NetworkNodeSelectionEventArgs e = new NetworkNodeSelectionEventArgs();
                e.OriginalSelectedNodes = originalSelectedNodes;
                e.CurrentSelectedNodes = currentSelectedNodes;

                this.SelectedNodesCollectionChanged(this, e);
            }
        }

        internal void RaiseNodeMouseLeftButtonDown(NetworkNodeNodeControl nodeControl, MouseButtonEventArgs e)
        {
            if (this.NodeMouseLeftButtonDown != null)
                this.NodeMouseLeftButtonDown(this, new NetworkNodeClickEventArgs(nodeControl, e));
        }

        /// <summary>
        /// Occurs when the left mouse button (primary mouse button) has been pressed over a <see cref="NetworkNodeNodeControl"/>.
        /// </summary>
        public event EventHandler<NetworkNodeClickEventArgs> NodeMouseLeftButtonDown;

        /// <summary>
        /// Raises the <b>NodeMouseLeftButtonDown</b> event.
        /// </summary>
        /// <param name="e">Data about the event.</param>
        protected virtual void OnNodeMouseLeftButtonDown(NetworkNodeClickEventArgs e)
        {
            if (this.NodeMouseLeftButtonDown != null)
                this.NodeMouseLeftButtonDown(this, e);
        }

        internal void RaiseNodeMouseLeftButtonUp(NetworkNodeNodeControl nodeControl, MouseButtonEventArgs e)
        {
            if (this.NodeMouseLeftButtonUp != null)
                this.NodeMouseLeftButtonUp(this, new NetworkNodeClickEventArgs(nodeControl, e));
        }

        /// <summary>
        /// Occurs when the left mouse button (primary mouse button) has been released over a <see cref="NetworkNodeNodeControl"/>.
        /// </summary>
        public event EventHandler<NetworkNodeClickEventArgs> NodeMouseLeftButtonUp;

        /// <summary>
        /// Raises the <b>NodeMouseLeftButtonUp</b> event.
        /// </summary>
        /// <param name="e">Data about the event.</param>
        protected virtual void OnNodeMouseLeftButtonUp(NetworkNodeClickEventArgs e)
        {
            if (this.NodeMouseLeftButtonUp != null)
                this.NodeMouseLeftButtonUp(this, e);
        }

        internal void RaiseNodeMouseRightButtonDown(NetworkNodeNodeControl nodeControl, MouseButtonEventArgs e)
        {
            if (this.NodeMouseRightButtonDown != null)
                this.NodeMouseRightButtonDown(this, new NetworkNodeClickEventArgs(nodeControl, e));
        }

        /// <summary>
        /// Occurs when the right mouse button (secondary mouse button) has been pressed over a <see cref="NetworkNodeNodeControl"/>.
        /// </summary>
        public event EventHandler<NetworkNodeClickEventArgs> NodeMouseRightButtonDown;

        /// <summary>
        /// Raises the <b>NodeMouseRightButtonDown</b> event.
        /// </summary>
        /// <param name="e">Data about the event.</param>
        protected virtual void OnNodeMouseRightButtonDown(NetworkNodeClickEventArgs e)
        {
            if (this.NodeMouseRightButtonDown != null)
                this.NodeMouseRightButtonDown(this, e);
        }

        internal void RaiseNodeMouseRightButtonUp(NetworkNodeNodeControl nodeControl, MouseButtonEventArgs e)
        {
            if (this.NodeMouseRightButtonUp != null)
                this.NodeMouseRightButtonUp(this, new NetworkNodeClickEventArgs(nodeControl, e));
        }

        /// <summary>
        /// Occurs when the right mouse button (secondary mouse button) has been released over a <see cref="NetworkNodeNodeControl"/>.
        /// </summary>
        public event EventHandler<NetworkNodeClickEventArgs> NodeMouseRightButtonUp;

        /// <summary>
        /// Raises the <b>NodeMouseRightButtonUp</b> event.
        /// </summary>
        /// <param name="e">Data about the event.</param>
        protected virtual void OnNodeMouseRightButtonUp(NetworkNodeClickEventArgs e)
        {
            if (this.NodeMouseRightButtonUp != null)
                this.NodeMouseRightButtonUp(this, e);
        }

        /// <summary>
        /// Occurs when the position of the mouse cursor has been moved over a <see cref="NetworkNodeNodeControl"/>.
        /// </summary>
        public event EventHandler<NetworkNodeMouseEventArgs> NodeMouseMove;

        /// <summary>
        /// Raises the <b>NodeMouseMove</b> event.
        /// </summary>
        /// <param name="e">Data about the event.</param>
        protected virtual void OnNodeMouseMove(NetworkNodeMouseEventArgs e)
        {
            if (this.NodeMouseMove != null)
                this.NodeMouseMove(this, e);
        }

        internal void RaiseNodeMouseMove(NetworkNodeNodeControl nodeControl, MouseEventArgs e)
        {
            if (this.NodeMouseMove != null)
                this.NodeMouseMove(this, new NetworkNodeMouseEventArgs(nodeControl, e));
        }

        /// <summary>
        /// Occurs when the wheel scrolls on a <see cref="NetworkNodeNodeControl"/>.
        /// </summary>
        public event EventHandler<NetworkNodeMouseWheelEventArgs> NodeMouseWheel;

        /// <summary>
        /// Raises the <b>NodeMouseWheel</b> event.
        /// </summary>
        /// <param name="e">Data about the event.</param>
        protected virtual void OnNodeMouseWheel(NetworkNodeMouseWheelEventArgs e)
        {
            if (this.NodeMouseWheel != null)
                this.NodeMouseWheel(this, e);
        }

        internal void RaiseNodeMouseWheel(NetworkNodeNodeControl nodeControl, MouseWheelEventArgs e)
        {
            if (this.NodeMouseWheel != null)
                this.NodeMouseWheel(this, new NetworkNodeMouseWheelEventArgs(nodeControl, e));
        }

        internal void RaiseNodeMouseDoubleClick(NetworkNodeClickEventArgs e)
        {
            this.OnNodeMouseDoubleClick(e);
        }

        /// <summary>
        /// Occurs when the button has been double-clicked over a <see cref="NetworkNodeNodeControl"/>.
        /// </summary>
        public event EventHandler<NetworkNodeClickEventArgs> NodeMouseDoubleClick;

        /// <summary>
        /// Raises the <b>NodeMouseDoubleClick</b> event.
        /// </summary>
        /// <param name="e">Data about the event.</param>
        protected virtual void OnNodeMouseDoubleClick(NetworkNodeClickEventArgs e)
        {
            if (this.NodeMouseDoubleClick != null)
                this.NodeMouseDoubleClick(this, e);
        }

        /// <summary>
        /// Occurs when a particular <see cref="NetworkNodeNodeLayout"/> gets assigned to a node.
        /// </summary>
        public event EventHandler<NetworkNodeLayoutAssignedEventArgs> NodeLayoutAssigned;

        /// <summary>
        /// Raises the <b>NodeLayoutAssigned</b> event.
        /// </summary>
        /// <param name="e">Data about the event.</param>
        protected virtual void OnNodeLayoutAssigned(NetworkNodeLayoutAssignedEventArgs e)
        {
            if (this.NodeLayoutAssigned != null)
                this.NodeLayoutAssigned(this, e);
        }

        internal void RaiseNodeLayoutAssigned(NetworkNodeNodeLayout nodeLayout, Type dataType)
        {
            if (this.NodeLayoutAssigned != null)
                this.NodeLayoutAssigned(this, new NetworkNodeLayoutAssignedEventArgs(nodeLayout, dataType));
        }

        #endregion // Events

        #region Properties

        #region Public Properties

        #region ActiveNode

        /// <summary>
        /// Returns node that is currently active
        /// </summary>
        public NetworkNodeNode ActiveNode
        {
            get
            {
                return _activeNode;
            }
            set
            {
                // The previous node is deactivated before the field changes, so two nodes are
                // never both marked active.
                if (_activeNode != value)
                {
                    if (_activeNode != null)
                    {
                        // The silent setter skips the node's own notification, avoiding re-entry
                        // into this setter.
                        _activeNode.SetIsActiveSilince(false);

                        if (_activeNode.Control != null)
                        {
                            _activeNode.Control.InvalidateMeasure();
                            _activeNode.Control.InvalidateArrange();
                        }
                    }

                    _activeNode = value;

                    if (_activeNode != null)
                    {
                        _activeNode.SetIsActiveSilince(true);

                        if (_activeNode.Control != null)
                        {
                            _activeNode.Control.InvalidateMeasure();
                            _activeNode.Control.InvalidateArrange();
                        }

                        // Arranging the newly active node may grow or shift the world, since
                        // activation can change its size.
                        this.ArrangeElement(_activeNode);
                    }

                    this.OnPropertyChanged(new PropertyChangedEventArgs("ActiveNode"));
                }
            }
        }

        #endregion // ActiveNode

        #region Nodes

        /// <summary>
        /// Gets a collection of all the nodes in the <see cref="XamNetworkNode"/>.
        /// </summary>
        public IEnumerable<NetworkNodeNode> Nodes
        {
            get
            {
                return _nodes;
            }
        }

        #endregion // Nodes

        #region Connections

        /// <summary>
        /// Gets a collection of all the connections between the <see cref="NetworkNodeNode"/>s in the <see cref="XamNetworkNode"/>.
        /// </summary>
        public IEnumerable<NetworkNodeConnection> Connections
        {
            get
            {
                // Each connection is listed once, from its source node's outgoing list;
                // enumeration is lazy over the live node list.
                return _nodes.SelectMany(node => node.OutConnections);
            }
        }

        #endregion // Connections

        #region NodeDistance Property

        internal const string NodeDistancePropertyName = "NodeDistance";
        /// <summary>
        /// Identifies the <see cref="NodeDistance"/> dependency property.
        /// </summary>
        /// <seealso cref="NodeDistance"/> 
        /// <seealso cref="Layout"/>
        /// <seealso cref="XamNetworkNode"/>
        public static readonly DependencyProperty NodeDistanceProperty = DependencyProperty.Register(NodeDistancePropertyName, typeof(double), typeof(XamNetworkNode), new PropertyMetadata(double.NaN, new PropertyChangedCallback(OnNodeDistanceChanged)));

        /// <summary>
        /// Gets the typical distance between the nodes.
        /// </summary>
        /// <remarks>
        /// <p class="body">The node distance enables the control of the final network layout. The typical 
        /// distance between two adjacent nodes is the measurement used by the <see cref="Layout"/> algorithm to 
        /// produce a consistent visual representation of the related network.</p>
        /// </remarks>
        /// <seealso cref="NodeDistanceProperty"/>
        /// <seealso cref="Layout"/>
        /// <seealso cref="XamNetworkNode"/>
        public double NodeDistance
        {
            get
            {
                return (double)this.GetValue(XamNetworkNode.NodeDistanceProperty);
            }
            set
            {
                this.SetValue(XamNetworkNode.NodeDistanceProperty, value);
            }
        }

        private static void OnNodeDistanceChanged(DependencyObject d, DependencyPropertyChangedEventArgs e)
        {
            ((XamNetworkNode)d).OnNodeDistanceChanged((double)e.OldValue, (double)e.NewValue);
        }

        private void OnNodeDistanceChanged(double oldValue, double newValue)
        {
            OnPropertyUpdated(NodeDistancePropertyName, oldValue, newValue);
        }

        #endregion // NodeDistance Property

        #region ItemsSource Property

        internal const string ItemsSourcePropertyName = "ItemsSource";
        /// <summary>
        /// Identifies the <see cref="ItemsSource"/> dependency property.
        /// </summary>
        /// <seealso cref="ItemsSource"/>
        public static readonly DependencyProperty ItemsSourceProperty = DependencyProperty.Register(ItemsSourcePropertyName, typeof(IEnumerable), typeof(XamNetworkNode), new PropertyMetadata(null, new PropertyChangedCallback(OnItemsSourceChanged)));

        /// <summary>
        /// Gets or sets the data source of the <see cref="XamNetworkNode"/>.
        /// </summary>
        /// <value>
        /// Data source which is used to populate the nodes and their connections of the <see cref="XamNetworkNode"/>.
        /// </value>
        public IEnumerable ItemsSource
        {
            get
            {
                return (IEnumerable)this.GetValue(XamNetworkNode.ItemsSourceProperty);
            }
            set
            {
                this.SetValue(XamNetworkNode.ItemsSourceProperty, value);
            }
        }

        private static void OnItemsSourceChanged(DependencyObject d, DependencyPropertyChangedEventArgs e)
        {
            ((XamNetworkNode)d).OnItemsSourceChanged((IEnumerable)e.OldValue, (IEnumerable)e.NewValue);
        }

        private void OnItemsSourceChanged(IEnumerable oldValue, IEnumerable newValue)
        {
            this.OnPropertyUpdated(ItemsSourcePropertyName, oldValue, newValue);
        }


        #endregion // ItemsSource Property

        #region ItemTemplate Property

        internal const string ItemTemplatePropertyName = "ItemTemplate";
        /// <summary>
        /// Identifies the <see cref="ItemTemplate"/> dependency property.
        /// </summary>
        /// <seealso cref="ItemTemplate"/>
        public static readonly DependencyProperty ItemTemplateProperty = DependencyProperty.Register(ItemTemplatePropertyName, typeof(DataTemplate), typeof(XamNetworkNode), new PropertyMetadata(null, new PropertyChangedCallback(OnItemTemplateChanged)));

        /// <summary>
        /// Gets or sets the data template of the <see cref="NetworkNodeNode"/> in the <see cref="XamNetworkNode"/>.
        /// </summary>
        /// <remarks>
        /// <p class="body">
        /// This property is used when the <b>DataType</b> of the <see cref="NetworkNodeNodeLayout"/> is not set.
        /// </p>
        /// </remarks>
        /// <value>
        /// The data template of the nodes.
        /// </value>
        public DataTemplate ItemTemplate
        {
            get
            {
                return (DataTemplate)this.GetValue(XamNetworkNode.ItemTemplateProperty);
            }
            set
            {
                this.SetValue(XamNetworkNode.ItemTemplateProperty, value);
            }
        }

        private static void OnItemTemplateChanged(DependencyObject d, DependencyPropertyChangedEventArgs e)
        {
            ((XamNetworkNode)d).OnItemTemplateChanged((DataTemplate)e.OldValue, (DataTemplate)e.NewValue);
        }

        private void OnItemTemplateChanged(DataTemplate oldValue, DataTemplate newValue)
        {
            this.OnPropertyUpdated(ItemTemplatePropertyName, oldValue, newValue);
        }

        #endregion // ItemTemplate Property

        #region NodeStyle Property

        internal const string NodeStylePropertyName = "NodeStyle";
        /// <summary>
        /// Identifies the <see cref="NodeStyle"/> dependency property.
        /// </summary>
        /// <seealso cref="NodeStyle"/>
        public static readonly DependencyProperty NodeStyleProperty = DependencyProperty.Register(NodeStylePropertyName, typeof(Style), typeof(XamNetworkNode), new PropertyMetadata(null, new PropertyChangedCallback(OnNodeStyleChanged)));

        /// <summary>
        /// Gets or sets the style to apply to each <see cref="NetworkNodeNodeControl"/>. 
        /// </summary>
        /// <remarks>
        /// <p class="body">It is used only when a style is not specified in the <see cref="NetworkNodeNodeLayout"/> associated with the <see cref="NetworkNodeNode"/>.</p>
        /// </remarks>
        /// <value>
        /// A Style to apply to each <see cref="NetworkNodeNodeControl"/>.
        /// </value>
        public Style NodeStyle
        {
            get
            {
                return (Style)this.GetValue(XamNetworkNode.NodeStyleProperty);
            }
            set
            {
                this.SetValue(XamNetworkNode.NodeStyleProperty, value);
            }
        }

        private static void OnNodeStyleChanged(DependencyObject d, DependencyPropertyChangedEventArgs e)
        {
            ((XamNetworkNode)d).OnNodeStyleChanged((Style)e.OldValue, (Style)e.NewValue);
        }

        private void OnNodeStyleChanged(Style oldValue, Style newValue)
        {
            this.OnPropertyUpdated(NodeStylePropertyName, oldValue, newValue);
        }

        #endregion // NodeStyle Property

        #region GlobalNodeLayouts Property

        private const string GlobalNodeLayoutsPropertyName = "GlobalNodeLayouts";

        /// <summary>
        /// Identifies the <see cref="GlobalNodeLayouts"/> dependency property.
        /// </summary>
        /// <seealso cref="GlobalNodeLayouts"/> 
        public static readonly DependencyProperty GlobalNodeLayoutsProperty = DependencyProperty.Register(GlobalNodeLayoutsPropertyName,
            typeof(NetworkNodeNodeLayoutCollection), typeof(XamNetworkNode), new PropertyMetadata(null, new PropertyChangedCallback(OnGlobalNodeLayoutsChanged)));

        /// <summary>
        /// Gets or sets the collection of the global <see cref="NetworkNodeNodeLayout"/>s.
        /// </summary>
        /// <remarks>
        /// <p class="body">The <b>XamNetworkNode</b> provides means for the same <see cref="NetworkNodeNodeLayout"/> to be applied to 
        /// multiple <see cref="NetworkNodeNodeLayout"/> but defining them on the <b>XamNetworkNode</b>. Each of the 
        /// <see cref="NetworkNodeNodeLayout"/>s in a <b>XamNetworkNode</b> comes with an implicit <b>DataTrigger</b> which invalidates 
        /// whenever a change is detected in the property value of the associated <b>DataType</b>.</p>
        /// </remarks>
        /// <value>
        /// Collection of global <see cref="NetworkNodeNodeLayout"/>.
        /// </value>
        public NetworkNodeNodeLayoutCollection GlobalNodeLayouts
        {
            get
            {
                return (NetworkNodeNodeLayoutCollection)this.GetValue(XamNetworkNode.GlobalNodeLayoutsProperty);
            }
            set
            {
                this.SetValue(XamNetworkNode.GlobalNodeLayoutsProperty, value);
            }
        }

        private static void OnGlobalNodeLayoutsChanged(DependencyObject d, DependencyPropertyChangedEventArgs e)
        {
            ((XamNetworkNode)d).OnGlobalNodeLayoutsChanged((NetworkNodeNodeLayoutCollection)e.OldValue, (NetworkNodeNodeLayoutCollection)e.NewValue);
        }

        /// <summary>
        /// The collection is given its owner before the visual tree is refreshed, so layouts added
        /// from now on can reach this control.
        /// </summary>
        private void OnGlobalNodeLayoutsChanged(NetworkNodeNodeLayoutCollection oldValue, NetworkNodeNodeLayoutCollection newValue)
        {
            if (newValue != null)
                newValue.NetworkNode = this;

            // Settings are removed and added again so the old collection's layouts leave the panel
            // before the new ones join it.
            UpdateSettingsInVisualTree();
            OnPropertyUpdated(GlobalNodeLayoutsPropertyName, oldValue, newValue);
        }

        #endregion // GlobalNodeLayouts Property

        #region AllowToolTips Property

        private const string AllowToolTipsPropertyName = "AllowToolTips";

        /// <summary>
        /// Identifies the <see cref="AllowToolTips"/> dependency property.
        /// </summary>
        /// <seealso cref="AllowToolTips"/>
        /// <seealso cref="NetworkNodeNodeLayout"/>
        /// <seealso cref="XamNetworkNode"/>
        public static readonly DependencyProperty AllowToolTipsProperty = DependencyProperty.Register(AllowToolTipsPropertyName, typeof(bool), typeof(XamNetworkNode), new PropertyMetadata(true, new PropertyChangedCallback(OnAllowToolTipsChanged)));

        /// <summary>
        /// Gets or sets whether the tooltips for the nodes should be enabled.
        /// </summary>
        /// <remarks>
        /// <p class="body">Including the <b>ToolTipTemplate</b> property of the <see cref="NetworkNodeNodeLayout"/>.</p>
        /// </remarks>
        /// <value>
        /// A <see cref="bool"/> value indicating whether the tooltip should be enabled.
        /// </value>
        /// <seealso cref="AllowToolTipsProperty"/>
        /// <seealso cref="NetworkNodeNodeLayout"/>
        /// <seealso cref="XamNetworkNode"/>
        /// <seealso cref="ToolTipStyle"/>
        public bool AllowToolTips
        {
            get
            {
                return (bool)this.GetValue(XamNetworkNode.AllowToolTipsProperty);
            }
            set
            {
                this.SetValue(XamNetworkNode.AllowToolTipsProperty, value);
            }
        }

        private static void OnAllowToolTipsChanged(DependencyObject d, DependencyPropertyChangedEventArgs e)
        {
            ((XamNetworkNode)d).OnAllowToolTipsChanged((bool)e.OldValue, (bool)e.NewValue);
        }

        private void OnAllowToolTipsChanged(bool oldValue, bool newValue)
        {
            this.OnPropertyUpdated(AllowToolTipsPropertyName, oldValue, newValue);
        }

        #endregion // AllowToolTips Property

        #region ToolTipStyle Property

        internal const string ToolTipStylePropertyName = "ToolTipStyle";
        /// <summary>
        /// Identifies the <see cref="ToolTipStyle"/> dependency property.
        /// </summary>
        /// <seealso cref="ToolTipStyle"/>
        /// <seealso cref="NetworkNodeNodeLayout"/>
        /// <seealso cref="XamNetworkNode"/>
        /// <seealso cref="AllowToolTips"/>
        public static readonly DependencyProperty ToolTipStyleProperty = DependencyProperty.Register(ToolTipStylePropertyName, typeof(Style), typeof(XamNetworkNode), new PropertyMetadata(null, new PropertyChangedCallback(OnToolTipStyleChanged)));

        /// <summary>
        /// Gets or sets the default tooltip style for the tooltips in the <b>XamNetworkNode</b>. 
        /// </summary>
        /// <remarks>
        /// <p class="body">The tooltip style can be set globally on the <b>XamNetworkNode</b> level
        /// or individually for tooltips of different <see cref="NetworkNodeNodeLayout"/>.</p>
        /// </remarks>
        /// <value>
        /// Tooltip style for the tooltips in the <b>XamNetworkNode</b>.
        /// </value>
        /// <seealso cref="ToolTipStyleProperty"/>
        /// <seealso cref="NetworkNodeNodeLayout"/>
        /// <seealso cref="XamNetworkNode"/>
        /// <seealso cref="AllowToolTips"/>
        public Style ToolTipStyle
        {
            get
            {
                return (Style)this.GetValue(XamNetworkNode.ToolTipStyleProperty);
            }
            set
            {
                this.SetValue(XamNetworkNode.ToolTipStyleProperty, value);
            }
        }

        private static void OnToolTipStyleChanged(DependencyObject d, DependencyPropertyChangedEventArgs e)
        {
            ((XamNetworkNode)d).OnToolTipStyleChanged((Style)e.OldValue, (Style)e.NewValue);
        }

        private void OnToolTipStyleChanged(Style oldValue, Style newValue)
        {
            this.OnPropertyUpdated(ToolTipStylePropertyName, oldValue, newValue);
        }

        #endregion // ToolTipStyle Property

        #region Line Related Properties

        #region LineCapSize Property

        internal const string LineCapSizePropertyName = "LineCapSize";
        /// <summary>
        /// Identifies the <see cref="LineCapSize"/> dependency property.
        /// </summary>
        /// <seealso cref="LineCapSize"/>
        /// <seealso cref="LineCap"/>
        public static readonly DependencyProperty LineCapSizeProperty = DependencyProperty.Register(LineCapSizePropertyName, typeof(double), typeof(XamNetworkNode), new PropertyMetadata(8.0, (sender, e) => (sender as XamNetworkNode).OnPropertyUpdated(LineCapSizePropertyName, e.OldValue, e.NewValue)));

        /// <summary>
        /// Gets or sets the size of the <see cref="NetworkNodeConnection"/> caps.
        /// </summary>
        /// <remarks>
        /// <p class="body">Used in conjunction with the <see cref="LineEndCap"/> and <see cref="LineStartCap"/>.</p>
        /// </remarks>
        public double LineCapSize
        {
            get
            {
                return (double)this.GetValue(XamNetworkNode.LineCapSizeProperty);
            }
            set
            {
                this.SetValue(XamNetworkNode.LineCapSizeProperty, value);
            }
        }

        #endregion // LineCapSize Property

        #region LineStartCapSize Property

        private const string LineStartCapSizePropertyName = "LineStartCapSize";
        /// <summary>
        /// Identifies the <see cref="LineStartCapSize"/> dependency property.
        /// </summary>
        /// <seealso cref="LineStartCapSize"/>
        /// <seealso cref="LineCap"/>
        public static readonly DependencyProperty LineStartCapSizeProperty = DependencyProperty.Register(LineStartCapSizePropertyName, typeof(double?), typeof(XamNetworkNode), new PropertyMetadata(null, new PropertyChangedCallback(OnLineStartCapSizeChanged)));

        /// <summary>
        /// Gets or sets the size of the <see cref="NetworkNodeConnection"/> start cap.
        /// </summary>
        /// <remarks>
        /// <p class="body">Used in conjunction with the <see cref="LineStartCap"/>.</p>
        /// </remarks>
        /// <value>
        /// Size of the <see cref="NetworkNodeConnection"/> start cap.
        /// </value>
        /// <seealso cref="LineStartCapSizeProperty"/>
        /// <seealso cref="LineCap"/>
        public double? LineStartCapSize
        {
            get
            {
                return (double?)this.GetValue(XamNetworkNode.LineStartCapSizeProperty);
            }
            set
            {
                this.SetValue(XamNetworkNode.LineStartCapSizeProperty, value);
            }
        }

        private static void OnLineStartCapSizeChanged(DependencyObject d, DependencyPropertyChangedEventArgs e)
        {
            ((XamNetworkNode)d).OnLineStartCapSizeChanged((double?)e.OldValue, (double?)e.NewValue);
        }

        private void OnLineStartCapSizeChanged(double? oldValue, double? newValue)
        {
            this.OnPropertyUpdated(LineStartCapSizePropertyName, oldValue, newValue);
        }

        #endregion // LineStartCapSize Property

        #region LineEndCapSize Property

        private const string LineEndCapSizePropertyName = "LineEndCapSize";
        /// <summary>
        /// Identifies the <see cref="LineEndCapSize"/> dependency property.
        /// </summary>
        /// <seealso cref="LineEndCapSize"/>
        /// <seealso cref="LineCap"/>
        public static readonly DependencyProperty LineEndCapSizeProperty = DependencyProperty.Register(LineEndCapSizePropertyName, typeof(double?), typeof(XamNetworkNode), new PropertyMetadata(null, new PropertyChangedCallback(OnLineEndCapSizeChanged)));

        /// <summary>
        /// Gets or sets the size of the <see cref="NetworkNodeConnection"/> end cap.
        /// </summary>
        /// <remarks>
        /// <p class="body">Used in conjunction with the <see cref="LineEndCap"/>.</p>
        /// </remarks>
        /// <value>
        /// Size of the <see cref="NetworkNodeConnection"/> end cap.
        /// </value>
        /// <seealso cref="LineEndCapSizeProperty"/>
        /// <seealso cref="LineCap"/>
        public double? LineEndCapSize
        {
            get
            {
                return (double?)this.GetValue(XamNetworkNode.LineEndCapSizeProperty);
            }
            set
            {
                this.SetValue(XamNetworkNode.LineEndCapSizeProperty, value);
            }
        }

        private static void OnLineEndCapSizeChanged(DependencyObject d, DependencyPropertyChangedEventArgs e)
        {
            ((XamNetworkNode)d).OnLineEndCapSizeChanged((double?)e.OldValue, (double?)e.NewValue);
        }

        private void OnLineEndCapSizeChanged(double? oldValue, double? newValue)
        {
            this.OnPropertyUpdated(LineEndCapSizePropertyName, oldValue, newValue);
        }

        #endregion // LineEndCapSize Property

        #region LineStartCap Property

        internal const string LineStartCapPropertyName = "LineStartCap";
        /// <summary>
        /// Identifies the <see cref="LineStartCap"/> dependency property.
        /// </summary>
        /// <seealso cref="LineStartCap"/>
        /// <seealso cref="LineCap"/>
        public static readonly DependencyProperty LineStartCapProperty = DependencyProperty.Register(LineStartCapPropertyName,
            typeof(LineCap), typeof(XamNetworkNode), new PropertyMetadata(LineCap.None, (sender, e) => (sender as XamNetworkNode).OnPropertyUpdated(LineStartCapPropertyName, e.OldValue, e.NewValue)));

        /// <summary>
        /// Gets or sets the start cap style for the <see cref="NetworkNodeConnection"/> end which it connects from.
        /// </summary>
        /// <remarks>
        /// <p class="body">The line start cap will be rendered only in case the line is directed towards the other end.</p>
        /// <p class="body">This property is used only when a style is not specified in the <see cref="NetworkNodeNodeLayout"/>.</p>
        /// </remarks>
        /// <value>
        /// A value indicating the start cap style of the <see cref="NetworkNodeConnection"/> in the <b>XamNetworkNode</b>.
        /// </value>
        /// <seealso cref="LineStartCapProperty"/>
        /// <seealso cref="LineCap"/>
        /// <seealso cref="NetworkNodeNodeLayout"/>
        /// <seealso cref="XamNetworkNode"/>
        public LineCap LineStartCap
        {
            get
            {
                return (LineCap)this.GetValue(XamNetworkNode.LineStartCapProperty);
            }
            set
            {
                this.SetValue(XamNetworkNode.LineStartCapProperty, value);
            }
        }

        #endregion // LineStartCap Property

        #region LineEndCap Property

        internal const string LineEndCapPropertyName = "LineEndCap";
        /// <summary>
        /// Identifies the <see cref="LineEndCap"/> dependency property.
        /// </summary>
        /// <seealso cref="LineEndCap"/>
        /// <seealso cref="LineCap"/>
        public static readonly DependencyProperty LineEndCapProperty = DependencyProperty.Register(LineEndCapPropertyName,
            typeof(LineCap), typeof(XamNetworkNode), new PropertyMetadata(LineCap.None, (sender, e) => (sender as XamNetworkNode).OnPropertyUpdated(LineEndCapPropertyName, e.OldValue, e.NewValue)));

        /// <summary>
        /// Gets or sets the end cap style for the <see cref="NetworkNodeConnection"/> end which it connects to.
        /// </summary>
        /// <remarks>
        /// <p class="body">The line end cap will be rendered only in case the line is directed towards the other end.</p>
        /// <p class="body">This property is used only when a style is not specified in the <see cref="NetworkNodeNodeLayout"/>.</p>
        /// </remarks>
        /// <value>
        /// A value indicating the end cap style of the <see cref="NetworkNodeConnection"/> in the <b>XamNetworkNode</b>.
        /// </value>
        /// <seealso cref="LineEndCapProperty"/>
        /// <seealso cref="LineCap"/>
        /// <seealso cref="NetworkNodeNodeLayout"/>
        /// <seealso cref="XamNetworkNode"/>
        public LineCap LineEndCap
        {
            get
            {
                return (LineCap)this.GetValue(XamNetworkNode.LineEndCapProperty);
            }
            set
            {
                this.SetValue(XamNetworkNode.LineEndCapProperty, value);
            }
        }

        #endregion // LineEndCap Property

        #region LineStyle Property

        internal const string LineStylePropertyName = "LineStyle";
        /// <summary>
        /// Identifies the <see cref="LineStyle"/> dependency property.
        /// </summary>
        public static readonly DependencyProperty LineStyleProperty = DependencyProperty.Register(LineStylePropertyName, typeof(Style), typeof(XamNetworkNode), new PropertyMetadata(null, new PropertyChangedCallback(OnLineStyleChanged)));

        /// <summary>
        /// Gets or sets the style of the <see cref="NetworkNodeConnection"/>.
        /// </summary>
        /// <value>
        /// Style of the <see cref="NetworkNodeConnection"/>.
        /// </value>
        public Style LineStyle
        {
            get
            {
                return (Style)this.GetValue(XamNetworkNode.LineStyleProperty);
            }
            set
            {
                this.SetValue(XamNetworkNode.LineStyleProperty, value);
            }
        }

        private static void OnLineStyleChanged(DependencyObject d, DependencyPropertyChangedEventArgs e)
        {
            ((XamNetworkNode)d).OnLineStyleChanged((Style)e.OldValue, (Style)e.NewValue);
        }

        private void OnLineStyleChanged(Style oldValue, Style newValue)
        {
            this.OnPropertyUpdated(LineStylePropertyName, oldValue, newValue);
        }

        #endregion // LineStyle Property

        #region LineStartCapStyle Property

        internal const string LineStartCapStylePropertyName = "LineStartCapStyle";
        /// <summary>
        /// Identifies the <see cref="LineStartCapStyle"/> dependency property.
        /// </summary>
        public static readonly DependencyProperty LineStartCapStyleProperty = DependencyProperty.Register(LineStartCapStylePropertyName, typeof(Style), typeof(XamNetworkNode), new PropertyMetadata(null, new PropertyChangedCallback(OnLineStartCapStyleChanged)));

        /// <summary>
        /// Gets or sets the style of the line start caps.
        /// </summary>
        /// <value>
        /// Style of the line start caps.
        /// </value>
        public Style LineStartCapStyle
        {
            get
            {
                return (Style)this.GetValue(XamNetworkNode.LineStartCapStyleProperty);
            }
            set
            {
                this.SetValue(XamNetworkNode.LineStartCapStyleProperty, value);
            }
        }

        private static void OnLineStartCapStyleChanged(DependencyObject d, DependencyPropertyChangedEventArgs e)
        {
            ((XamNetworkNode)d).OnLineStartCapStyleChanged((Style)e.OldValue, (Style)e.NewValue);
        }

        private void OnLineStartCapStyleChanged(Style oldValue, Style newValue)
        {
            this.OnPropertyUpdated(LineStartCapStylePropertyName, oldValue, newValue);
        }

        #endregion // LineStartCapStyle Property

        #region LineEndCapStyle Property

        internal const string LineEndCapStylePropertyName = "LineEndCapStyle";
        /// <summary>
        /// Identifies the <see cref="LineEndCapStyle"/> dependency property.
        /// </summary>
        public static readonly DependencyProperty LineEndCapStyleProperty = DependencyProperty.Register(LineEndCapStylePropertyName, typeof(Style), typeof(XamNetworkNode), new PropertyMetadata(null, new PropertyChangedCallback(OnLineEndCapStyleChanged)));

        /// <summary>
        /// Gets or sets the style of the line end caps.
        /// </summary>
        /// <value>
        /// Style of the line end caps.
        /// </value>
        public Style LineEndCapStyle
        {
            get
            {
                return (Style)this.GetValue(XamNetworkNode.LineEndCapStyleProperty);
            }
            set
            {
                this.SetValue(XamNetworkNode.LineEndCapStyleProperty, value);
            }
        }

        private static void OnLineEndCapStyleChanged(DependencyObject d, DependencyPropertyChangedEventArgs e)
        {
            ((XamNetworkNode)d).OnLineEndCapStyleChanged((Style)e.OldValue, (Style)e.NewValue);
        }

        private void OnLineEndCapStyleChanged(Style oldValue, Style newValue)
        {
            this.OnPropertyUpdated(LineEndCapStylePropertyName, oldValue, newValue);
        }

        #endregion // LineEndCapStyle Property

        #region Line Property

        internal const string LinePropertyName = "Line";
        /// <summary>
        /// Identifies the <see cref="Line"/> dependency property.
        /// </summary>
        /// <seealso cref="Line"/>
        public static readonly DependencyProperty LineProperty = DependencyProperty.Register(LinePropertyName,
            typeof(Brush), typeof(XamNetworkNode), new PropertyMetadata(new SolidColorBrush(Colors.Black), (sender, e) => (sender as XamNetworkNode).OnPropertyUpdated(LinePropertyName, e.OldValue, e.NewValue)));

        /// <summary>
        /// Gets or sets a brush used when filling a connection between the <see cref="NetworkNodeNode"/>s
        /// in the <b>XamNetworkNode</b>.
        /// </summary>
        /// <value>
        /// Brush used when filling a <see cref="NetworkNodeConnection"/> between <see cref="NetworkNodeNode"/>s in the
        /// <b>XamNetworkNode</b>.
        /// </value>
        /// <seealso cref="LineProperty"/>
        public Brush Line
        {
            get
            {
                return (Brush)this.GetValue(XamNetworkNode.LineProperty);
            }
            set
            {
                this.SetValue(XamNetworkNode.LineProperty, value);
            }
        }

        #endregion // Line Property

        #region LineThickness Property

        internal const string LineThicknessPropertyName = "LineThickness";
        /// <summary>
        /// Identifies the <see cref="LineThickness"/> dependency property.
        /// </summary>
        /// <seealso cref="LineThickness"/>
        public static readonly DependencyProperty LineThicknessProperty = DependencyProperty.Register(LineThicknessPropertyName,
            typeof(double), typeof(XamNetworkNode), new PropertyMetadata(1.0, (sender, e) => (sender as XamNetworkNode).OnPropertyUpdated(LineThicknessPropertyName, e.OldValue, e.NewValue)));

        /// <summary>
        /// The thickness of the line used for the connection of the <see cref="NetworkNodeNode"/>s in the <b>XamNetworkNode</b>.
        /// </summary>
        /// <value>
        /// Thickness of the line used for the connection of the <see cref="NetworkNodeNode"/>s in the <b>XamNetworkNode</b>.
        /// </value>
        /// <seealso cref="LineThicknessProperty"/>
        public double LineThickness
        {
            get
            {
                return (double)this.GetValue(XamNetworkNode.LineThicknessProperty);
            }
            set
            {
                this.SetValue(XamNetworkNode.LineThicknessProperty, value);
            }
        }

        #endregion // LineThickness Property

        #region LineEffect Property

        internal const string LineEffectPropertyName = "LineEffect";

        /// <summary>
        /// Identifies the <see cref="LineEffect"/> dependency property.
        /// </summary>
        /// <seealso cref="LineEffect"/>
        public static readonly DependencyProperty LineEffectProperty = DependencyProperty.Register(LineEffectPropertyName,
            typeof(Effect), typeof(XamNetworkNode), new PropertyMetadata((sender, e) => (sender as XamNetworkNode).OnPropertyUpdated(LineEffectPropertyName, e.OldValue, e.NewValue)));

        /// <summary>
        /// Gets or sets the bitmap effect to be applied to the <see cref="XamNetworkNode"/> lines.
        /// </summary>
        /// <remarks>
        /// <p class="body">The <see cref="XamNetworkNode"/> allows the developer to set a special effect to be applied 
        /// to all lines in the chart. This special effect will be applied as 
        /// configured by the developer.</p>
        /// </remarks>
        /// <value>
        /// Bitmap effect to be applied to the <see cref="XamNetworkNode"/> lines.
        /// </value>
        /// <seealso cref="LineEffectProperty"/>
        public Effect LineEffect
        {
            get
            {
                return (Effect)this.GetValue(XamNetworkNode.LineEffectProperty);
            }
            set
            {
                this.SetValue(XamNetworkNode.LineEffectProperty, value);
            }
        }

        #endregion // LineEffect Property

        #region DefineConnectionCallback Property

        private const string DefineConnectionCallbackPropertyName = "DefineConnectionCallback";
        /// <summary>
        /// Identifies the <see cref="DefineConnectionCallback"/> dependency property.
        /// </summary>
        /// <remarks>
        /// <p class="body">This dependency property builds upon the <see cref="NetworkNodeConnection"/> class. Input parameters:</p>
        /// <p class="body">#param connection you are defining. #param start location of the start cap (if defined) or where the connection 
        /// starts. #param end the location of the end cap (if defined) or where the connection ends. #param startCapLocation where the 
        /// start cap will start located (or where it would) be if defined, otherwise, it'll be exactly like #param Start. #param 
        /// endCapLocation where the end cap will start located (or where it would) be if defined, otherwise, it'll be exactly like #param 
        /// End. Output:</p>
        /// </remarks>
        /// <seealso cref="DefineConnectionCallback"/>
        public static readonly DependencyProperty DefineConnectionCallbackProperty = DependencyProperty.Register(DefineConnectionCallbackPropertyName, typeof(Func<NetworkNodeConnection, Point, Point, Point, Point, FrameworkElement>), typeof(XamNetworkNode), new PropertyMetadata(null, new PropertyChangedCallback(OnDefineConnectionCallbackChanged)));

        /// <summary>
        /// Gets or sets the connection creation callback method.
        /// </summary>
        /// <remarks>
        /// <p class="body">Called just after the connection is created, and allows the user to override this logic,
        /// avoiding the creation of a generic connection to create a more sofisticated connection.</p>
        /// </remarks>
        /// <value>
        /// Connection creation callback method.
        /// </value>
        public Func<NetworkNodeConnection, Point, Point, Point, Point, FrameworkElement> DefineConnectionCallback
        {
            get
            {
                return (Func<NetworkNodeConnection, Point, Point, Point, Point, FrameworkElement>)this.GetValue(XamNetworkNode.DefineConnectionCallbackProperty);
            }
            set
            {
                this.SetValue(XamNetworkNode.DefineConnectionCallbackProperty, value);
            }
        }

        private static void OnDefineConnectionCallbackChanged(DependencyObject d, DependencyPropertyChangedEventArgs e)
        {
            ((XamNetworkNode)d).OnDefineConnectionCallbackChanged((Func<NetworkNodeConnection, Point, Point, Point, Point, FrameworkElement>)e.OldValue, (Func<NetworkNodeConnection, Point, Point, Point, Point, FrameworkElement>)e.NewValue);
        }

        private void OnDefineConnectionCallbackChanged(Func<NetworkNodeConnection, Point, Point, Point, Point, FrameworkElement> oldValue, Func<NetworkNodeConnection, Point, Point, Point, Point, FrameworkElement> newValue)
        {
            this.OnPropertyUpdated(DefineConnectionCallbackPropertyName, oldValue, newValue);
        }

        #endregion // DefineConnectionCallback Property

        #endregion // Line Related Properties

        #region ExpansionIndicator Related Properties

        #region ExpansionIndicatorStyle Property

        private const string ExpansionIndicatorStylePropertyName = "ExpansionIndicatorStyle";
        /// <summary>
        /// Identifies the <see cref="ExpansionIndicatorStyle"/> dependency property.
        /// </summary>
        /// <seealso cref="ExpansionIndicatorStyle"/>
        /// <seealso cref="NetworkNodeNodeLayout"/>
        /// <seealso cref="ExpansionIndicatorVisibility"/>
        public static readonly DependencyProperty ExpansionIndicatorStyleProperty = DependencyProperty.Register(ExpansionIndicatorStylePropertyName, typeof(Style), typeof(XamNetworkNode), new PropertyMetadata(null, new PropertyChangedCallback((sender, e) => (sender as XamNetworkNode).OnPropertyUpdated(ExpansionIndicatorStylePropertyName, e.OldValue, e.NewValue))));

        /// <summary>
        /// Gets or sets the <see cref="Style"/> to apply to the <see cref="ToggleButton"/>.
        /// </summary>
        /// <remarks>
        /// <p class="body">This style is used when the ExpansionIndicatorTemplate property of the <see cref="NetworkNodeNodeLayout"/> is not defined.</p>
        /// </remarks>
        /// <value>
        /// A <see cref="Style"/> to apply to the <see cref="ToggleButton"/>.
        /// </value>
        /// <seealso cref="ExpansionIndicatorStyleProperty"/>
        /// <seealso cref="NetworkNodeNodeLayout"/>
        /// <seealso cref="ExpansionIndicatorVisibility"/>
        public Style ExpansionIndicatorStyle
        {
            get
            {
                return (Style)this.GetValue(XamNetworkNode.ExpansionIndicatorStyleProperty);
            }
            set
            {
                this.SetValue(XamNetworkNode.ExpansionIndicatorStyleProperty, value);
            }
        }

        #endregion // ExpansionIndicatorStyle Property

        #region ExpansionIndicatorVisibility Property

        private const string ExpansionIndicatorVisibilityPropertyName = "ExpansionIndicatorVisibility";
        /// <summary>
        /// Identifies the <see cref="ExpansionIndicatorVisibility"/> dependency property.
        /// </summary>
        /// <seealso cref="ExpansionIndicatorVisibility"/>
        /// <seealso cref="NetworkNodeNodeLayout"/>
        /// <seealso cref="ExpansionIndicatorStyle"/>
        public static readonly DependencyProperty ExpansionIndicatorVisibilityProperty = DependencyProperty.Register(ExpansionIndicatorVisibilityPropertyName, typeof(Visibility?), typeof(XamNetworkNode), new PropertyMetadata(null, new PropertyChangedCallback((sender, e) => (sender as XamNetworkNode).OnPropertyUpdated(ExpansionIndicatorVisibilityPropertyName, e.OldValue, e.NewValue))));

        /// <summary>
        /// Gets or sets the visibility of the expansion indicator in the <see cref="XamNetworkNode"/>.
        /// </summary>
        /// <remarks>
        /// <p class="body">This property is used only when a value is not specified in the <see cref="NetworkNodeNodeLayout"/>.</p>
        /// </remarks>
        /// <value>
        /// A value indicating the visibility of the expansion indicator in the <see cref="XamNetworkNode"/>.
        /// </value>
        /// <seealso cref="ExpansionIndicatorVisibilityProperty"/>
        /// <seealso cref="NetworkNodeNodeLayout"/>
        /// <seealso cref="ExpansionIndicatorStyle"/>
        [System.ComponentModel.TypeConverter(typeof(NullableEnumTypeConverter<Visibility>))]
        public Visibility? ExpansionIndicatorVisibility
        {
            get
            {
                return (Visibility?)this.GetValue(XamNetworkNode.ExpansionIndicatorVisibilityProperty);
            }
            set
            {
                this.SetValue(XamNetworkNode.ExpansionIndicatorVisibilityProperty, value);
            }
        }

        #endregion // ExpansionIndicatorVisibility Property

        #endregion // ExpansionIndicator Related Properties

        #region SelectionType Property

        /// <summary>
        /// Identifies the <see cref="SelectionType"/> dependency property.
        /// </summary>
        public static readonly DependencyProperty SelectionTypeProperty = DependencyProperty.Register("SelectionType", typeof(NetworkNodeSelectionType), typeof(XamNetworkNode), new PropertyMetadata(NetworkNodeSelectionType.Single, SelectionTypeChanged));

        internal const string SelectionTypePropertyName = "SelectionType";

        /// <summary>
        /// Gets or sets the selection type for the <see cref="NetworkNodeNode"/>s in the <b>XamNetworkNode</b>.
        /// </summary>
        /// <remarks>
        /// <p class="note"><b>Note</b>: It is used when the <b>SelectedDataItems</b></p> property has not been set with custom object.
        /// </remarks>
        /// <value>
        /// A value from <see cref="NetworkNodeSelectionType"/> indicating the selection type.
        /// </value>
        /// <seealso cref="SelectionTypeProperty"/> 
        /// <seealso cref="NetworkNodeNode"/>
        /// <seealso cref="NetworkNodeNodeControl"/>
        public NetworkNodeSelectionType SelectionType
        {
            get
            {
                return (NetworkNodeSelectionType)this.GetValue(XamNetworkNode.SelectionTypeProperty);
            }
            set
            {
                this.SetValue(XamNetworkNode.SelectionTypeProperty, value);
            }
        }

        private static void SelectionTypeChanged(DependencyObject obj, DependencyPropertyChangedEventArgs e)
        {
            XamNetworkNode networkNode = (XamNetworkNode)obj;
            // The change notification is raised before any selection is cleared, so listeners see
            // the new type first.
            networkNode.OnPropertyChanged(new PropertyChangedEventArgs(XamNetworkNode.SelectionTypePropertyName));

            // Switching to no selection clears everything; switching to single keeps one selected
            // node but clears when more than one exists.
            if (networkNode.SelectionType == NetworkNodeSelectionType.None ||
                (networkNode.SelectionType == NetworkNodeSelectionType.Single &&
            networkNode.SelectedNodes.Count > 1))
            {
                networkNode.SelectedNodes.Clear();
            }
        }

        #endregion // SelectionType Property

        #region SelectedNodes Property

        /// <summary>
        /// Gets the collection of the selected <see cref="NetworkNodeNode"/>s in the <b>XamNetworkNode</b>.
        /// </summary>
        /// <value>
        /// The collection of the selected <see cref="NetworkNodeNode"/>s in the <b>XamNetworkNode</b>. 
        /// </value>
        [Browsable(false)]
        public SelectedNetworkNodesCollection SelectedNodes
        {
            get
            {
                // Created on first access so the collection always exists for callers; it is never
                // replaced, so held references remain valid.
                if (_selectedNodes == null)
                    _selectedNodes = new SelectedNetworkNodesCollection(this);

                return _selectedNodes;
            }
        }

        #endregion // SelectedNodes Property

        #endregion // Public Properties

        #region Internal Properties

        internal NetworkNodeNodeLayoutManager NodeLayoutManager { get; private set; }

        internal FastItemsSource NodeFastItemsSource { get; set; }

        internal FastReflectionHelper ChildrenProperty { get; set; }

        internal NetworkNodeNodesPanel NodesPanel { get; set; }

        internal List<NetworkNodeNode> CollapsedNodes { get; set; }

        internal bool IsUpdatingGraph { get; set; }

        internal int NodesNumber
        {
            get
            {
                return _nodes.Count;
            }
        }

        internal LayoutUpdateTriggerType LayoutUpdateTrigger { get; set; }

        internal bool IsLayoutRandom { get; set; }

        internal bool IsRendering { get; set; }

        internal bool ShouldResetRearrangement { get; set; }

        private List<Tuple<NetworkNodeConnection, object>> _orphanConnections;
        /// <summary>
        /// Created lazily; SetOrphanConnectionsTargetNode checks the field so no list is created
        /// when no connection was ever orphaned.
        /// </summary>
        private List<Tuple<NetworkNodeConnection, object>> OrphanConnections
        {
            get
            {
                if (_orphanConnections == null)
                    _orphanConnections = new List<Tuple<NetworkNodeConnection, object>>(3);

                return _orphanConnections;
            }
        }

        #endregion // Internal Properties

        #endregion // Properties

        #region Methods

        #region Override Methods

        /// <summary>
        /// Overridden. Returns the automation peer for this control.
        /// </summary>
        protected override AutomationPeer OnCreateAutomationPeer()
        {
            return new XamNetworkNodeAutomationPeer(this);
        }

        /// <summary>
        /// Overridden. Resets the preview and schedules the arrangement of the elements when the window rectangle changes.
        /// </summary>
        /// <param name="oldValue">The old value.</param>
        /// <param name="newValue">The new value.</param>
        protected override void OnWindowRectChanged(Rect oldValue, Rect newValue)
        {
            base.OnWindowRectChanged(oldValue, newValue);

            // Emptying the preview rect forces a new thumbnail instead of reusing the one from the
            // old window.
            this.PreviewRect = Rect.Empty; // force a new preview image
            this.ArrangeElements(false, false);
        }

        /// <summary>
        /// Notifies the callback about a change in the property.
        /// </summary>
        /// <param name="oldValue">The old value.</param>
        /// <param name="newValue">The new value.</param>
        protected override void OnViewportRectChanged(Rect oldValue, Rect newValue)
        {
            base.OnViewportRectChanged(oldValue, newValue);

            // The panel is clipped to the viewport so node visuals placed outside it are not drawn
            // over neighbouring elements.
            this.NodesPanel.Clip = new RectangleGeometry() { Rect = this.ViewportRect };

            if (!this.ViewportRect.IsEmpty)
            {
                // An empty world means no layout has succeeded yet, so the first non-empty
                // viewport triggers the full layout.
                if (this.WorldRect.IsEmpty)
                {
                    this.RearrangeElements(true);
                    if (this.OverviewPlusDetailPane != null)
                        this.OverviewPlusDetailPane.Window = this.WindowRect;
                }
                else
                {
                    this.ArrangeElements(false, false);
                }
            }
        }

        /// <summary>
        /// Prevents and starts navigation.
        /// </summary>
        /// <param name="e">The event data.</param>
        /// <returns><b>true</b> to start navigation; <b>false</b> to prevent it.</returns>
        protected override bool CanStartNavigation(MouseButtonEventArgs e)
        {
            // Hit-tests from the pointer and walks logical then templated parents; a press on any
            // node control or its content leaves the mouse to the node instead of panning.
            FrameworkElement child = this.InputHitTest(e.GetPosition(this)) as FrameworkElement;

            while (child != null)
            {
                if (child is NetworkNodeNodeControl)
                    return false;

                if (child.Parent != null)
                    child = child.Parent as FrameworkElement;
                else
                    child = child.TemplatedParent as FrameworkElement;
            }

            return true;
        }

        /// <summary>
        /// Overridden. Renders the physical thumbnail representation of a node network.
        /// </summary>
        public override void RenderPreview()
        {
            this.NodesPanel.RenderThumbnail();
        }

        #endregion // Override Methods

        #region Protected Methods

        /// <summary>
        /// Overridden. Notifies of property changed on the visual composition or related (i.e. the Content or Thumbnail inside the elements).
        /// </summary>
        /// <param name="propertyName">The name of the property.</param>
        /// <param name="oldValue">Old value.</param>
        /// <param name="newValue">New value.</param>
        protected override void OnPropertyUpdated(string propertyName, object oldValue, object newValue)
        {
            base.OnPropertyUpdated(propertyName, oldValue, newValue);

            switch (propertyName)
            {
                // Source or layouts changes rebuild every node, because node layouts are assigned
                // when nodes are created.
                case ItemsSourcePropertyName:
                case GlobalNodeLayoutsPropertyName:
                    this.InitNetworkNode();
                    break;
                case ItemTemplatePropertyName:
                case NodeStylePropertyName:
                case NodeDistancePropertyName:
                    this.RearrangeElements(true);
                    break;
                // Rearranges without scaling to fit so the current zoom and window are kept.
                case ExpansionIndicatorStylePropertyName:
                    this.RearrangeElements(true, false);
                    break;
                case ToolTipStylePropertyName:
                case AllowToolTipsPropertyName:
                    this.UpdateNodesTooltips();
                    break;
                case ExpansionIndicatorVisibilityPropertyName:
                case LineStartCapPropertyName:
                case LineEndCapPropertyName:
                case LineCapSizePropertyName:
                case LineStartCapSizePropertyName:
                case LineEndCapSizePropertyName:
                case DefineConnectionCallbackPropertyName:
                case LinePropertyName:
                case LineThicknessPropertyName:
                case LineEffectPropertyName:
                    this.ArrangeElements(false, false);
                    break;
                case LineStylePropertyName:
                case LineStartCapStylePropertyName:
                case LineEndCapStylePropertyName:
                    // A style change only needs re-rendering when one is set or cleared; swapping
                    // one style for another is left to the styles themselves.
                    if (oldValue == null && newValue != null ||
                        oldValue != null && newValue == null)
                    {
                        this.ArrangeElements(false, false);
                    }
                    break;
            }
        }

        #endregion // Protected Methods

        #region Public Methods

        /// <summary>
        /// Applies the template to this element.
        /// </summary>
        public override void OnApplyTemplate()
        {
            base.OnApplyTemplate();

            // unsubscribe previously subscribed events
            if (this.NodesPanel != null)
            {
                // Settings and children are removed from the old panel so they are not left
                // attached to a template that is no longer used.
                this.RemoveSettingsFromVisualTree();
                this.NodesPanel.Children.Clear();
            }

            this.NodesPanel = this.GetTemplateChild(NodesPanelName) as NetworkNodeNodesPanel;

            // subscribe new events
            if (this.NodesPanel != null)
            {
                this.AddSettingsToVisualTree();

                this.NodesPanel.NetworkNode = this;

                // Before Loaded the full initialisation runs here; after a template change on a
                // loaded control, existing nodes are kept and only re-rendered or laid out again.
                if (!_isLoaded)
                    this.InitNetworkNode();
                else
                {
                    if (this.WorldRect.IsEmpty)
                        this.RearrangeElements(true);
                    else
                    {                    
                        // Visuals from the old template are released, with sizes reset because the
                        // new template may measure nodes differently.
                        this.Derender(true);
                        this.ArrangeElements(false, false);
                    }
                }
            }
        }

        /// <summary>
        /// Handle key down.
        /// </summary>
        /// <param name="e">key event arguments.</param>
        protected override void OnKeyDown(KeyEventArgs e)
        {
            base.OnKeyDown(e);

            // if client code handled key down event
            if (e.Handled)
                return;

            NetworkNodeNode node = this.ActiveNode;

            if (node != null)
            {
                // The active node gets first chance at keys; arrow panning only happens if it
                // leaves the event unhandled.
                e.Handled = node.HandleKeyDown(e);
            }

            // if node handled key down event
            if (e.Handled)
                return;

            // handle network navigation
            Key k = e.Key;
            // Arrow directions are mirrored in right-to-left layouts so Right always pans toward
            // the visual right.
            if (this.FlowDirection == FlowDirection.RightToLeft)
            {
                if (k == Key.Right)
                    k = Key.Left;
                else if (k == Key.Left)
                    k = Key.Right;
            }

            // Pan step is 10 screen units in world space; at zoom 2 each press moves the window 5
            // units.
            double moveSpeed = 10 / this.ZoomLevel;
            switch (k)
            {
                case Key.Right:
                    if (this.NavigationSettings.AllowPan)
                    {
                        this.WindowRect = new Rect(this.WindowRect.Left + moveSpeed, this.WindowRect.Top, this.WindowRect.Width, this.WindowRect.Height);
                        e.Handled = true;
                    }
                    break;
                case Key.Left:
                    if (this.NavigationSettings.AllowPan)
                    {
                        this.WindowRect = new Rect(this.WindowRect.Left - moveSpeed, this.WindowRect.Top, this.WindowRect.Width, this.WindowRect.Height);
                        e.Handled = true;
                    }
                    break;
                case Key.Up:
                    if (this.NavigationSettings.AllowPan)
                    {
                        this.WindowRect = new Rect(this.WindowRect.Left, this.WindowRect.Top - moveSpeed, this.WindowRect.Width, this.WindowRect.Height);
                        e.Handled = true;
                    }
                    break;
                case Key.Down:
                    if (this.NavigationSettings.AllowPan)
                    {
                        this.WindowRect = new Rect(this.WindowRect.Left, this.WindowRect.Top + moveSpeed, this.WindowRect.Width, this.WindowRect.Height);
                        e.Handled = true;
                    }
                    break;
            }
        }

        public IEnumerable<NetworkNodeNode> Search<T>(Predicate<T> predicate)
        {
            // The cast throws InvalidCastException if any node's data is not a T; the query is
            // lazy, so this happens while enumerating.
            return from node in this.Nodes
                   where predicate.Invoke((T)node.Data)
                   select node;
        }

        public void UpdateNodeArrangement()
        {
            // The flag is set only for this call, so only explicit rearrangements request the
            // random layout.
            IsLayoutRandom = true;
            this.RearrangeElements(true);
            IsLayoutRandom = false;
        }

        public void ZoomSelectedNodes()
        {
            ZoomNodes(this.SelectedNodes);
        }

        public void ZoomNodes(IEnumerable<NetworkNodeNode> nodes)
        {
            Rect r = Rect.Empty;

            foreach (NetworkNodeNode node in nodes)
            {
                // Nodes outside the layout or no longer in this control are skipped; if none
                // remain the window is left unchanged.
                if (node.IsIncludedInLayout && _nodes.Contains(node))
                {
                    r.Union(new Rect(node.X, node.Y, node.Size.Width, node.Size.Height));
                }
            }

            if (!r.IsEmpty)
            {
                // Adds a 10 unit margin on each side so selected nodes do not touch the window
                // edge; a 100 by 50 union becomes 120 by 70 before adjustment.
                r.Inflate(10, 10);
                r = this.Adjust(r, AdjustmentPriority.ScaleTranslate);
                this.WindowRect = r;
            }
        }

        #endregion // Public Methods

        #region Internal Methods

        /// <summary>
        /// All three rects must be non-empty; ArrangeElements relies on this to skip rendering
        /// before the first layout or with no nodes.
        /// </summary>
        internal bool IsLayoutPossible()
        {
            if (!this.ViewportRect.IsEmpty && !this.WindowRect.IsEmpty && !this.WorldRect.IsEmpty)
                return true;

            return false;
        }

        internal NetworkNodeNode GetNode(object nodeData)
        {
            NetworkNodeNode node;
            // Returns null for data that has no node instead of throwing.
            if (!_objectToNodeMap.TryGetValue(nodeData, out node))
                node = null;
            return node;
        }

        internal void AddSettingsToVisualTree()
        {
            if (this.NodesPanel == null)
                return;

            this.NodesPanel.AddSettingsToVisualTree();
        }

        internal void RemoveSettingsFromVisualTree()
        {
            if (this.NodesPanel == null)
                return;

            this.NodesPanel.RemoveSettingsFromVisualTree();
        }

        internal void UpdateSettingsInVisualTree()
        {
            this.RemoveSettingsFromVisualTree();
            this.AddSettingsToVisualTree();
        }

        internal void AddOrphanConnection(NetworkNodeConnection connection, object targetNodeData)
        {
            // The connection keeps its object but loses its target until a node with matching data
            // is inserted.
            connection.Target = null;
            this.OrphanConnections.Add(new Tuple<NetworkNodeConnection, object>(connection, targetNodeData));
        }

        /// <summary>
        /// Removes only the first entry for the connection; a connection added twice leaves one
        /// entry behind.
        /// </summary>
        internal void RemoveOrphanConnection(NetworkNodeConnection connection)
        {
            var connections = this.OrphanConnections;

            for (int i = 0; i < connections.Count; i++)
            {
                if (connections[i].Item1 == connection)
                {
                    connections.RemoveAt(i);

                    break;
                }
            }
        }

        internal void SetOrphanConnectionsTargetNode(NetworkNodeNode targetNode)
        {
            if (_orphanConnections == null)
                return;

            var connections = this.OrphanConnections;

            for (int i = connections.Count - 1; i >= 0; i--)
            {
                var connectionTuple = connections[i];

                // Matching uses Equals on the stored data, so a new item equal to a removed one
                // takes over its connections. The loop runs backward so RemoveAt does not skip
                // entries.
                if (connectionTuple.Item2.Equals(targetNode.Data))
                {
                    connectionTuple.Item1.Target = targetNode;
                    targetNode.InConnections.Add(connectionTuple.Item1);
                    connections.RemoveAt(i);
                }
            }
        }

        internal void AddSettingToVisualTree(NetworkNodeNodeLayout nodeLayout)
        {
            if (this.NodesPanel == null)
                return;

            this.NodesPanel.AddSettingToVisualTree(nodeLayout);
        }

        internal void RemoveSettingFromVisualTree(NetworkNodeNodeLayout nodeLayout)
        {
            if (this.NodesPanel == null)
                return;

            this.NodesPanel.RemoveSettingFromVisualTree(nodeLayout);
        }

        protected internal void UnselectNode(NetworkNodeNode node)
        {
            if (this.SelectedNodes.Contains(node))
                this.SelectedNodes.Remove(node);
        }

        internal void UnselectNodeSilently(NetworkNodeNode node)
        {
            if (this.SelectedNodes.Contains(node))
            {
                int index = this.SelectedNodes.IndexOf(node);
                this.SelectedNodes.InternalRemoveItemSilently(index);
            }
        }

        protected internal void SelectNode(NetworkNodeNode node, NetworkNodeInvokeAction action)
        {
            if (node == null)
                return;

            // Make a copy of the collection before making the changes
            SelectedNetworkNodesCollection originalSelectedNodes = new SelectedNetworkNodesCollection(this);
            NetworkNodeSelectionType selectionType = this.SelectionType;

            originalSelectedNodes.InternalAddRangeSilently(this.SelectedNodes);

            // Mouse-move selection behaves like a shift-extend, so dragging adds nodes instead of
            // replacing the selection.
            bool isShiftPressed = ((System.Windows.Input.Keyboard.Modifiers & ModifierKeys.Shift) == ModifierKeys.Shift) ||
                action == NetworkNodeInvokeAction.MouseMove;
            bool isControlPressed = (System.Windows.Input.Keyboard.Modifiers & ModifierKeys.Control) == ModifierKeys.Control;

            // Code-driven selection still works when user selection is disabled, treated as single
            // selection.
            if (selectionType == NetworkNodeSelectionType.None && action == NetworkNodeInvokeAction.Code)
            {
                selectionType = NetworkNodeSelectionType.Single;
            }

            if (selectionType != NetworkNodeSelectionType.None)
            {
                var selectedNodes = this.SelectedNodes;

                if (selectionType == NetworkNodeSelectionType.Single)
                {
                    NetworkNodeNode item = null;
                    if (this.SelectedNodes.Count > 0)
                        item = this.SelectedNodes[0];

                    // In single mode, ctrl-clicking the node already selected clears the
                    // selection, giving a toggle.
                    if (item == node && isControlPressed)
                    {
                        selectedNodes.InternalResetItemsSilently();
                    }
                    else
                    {
                        selectedNodes.InternalResetItemsSilently();
                        selectedNodes.SelectItem(node, false);
                    }
                }
                else if (selectionType == NetworkNodeSelectionType.Multiple)
                {
                    if (isShiftPressed)
                        selectedNodes.SelectItem(node, true);
                    else if (isControlPressed)
                    {
                        // In multiple mode ctrl toggles only for clicks; ctrl with any other
                        // action leaves the selection unchanged.
                        if (action == NetworkNodeInvokeAction.Click)
                        {
                            if (selectedNodes.Contains(node))
                            {
                                int index = selectedNodes.IndexOf(node);
                                selectedNodes.InternalRemoveItemSilently(index);
                            }
                            else
                            {
                                selectedNodes.SelectItem(node, false);
                            }
                        }
                    }
                    else
                    {
                        selectedNodes.InternalResetItemsSilently();
                        selectedNodes.SelectItem(node, false);
                    }
                }
                else
                {
                    // The remaining selection type also pulls in connected nodes on selection and
                    // removes them recursively on deselection; a plain click on a selected node
                    // deselects it and its selected neighbours.
                    if (isShiftPressed)
                    {
                        if (!selectedNodes.Contains(node))
                        {
                            selectedNodes.SelectItem(node, false);
                            this.SelectNodeExtend(node);
                        }
                    }
                    else if (isControlPressed)
                    {
                        if (selectedNodes.Contains(node))
                        {
                            int index = selectedNodes.IndexOf(node);
                            selectedNodes.InternalRemoveItemSilently(index);
                        }
                        else
                        {
                            selectedNodes.SelectItem(node, false);
                            this.SelectNodeExtend(node);
                        }
                    }
                    else if (selectedNodes.Contains(node))
                    {
                        int index = selectedNodes.IndexOf(node);
                        selectedNodes.InternalRemoveItemSilently(index);

                        this.UnselectNodeExtend(node);
                    }
                    else
                    {
                        selectedNodes.InternalResetItemsSilently();
                        selectedNodes.SelectItem(node, false);
                        this.SelectNodeExtend(node);
                    }
                }

                // The event is raised once for every selection change, even if the change left the
                // selection as it was.
                this.OnSelectedNodesCollectionChanged(originalSelectedNodes, this.SelectedNodes);
            }
        }

        #endregion // Internal Methods

        #region Private Methods

        #region Event handlers

        /// <summary>
        /// Handle network loaded.
        /// In case network is not initialized, initialize it.
        /// </summary>
        /// <param name="sender">sender as object.</param>
        /// <param name="e">event arguments.</param>
        private void NetworkNode_Loaded(object sender, EventArgs e)
        {
            _isLoaded = true;
            if (!_isInitialized)
                this.InitNetworkNode();
        }

        #endregion

        #region Fast items source event handlers

        private void CreateNode(object nodeData, int index)
        {
            NetworkNodeNodeLayout nodeLayout = this.NodeLayoutManager.GetNodeLayout(nodeData);
            NetworkNodeNode node = new NetworkNodeNode()
            {
                Data = nodeData,
                NetworkNode = this,
                NodeLayout = nodeLayout
            };
            // The indexer overwrites, so a duplicate data item replaces the earlier map entry
            // while both nodes stay in _nodes.
            _objectToNodeMap[nodeData] = node;

            _nodes.Insert(index, node);
        }

        /// <summary>
        /// Adds directly connected nodes to the selection; unlike the unselect walk this goes one
        /// level deep.
        /// </summary>
        private void SelectNodeExtend(NetworkNodeNode node)
        {
            foreach (var connectedNode in node.ConnectedNodes)
            {
                if (!connectedNode.IsSelected)
                {
                    this.SelectedNodes.SelectItem(connectedNode, false);
                }
            }
        }

        /// <summary>
        /// Recursively deselects every selected node reachable through connections. Only selected
        /// nodes are followed, which ends the recursion on cycles, since each node is removed
        /// before recursing.
        /// </summary>
        private void UnselectNodeExtend(NetworkNodeNode node)
        {
            foreach (var connectedNode in node.ConnectedNodes)
            {
                if (this.SelectedNodes.Contains(connectedNode))
                {
                    int index = this.SelectedNodes.IndexOf(connectedNode);
                    this.SelectedNodes.InternalRemoveItemSilently(index);

                    this.UnselectNodeExtend(connectedNode);
                }
            }
        }

        private void NodesFastItemsSource_Event(object sender, FastItemsSourceEventArgs e)
        {
            FastItemsSource fis = (FastItemsSource)sender;
            bool shouldRearrange = true;

            // IsUpdatingGraph stays set for the whole batch so dependent code can tell
            // source-driven changes from user edits.
            this.IsUpdatingGraph = true;

            switch (e.Action)
            {
                case FastItemsSourceEventAction.Insert:
                    this.InsertNodes(fis, e.Position, e.Count);
                    shouldRearrange = e.Count > 0;
                    break;
                case FastItemsSourceEventAction.Remove:
                    // Regular removals keep orphan connections, unlike a reset or uninitialise, so
                    // a later re-insert of equal data can reconnect.
                    this.RemoveNodes(e.Position, e.Count, false);
                    shouldRearrange = e.Count > 0;
                    break;
                case FastItemsSourceEventAction.Change:
                    // Property changes rearrange only when a change affects the layout;
                    // tooltip-only changes refresh in place.
                    shouldRearrange = this.UpdateNodes(fis, e.Position, e.Count, e.PropertyName);
                    break;
                // Replace is handled as remove followed by insert at the same position with the
                // same count.
                case FastItemsSourceEventAction.Replace:
                    this.RemoveNodes(e.Position, e.Count, false);
                    this.InsertNodes(fis, e.Position, e.Count);
                    shouldRearrange = e.Count > 0;
                    break;
                case FastItemsSourceEventAction.Reset:
                    // The count is captured before the removal; a reset rearranges if there were
                    // nodes or new items arrive. A reset clears nodes and then creates nodes for
                    // all current items.
                    shouldRearrange = _nodes.Count > 0 || e.Count > 0;
                    this.RemoveNodes(0, _nodes.Count, true);
                    this.InsertNodes(fis, 0, fis.Count);
                    break;
            }

            if (shouldRearrange)
            {
                // Any structural change forces a full graph layout, not an incremental one.
                this.LayoutUpdateTrigger = LayoutUpdateTriggerType.GraphStructureChanged;
                this.RearrangeElements(true);
            }

            this.IsUpdatingGraph = false;
        }

        /// <summary>
        /// Maps a single item property change to the matching node refresh. Returns true when
        /// content size or connections may have changed and a rearrangement is needed. A change to
        /// an unrelated property does nothing.
        /// </summary>
        private bool UpdateNodes(FastItemsSource fis, int position, int count, string propertyName)
        {
            bool shouldRerender = false;

            for (int i = 0; i < count; i++)
            {
                NetworkNodeNode node = _nodes[position + i];

                if (node.NodeLayout != null)
                {
                    if (propertyName == node.NodeLayout.DisplayMemberPath)
                    {
                        // Content is rebuilt only for nodes that have a control; nodes without one
                        // pick up the new value when their control is created.
                        if (node.Control != null)
                        {
                            node.InitializeContent();

                            shouldRerender = true;
                        }
                    }
                    else if (propertyName == node.NodeLayout.ToolTipMemberPath)
                    {
                        if (node.Control != null)
                        {
                            node.InitializeToolTip();
                        }
                    }
                    else if (propertyName == node.NodeLayout.ConnectionsMemberPath)
                    {
                        // Connections are rebuilt even without a control because they drive the
                        // layout itself.
                        node.UpdateConnectionsItemsSource();
                        shouldRerender = true;
                    }
                }
            }

            return shouldRerender;
        }

        /// <summary>
        /// Two passes are needed: all new nodes must exist in the map before any connection source
        /// is resolved, or connections between nodes inserted together would fail to find their
        /// targets.
        /// </summary>
        private void InsertNodes(FastItemsSource fis, int position, int count)
        {
            for (int i = 0; i < count; i++)
            {
                object obj = fis[position + i];

                this.CreateNode(obj, position + i);
            }

            for (int i = 0; i < count; i++)
            {
                NetworkNodeNode newNode = _nodes[position + i];
                newNode.SetConnectionsItemsSource();
                // Connections left over from a removed node whose data equals this new node's data
                // now attach to it.
                this.SetOrphanConnectionsTargetNode(newNode);
            }
        }

        /// <summary>
        /// Removes count nodes starting at position. The index stays fixed because each removal
        /// shifts the next node into that slot. Selection changes are collected silently and
        /// reported once at the end.
        /// </summary>
        private void RemoveNodes(int position, int count, bool isUnitializingNetworkNode)
        {
            if (count <= 0)
                return;

            // A silent copy of the selection is taken before changes so the single change event
            // carries both the old and new state.
            SelectedNetworkNodesCollection oldSelectedNodes = new SelectedNetworkNodesCollection(this);
            oldSelectedNodes.InternalAddRangeSilently(this.SelectedNodes);

            for (int i = 0; i < count; i++)
            {
                NetworkNodeNode node = _nodes[position];

                // store orphan connections created because of node deletion
                if (!isUnitializingNetworkNode &&
                    node.IncomingDegree > 0 && node.LoopDegree != node.IncomingDegree)
                {
                    foreach (NetworkNodeConnection connection in node.IncomingConnections)
                    {
                        if (connection.Source != connection.Target)
                        {
                            // The key stored is the removed node's data, taken before the
                            // connection target is cleared. SetOrphanConnectionsTargetNode matches
                            // on it with Equals.
                            this.AddOrphanConnection(connection, connection.Target.Data);
                        }
                    }
                }

                node.UnsetConnectionsItemsSource();

                if (this.NodesPanel != null)
                {
                    this.NodesPanel.Derender(node);
                }

                // Collapsed nodes are tracked in a separate list; a removed collapsed node must
                // leave it or it would keep an unrooted entry.
                if (!node.IsExpanded)
                {
                    this.CollapsedNodes.Remove(node);
                }

                this.UnselectNodeSilently(node);

                // The map entry is removed by data, so two source items that compare equal share
                // one map key; removing either drops the entry for both.
                _objectToNodeMap.Remove(node.Data);
                _nodes.RemoveAt(position);
            }

            // Raised even when no removed node was selected, with old and new collections holding
            // the same items.
            this.OnSelectedNodesCollectionChanged(oldSelectedNodes, this.SelectedNodes);
        }

        #endregion

        /// <summary>
        /// Derender the <see cref="XamNetworkNode"/> from the current <see cref="SurfaceViewer"/> window
        /// and optionally reset the <see cref="NetworkNodeNode"/> sizes to apply predefined sizes.
        /// </summary>
        /// <param name="resetNodesSizes">True for reset the size to predetermined sizes.</param>
        private void Derender(bool resetNodesSizes)
        {
            if (_isRendered)
            {
                foreach (var node in _nodes)
                {
                    this.NodesPanel.Derender(node);

                    if (resetNodesSizes)
                        node.IsSizeComputed = false;
                }

                this.NodesPanel.DerenderConnections();
                _isRendered = false;
            }
        }

        internal void InitNetworkNode()
        {
            // Initialisation waits until the template panel exists or the control has loaded; the
            // Loaded handler and OnApplyTemplate call this again later.
            if (this.NodesPanel == null && !_isLoaded)
                return;

            // Existing nodes, connections and the world are torn down first so that switching
            // ItemsSource or layouts never mixes old and new nodes.
            this.UninitializeNetworkNode();

            // Assigning the source makes FastItemsSource raise its own events, which build the
            // nodes through NodesFastItemsSource_Event.
            this.NodeFastItemsSource.ItemsSource = this.ItemsSource;

            _isInitialized = true;
        }

        private void UninitializeNetworkNode()
        {
            // Passing true skips recording orphan connections, since every node is going away and
            // none of their targets will return.
            this.RemoveNodes(0, _nodes.Count, true);

            if (this.NodesPanel != null)
                this.NodesPanel.DerenderConnections();

            // base.WorldRect is assigned directly so that no overrides or world-change handling in
            // this class run while the network is emptied.
            base.WorldRect = Rect.Empty;

            // The source is detached after the nodes are removed, because RemoveNodes still reads
            // the current _nodes list by index.
            this.NodeFastItemsSource.ItemsSource = null;

            _isInitialized = false;
        }

        internal void UpdateConnectionsItemsSource()
        {
            foreach (NetworkNodeNode node in _nodes)
                node.UpdateConnectionsItemsSource();

            this.LayoutUpdateTrigger = LayoutUpdateTriggerType.GraphStructureChanged;
            this.RearrangeElements(true);
        }

        internal void UpdateNodesLayouts()
        {
            foreach (NetworkNodeNode node in _nodes)
            {
                NetworkNodeNodeLayout newNodeLayout = this.NodeLayoutManager.GetNodeLayout(node.Data);

                if (newNodeLayout != node.NodeLayout)
                {
                    node.NodeLayout = newNodeLayout;
                    node.UpdateConnectionsItemsSource();
                }
            }

            this.LayoutUpdateTrigger = LayoutUpdateTriggerType.GraphStructureChanged;
            this.RearrangeElements(true);
        }

        internal void UpdateConnectionsTarget()
        {
            for (int i = 0; i < _nodes.Count; i++)
            {
                NetworkNodeNode node = _nodes[i];
                node.UpdateConnectionsTarget();
            }

            this.LayoutUpdateTrigger = LayoutUpdateTriggerType.GraphStructureChanged;
            this.RearrangeElements(true);
        }

        /// <summary>
        /// Rearrange the elements by placing, sizing and arranging <see cref="NetworkNodeNodeControl"/>s
        /// applying the <see cref="Layout"/>'s algorithm and derender connections.
        /// </summary>
        /// <param name="resetNodesSizes">True if the rearrangement should reset the sizes of the nodes to predefined sizes, false to avoid it.</param>
        /// <param name="scaleToFit">True to scale to fit</param>
        internal void RearrangeElements(bool resetNodesSizes, bool scaleToFit = true)
        {
            // Without a template panel or viewport there is nothing to lay out into; the call
            // returns and a later template or viewport change triggers the layout again.
            if (this.NodesPanel == null || this.ViewportRect.IsEmpty)
                return;

            // derender
            this.Derender(resetNodesSizes);

            // rearrange
            Rect newWorldRect = _layout.Apply();

            if (!newWorldRect.IsEmpty)
            {
                this.WorldRect = newWorldRect;

                if (scaleToFit)
                    this.ScaleToFit();

                // ScaleToFit may already have caused a render through the window change; an
                // immediate render is forced here only if none happened.
                if (!_isRendered)
                    this.ArrangeElements(true, false);
            }
            else
            {
                this.WorldRect = Rect.Empty;
            }
        }

        internal void ArrangeElements(bool immediate, bool refreshThumbnail)
        {
            // Rendering needs a template panel and non-empty viewport, window and world
            // rectangles; before all four exist the call is ignored, not queued.
            if (this.NodesPanel == null || !IsLayoutPossible())
                return;

            // A non-immediate call never renders directly; it queues an immediate call on the
            // dispatcher, so callers on a property-changed path do not render once per change.
            if (!immediate)
            {
                if (!_refreshPending)
                {
                    _refreshPending = true;
                    // Deferral coalesces bursts of change notifications into a single render: only
                    // the first request schedules a dispatcher call and later requests are
                    // absorbed until that call clears the flag.
                    this.Dispatcher.BeginInvoke(new Action<bool, bool>(this.ArrangeElements), true, refreshThumbnail);

                }
            }
            else
            {
                // The flag is cleared before rendering so that a change raised during rendering
                // can schedule a further pass instead of being dropped.
                _refreshPending = false;
                // IsRendering is raised around the panel render so code reacting to render side
                // effects can tell a render in progress from a user change.
                this.IsRendering = true;
                this.NodesPanel.Render();

                if (refreshThumbnail)
                    this.RenderPreview();

                this.IsRendering = false;
                _isRendered = true;
            }
        }

        /// <summary>
        /// Re-runs the layout without scaling to fit, then restores the old window position so the
        /// user's view does not jump after a rearrangement. Does nothing while the window is empty.
        /// </summary>
        internal void RearrangeElementsAndSaveOrigin()
        {
            if (this.WindowRect.IsEmpty)
                return;

            Rect oldWindowRect = this.WindowRect;
            double oldZoom = this.ZoomLevel;

            this.RearrangeElements(true, false);

            Rect windowRect = this.WindowRect;
            // Positive differences mean the new layout's window started further left or up than
            // before; the correction below moves the window back so the view stays anchored on the
            // same content.
            double diffX = oldWindowRect.X - windowRect.X;
            double diffY = oldWindowRect.Y - windowRect.Y;

            // The shift is divided by the previous zoom so that a world-space difference is
            // converted back into window units; at zoom 2, a 40 unit move of the window origin
            // becomes a 20 unit correction.
            windowRect.X -= diffX / oldZoom;
            windowRect.Y -= diffY / oldZoom;

            // WindowRect's setter is expected to skip work when the new rect equals the old one;
            // setting this flag first forces the assignment through so the shifted origin is
            // applied even when the rectangles compare equal.
            _refreshPending = true; // force WindowRect set even though equal
            this.WindowRect = windowRect;

            this.ArrangeElements(true, false);
        }

        /// <summary>
        /// Places a single moved or activated node, extending or shifting the world as needed, then
        /// schedules a deferred render.
        /// </summary>
        internal void ArrangeElement(NetworkNodeNode node)
        {
            // Nodes outside the layout have no meaningful location and must not stretch the world.
            if (!node.IsIncludedInLayout)
                return;

            Rect worldRect = this.WorldRect;
            bool refreshThumbnail = false;

            double left = 0, top = 0;

            Point nodeLocation = node.Location;

            if (nodeLocation.X < 0)
                left = nodeLocation.X;

            if (nodeLocation.Y < 0)
                top = nodeLocation.Y;

            // A node placed above or left of the origin shifts every node by the opposite amount
            // and grows the world by the same distance, so all coordinates stay non-negative.
            // Example: a node at (-30, 5) moves all nodes 30 right and widens the world by 30.
            if (left < 0 || top < 0)
            {
                Layout.ShiftNodes(this.Nodes, -left, -top);

                worldRect.Width += -left;
                worldRect.Height += -top;

                this.WorldRect = worldRect;
            }
            else
            {
                Rect nodeRect = new Rect(nodeLocation, node.Size);

                // only rearrange elements when newly bounded rect's location
                // exceeds current world window (because it needs rearrangement for that).
                if (!worldRect.Contains(nodeRect))
                {
                    worldRect.Union(nodeRect);

                    this.WorldRect = worldRect;
                }
                else
                {
                    // because of node movement, refresh world rect.
                    refreshThumbnail = true;
                }
            }

            this.ArrangeElements(false, refreshThumbnail);
        }

        /// <summary>
        /// Update nodes tooltips for any changes.
        /// </summary>
        internal void UpdateNodesTooltips()
        {
            if (_nodes == null)
                return;

            foreach (var node in _nodes)
            {
                if (node.Control != null)
                {
                    node.InitializeToolTip();
                }
            }
        }

        internal void UpdateConnectionsWeights()
        {
            foreach (var node in _nodes)
            {
                node.UpdateConnectionsWeight();
            }
        }

        #endregion // Private Methods

        /// <summary>
        /// Registers prefix and assembly in order to load resources.
        /// </summary>
        /// <param name="name">Related prefix.</param>
        /// <param name="assembly">Related assembly.</param>
        public static void RegisterResources(string name, System.Reflection.Assembly assembly)
        {
            SR.AddResource(name, assembly);
        }

        /// <summary>
        /// Unregisters prefix and related assembly to free resources.
        /// </summary>
        /// <param name="name">Prefix related to assembly to be unloaded.</param>
        public static void UnregisterResources(string name)
        {
            SR.RemoveResource(name);
        }

        #endregion // Methods
    }

    #endregion // XamNetworkNode
}
