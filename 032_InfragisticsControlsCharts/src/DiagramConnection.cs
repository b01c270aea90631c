/*
 * Draws and maintains one diagram connection, a line between two nodes or two free points, as a
 * templated control placed on a canvas. Changes to the node, key, position, cap and type
 * properties flow into one refresh chain: the start or end point is snapped to the node's
 * connection point, right-angle middle points are rebuilt, the bounds and content position are
 * recomputed, and the caps and the polyline are rewritten. World coordinates are kept in the
 * StartPosition, EndPosition and middle point values, while the rendered polyline and cap geometry
 * are stored relative to Bounds. Undo entries are added only for changes judged manual, using the
 * Is*Moved and disconnecting flags. Line-jump intersections with other connections are recorded
 * per connection and cleared before each rebuild.
 */
using Infragistics.AutomationPeers;
using Infragistics.Controls.Charts.DraggingControllers;
using Infragistics.Controls.Charts.Primitives;
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Linq;
using System.Windows;
using System.Windows.Automation.Peers;
using System.Windows.Controls;
using System.Windows.Input;
using System.Windows.Media;
using System.Windows.Shapes;

namespace Infragistics.Controls.Charts
{
    /// <summary>
    /// The template must supply UnderlayPath and ShapePath, because OnApplyTemplate assigns their
    /// Data without a null check. ConnectionCanvas is needed once a cap style is set, because cap
    /// presenters are added to it. OnApplyTemplate also looks up RootContentPanel, ContentPanel,
    /// ContentPresenter and EditPanel by name.
    /// </summary>
    [StyleTypedPropertyAttribute(Property = StartCapStylePropertyName, StyleTargetType = typeof(DiagramConnectionCapPresenter))]
    [StyleTypedPropertyAttribute(Property = EndCapStylePropertyName, StyleTargetType = typeof(DiagramConnectionCapPresenter))]
    [TemplatePart(Name = "ShapePanel", Type = typeof(Grid))]
    [TemplatePart(Name = "ConnectionCanvas", Type = typeof(Canvas))]
    [TemplatePart(Name = "UnderlayPath", Type = typeof(Path))]
    [TemplatePart(Name = "ShapePath", Type = typeof(Path))]
    public class DiagramConnection : DiagramItem
    {
        #region Constructor

        /// <summary>
        /// Initializes a new instance of the <see cref="DiagramConnection"/> class.
        /// </summary>
        public DiagramConnection()
        {
            // Lets WPF pick the theme style keyed on this type, which provides the template parts
            // listed above.
            this.DefaultStyleKey = typeof(DiagramConnection);
            // The start figure is built once and reused across template changes; OnApplyTemplate
            // adds this same figure to each new PathGeometry.
            this._startPathFigure = IntersectionHelper.GeneratePath();
            this._startPolyLineSegment = IntersectionHelper.GeneratePolyLine();
            this._startPathFigure.Segments.Add(this._startPolyLineSegment);
            // The polyline always keeps at least one point, and its last point stands for the end
            // of the line. UpdateEndPoint overwrites that last slot, and both middle-point writers
            // insert before it. The NaN point holds the slot until a real end position exists.
            this._startPolyLineSegment.Points.Add(new Point(double.NaN, double.NaN));
            this.ContentPosition = new Point();
            // The first Loaded triggers a diagram-wide path refresh, which lets line jumps be
            // computed once the connection is actually in the visual tree.
            this.Loaded += this.DiagramConnection_Loaded;
        }

        #endregion

        #region Properties (Dependency)

        #region StartNode

        /// <summary>
        /// Identifies the <see cref="StartNode"/> dependency property.
        /// </summary>
        public static readonly DependencyProperty StartNodeProperty = DependencyProperty.Register("StartNode", typeof(DiagramNode), typeof(DiagramConnection), new PropertyMetadata(OnStartNodeChanged));

        /// <summary>
        /// Gets or sets the item that is starting point for the connection.
        /// </summary>
        /// <remarks>
        /// You can use this property to get or set the starting item of the <see cref="DiagramConnection"/> .
        /// Use the <see cref="EndNode"/> property to get or set the ending item.
        /// </remarks>
        public DiagramNode StartNode
        {
            get { return (DiagramNode)this.GetValue(StartNodeProperty); }
            set { this.SetValue(StartNodeProperty, value); }
        }

        /// <summary>
        /// The instance handler runs first, so node lists, StartPosition and the key are already
        /// updated before any undo entry is made. An entry is added only when the connection
        /// belongs to a diagram and a previous node existed, so attaching the very first node is
        /// not undoable. Connections whose Origin is Children or ChildKeys never add entries here.
        /// </summary>
        private static void OnStartNodeChanged(DependencyObject d, DependencyPropertyChangedEventArgs e)
        {
            DiagramConnection node = ((DiagramConnection)d);
            node.OnStartNodeChanged((DiagramNode)e.OldValue, (DiagramNode)e.NewValue);
            if (node.Diagram != null && e.OldValue != null 
                && node.Origin != ConnectionOrigin.Children
                && node.Origin != ConnectionOrigin.ChildKeys)
                node.Diagram.AddUndoPropertyChange(d, e);
        }

        /// <summary>
        /// Called when the <see cref="StartNode"/> property changes.
        /// </summary>
        protected virtual void OnStartNodeChanged(DiagramNode oldNode, DiagramNode newNode)
        {
            // The previous node stops listing this connection as outgoing. The disconnecting flag
            // stays set until the next StartPosition change reaches the static handler, where it
            // suppresses that change's undo entry and is then cleared.
            if (oldNode != null)
            {
                oldNode.RemoveOutgoingConnection(this);
                this._isStartNodeDisconnecting = true;
            }

            if (newNode != null)
            {
                // The new node lists this connection first, then StartPosition is snapped to the
                // node's connection point. Last, StartNodeKey is copied from the node; because the
                // key then matches the node's key, SynchronizeStartNodeKey returns early instead
                // of re-registering.
                newNode.AddOutgoingConnection(this);
                this.UpdateStartPoint();
                this.StartNodeKey = newNode.Key;
            }
            else
            {
                // With no node, the key is cleared and the geometry is rebuilt from the unchanged
                // StartPosition, so the line stays where it was but is no longer anchored.
                this.StartNodeKey = null;
                this.StartPositionUpdated();
            }

            // For connections generated from a ConnectionSourceDefinition, the new start node's
            // Content is written back to the bound data item by reflection. Content must be
            // non-null and must have a writable property named by StartNodeMemberPath, or the
            // reflection call throws. A null node writes null.
            ConnectionSourceDefinition definition = this.ConnectionDefinition as ConnectionSourceDefinition;
            
            if (definition != null)
            {
                if (!string.IsNullOrEmpty(definition.StartNodeMemberPath))
                {
                    object obj = this.Content; // set the MemberPath'ed property of the <ConnectionObject>
                    string prop = ((ConnectionSourceDefinition)this.ConnectionDefinition).StartNodeMemberPath;
                    object value = (this.StartNode != null ? this.StartNode.Content : null);
                    obj.GetType().GetProperty(prop).SetValue(obj, value, null);
                }          
            }
        }

        #endregion

        #region EndNode

        /// <summary>
        /// Identifies the <see cref="EndNode"/> dependency property.
        /// </summary>
        public static readonly DependencyProperty EndNodeProperty = DependencyProperty.Register("EndNode", typeof(DiagramNode), typeof(DiagramConnection), new PropertyMetadata(OnEndNodeChanged));

        /// <summary>
        /// Gets or sets the item that is the ending point for the connection.
        /// </summary>
        /// <remarks>
        /// You can use this property to get or set the ending item of the <see cref="DiagramConnection"/> .
        /// Use the <see cref="StartNode"/> property to get or set the starting item.
        /// </remarks>
        public DiagramNode EndNode
        {
            get { return (DiagramNode)this.GetValue(EndNodeProperty); }
            set { this.SetValue(EndNodeProperty, value); }
        }

        /// <summary>
        /// This mirrors the start-node handler. The instance handler updates the incoming lists,
        /// EndPosition and the key first. An undo entry is then added only if there was an old node
        /// and the Origin is not hierarchical.
        /// </summary>
        private static void OnEndNodeChanged(DependencyObject d, DependencyPropertyChangedEventArgs e)
        {
            DiagramConnection node = ((DiagramConnection)d);
            node.OnEndNodeChanged((DiagramNode)e.OldValue, (DiagramNode)e.NewValue);
            if(node.Diagram != null && e.OldValue != null
                && node.Origin != ConnectionOrigin.Children
                && node.Origin != ConnectionOrigin.ChildKeys)
                node.Diagram.AddUndoPropertyChange(d, e);
        }

        /// <summary>
        /// Called when the <see cref="EndNode"/> property changes.
        /// </summary>
        protected virtual void OnEndNodeChanged(DiagramNode oldNode, DiagramNode newNode)
        {
            // The old node drops this connection from its incoming list, and the end disconnecting
            // flag is set. The next EndPosition change consumes the flag so that change is not
            // recorded as a manual move.
            if (oldNode != null)
            {
                oldNode.RemoveIncomingConnection(this);
                this._isEndNodeDisconnecting = true;
            }

            if (newNode != null)
            {
                // Registration comes before UpdateEndPoint, so the node can count this connection
                // when it picks the connection point. EndNodeKey is set last, to the node's own
                // key.
                newNode.AddIncomingConnection(this);
                this.UpdateEndPoint();
                this.EndNodeKey = newNode.Key;
            }
            else
            {
                // Detaching keeps the current EndPosition and only refreshes the geometry around
                // it.
                this.EndNodeKey = null;
                this.EndPositionUpdated();
            }

            // Writes the end node's Content into the data item property named by
            // EndNodeMemberPath. As with the start side, Content must be non-null and the property
            // must exist and be writable.
            ConnectionSourceDefinition definition = this.ConnectionDefinition as ConnectionSourceDefinition;

            if (definition != null)
            {
                if (!string.IsNullOrEmpty(definition.EndNodeMemberPath))
                {
                    object obj = this.Content; // set the MemberPath'ed property of the <ConnectionObject>
                    string prop = ((ConnectionSourceDefinition)this.ConnectionDefinition).EndNodeMemberPath;
                    object value = (this.EndNode != null ? this.EndNode.Content : null);
                    obj.GetType().GetProperty(prop).SetValue(obj, value, null);
                }          
            }
        }

        #endregion

        #region EndNodeKey

        /// <summary>
        /// Identifies the <see cref="EndNodeKey"/> dependency property.
        /// </summary>
        public static readonly DependencyProperty EndNodeKeyProperty = DependencyProperty.Register("EndNodeKey", typeof(object), typeof(DiagramConnection), new PropertyMetadata(OnEndNodeKeyChanged));

        /// <summary>
        /// Gets or sets the ending key of the <see cref="DiagramConnection"/>.
        /// </summary>
        /// <remarks>
        /// Set a key to create a connection with a known <see cref="EndNode"/> .
        /// </remarks>
        [TypeConverter(typeof(StringConverter))]
        public object EndNodeKey
        {
            get { return this.GetValue(EndNodeKeyProperty); }
            set { this.SetValue(EndNodeKeyProperty, value); }
        }

        /// <summary>
        /// Key changes are not added to undo here. Undo is handled through the StartNode and
        /// EndNode changes that keys resolve to.
        /// </summary>
        private static void OnEndNodeKeyChanged(DependencyObject d, DependencyPropertyChangedEventArgs e)
        {
            ((DiagramConnection)d).OnEndNodeKeyChanged(e.OldValue, e.NewValue);
        }

        /// <summary>
        /// Called when the <see cref="EndNodeKey"/> property changes.
        /// </summary>
        protected virtual void OnEndNodeKeyChanged(object oldKey, object newKey)
        {
            // The diagram registration is updated before the data item is written back, so the
            // connection is listed under the new key even if the reflection write fails.
            this.SynchronizeEndNodeKey(oldKey, newKey);
            ConnectionSourceDefinition definition = this.ConnectionDefinition as ConnectionSourceDefinition;

            if (definition != null)
            {
                // An empty EndNodeKeyMemberPath means the key is not mirrored into the data item.
                if (!string.IsNullOrEmpty(definition.EndNodeKeyMemberPath))
                {
                    object obj = this.Content; // set the MemberPath'ed property of the <ConnectionObject>
                    string prop = ((ConnectionSourceDefinition)this.ConnectionDefinition).EndNodeKeyMemberPath;
                    object value = this.EndNodeKey;
                    obj.GetType().GetProperty(prop).SetValue(obj, value, null);
                }
            }
        }

        #endregion

        #region StartNodeKey

        /// <summary>
        /// Identifies the <see cref="StartNodeKey"/> dependency property.
        /// </summary>
        public static readonly DependencyProperty StartNodeKeyProperty = DependencyProperty.Register("StartNodeKey", typeof(object), typeof(DiagramConnection), new PropertyMetadata(OnStartNodeKeyChanged));

        /// <summary>
        /// Gets or sets the starting key of the <see cref="DiagramConnection"/>.
        /// </summary>
        /// <remarks>
        /// Set a key to create a connection with a known <see cref="StartNode"/> .
        /// </remarks>
        [TypeConverter(typeof(StringConverter))]
        public object StartNodeKey
        {
            get { return this.GetValue(StartNodeKeyProperty); }
            set { this.SetValue(StartNodeKeyProperty, value); }
        }

        /// <summary>
        /// This only forwards to the virtual instance handler. Undo tracking for keys happens
        /// through the node properties instead.
        /// </summary>
        private static void OnStartNodeKeyChanged(DependencyObject d, DependencyPropertyChangedEventArgs e)
        {
            ((DiagramConnection)d).OnStartNodeKeyChanged(e.OldValue, e.NewValue);
        }

        /// <summary>
        /// Called when the <see cref="StartNodeKey"/> property changes.
        /// </summary>
        protected virtual void OnStartNodeKeyChanged(object oldId, object newId)
        {
            // When the key was just copied from a newly assigned StartNode, the synchronize call
            // returns early because that node already carries the same key object.
            this.SynchronizeStartNodeKey(oldId, newId);
            ConnectionSourceDefinition definition = this.ConnectionDefinition as ConnectionSourceDefinition;

            if (definition != null)
            {
                // Mirrors the new start key into the data item through StartNodeKeyMemberPath,
                // using the same reflection rule as the node paths.
                if (!string.IsNullOrEmpty(definition.StartNodeKeyMemberPath))
                {
                    object obj = this.Content; // set the MemberPath'ed property of the <ConnectionObject>
                    string prop = ((ConnectionSourceDefinition)this.ConnectionDefinition).StartNodeKeyMemberPath;
                    object value = this.StartNodeKey;
                    obj.GetType().GetProperty(prop).SetValue(obj, value, null);
                }
            }
        }

        #endregion

        #region StartPosition

        /// <summary>
        /// Identifies the <see cref="StartPosition"/> dependency property.
        /// </summary>
        public static readonly DependencyProperty StartPositionProperty = DependencyProperty.Register("StartPosition", typeof(Point), typeof(DiagramConnection), new PropertyMetadata(OnStartPositionChanged));

        /// <summary>
        /// Gets or sets the location for the start of the <see cref="DiagramConnection"/>.
        /// </summary>
        public Point StartPosition
        {
            get { return (Point)this.GetValue(StartPositionProperty); }
            set { this.SetValue(StartPositionProperty, value); }
        }

        /// <summary>
        /// An undo entry is added in two cases. The first is a manual change: it does not come from
        /// UpdateStartPoint, from a node being moved, or from a disconnect. The second is a
        /// node-driven snap that happens while the undo manager is performing an undo. A drag that
        /// pulls the start off its node detaches the node, which sets the disconnecting flag before
        /// this check runs. In that case only the StartNode change is recorded, and the position
        /// change is not.
        /// </summary>
        private static void OnStartPositionChanged(DependencyObject d, DependencyPropertyChangedEventArgs e)
        {
            DiagramConnection conn = ((DiagramConnection)d);
            Point oldPoint = (Point)e.OldValue;
            conn.OnStartPositionChanged(oldPoint, (Point)e.NewValue);
            if (conn.Diagram != null
                && ((!conn.IsStartPointMoved && !conn.IsStartNodeMoved && !conn._isStartNodeDisconnecting) //manually changed start position
                    || (conn.IsStartPointMoved /*position changed as part of resizing/moving/etc*/
                        && conn.Diagram.UndoManager != null
                        && conn.Diagram.UndoManager.IsPerformingUndo)))
            {
                conn.Diagram.AddUndoPropertyChange(d, e);
            }
            // The flag is cleared on every position change, so it affects at most the first change
            // after a detach.
            conn._isStartNodeDisconnecting = false;
        }

        /// <summary>
        /// Called when the <see cref="StartPosition"/> property changes.
        /// </summary>
        protected virtual void OnStartPositionChanged(Point oldPoint, Point newPoint)
        {
            // Points with both coordinates NaN, such as those assigned by Unregister, skip all
            // geometry work. The undo check in the static handler still runs.
            if(double.IsNaN(newPoint.X) && double.IsNaN(newPoint.Y)) return;
            // A position set directly, not through UpdateStartPoint or a node move, detaches the
            // start node. Setting StartPosition while a StartNode is attached therefore turns the
            // end into a free point.
            if (!this.IsStartPointMoved && !this.IsStartNodeMoved && this.Diagram != null)
                this.DisconnectStartNode();

            // Geometry is rebuilt before the handles, so the handles are laid out from the new
            // bounds.
            this.StartPositionUpdated();
            this.UpdateHandles(newPoint, oldPoint);
        }

        /// <summary>
        /// Moving the start can change which connection point the end node reports, so the end is
        /// re-snapped first. The middle points are then rebuilt for non-straight lines, and that
        /// step also recomputes Bounds. UpdateBounds runs again because straight lines skip the
        /// middle-point step. Caps come after bounds because they convert world points with
        /// WorldToBounds. Finally every connection path in the diagram is refreshed so line jumps
        /// reflect the new shape.
        /// </summary>
        private void StartPositionUpdated()
        {
            if (this.EndPointNeedsUpdate())
                this.UpdateEndPoint();

            if (this.ConnectionType != DiagramConnectionType.Straight) 
                this.UpdateMiddlePoints();

            this.UpdateBounds();
            this.UpdateCaps();
            this.UpdateAllConnectionPaths();
        }
        #endregion

        #region EndPosition

        /// <summary>
        /// Identifies the <see cref="EndPosition"/> dependency property.
        /// </summary>
        public static readonly DependencyProperty EndPositionProperty = DependencyProperty.Register("EndPosition", typeof(Point), typeof(DiagramConnection), new PropertyMetadata(OnEndPositionChanged));

        /// <summary>
        /// Gets or sets the location for the end of the <see cref="DiagramConnection"/>.
        /// </summary>
        public Point EndPosition
        {
            get { return (Point)this.GetValue(EndPositionProperty); }
            set { this.SetValue(EndPositionProperty, value); }
        }

        /// <summary>
        /// Mirrors the start position handler. A manual EndPosition change, or a node-driven snap
        /// made during an undo, is recorded; changes caused by a disconnect or a node move are not.
        /// </summary>
        private static void OnEndPositionChanged(DependencyObject d, DependencyPropertyChangedEventArgs e)
        {
            DiagramConnection conn = ((DiagramConnection)d);
            Point oldPoint = (Point)e.OldValue;
            conn.OnEndPositionChanged(oldPoint, (Point)e.NewValue);
            if (conn.Diagram != null
                && ((!conn.IsEndPointMoved && !conn.IsEndNodeMoved && !conn._isEndNodeDisconnecting) //manually changed end position
                    || (conn.IsEndPointMoved /*position changed as part of resizing/moving/etc*/
                        && conn.Diagram.UndoManager != null
                        && conn.Diagram.UndoManager.IsPerformingUndo)))
            {
                conn.Diagram.AddUndoPropertyChange(d, e);
            }
            // Clears the end disconnecting flag whether or not an entry was added.
            conn._isEndNodeDisconnecting = false;
        }

        /// <summary>
        /// Called when the <see cref="EndPosition"/> property changes.
        /// </summary>
        protected virtual void OnEndPositionChanged(Point oldPoint, Point newPoint)
        {
            // Ignores the NaN placeholder point. A direct EndPosition change with no move flags
            // set detaches EndNode.
            if(double.IsNaN(newPoint.X) && double.IsNaN(newPoint.Y)) return;
            if (!this.IsEndPointMoved && !this.IsEndNodeMoved && this.Diagram != null)
                this.DisconnectEndNode();

            this.EndPositionUpdated();
            this.UpdateHandles(newPoint, oldPoint);
        }

        /// <summary>
        /// The start is re-snapped first because its node may pick a different connection point now
        /// that the end has moved. The rest follows the same order as StartPositionUpdated: middle
        /// points, bounds, caps, then the diagram-wide path refresh.
        /// </summary>
        private void EndPositionUpdated()
        {
            if (this.StartPointNeedsUpdate())
                this.UpdateStartPoint();

            if (this.ConnectionType != DiagramConnectionType.Straight)
                this.UpdateMiddlePoints();

            this.UpdateBounds();
            this.UpdateCaps();
            this.UpdateAllConnectionPaths();
        }
        #endregion

        #region StartNodeConnectionPointName

        /// <summary>
        /// Identifies the <see cref="StartNodeConnectionPointName"/> dependency property.
        /// </summary>
        public static readonly DependencyProperty StartNodeConnectionPointNameProperty = DependencyProperty.Register("StartNodeConnectionPointName", typeof(string), typeof(DiagramConnection), new PropertyMetadata(OnStartNodeConnectionPointNameChanged));

        /// <summary>
        /// Gets or sets the name of the connection point of the <see cref="StartNode"/> to which this connection is attached.
        /// </summary>
        /// <remarks>
        /// Specify the name of the connection point at which the connection should start in the <see cref="StartNode"/> .
        /// This value is ignored when the connection is not attached to an active <see cref="StartNode"/> .
        /// </remarks>
        /// <seealso cref="EndNodeConnectionPointName"/>
        public string StartNodeConnectionPointName
        {
            get { return (string)this.GetValue(StartNodeConnectionPointNameProperty); }
            set { this.SetValue(StartNodeConnectionPointNameProperty, value); }
        }

        /// <summary>
        /// Unlike the node properties, every change of the connection point name is recorded while
        /// the connection is in a diagram, including the first assignment.
        /// </summary>
        private static void OnStartNodeConnectionPointNameChanged(DependencyObject d, DependencyPropertyChangedEventArgs e)
        {
            DiagramConnection obj = ((DiagramConnection)d);
            obj.OnStartNodeConnectionPointNameChanged((string)e.OldValue, (string)e.NewValue);
            if(obj.Diagram != null)
                obj.Diagram.AddUndoPropertyChange(d, e);
        }

        /// <summary>
        /// Called when the <see cref="StartNodeConnectionPointName"/> property changes.
        /// </summary>
        protected virtual void OnStartNodeConnectionPointNameChanged(string oldName, string newName)
        {
            // Re-snaps StartPosition to the newly named point. This does nothing when no StartNode
            // is attached, which matches the remark that the name is then ignored.
            this.UpdateStartPoint();
            ConnectionSourceDefinition definition = this.ConnectionDefinition as ConnectionSourceDefinition;

            if (definition != null)
            {
                // Writes the point name into the data item through
                // StartNodeConnectionPointNameMemberPath when that path is set.
                if(!string.IsNullOrEmpty(definition.StartNodeConnectionPointNameMemberPath))
                {
                    object obj = this.Content; // set the MemberPath'ed property of the <ConnectionObject>
                    string prop = ((ConnectionSourceDefinition)this.ConnectionDefinition).StartNodeConnectionPointNameMemberPath;
                    string value = this.StartNodeConnectionPointName;
                    obj.GetType().GetProperty(prop).SetValue(obj, value, null);
                }          
            }   
        }

        #endregion

        #region EndNodeConnectionPointName

        /// <summary>
        /// Identifies the <see cref="EndNodeConnectionPointName"/> dependency property.
        /// </summary>
        public static readonly DependencyProperty EndNodeConnectionPointNameProperty = DependencyProperty.Register("EndNodeConnectionPointName", typeof(string), typeof(DiagramConnection), new PropertyMetadata(OnEndNodeConnectionPointNameChanged));

        /// <summary>
        /// Gets or sets the name of the connection point of the <see cref="EndNode"/> to which this connection is attached.
        /// </summary>
        /// <remarks>
        /// Specify the name of the connection point at which the connection should end in the <see cref="EndNode"/> .
        /// This value is ignored when the connection is not attached to an active <see cref="EndNode"/> .
        /// </remarks>
        /// <seealso cref="StartNodeConnectionPointName"/>
        public string EndNodeConnectionPointName
        {
            get { return (string)this.GetValue(EndNodeConnectionPointNameProperty); }
            set { this.SetValue(EndNodeConnectionPointNameProperty, value); }
        }

        /// <summary>
        /// Records every change of the end point name while the connection is in a diagram, then
        /// rebuilds through the instance handler.
        /// </summary>
        private static void OnEndNodeConnectionPointNameChanged(DependencyObject d, DependencyPropertyChangedEventArgs e)
        {
            DiagramConnection obj = ((DiagramConnection)d);
            obj.OnEndNodeConnectionPointNameChanged((string)e.OldValue, (string)e.NewValue);
            if (obj.Diagram != null)
                obj.Diagram.AddUndoPropertyChange(d, e);
        }

        /// <summary>
        /// Called when the <see cref="EndNodeConnectionPointName"/> property changes.
        /// </summary>
        protected virtual void OnEndNodeConnectionPointNameChanged(string oldName, string newName)
        {
            // Snaps EndPosition to the named point on EndNode, if there is an EndNode. The
            // write-back below uses EndNodeConnectionPointNameMemberPath.
            this.UpdateEndPoint();
            ConnectionSourceDefinition definition = this.ConnectionDefinition as ConnectionSourceDefinition;

            if (definition != null)
            {
                if (!string.IsNullOrEmpty(definition.EndNodeConnectionPointNameMemberPath))
                {
                    object obj = this.Content; // set the MemberPath'ed property of the <ConnectionObject>
                    string prop = ((ConnectionSourceDefinition)this.ConnectionDefinition).EndNodeConnectionPointNameMemberPath;
                    string value = this.EndNodeConnectionPointName;
                    obj.GetType().GetProperty(prop).SetValue(obj, value, null);
                }
            }
        }

        #endregion

        #region StartCapType

        /// <summary>
        /// Identifies the <see cref="StartCapType"/> dependency property.
        /// </summary>
        public static readonly DependencyProperty StartCapTypeProperty = DependencyProperty.Register("StartCapType", typeof(DiagramConnectionCapType), typeof(DiagramConnection), new PropertyMetadata(DiagramConnectionCapType.None, OnStartCapTypeChanged));

        /// <summary>
        /// Gets or sets the type of cap at the start of the <see cref="DiagramConnection"/>.
        /// </summary>
        public DiagramConnectionCapType StartCapType
        {
            get { return (DiagramConnectionCapType)this.GetValue(StartCapTypeProperty); }
            set { this.SetValue(StartCapTypeProperty, value); }
        }

        /// <summary>
        /// The cap is rebuilt locally in every case. The undo entry and the diagram-wide path
        /// refresh happen only when the connection is in a diagram. The default start cap is None;
        /// the default end cap is FilledArrow.
        /// </summary>
        private static void OnStartCapTypeChanged(DependencyObject d, DependencyPropertyChangedEventArgs e)
        {
            DiagramConnection obj = ((DiagramConnection)d);
            obj.OnStartCapTypeChanged((DiagramConnectionCapType)e.OldValue, (DiagramConnectionCapType)e.NewValue);
            if (obj.Diagram != null)
            {
                obj.Diagram.AddUndoPropertyChange(d, e);
                obj.UpdateAllConnectionPaths();
            }
        }

        /// <summary>
        /// Called when the <see cref="StartCapType"/> property changes.
        /// </summary>
        protected virtual void OnStartCapTypeChanged(DiagramConnectionCapType oldType, DiagramConnectionCapType newType)
        {
            // This does nothing until the template is applied. After that it picks the straight or
            // right-angle cap routine.
            this.UpdateStartCap();
        }

        #endregion

        #region EndCapType

        /// <summary>
        /// Identifies the <see cref="EndCapType"/> dependency property.
        /// </summary>
        public static readonly DependencyProperty EndCapTypeProperty = DependencyProperty.Register("EndCapType", typeof(DiagramConnectionCapType), typeof(DiagramConnection), new PropertyMetadata(DiagramConnectionCapType.FilledArrow, OnEndCapTypeChanged));

        /// <summary>
        /// Gets or sets the type of cap at the end of the <see cref="DiagramConnection"/>.
        /// </summary>
        public DiagramConnectionCapType EndCapType
        {
            get { return (DiagramConnectionCapType)this.GetValue(EndCapTypeProperty); }
            set { this.SetValue(EndCapTypeProperty, value); }
        }

        /// <summary>
        /// Same pattern as StartCapType: the cap is rebuilt first, then undo and the diagram
        /// refresh run when a diagram is present.
        /// </summary>
        private static void OnEndCapTypeChanged(DependencyObject d, DependencyPropertyChangedEventArgs e)
        {
            DiagramConnection obj = ((DiagramConnection)d);
            obj.OnEndCapTypeChanged((DiagramConnectionCapType)e.OldValue, (DiagramConnectionCapType)e.NewValue);
            if (obj.Diagram != null)
            {
                obj.Diagram.AddUndoPropertyChange(d, e);
                obj.UpdateAllConnectionPaths();
            }
        }

        /// <summary>
        /// Called when the <see cref="EndCapType"/> property changes.
        /// </summary>
        protected virtual void OnEndCapTypeChanged(DiagramConnectionCapType oldType, DiagramConnectionCapType newType)
        {
            this.UpdateEndCap();
        }

        #endregion

        #region StartCapSize

        /// <summary>
        /// Both cap sizes default to 8 by 8. With no cap presenter, GetPointOnBounds pulls
        /// right-angle routes this far plus 5 away from the node, which gives 13 units.
        /// </summary>
        internal static Size DefaultCapSize = new Size(8, 8);

        /// <summary>
        /// Identifies the <see cref="StartCapSize"/> dependency property.
        /// </summary>
        public static readonly DependencyProperty StartCapSizeProperty = DependencyProperty.Register("StartCapSize", typeof(Size), typeof(DiagramConnection), new PropertyMetadata(DefaultCapSize, OnStartCapSizeChanged));

        /// <summary>
        /// Gets or sets the size of the cap at the start of the <see cref="DiagramConnection"/>.
        /// </summary>
        public Size StartCapSize
        {
            get { return (Size)this.GetValue(StartCapSizeProperty); }
            set { this.SetValue(StartCapSizeProperty, value); }
        }

        /// <summary>
        /// A size change is recorded for undo and triggers a path refresh only while the connection
        /// is in a diagram.
        /// </summary>
        private static void OnStartCapSizeChanged(DependencyObject d, DependencyPropertyChangedEventArgs e)
        {
            DiagramConnection obj = ((DiagramConnection)d);
            obj.OnStartCapSizeChanged((Size)e.OldValue, (Size)e.NewValue);
            if (obj.Diagram != null)
            {
                obj.Diagram.AddUndoPropertyChange(d, e);
                obj.UpdateAllConnectionPaths();
            }
        }

        /// <summary>
        /// Called when the <see cref="StartCapSize"/> property changes.
        /// </summary>
        protected virtual void OnStartCapSizeChanged(Size oldSize, Size newSize)
        {
            // The cap width feeds the distance that right-angle routes keep from the node in
            // GetPointOnBounds, so the route is rebuilt before the cap is drawn.
            if (this.ConnectionType != DiagramConnectionType.Straight)
                this.UpdateMiddlePoints();

            this.UpdateStartCap();
        }

        #endregion

        #region EndCapSize

        /// <summary>
        /// Identifies the <see cref="EndCapSize"/> dependency property.
        /// </summary>
        public static readonly DependencyProperty EndCapSizeProperty = DependencyProperty.Register("EndCapSize", typeof(Size), typeof(DiagramConnection), new PropertyMetadata(DefaultCapSize, OnEndCapSizeChanged));

        /// <summary>
        /// Gets or sets the size of the cap at the end of the <see cref="DiagramConnection"/>.
        /// </summary>
        public Size EndCapSize
        {
            get { return (Size)this.GetValue(EndCapSizeProperty); }
            set { this.SetValue(EndCapSizeProperty, value); }
        }

        /// <summary>
        /// Same as the start cap size: the local rebuild always runs, and undo and the refresh run
        /// only inside a diagram.
        /// </summary>
        private static void OnEndCapSizeChanged(DependencyObject d, DependencyPropertyChangedEventArgs e)
        {
            DiagramConnection obj = ((DiagramConnection)d);
            obj.OnEndCapSizeChanged((Size)e.OldValue, (Size)e.NewValue);
            if (obj.Diagram != null)
            {
                obj.Diagram.AddUndoPropertyChange(d, e);
                obj.UpdateAllConnectionPaths();
            }
        }

        /// <summary>
        /// Called when the <see cref="EndCapSize"/> property changes.
        /// </summary>
        protected virtual void OnEndCapSizeChanged(Size oldSize, Size newSize)
        {
            // The end cap width sets how far the last routed point sits from EndNode, so the
            // middle points are recomputed before the end cap.
            if (this.ConnectionType != DiagramConnectionType.Straight)
                this.UpdateMiddlePoints();

            this.UpdateEndCap();
        }

        #endregion

        #region StartCapStyle

        /// <summary>
        /// Identifies the <see cref="StartCapStyle"/> dependency property.
        /// </summary>
        public static readonly DependencyProperty StartCapStyleProperty = DependencyProperty.Register("StartCapStyle", typeof(Style), typeof(DiagramConnection), new PropertyMetadata(OnStartCapStyleChanged));

        /// <summary>
        /// Gets or sets the style of the cap at the start of the <see cref="DiagramConnection"/>.
        /// </summary>
        public Style StartCapStyle
        {
            get { return (Style)this.GetValue(StartCapStyleProperty); }
            set { this.SetValue(StartCapStyleProperty, value); }
        }

        /// <summary>
        /// Cap style changes are not recorded for undo. They only swap between drawn geometry and a
        /// styled presenter.
        /// </summary>
        private static void OnStartCapStyleChanged(DependencyObject d, DependencyPropertyChangedEventArgs e)
        {
            ((DiagramConnection)d).OnStartCapStyleChanged((Style)e.OldValue, (Style)e.NewValue);
        }

        /// <summary>
        /// Called when the <see cref="StartCapStyle"/> property changes.
        /// </summary>
        protected virtual void OnStartCapStyleChanged(Style oldStyle, Style newStyle)
        {
            // Without a style, the presenter is taken off the canvas and dropped. The
            // UpdateStartCap call at the end then falls back to drawn cap geometry, because both
            // cap routines test for a missing presenter or style.
            if (newStyle == null)
            {
                this.RemoveCapPresenter(this.StartCapPresenter);
                this.StartCapPresenter = null;
            }
            else
            {
                // The presenter is created once and reused across later style changes. It knows
                // its connection and which side it sits on.
                if (this.StartCapPresenter == null)
                {
                    this.StartCapPresenter = new DiagramConnectionCapPresenter
                    {
                        Connection = this,
                        ConnectionSide = DiagramConnectionHandleType.Start
                    };
                }

                this.StartCapPresenter.Style = newStyle;
                // Removes any drawn start-cap geometry so the presenter and the geometry do not
                // both show.
                this.UpdateStartCap(null);
            }

            // Positions the presenter or rebuilds the geometry cap. This does nothing before the
            // template is applied.
            this.UpdateStartCap();
        }

        #endregion

        #region EndCapStyle

        /// <summary>
        /// Identifies the <see cref="EndCapStyle"/> dependency property.
        /// </summary>
        public static readonly DependencyProperty EndCapStyleProperty = DependencyProperty.Register("EndCapStyle", typeof(Style), typeof(DiagramConnection), new PropertyMetadata(OnEndCapStyleChanged));

        /// <summary>
        /// Gets or sets the style of the cap at the end of the <see cref="DiagramConnection"/>.
        /// </summary>
        public Style EndCapStyle
        {
            get { return (Style)this.GetValue(EndCapStyleProperty); }
            set { this.SetValue(EndCapStyleProperty, value); }
        }

        /// <summary>
        /// End cap styles are not recorded for undo either.
        /// </summary>
        private static void OnEndCapStyleChanged(DependencyObject d, DependencyPropertyChangedEventArgs e)
        {
            ((DiagramConnection)d).OnEndCapStyleChanged((Style)e.OldValue, (Style)e.NewValue);
        }

        /// <summary>
        /// Called when the <see cref="EndCapStyle"/> property changes.
        /// </summary>
        protected virtual void OnEndCapStyleChanged(Style oldStyle, Style newStyle)
        {
            // A null style removes the end presenter from the canvas, and the final UpdateEndCap
            // then draws geometry for EndCapType.
            if (newStyle == null)
            {
                this.RemoveCapPresenter(this.EndCapPresenter);
                this.EndCapPresenter = null;
            }
            else
            {
                // The end presenter is created on first use and its side is set to End. This side
                // value decides which offset GetPointOnBounds reads.
                if (this.EndCapPresenter == null)
                {
                    this.EndCapPresenter = new DiagramConnectionCapPresenter
                    {
                        Connection = this,
                        ConnectionSide = DiagramConnectionHandleType.End
                    };
                }

                this.EndCapPresenter.Style = newStyle;
                // Clears the drawn end-cap geometry before the styled presenter takes over.
                this.UpdateEndCap(null);
            }

            this.UpdateEndCap();
        }

        #endregion

        #region ConnectionType

        /// <summary>
        /// Identifies the <see cref="ConnectionType"/> dependency property.
        /// </summary>
        public static readonly DependencyProperty ConnectionTypeProperty = DependencyProperty.Register("ConnectionType", typeof(DiagramConnectionType), typeof(DiagramConnection), new PropertyMetadata(DiagramConnectionType.RightAngle, OnConnectionTypeChanged));

        /// <summary>
        /// Gets or sets the type of this <see cref="DiagramConnection"/>.
        /// </summary>
        public DiagramConnectionType ConnectionType
        {
            get { return (DiagramConnectionType)this.GetValue(ConnectionTypeProperty); }
            set { this.SetValue(ConnectionTypeProperty, value); }
        }

        /// <summary>
        /// The default type is RightAngle. A type change is recorded and the diagram paths are
        /// refreshed only while the connection belongs to a diagram.
        /// </summary>
        private static void OnConnectionTypeChanged(DependencyObject d, DependencyPropertyChangedEventArgs e)
        {
            DiagramConnection obj = ((DiagramConnection)d);
            obj.OnConnectionTypeChanged((DiagramConnectionType)e.OldValue, (DiagramConnectionType)e.NewValue);
            if (obj.Diagram != null)
            {
                obj.Diagram.AddUndoPropertyChange(d, e);
                obj.UpdateAllConnectionPaths();
            }
        }

        /// <summary>
        /// Called when the <see cref="ConnectionType"/> property changes.
        /// </summary>
        protected virtual void OnConnectionTypeChanged(DiagramConnectionType oldType, DiagramConnectionType newType)
        {
            // Switching to Straight clears the middle points, and other types rebuild the route.
            // Caps follow because straight lines and right-angle lines take their cap angle from
            // different points.
            this.UpdateMiddlePoints();
            this.UpdateCaps();
        }

        #endregion

        #region ContentPosition

        /// <summary>
        /// The key keeps ContentPosition writable only inside this class. CalculateBounds and
        /// UpdateContentPositionForRightAngleConnection set it whenever the bounds are rebuilt.
        /// </summary>
        private static readonly DependencyPropertyKey ContentPositionPropertyKey = DependencyProperty.RegisterReadOnly("ContentPosition", typeof(Point), typeof(DiagramConnection), null);

        /// <summary>
        /// Identifies the <see cref="ContentPosition"/> dependency property.
        /// </summary>
        /// <seealso cref="ContentPosition"/>
        public static readonly DependencyProperty ContentPositionProperty = ContentPositionPropertyKey.DependencyProperty;

        /// <summary>
        /// Gets the location of the content in a <see cref="DiagramConnection"/>.
        /// </summary>
        /// <remarks>
        /// Read-only property. The location of the <see cref="DiagramConnection.Content"/> in the <see cref="XamDiagram.Surface"/>.
        /// </remarks>
        public Point ContentPosition
        {
            get
            {
                return (Point)this.GetValue(ContentPositionProperty);
            }
            private set
            {
                this.SetValue(ContentPositionPropertyKey, value);
            }
        }

        #endregion

        #region ConnectionDefinition

        /// <summary>
        /// Assigned by the diagram when the connection comes from a definition. The node, key and
        /// point-name handlers read it to decide whether to write values back into the data item.
        /// </summary>
        private ConnectionDefinitionBase _connectionDefinition;

        /// <summary>
        /// The ConnectionDefinition this <see cref="DiagramConnection"/> is based on.
        /// </summary>
        public ConnectionDefinitionBase ConnectionDefinition
        {
            get
            {
                return this._connectionDefinition;
            }
            internal set
            {
                // Assigning the same instance again does nothing. A new non-null definition
                // replaces Style with its ConnectionStyle, and a property-changed notification
                // follows in both cases.
                if (value != this._connectionDefinition)
                {
                    this._connectionDefinition = value;
                    if (this._connectionDefinition != null)
                    {
                        //if definition specifies a style, then override any default style. 
                        //by default the style will be set in the XamDiagram's processConnection<xxx>Instance methods.
                        this.Style = this._connectionDefinition.ConnectionStyle;
                        
                    }

                    this.OnPropertyChanged(ConnectionDefinitionPropertyName);
                }
            }
        }

        #endregion
        #endregion

        #region Properties (Public)
        /// <summary>
        /// While IsStartPointMoved is true, a StartPosition change is treated as a node-driven
        /// snap: the start node is not detached, and undo is recorded only while an undo is being
        /// performed. IsStartNodeMoved has the same effect on detaching and also blocks the manual
        /// undo case.
        /// </summary>
        internal bool IsStartPointMoved { get; set; }
        internal bool IsStartNodeMoved { get; set; }
        internal bool IsEndPointMoved { get; set; }
        internal bool IsEndNodeMoved { get; set; }
        /// <summary>
        /// Through the cap style handlers, each presenter is non-null exactly while its cap style
        /// is set. The straight-line cap routines test these presenters; the right-angle routines
        /// test the styles.
        /// </summary>
        internal DiagramConnectionCapPresenter StartCapPresenter { get; set; }
        internal DiagramConnectionCapPresenter EndCapPresenter { get; set; }

        /// <summary>
        /// Children and ChildKeys origins are excluded from node-change undo entries and from Move
        /// and SimulateMove. ChildKeys also triggers AssignHierarchicalConnectionDefinition in
        /// SetNode.
        /// </summary>
        internal ConnectionOrigin Origin { get; set; }

        internal DiagramConnectionMovingInfo MovingInfo { get; set; }
        internal DiagramConnectionSideChangingInfo SideChangingInfo { get; set; }

        /// <summary>
        /// Exposes the first figure, whose start point is the bounds-relative start of the line, to
        /// the intersection code through GetAllPointsInWorldCoordinates.
        /// </summary>
        internal PathFigure StartPath
        {
            get { return this._startPathFigure; }
        }

        /// <summary>
        /// This is null until OnApplyTemplate builds it. It holds StartPath and any figures added
        /// for line jumps.
        /// </summary>
        internal PathGeometry PathGeometry
        {
            get { return this._pathGeometry; }
        }

        internal bool PendingBoundsChanges { get; set; }

        #endregion Properties (Public)
        #region Properties (Private)
        /// <summary>
        /// The route's corner points in world coordinates, excluding StartPosition and EndPosition.
        /// It is null for straight lines and is replaced, not edited, on each rebuild.
        /// </summary>
        private PointCollection _middlePoints;
        private PathFigure _startPathFigure;
        /// <summary>
        /// Points are relative to Bounds. The last point is the end of the line, and every earlier
        /// point is a middle point; in jump mode, the start position is also stored first.
        /// </summary>
        private PolyLineSegment _startPolyLineSegment;
        /// <summary>
        /// Index 0 is always the PathGeometry. Cap geometries are appended after it and tracked by
        /// the two index fields below, with -1 meaning the cap is absent.
        /// </summary>
        private GeometryGroup _geometryGroup;
        private PathGeometry _pathGeometry;
        private Panel _shapePanel;
        private Panel _rootContentPanel;
        private Panel _connectionCanvas;
        /// <summary>
        /// Geometry caps and cap presenters need the template parts, so every cap update checks
        /// this flag first.
        /// </summary>
        private bool _isTemplateApplied;
        private const double 
           RAD_45 = 0.7853981633974483, 
           RAD_90 = 1.5707963267948966; 

        /// <summary>
        /// With at most one path and two caps in the group, whichever cap remains after a removal
        /// is always the last child. The removal code relies on this.
        /// </summary>
        private int _startCapGeometryIndex = -1;
        private int _endCapGeometryIndex = -1;

        private bool _isStartNodeDisconnecting;
        private bool _isEndNodeDisconnecting;
        internal const int INTERSECTION_SIZE = 10;

        /// <summary>
        /// Keyed by the other connection, each list holds the world points where this connection
        /// received a jump. It is created on first access and emptied by RemoveIntersections.
        /// </summary>
        private Dictionary<DiagramConnection, List<Point>> intersections;

        private Dictionary<DiagramConnection, List<Point>> Intersections
        {
            get
            {
                if (this.intersections == null)
                {
                    this.intersections = new Dictionary<DiagramConnection, List<Point>>();
                }

                return this.intersections;
            }
        }

        #endregion Properties (Private)

        #region Methods (Private)

        /// <summary>
        /// Runs only for a selected connection in a diagram that has a handles layer. With exactly
        /// one item selected, the handles are removed while a connection is being drawn; otherwise
        /// the connection handles are updated, or a bounding rectangle is drawn if resizing is not
        /// allowed. With several items selected, all their handles are repositioned. With a
        /// selected connection and an empty SelectedItems list, it throws.
        /// </summary>
        private void UpdateHandles(Point newValue, Point oldValue)
        {
            if(this.Diagram == null || this.Diagram.View.HandlesLayer == null || this.IsSelected == false)
                return;


            var selectedItems = this.Diagram.SelectedItems;

            const int singleSelection = 1;

            if(singleSelection == selectedItems.Count)
            {
                if(this.Diagram.EditHelper.IsDrawingConnection)
                {
                    HandlesManager.RemoveAllHandles(this.Diagram.View.HandlesLayer);
                    return;
                }

	            DiagramItem diagramNode = selectedItems[0];

				if(diagramNode.AllowResizeResolved)
					HandlesManager.UpdateConnectionHandles(this.Diagram.View.HandlesLayer);
				else
					HandlesManager.AddBoundingRectangle(selectedItems.ToList(), this.Diagram.View.HandlesLayer);

            }
            else if(1 < selectedItems.Count) //More than one selection
            {
                HandlesManager.PositionHandles(selectedItems.ToList(), this.Diagram.View.HandlesLayer);
            }
            else
                throw new Exception("No connection can be selected, while SelectedItems is 0!");
        }

        /// <summary>
        /// Computes the line-only bounds, which become Bounds, and places the content as a side
        /// effect. For a straight line the content is centred on the box: start (0,0), end (100,40)
        /// and 20 by 10 content give a centre of (50,20) and a ContentPosition of (40,15). For
        /// right-angle lines the content goes halfway along the route. BoundsWithContent is the
        /// union of the line box and the content box.
        /// </summary>
        private Rect CalculateBounds()
        {
            double contentWidth = 0, contentHeight = 0;
            Rect bounds;
            Size contentSize = this.GetContentSize();

            // Size.Empty, returned when there is no content panel, is treated as 0 by 0, so the
            // content box shrinks to a point at its position.
            if (!contentSize.IsEmpty)
            {
                contentWidth = contentSize.Width;
                contentHeight = contentSize.Height;
            }

            if (this.ConnectionType == DiagramConnectionType.Straight || this._middlePoints == null)
            {
                // Position of the the line is calculated from the start position of the connection (NOT middle points)
                bounds = this.GetBoundsForStraightLine();

                Point center = bounds.GetCenter();
                double contentLeft = center.X - contentWidth / 2;
                double contentTop = center.Y - contentHeight / 2;

                this.ContentPosition = new Point(contentLeft, contentTop);
            }
            else
            {
                // Builds a copy of the full route in world coordinates so the stored middle points
                // are not changed.
                PointCollection pc = new PointCollection(this._middlePoints);
                pc.Insert(0, this.StartPosition);
                pc.Add(this.EndPosition);

                double lenght;
                bounds = this.GetBoundsForRightAngleLine(out lenght, pc);
                this.UpdateContentPositionForRightAngleConnection(contentWidth, contentHeight, lenght, pc);
            }

            //place content inside bounds
            var contentBounds = new Rect(this.ContentPosition.X, this.ContentPosition.Y, contentWidth, contentHeight);
            contentBounds.Union(bounds);
            this.BoundsWithContent = contentBounds;

            return bounds;
        }

        /// <summary>
        /// Returns the box spanned by the two end positions. For example, start (100,50) and end
        /// (20,80) give Rect(20,50,80,30). Coincident ends give a zero-size rect.
        /// </summary>
        private Rect GetBoundsForStraightLine()
        {
            double boundLeft, boundTop, boundRight, boundBottom;

            if (this.StartPosition.X > this.EndPosition.X)
            {
                boundLeft = this.EndPosition.X;
                boundRight = this.StartPosition.X;
            }
            else
            {
                boundRight = this.EndPosition.X;
                boundLeft = this.StartPosition.X;
            }

            if (this.StartPosition.Y > this.EndPosition.Y)
            {
                boundTop = this.EndPosition.Y;
                boundBottom = this.StartPosition.Y;
            }
            else
            {
                boundBottom = this.EndPosition.Y;
                boundTop = this.StartPosition.Y;
            }

            var bounds = new Rect(boundLeft, boundTop, boundRight - boundLeft, boundBottom - boundTop);
            return bounds;
        }

        /// <summary>
        /// The box is seeded with StartPosition and widened only by each segment's second point,
        /// since each first point is either the start or the previous second point. Length counts
        /// only vertical and horizontal segments. For example, (0,0),(0,30),(40,30) gives bounds
        /// (0,0,40,30) and a length of 70. A diagonal segment adds nothing, and a zero-length
        /// segment adds 0 in both tests.
        /// </summary>
        private Rect GetBoundsForRightAngleLine(out double length, PointCollection allPoints)
        {
            length = 0;

            double left = this.StartPosition.X, top = this.StartPosition.Y, right = this.StartPosition.X, bottom = this.StartPosition.Y;

            for (int i = 0; i < allPoints.Count - 1; i++)
            {
                Point pos1 = allPoints[i];
                Point pos2 = allPoints[i + 1];

                if (pos2.X < left)
                    left = pos2.X;

                if (pos2.Y < top)
                    top = pos2.Y;

                if (pos2.X > right)
                    right = pos2.X;

                if (pos2.Y > bottom)
                    bottom = pos2.Y;

                if (pos1.X == pos2.X)
                    length += Math.Abs(pos1.Y - pos2.Y);

                if (pos1.Y == pos2.Y)
                    length += Math.Abs(pos1.X - pos2.X);
            }

            var bounds = new Rect(left, top, right - left, bottom - top);

            return bounds;
        }

        /// <summary>
        /// Walks the route until the running length reaches half the total, then places the content
        /// centre on that segment. Using the route (0,0),(0,30),(40,30) with length 70: the first
        /// segment reaches 30, which is under 35. The second reaches 70, so the offset is 40 - (70
        /// - 35) = 5, and the centre is at (5,30). If no axis-aligned segment reaches half the
        /// length, ContentPosition keeps its previous value.
        /// </summary>
        private void UpdateContentPositionForRightAngleConnection(double contentWidth, double contentHeight, double length, PointCollection allPoints)
        {
            double vectorLength = 0;

            for (int i = 0; i < allPoints.Count - 1; i++)
            {
                Point p1 = allPoints[i];
                Point p2 = allPoints[i + 1];

                double currentVectorLength = 0;

                if (p1.X == p2.X) // vertical
                {
                    currentVectorLength = Math.Abs(p1.Y - p2.Y);

                    // The offset is how far into this segment the halfway mark falls. Moving up or
                    // down by it depends on the segment's direction.
                    if (vectorLength + currentVectorLength >= length / 2)
                    {
                        double offset = vectorLength + currentVectorLength - length / 2;
                        offset = currentVectorLength - offset;

                        double y = p1.Y < p2.Y ? (p1.Y + offset) : (p1.Y - offset);
                        double x = p1.X - contentWidth / 2;
                        y = y - contentHeight / 2;

                        this.ContentPosition = new Point(x, y);
                        break;
                    }
                }

                if (p1.Y == p2.Y) // horizontal
                {
                    currentVectorLength = Math.Abs(p1.X - p2.X);

                    if (vectorLength + currentVectorLength >= length / 2)
                    {
                        double offset = vectorLength + currentVectorLength - length / 2;
                        offset = currentVectorLength - offset;

                        double x = p1.X < p2.X ? (p1.X + offset) : (p1.X - offset);
                        double y = p1.Y - contentHeight / 2;
                        x = x - contentWidth / 2;

                        this.ContentPosition = new Point(x, y);
                        break;
                    }
                }

                // Diagonal segments leave currentVectorLength at 0, so they never count toward the
                // halfway mark.
                vectorLength += currentVectorLength;
            }
        }

        /// <summary>
        /// The straight routine tests EndCapPresenter and the right-angle routine tests
        /// EndCapStyle; the style handler keeps the two in step.
        /// </summary>
        private void UpdateEndCap()
        {
            if (!this._isTemplateApplied)
                return;

            if (this.ConnectionType == DiagramConnectionType.Straight)
                this.UpdateStraightLineEndCap();
            else
                this.UpdateRightAngleLineEndCap();
        }

        private void UpdateStartCap()
        {
            if (!this._isTemplateApplied)
                return;

            if (this.ConnectionType == DiagramConnectionType.Straight)
                this.UpdateStraightLineStartCap();
            else
                this.UpdateRightAngleLineStartCap();
        }

        /// <summary>
        /// The cap points along the direction from start to end, and a NaN angle becomes 0. Without
        /// a presenter, GetCapGeometry receives the bounds-relative tip by reference. The adjusted
        /// point becomes the polyline's last point while EndPosition keeps the tip, so the stroke
        /// and the cap meet where the cap helper decides.
        /// </summary>
        private void UpdateStraightLineEndCap()
        {
            // Visual Parameters
            double angle = GeometryUtil.GetAngleTo(this.StartPosition, this.EndPosition);
            angle = double.IsNaN(angle) ? 0 : angle;

            // Create CAP
            if (this.EndCapPresenter == null)
            {
                Point tempAwayBeginPoint = this.WorldToBounds(this.EndPosition);
                Geometry cap = CapGeometryHelper.GetCapGeometry(this.EndCapType, ref tempAwayBeginPoint, angle, this.EndCapSize);

                this.UpdateEndPoint(this.BoundsToWorld(tempAwayBeginPoint));
                this.UpdateEndCap(cap);
            }
            else
                this.UpdateEndCapPresenter(angle);
        }
        
        /// <summary>
        /// This mirrors the end cap with the angle from end to start. The adjusted point only moves
        /// the figure's StartPoint; StartPosition is unchanged.
        /// </summary>
        private void UpdateStraightLineStartCap()
        {
            // Visual Parameters
            double angle = GeometryUtil.GetAngleTo(this.EndPosition, this.StartPosition);
            angle = double.IsNaN(angle) ? 0 : angle;

            // Create CAP
            if (this.StartCapPresenter == null)
            {
                Point tempAwayBeginPoint = this.WorldToBounds(this.StartPosition);
                Geometry cap = CapGeometryHelper.GetCapGeometry(this.StartCapType, ref tempAwayBeginPoint, angle, this.StartCapSize);

                this.UpdateStartPoint(this.BoundsToWorld(tempAwayBeginPoint));
                this.UpdateStartCap(cap);
            }
            else
                this.UpdateStartCapPresenter(angle);
        }

        /// <summary>
        /// The cap direction comes from the first middle point that differs from StartPosition. k
        /// counts the leading middle points that coincide with the start, and if all of them do,
        /// EndPosition gives the direction. _middlePoints must hold at least one point.
        /// </summary>
        private void UpdateRightAngleLineStartCap()
        {
            int k = 0;
            Point tempAwayBeginPoint = this._middlePoints[0];

            while (tempAwayBeginPoint.X == this.StartPosition.X &&
                  tempAwayBeginPoint.Y == this.StartPosition.Y &&
                  k < this._middlePoints.Count)
            {
                k++;
                if (k < this._middlePoints.Count)
                    tempAwayBeginPoint = this._middlePoints[k];
            }

            if (tempAwayBeginPoint.X == this.StartPosition.X &&
              tempAwayBeginPoint.Y == this.StartPosition.Y)
            {
                tempAwayBeginPoint = this.EndPosition;
            }

            // Visual Parameters
            double angle = GeometryUtil.GetAngleTo(tempAwayBeginPoint, this.StartPosition);
            angle = double.IsNaN(angle) ? 0 : angle;

            // Create CAP
            if (this.StartCapStyle == null)
            {
                tempAwayBeginPoint = this.WorldToBounds(this.StartPosition);
                Geometry cap = CapGeometryHelper.GetCapGeometry(this.StartCapType, ref tempAwayBeginPoint, angle, this.StartCapSize);
                tempAwayBeginPoint = this.BoundsToWorld(tempAwayBeginPoint);

                this.UpdateStartPoint(tempAwayBeginPoint);
                this.UpdateStartCap(cap);

                // Leading middle points that sat exactly on the old tip are moved to the
                // pulled-back start. Without this, the polyline would run from the pulled-back
                // start forward to the tip inside the cap and back again. The polyline is then
                // rewritten from the edited list.
                if (k > 0)
                {
                    for (var i = 0; i < k; i++)
                    {
                        this._middlePoints[i] = tempAwayBeginPoint;
                    }

                    this.UpdateMiddlePoints(this._middlePoints);
                }
            }
            else
                this.UpdateStartCapPresenter(angle);
        }

        /// <summary>
        /// Scans backward from the last middle point for one that differs from EndPosition. If none
        /// is found, the cap takes its direction from StartPosition. Middle points after index k
        /// coincide with the end.
        /// </summary>
        private void UpdateRightAngleLineEndCap()
        {
            int k = this._middlePoints.Count - 1;
            Point tempAwayBeginPoint = this._middlePoints[k];

            while (tempAwayBeginPoint.X == this.EndPosition.X &&
                  tempAwayBeginPoint.Y == this.EndPosition.Y &&
                  k > -1)
            {
                k--;
                if (k > -1)
                    tempAwayBeginPoint = this._middlePoints[k];
            }

            if (tempAwayBeginPoint.X == this.EndPosition.X &&
              tempAwayBeginPoint.Y == this.EndPosition.Y)
            {
                tempAwayBeginPoint = this.StartPosition;
            }

            // Visual Parameters
            double angle = GeometryUtil.GetAngleTo(tempAwayBeginPoint, this.EndPosition);
            angle = double.IsNaN(angle) ? 0 : angle;

            if (this.EndCapStyle == null)
            {
                // Create CAP
                tempAwayBeginPoint = this.WorldToBounds(this.EndPosition);
                Geometry cap = CapGeometryHelper.GetCapGeometry(this.EndCapType, ref tempAwayBeginPoint, angle, this.EndCapSize);
                tempAwayBeginPoint = this.BoundsToWorld(tempAwayBeginPoint);

                this.UpdateEndPoint(tempAwayBeginPoint);
                this.UpdateEndCap(cap);

                // Trailing middle points that sat on the tip are moved to the pulled-back end so
                // the stroke stops before the cap.
                if (k < this._middlePoints.Count - 1)
                {
                    for (var i = this._middlePoints.Count - 1; i > k; i--)
                    {
                        this._middlePoints[i] = tempAwayBeginPoint;
                    }

                    this.UpdateMiddlePoints(this._middlePoints);
                }
            }
            else
                this.UpdateEndCapPresenter(angle);
        }

        /// <summary>
        /// The flag makes the StartPosition handlers treat this as a snap: the node is not detached
        /// and no manual undo entry is added. The flag is cleared right after the assignment.
        /// </summary>
        private void UpdateStartPoint()
        {
            if (this.StartNode == null)
                return;

            Point startPosition = this.StartNode.GetConnectionPoint(this, this.StartNodeConnectionPointName, DiagramConnectionHandleType.Start);

            this.IsStartPointMoved = true;
            this.StartPosition = startPosition;
            this.IsStartPointMoved = false;
        }

        /// <summary>
        /// Same guarded assignment for the end. The point comes from EndNode and depends on
        /// EndNodeConnectionPointName.
        /// </summary>
        private void UpdateEndPoint()
        {
            if (this.EndNode == null)
                return;

            Point endPosition = this.EndNode.GetConnectionPoint(this, this.EndNodeConnectionPointName, DiagramConnectionHandleType.End);

            this.IsEndPointMoved = true;
            this.EndPosition = endPosition;
            this.IsEndPointMoved = false;
        }

        /// <summary>
        /// Replaces the middle points based on which ends are attached. When both ends are
        /// attached, each end is moved off the node side nearest its endpoint, and
        /// RightAngleConnectionHelper adds the routing corners between the two offset points. The
        /// spacing bounds passed to it are grown to include those points. The offset points are
        /// stored as the first and last middle points.
        /// </summary>
        private void UpdateRightAngleMiddlePoints()
        {
            _middlePoints = new PointCollection();

            //handle the scenario of 2 nodes
            if (this.StartNode != null && this.EndNode != null)
            {
                EdgeType closestNodeSide;
                EdgeType otherNodeSide;

                closestNodeSide = this.FindClosestSide(this.StartPosition, this.EndPosition, this.StartNode.Bounds);

                otherNodeSide = this.FindClosestSide(this.EndPosition, this.StartPosition, this.EndNode.Bounds);

                Point newStartPosition = this.GetPointOnBounds(this.StartNode, this.StartPosition, closestNodeSide, DiagramConnectionHandleType.Start);

                Point newEndPosition = this.GetPointOnBounds(this.EndNode, this.EndPosition, otherNodeSide, DiagramConnectionHandleType.End);

                Rect startBoundsWithSpacing = this.GetBoundsForNodeIncludingCapSize(this.StartNode.BoundsWithSpacing, newStartPosition, closestNodeSide);
                Rect endBoundsWithSpacing = this.GetBoundsForNodeIncludingCapSize(this.EndNode.BoundsWithSpacing, newEndPosition, otherNodeSide);

                _middlePoints.Add(newStartPosition);
                RightAngleConnectionHelper.AddRightAngleConnectionPoints(
                    _middlePoints, closestNodeSide, otherNodeSide,
                    newStartPosition, newEndPosition,
                    startBoundsWithSpacing, endBoundsWithSpacing
                    );

                _middlePoints.Add(newEndPosition);
            }
            else if (this.StartNode != null)  //if just startNode
            {
                EdgeType closestNodeSide;
                EdgeType nodeSideForAngle;

                closestNodeSide = this.FindClosestSide(this.StartPosition, this.EndPosition, this.StartNode.Bounds);

                Point newStartPosition = this.GetPointOnBounds(this.StartNode, this.StartPosition, closestNodeSide, DiagramConnectionHandleType.Start);

                _middlePoints.Add(newStartPosition);

                Rect startBoundsWithSpacing = this.GetBoundsForNodeIncludingCapSize(this.StartNode.BoundsWithSpacing, newStartPosition, closestNodeSide);

                double angle = this.EndPosition.GetAngleTo(newStartPosition).Degrees();

                nodeSideForAngle = GetEdgeTypeForAngle(angle);

                RightAngleConnectionHelper.AddRightAngleConnectionPoints(
                    _middlePoints,
                    closestNodeSide, nodeSideForAngle,
                    newStartPosition, this.EndPosition,
                    startBoundsWithSpacing, GetRectForEdgeType(nodeSideForAngle, this.EndPosition));
            }
            else if (this.EndNode != null) // if just endNode
            {
                // When only the end is attached, two points are added: the corner
                // (StartPosition.X, offset end Y), then the offset end point.
                EdgeType otherNodeSide;

                otherNodeSide = this.FindClosestSide(this.EndPosition, this.StartPosition, this.EndNode.Bounds);

                Point newPosition = this.GetPointOnBounds(this.EndNode, this.EndPosition, otherNodeSide, DiagramConnectionHandleType.End);

                _middlePoints.Add(new Point(this.StartPosition.X, newPosition.Y));
                _middlePoints.Add(newPosition);
            }
            else
            {
                _middlePoints.Add(new Point(this.StartPosition.X, this.EndPosition.Y));
            }
        }

		/// <summary>
		/// For Top or Left, the box spans from p towards +10 on both axes. For Bottom or Right,
		/// Rect normalises the corners to a box spanning from (p.X-10, p.Y-10) to p. Any other
		/// value gives a zero-size rect at the origin.
		/// </summary>
		private static Rect GetRectForEdgeType(EdgeType edgeType, Point p)
		{			
			switch (edgeType)
			{
				case EdgeType.Top:
				case EdgeType.Left:
					return new Rect(p, new Point(p.X + 10, p.Y + 10));
				case EdgeType.Bottom:
				case EdgeType.Right:
					return new Rect(p, new Point(p.X - 10, p.Y - 10));
			}

			return new Rect();
		}

        /// <summary>
        /// Maps an angle in degrees to a side. (315,360] and [0,45] give Right, (45,135] gives
        /// Bottom, and (135,225] gives Left; everything else, including (225,315] and any
        /// out-of-range angle, gives Top. For example, 45 gives Right and 315 gives Top.
        /// </summary>
        private static EdgeType GetEdgeTypeForAngle(double angle)
        {
            const double
                minAngleForRight = 315,
                maxAngleForRight = 45,
                minAngleForBottom = 45,
                maxAngleForBottom = 135,
                minAngleForLeft = 135,
                maxAngleForLeft = 225,
                minAngleForTop = 225,
                maxAngleForTop = 315;
           
            if ((angle > minAngleForRight && angle <= 360) || (angle >= 0 && angle <= maxAngleForRight))
                return EdgeType.Right;

            if ((angle > minAngleForBottom && angle <= maxAngleForBottom))
                return EdgeType.Bottom;

            if ((angle > minAngleForLeft && angle <= maxAngleForLeft))
                return EdgeType.Left;

            return EdgeType.Top;
        }

        /// <summary>
        /// If the offset point lies beyond the node's spacing box on the given side, that side of
        /// the box is stretched to the point. For example, with Top, a box top of 100 and a point
        /// at y 85, the top becomes 85 and the other sides stay. Points inside leave the box
        /// unchanged.
        /// </summary>
        private Rect GetBoundsForNodeIncludingCapSize(
            Rect boundsWithSpacing,
            Point pointNextToStart,
            EdgeType startNodeClosestSide)
        {
            switch (startNodeClosestSide)
            {
                case EdgeType.Top:
                    if (boundsWithSpacing.Top > pointNextToStart.Y)
                    {
                        boundsWithSpacing = new Rect(new Point(boundsWithSpacing.Left, pointNextToStart.Y), boundsWithSpacing.GetBottomRight());
                    }

                    break;
                case EdgeType.Left:
                    if (boundsWithSpacing.Left > pointNextToStart.X)
                    {
                        boundsWithSpacing = new Rect(new Point(pointNextToStart.X, boundsWithSpacing.Top), boundsWithSpacing.GetBottomRight());
                    }

                    break;
                case EdgeType.Bottom:
                    if (boundsWithSpacing.Bottom < pointNextToStart.Y)
                    {
                        boundsWithSpacing = new Rect(boundsWithSpacing.GetTopLeft(), new Point(boundsWithSpacing.Right, pointNextToStart.Y));
                    }

                    break;
                case EdgeType.Right:
                    if (boundsWithSpacing.Right < pointNextToStart.X)
                    {
                        boundsWithSpacing = new Rect(boundsWithSpacing.GetTopLeft(), new Point(pointNextToStart.X, boundsWithSpacing.Bottom));
                    }

                    break;
            }

            return boundsWithSpacing;
        }

        /// <summary>
        /// The offset is a cap presenter's LineOffset, or the cap width plus 5, and never less than
        /// 10. The default 8-wide cap gives 13. The point is pushed out from the chosen side by
        /// that amount and keeps its other coordinate; Left with node.Left 100 and point y 40 gives
        /// (87,40).
        /// </summary>
        private Point GetPointOnBounds(
            DiagramNode node,
            Point point,
            EdgeType closestNodeSide, 
            DiagramConnectionHandleType connectionSide)
        {
            double rotationalOffset;

            if(connectionSide == DiagramConnectionHandleType.Start)
                rotationalOffset = this.StartCapPresenter != null ? Math.Max(this.StartCapPresenter.LineOffset, 10) : Math.Max(this.StartCapSize.Width + 5, 10);
            else
                rotationalOffset = this.EndCapPresenter != null ? Math.Max(this.EndCapPresenter.LineOffset, 10) : Math.Max(this.EndCapSize.Width + 5, 10);

            switch (closestNodeSide)
            {
                case EdgeType.Left:
                    // The closest side the node is on its left
                    return new Point(node.Bounds.Left - rotationalOffset, point.Y);

                case EdgeType.Top:
                    // The closest side the node is on its top
                    return new Point(point.X, node.Bounds.Top - rotationalOffset);

                case EdgeType.Right:
                    return new Point(node.Bounds.Right + rotationalOffset, point.Y);

                case EdgeType.Bottom:
                    return new Point(point.X, node.Bounds.Bottom + rotationalOffset);
            }

            return point;
        }

        /// <summary>
        /// Measures the distance from point to the lines through each of the four edges; the edges
        /// are treated as unbounded lines, not segments. The smallest distance wins, checked in the
        /// order Left, Right, Top, Bottom. Ties within 1e-11 are broken by the direction from point
        /// to otherPoint.
        /// </summary>
        private EdgeType FindClosestSide(Point point, Point otherPoint, Rect bounds)
        {
            double left = bounds.Left, top = bounds.Y, right = bounds.Right, bottom = bounds.Bottom;

            double distanceToLeft = Math.Abs(left - point.X), 
                   distanceToRight = Math.Abs(right - point.X), 
                   distanceToTop = Math.Abs(top - point.Y), 
                   distanceToBottom = Math.Abs(bottom - point.Y);

            const double delta = 1e-11;

            var minimum = MathUtil.Min(new[] { distanceToLeft, distanceToRight, distanceToTop, distanceToBottom });

            // At the top-left corner, the left and top distances tie. Top wins if otherPoint lies
            // within [5π/4, 7π/4] of point, which is the upward quarter in screen coordinates;
            // otherwise the bottom tie is tested next, then the right tie, and then Left is
            // returned.
            if (Math.Abs(minimum - distanceToLeft) < delta)
            {
                if (Math.Abs(distanceToLeft - distanceToTop) < delta)
                {
                    double angle = GeometryUtil.GetAngleTo(point, otherPoint);

                    // if it is in the top node's half plane -> return top
                    if (angle >= 5 * (Math.PI/4) && angle <= 7 * (Math.PI/4))
                        return EdgeType.Top;
                    minimum = distanceToTop;
                }
                if (Math.Abs(distanceToLeft - distanceToBottom) < delta)
                {
                    minimum = distanceToTop;// since distanceToTop and distanceToBootom are about the same...

                    double angle = GeometryUtil.GetAngleTo(point, otherPoint);

                    // if it is in the bottom node's halfplane -> return bottom
                    if(angle >= RAD_45 && angle <= 3 * (Math.PI/4))
                        return EdgeType.Bottom;

                    minimum = distanceToBottom;
                }
                // Equal left and right distances mean point lies on the vertical midline of the
                // bounds. Right is chosen when otherPoint lies further right, so the line leaves
                // towards it.
                if (Math.Abs(distanceToLeft - distanceToRight) < delta)
                {
                    // this and the node are at about the same height
                    // We need to disambiguate

                    if (otherPoint.X > point.X)
                        return EdgeType.Right;
                }

                return EdgeType.Left;
            }
            else if (Math.Abs(minimum - distanceToRight) < delta)
            {
                if (Math.Abs(distanceToRight - distanceToTop) < delta)
                {
                    double angle = GeometryUtil.GetAngleTo(point, otherPoint);

                    // if it is in the top node's half plane -> return top
                    if (angle >= 5 * (Math.PI / 4) && angle <= 7 * (Math.PI / 4))
                        return EdgeType.Top;

                    minimum = distanceToTop;
                }
                if (Math.Abs(distanceToRight - distanceToBottom) < delta)
                {
                    double angle = GeometryUtil.GetAngleTo(point, otherPoint);

                    // if it is in the bottom node's half plane -> return bottom
                    if (angle >= RAD_45 && angle <= 3 * (Math.PI / 4))
                        return EdgeType.Bottom;

                    minimum = distanceToBottom;
                }

                return EdgeType.Right;
            }
            else if (Math.Abs(minimum - distanceToTop) < delta)
            {
                // if close to nodes at the same height-> choose the one on the other side
                if (Math.Abs(distanceToTop - distanceToBottom) < delta && otherPoint.Y > point.Y)
                    return EdgeType.Bottom;

                return EdgeType.Top;
            }

            return EdgeType.Bottom;
        }

        /// <summary>
        /// Uses exact Point equality, so any drift between the node's current connection point and
        /// StartPosition triggers a re-snap.
        /// </summary>
        private bool StartPointNeedsUpdate()
        {
            return this.StartNode != null && 
                this.StartNode.GetConnectionPoint(this, this.StartNodeConnectionPointName, DiagramConnectionHandleType.Start) != this.StartPosition;
        }

        private bool EndPointNeedsUpdate()
        {
            return this.EndNode != null && 
                this.EndNode.GetConnectionPoint(this, this.EndNodeConnectionPointName, DiagramConnectionHandleType.End) != this.EndPosition;
        }

        /// <summary>
        /// Does nothing outside a diagram. It also returns early when StartNode already carries the
        /// new key, which covers keys copied from the node. Because both values are typed object,
        /// that test compares references. Otherwise the connection is unregistered under the old
        /// key and registered again for the start side.
        /// </summary>
        private void SynchronizeStartNodeKey(object oldKey, object newKey)
        {
            if (this.Diagram == null)
                return;

            if (this.StartNode != null && this.StartNode.Key == newKey)
                return;

            if (oldKey != null)
            {
                Diagram.UnregisterConnection(oldKey, this, DiagramConnectionHandleType.Start);
            }

            if (newKey != null)
            {
                Diagram.RegisterConnection(this, DiagramConnectionHandleType.Start);
            }
        }

        /// <summary>
        /// Same flow for the end side: the early return when EndNode already holds this key object,
        /// then unregistering the old key, then registering the new one.
        /// </summary>
        private void SynchronizeEndNodeKey(object oldKey, object newKey)
        {
            if (this.Diagram == null)
                return;

            if (this.EndNode != null && this.EndNode.Key == newKey)
                return;

            if (oldKey != null)
            {
                Diagram.UnregisterConnection(oldKey, this, DiagramConnectionHandleType.End);
            }

            if (newKey != null)
            {
                Diagram.RegisterConnection(this, DiagramConnectionHandleType.End);
            }
        }

        /// <summary>
        /// Goes through the property so OnEndNodeChanged runs: the incoming list is cleared, the
        /// flag is set, and the key is nulled.
        /// </summary>
        private void DisconnectEndNode()
        {
            this.EndNode = null;
        }

        private void DisconnectStartNode()
        {
            this.StartNode = null;
        }

        /// <summary>
        /// Does nothing until the template provides the content presenter. OnApplyTemplate calls it
        /// before and after base.OnApplyTemplate.
        /// </summary>
        private void AttachContent()
        {
            if (this.ContentPresenter == null)
                return;

            this.ContentPresenter.Content = this.Content;
            this.ContentPresenter.ContentTemplate = this.ResolveContentTemplate();
        }

        /// <summary>
        /// Bounds must be set first, since UpdateContentPosition converts the new ContentPosition
        /// with WorldToBounds. The Bounds change also moves the control on its canvas through
        /// OnBoundsChanged.
        /// </summary>
        private void UpdateBounds()
        {
            this.Bounds = this.CalculateBounds();
            this.UpdateContentPosition(this.ContentPosition);
        }

        private void UpdateCaps()
        {
            this.UpdateStartCap();
            this.UpdateEndCap();
        }

        /// <summary>
        /// Moves only the drawn start of the figure, in bounds coordinates. The StartPosition
        /// property keeps the tip.
        /// </summary>
        private void UpdateStartPoint(Point p)
        {
            p = this.WorldToBounds(p);
            this.StartPath.StartPoint = p;
        }

        /// <summary>
        /// Passing null removes the start-cap geometry if there is any. Because the group holds at
        /// most the path and two caps, the remaining end cap is then the last child and its index
        /// is reset to Count-1. For example, [path,start,end] becomes [path,end], and the end index
        /// goes from 2 to 1. A non-null geometry is appended the first time and replaced in place
        /// afterwards.
        /// </summary>
        private void UpdateStartCap(Geometry geometry)
        {
            if(!this._isTemplateApplied)
                return;

            if (geometry == null)
            {
                if (this._startCapGeometryIndex != -1)
                {
                    this._geometryGroup.Children.RemoveAt(this._startCapGeometryIndex);
                    this._startCapGeometryIndex = -1;

                    if (this._endCapGeometryIndex != -1)
                    {
                        this._endCapGeometryIndex = 
                            this._geometryGroup.Children.Count - 1;
                    }
                }
            }
            else
            {
                if (this._startCapGeometryIndex == -1)
                {
                    this._geometryGroup.Children.Add(geometry);
                    this._startCapGeometryIndex = 
                        this._geometryGroup.Children.Count - 1;
                }
                else
                {
                    this._geometryGroup.Children[this._startCapGeometryIndex] = geometry;
                }
            }
        }

        /// <summary>
        /// This mirrors UpdateStartCap(Geometry). After the end cap is removed, the start cap's
        /// index is reset to the last child, which keeps both indexes valid whichever cap was added
        /// first.
        /// </summary>
        private void UpdateEndCap(Geometry geometry)
        {
            if(!this._isTemplateApplied)
                return;

            if (geometry == null)
            {
                if (this._endCapGeometryIndex != -1)
                {
                    this._geometryGroup.Children.RemoveAt(this._endCapGeometryIndex);
                    this._endCapGeometryIndex = -1;

                    if (this._startCapGeometryIndex != -1)
                    {
                        this._startCapGeometryIndex = 
                            this._geometryGroup.Children.Count - 1;
                    }
                }
            }
            else
            {
                if (this._endCapGeometryIndex == -1)
                {
                    this._geometryGroup.Children.Add(geometry);
                    this._endCapGeometryIndex = 
                        this._geometryGroup.Children.Count - 1;
                }
                else
                {
                    this._geometryGroup.Children[this._endCapGeometryIndex] = geometry;
                }
            }
        }

        /// <summary>
        /// The presenter is centred on a point PlacementOffset back from the tip, rotated about
        /// StartPosition by the line angle (radians, converted to degrees for the RenderTransform).
        /// It is measured only when its measure is invalid, so DesiredSize is available for
        /// centring. The figure's start is then pulled back by LineOffset along the same direction.
        /// For example, tip (100,50), angle 0 and LineOffset 6 give a line start of (94,50).
        /// </summary>
        private void UpdateStartCapPresenter(double angle)
        {
            var capPresenter = this.StartCapPresenter;

            if (!this._connectionCanvas.Children.Contains(capPresenter))
                this._connectionCanvas.Children.Add(capPresenter);

            Point olds = new Point(this.StartPosition.X - capPresenter.PlacementOffset, this.StartPosition.Y);
            olds = CapGeometryHelper.RotatePoint(olds, this.StartPosition, angle);
            Point pos = this.WorldToBounds(olds);

            if (!capPresenter.IsMeasureValid)
            {
                capPresenter.Measure(new Size(Double.PositiveInfinity, Double.PositiveInfinity));
            }

            Canvas.SetLeft(capPresenter, pos.X - (capPresenter.DesiredSize.Width) / 2);
            Canvas.SetTop(capPresenter, pos.Y - (capPresenter.DesiredSize.Height) / 2);

            if (capPresenter.UseRotation == true)
            {
                var rotate = new RotateTransform()
                {
                    Angle = angle.Degrees(),
                    CenterX = (capPresenter.DesiredSize.Width) / 2,
                    CenterY = (capPresenter.DesiredSize.Height) / 2
                };

                capPresenter.RenderTransform = rotate;
            }
            else
            {
                capPresenter.RenderTransform = null;
            }

            // Update Connection Point
            olds = new Point(this.StartPosition.X - capPresenter.LineOffset, this.StartPosition.Y);
            olds = CapGeometryHelper.RotatePoint(olds, this.StartPosition, angle);

            this.UpdateStartPoint(olds);
        }

        /// <summary>
        /// This mirrors UpdateStartCapPresenter for the end. The presenter is added to the
        /// connection canvas once, centred at PlacementOffset back from EndPosition, optionally
        /// rotated, and the polyline's last point is moved LineOffset back from the tip.
        /// </summary>
        private void UpdateEndCapPresenter(double angle)
        {
            var capPresenter = this.EndCapPresenter;
            if (!this._connectionCanvas.Children.Contains(capPresenter))
                this._connectionCanvas.Children.Add(capPresenter);

            Point olds = new Point(this.EndPosition.X - capPresenter.PlacementOffset, this.EndPosition.Y);
            olds = CapGeometryHelper.RotatePoint(olds, this.EndPosition, angle);
            Point pos = this.WorldToBounds(olds);

            if (!capPresenter.IsMeasureValid)
            {
                capPresenter.Measure(new Size(Double.PositiveInfinity, Double.PositiveInfinity));
            }

            Canvas.SetLeft(capPresenter, pos.X - (capPresenter.DesiredSize.Width) / 2);
            Canvas.SetTop(capPresenter, pos.Y - (capPresenter.DesiredSize.Height) / 2);

            if (capPresenter.UseRotation == true)
            {
                var rotate = new RotateTransform()
                {
                    Angle = angle.Degrees(),
                    CenterX = (capPresenter.DesiredSize.Width) / 2,
                    CenterY = (capPresenter.DesiredSize.Height) / 2
                };

                capPresenter.RenderTransform = rotate;
            }
            else
            {
                capPresenter.RenderTransform = null;
            }

            // Update Connection Point
            olds = new Point(this.EndPosition.X - capPresenter.LineOffset, this.EndPosition.Y);
            olds = CapGeometryHelper.RotatePoint(olds, this.EndPosition, angle);

            this.UpdateEndPoint(olds);
        }

        /// <summary>
        /// Checks membership first, so removing a presenter that is already gone does nothing.
        /// </summary>
        private void RemoveCapPresenter(DiagramConnectionCapPresenter dccp)
        {
            if (this._connectionCanvas.Children.Contains(dccp))
                this._connectionCanvas.Children.Remove(dccp);
        }

        /// <summary>
        /// A polyline holding only its end point, with no new points, has nothing to change. When
        /// the diagram enables line jumps, the jump-aware writer is used, which also stores the
        /// start and removes redundant corners.
        /// </summary>
        private void UpdateMiddlePoints(PointCollection pc)
        {
            int currentCount = this._startPolyLineSegment.Points.Count;

            if (currentCount == 1 && pc == null)
                return;

            if (this.Diagram == null || Diagram.ConnectionLineJumps == ConnectionLineJumpType.None)
                this.UpdateMiddlePointsNoCollisions(pc, currentCount);
            else
                this.UpdateMiddlePointsForCollisions(pc, currentCount);
        }
        
        /// <summary>
        /// Keeps only the last polyline point, which is the end. The new list is the start in
        /// bounds coordinates, the converted middle points, then that end. Any point lying between
        /// two neighbours on the same vertical or horizontal line is dropped, so the jump code sees
        /// only real corners. With a null list, only the end remains.
        /// </summary>
        private void UpdateMiddlePointsForCollisions(PointCollection pc, int currentCount)
        {
            for (int i = 0; i < currentCount - 1; i++)
            {
                this._startPolyLineSegment.Points.RemoveAt(0);
            }

            if (pc != null)
            {
                var points = pc.Select(p => this.WorldToBounds(p)).ToList();
                points.Insert(0, this.WorldToBounds(this.StartPosition));
                points.Add(this._startPolyLineSegment.Points.Last());

                this._startPolyLineSegment.Points.Clear();

                // Remove points that are at the same position, 
                // but also remove middle points that create no visible changes in the connection lines
                // (eg. [0, 20], [0,0], [0,30] => [0,20], [0,30])
                List<Point> pointsToRemove = new List<Point>();
                for (int i = 0; i < points.Count-2; i++)
                {
                    Point p1 = points[i];
                    Point p2 = points[i+1];
                    Point p3 = points[i+2];

                    if((p1.X == p2.X && p2.X == p3.X)
                        || (p1.Y == p2.Y && p2.Y == p3.Y))
                    {
                        pointsToRemove.Add(p2);
                    }
                }
                // Removes by value, so when equal points repeat, List.Remove drops the first
                // match.
                foreach (Point pointToRemove in pointsToRemove)
                {
                    points.Remove(pointToRemove);
                }

                points.Distinct(new PointComparerWithErrorMargin());

                foreach (var point in points)
                {
                    _startPolyLineSegment.Points.Add(point);
                }
            }
        }

        /// <summary>
        /// Removes every point except the last, walking backwards so the indexes stay valid. Each
        /// converted middle point is then inserted before the end point, which keeps their order.
        /// </summary>
        private void UpdateMiddlePointsNoCollisions(PointCollection pc, int currentCount)
        {
            for (int i = currentCount - 2; i >= 0; i--)
            {
                this._startPolyLineSegment.Points.RemoveAt(i);
            }

            if (pc != null)
            {
                foreach (var point in pc)
                {
                    Point p = this.WorldToBounds(point);
                    this._startPolyLineSegment.Points.Insert(this._startPolyLineSegment.Points.Count - 1, p);
                }
            }
        }

        /// <summary>
        /// Overwrites the polyline's last slot. Non-plottable points, such as the NaN placeholder,
        /// are written without conversion.
        /// </summary>
        private void UpdateEndPoint(Point p)
        {
            int currentCount = this._startPolyLineSegment.Points.Count;
            
            if (p.IsPlottable())
                p = this.WorldToBounds(p);

            this._startPolyLineSegment.Points[currentCount - 1] = p;
        }

        /// <summary>
        /// World to control-local conversion. With Bounds at (40,15), world (50,20) becomes (10,5).
        /// Every stored geometry point goes through this conversion, so a change to Bounds requires
        /// the geometry to be rewritten.
        /// </summary>
        internal Point WorldToBounds(Point p)
        {
            return new Point((p.X - this.Bounds.X), (p.Y - this.Bounds.Y));
        }

        /// <summary>
        /// Inverse of WorldToBounds. It is used to turn cap-adjusted points and path points back
        /// into diagram coordinates.
        /// </summary>
        private Point BoundsToWorld(Point p)
        {
            return new Point((p.X + this.Bounds.X), (p.Y + this.Bounds.Y));
        }

        /// <summary>
        /// The position is converted before the null check, then applied as a translation of the
        /// content panel inside the control.
        /// </summary>
        private void UpdateContentPosition(Point position)
        {
            position = this.WorldToBounds(position);

            if(this._rootContentPanel == null)
                return;

            this._rootContentPanel.RenderTransform = new TranslateTransform(position.X, position.Y);
        }

        /// <summary>
        /// Forces a fresh measure with unlimited space on every call, so edited text is reflected
        /// at once. Without a content panel, Size.Empty is returned.
        /// </summary>
        private Size GetContentSize()
        {
            if (this._rootContentPanel != null)
            {
                this._rootContentPanel.InvalidateMeasure();

                if (!this._rootContentPanel.IsMeasureValid)
                {
                    this._rootContentPanel.Measure(new Size(Double.MaxValue, Double.MaxValue));
                }

                return this._rootContentPanel.DesiredSize;
            }

            return Size.Empty;
        }

        private void ResolveConnectionProperties()
        {
            this.AttachContent();
        }

        /// <summary>
        /// Points match within the comparer's error margin, so a crossing found again at a slightly
        /// different spot is not recorded twice.
        /// </summary>
        private bool IntersectionIsAlreadyAdded(DiagramConnection connection, Point intersectionPoint)
        {
            return this.Intersections.ContainsKey(connection)
                && this.Intersections[connection].Contains(intersectionPoint, new PointComparerWithErrorMargin());
        }

        private void AddIntersection(DiagramConnection connection, Point intersectionLocation)
        {
            if (!this.Intersections.ContainsKey(connection))
            {
                this.Intersections.Add(connection, new List<Point>());
            }

            this.Intersections[connection].Add(intersectionLocation);
        }

        /// <summary>
        /// Does nothing when no jumps were recorded. Otherwise the geometry goes back to one figure
        /// with one polyline. For RightAngle, the last point among all polylines becomes the end
        /// point again; other types reset the polyline to just the end or the NaN placeholder. The
        /// dictionary is then cleared, and callers rebuild the middle points afterwards.
        /// </summary>
        private void RemoveIntersections()
        {
            if (this.Intersections.Count == 0)
                return;

            if (this.ConnectionType == DiagramConnectionType.RightAngle)
            {
                List<Point> allPoints = GetAllPointsInWorldCoordinates(this);
                this.UpdateEndPoint(allPoints.Last());
            }
            else
            {
                this._startPolyLineSegment.Points.Clear();

                if (this.EndPosition.IsPlottable())
                    this._startPolyLineSegment.Points.Add(this.WorldToBounds(this.EndPosition));
                else
                    this._startPolyLineSegment.Points.Add(new Point(double.NaN, double.NaN));
            }

            this.PathGeometry.Figures.Clear();
            this.PathGeometry.Figures.Add(this.StartPath);
            this.StartPath.Segments.Clear();
            this.StartPath.Segments.Add(this._startPolyLineSegment);
            this.Intersections.Clear();
        }

        /// <summary>
        /// RightAngle connections return every polyline point of every figure in world coordinates.
        /// Other types return the start followed by either those path points, when extra segments
        /// or figures exist, or just the end.
        /// </summary>
        private static List<Point> GetAllPointsInWorldCoordinates(DiagramConnection connection)
        {
            if (connection.ConnectionType == DiagramConnectionType.RightAngle)
                return GetAllPointsFromSegments(connection);

            List<Point> points = new List<Point> { connection.StartPosition };

            if (connection.StartPath.Segments.Count > 1 || connection.PathGeometry.Figures.Count > 1)
                points.AddRange(GetAllPointsFromSegments(connection));
            else
                points.Add(connection.EndPosition);

            return points;
        }

        private static List<Point> GetAllPointsFromSegments(DiagramConnection connection)
        {
            return connection.PathGeometry.Figures
                .SelectMany(f => f.Segments)
                .OfType<PolyLineSegment>()
                .SelectMany(p => p.Points)
                .Select(p => connection.BoundsToWorld(p))
                .ToList();
        }

        /// <summary>
        /// The clone starts with the same two positions. Its other connection properties are copied
        /// by CloneDiagramConnectionProperties, with content copied only when cloneContent is true.
        /// </summary>
        private DiagramConnection CloneConnection(bool cloneContent)
        {
            var clone = new DiagramConnection
            {
                StartPosition = this.StartPosition,
                EndPosition = this.EndPosition
            };

            CloneDiagramConnectionProperties(this, clone, cloneContent);
            return clone;
        }
        #endregion

        #region Methods (Internal)

        /// <summary>
        /// Goes through the node properties, so the connection lists, positions and keys update as
        /// usual. After that, ChildKeys connections get a hierarchical definition from the diagram.
        /// </summary>
        internal void SetNode(DiagramNode node, DiagramConnectionHandleType type)
        {
            if (type == DiagramConnectionHandleType.End)
            {
                this.EndNode = node;
            }
            else
            {
                this.StartNode = node;
            }

            if (Diagram != null && Origin == ConnectionOrigin.ChildKeys)
            {
                Diagram.AssignHierarchicalConnectionDefinition(this);
            }
        }

        /// <summary>
        /// Returns the key stored for the requested side, which may be set before the node itself
        /// is resolved.
        /// </summary>
        internal object GetNodeId(DiagramConnectionHandleType type)
        {
            if (type == DiagramConnectionHandleType.End)
            {
                return this.EndNodeKey;
            }
            else
            {
                return this.StartNodeKey;
            }
        }

        /// <summary>
        /// Predicts a Move without changing anything. Ends attached to a selected node stay put,
        /// because they follow that node; the other ends shift by the offset. Returns whether
        /// either end would move. Hierarchical connections return false with both points unchanged.
        /// </summary>
        internal bool SimulateMove(double offsetX, double offsetY, out Point newStartPoint, out Point newEndPoint)
        {
            newStartPoint = this.StartPosition;
            newEndPoint = this.EndPosition;

            if (this.Origin == ConnectionOrigin.Children || this.Origin == ConnectionOrigin.ChildKeys)
                return false;

            bool isMoving = false;

            if (this.StartNode == null || !this.StartNode.IsSelected)
            {
                double x = this.StartPosition.X + offsetX;
                double y = this.StartPosition.Y + offsetY;

                newStartPoint = new Point(x, y);

                isMoving = true;
            }

            if (this.EndNode == null || !this.EndNode.IsSelected)
            {
                double x = this.EndPosition.X + offsetX;
                double y = this.EndPosition.Y + offsetY;

                newEndPoint = new Point(x, y);

                isMoving = true;
            }

            return isMoving;
        }

        /// <summary>
        /// Does nothing unless this connection and its diagram are loaded and line jumps are
        /// enabled. Each segment pair between this and every other loaded connection is trimmed to
        /// exclude the caps and tested for a crossing. A crossing already recorded by either
        /// connection is skipped.
        /// </summary>
        internal void DetectCollisions()
        {
            if (!this.IsLoaded || this.Diagram == null || !this.Diagram.IsLoaded || this.Diagram.ConnectionLineJumps == ConnectionLineJumpType.None)
                return;

            var currentItemJumpPoints = GetAllPointsInWorldCoordinates(this);

            var otherConnections = this.Diagram.Items.OfType<DiagramConnection>().Where(c => c != this);
            foreach (DiagramConnection connection in otherConnections)
            {
                if (!connection.IsLoaded)
                    continue;

                var otherConnItemJumpPoints = GetAllPointsInWorldCoordinates(connection);
                for (var currentIndex = 0; currentIndex < currentItemJumpPoints.Count - 1; currentIndex++)
                {
                    Point currStart = currentItemJumpPoints[currentIndex], currEnd = currentItemJumpPoints[currentIndex + 1];

                    IntersectionHelper.GetPointOutsideCaps(this, ref currStart, ref currEnd);

                    for (var otherIndex = 0; otherIndex < otherConnItemJumpPoints.Count - 1; otherIndex++)
                    {
                        Point otherStart = otherConnItemJumpPoints[otherIndex], otherEnd = otherConnItemJumpPoints[otherIndex + 1];

                        IntersectionHelper.GetPointOutsideCaps(connection, ref otherStart, ref otherEnd);

                        Point intersectionPoint = new Point(0, 0);
                        if (IntersectionHelper.CheckForIntersection(
                            currStart, currEnd, 
                            otherStart, otherEnd,
                            ref intersectionPoint) 
                            && !this.IntersectionIsAlreadyAdded(connection, intersectionPoint)
                            && !connection.IntersectionIsAlreadyAdded(this, intersectionPoint))
                        {
                            int myZIndex = this.ZIndex;
                            int itsZIndex = connection.ZIndex;

                            // The jump is placed on this line when it has the higher ZIndex and
                            // its segment has room for it, or whenever the other line's segment
                            // has no room.
                            if ((myZIndex > itsZIndex && IntersectionHelper.LineCanFitIntersection(
                                    currStart, currEnd, intersectionPoint))
                                    || !IntersectionHelper.LineCanFitIntersection(
                                        otherStart, otherEnd, intersectionPoint))
                            {
                                var intersectionData = new IntersectionData(
                                    this,
                                    intersectionPoint,
                                    currentItemJumpPoints[currentIndex], currentItemJumpPoints[currentIndex + 1]);

                                IntersectionHelper.AddIntersectionToConnection(intersectionData);
                                this.AddIntersection(connection, intersectionPoint);

                                //NOTE: In case there are more than 1 intersection and this is clicked first -> order them according to their location on the line
                                currentItemJumpPoints = GetAllPointsInWorldCoordinates(this);
                                currEnd = currentItemJumpPoints[currentIndex + 1];
                            }
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Order matters. Old jumps are removed so the polyline is back to its base form. The world
        /// middle points are then rebuilt, the bounds are recomputed from them, and only then are
        /// the points written in bounds coordinates.
        /// </summary>
        internal void UpdateMiddlePoints()
        {
            this.RemoveIntersections();

            if (this.ConnectionType == DiagramConnectionType.Straight)
                this._middlePoints = null;
            else
                this.UpdateRightAngleMiddlePoints();

            this.UpdateBounds();
            this.UpdateMiddlePoints(this._middlePoints);
        }

        /// <summary>
        /// Only refreshes once the connection belongs to a diagram and is loaded, so property
        /// changes during construction do not trigger diagram-wide work.
        /// </summary>
        private void UpdateAllConnectionPaths()
        {
            if (this.Diagram != null && this.IsLoaded)
                this.Diagram.UpdateAllConnectionPaths(false);
        }
        #endregion Methods (Internal)

        #region Methods (Protected)

        /// <summary>
        /// Same as Clone(true): the content is copied along with the connection.
        /// </summary>
        public override DiagramItem Clone()
        {
            return CloneConnection(true);
        }

        public override DiagramItem Clone(bool cloneContent)
        {
            return CloneConnection(cloneContent);
        }

        /// <summary>
        /// Shifts each end not held by a selected node. These assignments run the position handlers
        /// without move flags, so an end whose node is attached but not selected is detached from
        /// it, unless IsStartNodeMoved or IsEndNodeMoved is set. Hierarchical connections never
        /// move.
        /// </summary>
        public override void Move(double offsetX, double offsetY)
        {
            if (this.Origin == ConnectionOrigin.Children || this.Origin == ConnectionOrigin.ChildKeys)
                return;

            if (this.StartNode == null || !this.StartNode.IsSelected)
            {
                double x = this.StartPosition.X + offsetX;
                double y = this.StartPosition.Y + offsetY;

                this.StartPosition = new Point(x, y);
            }

            if (this.EndNode == null || !this.EndNode.IsSelected)
            {
                double x = this.EndPosition.X + offsetX;
                double y = this.EndPosition.Y + offsetY;

                this.EndPosition = new Point(x, y);
            }
        }

        /// <summary>
        /// Adds cap details, the path, node keys, position, size and state to the base visual data.
        /// When no keys are set but both nodes are, the path is named from the node keys, for
        /// example "A_B"; otherwise it takes the control Name. Explicit keys always name the path.
        /// </summary>
        public override VisualData.DiagramItemVisualData ExportViewShapes()
        {
            VisualData.DiagramConnectionVisualData visualData = new VisualData.DiagramConnectionVisualData(base.ExportViewShapes());
            visualData.ActualStartCapType = this.StartCapType;
            visualData.ActualEndCapType = this.EndCapType;
            visualData.ActualStartCapSize = this.StartCapSize;
            visualData.ActualEndCapSize = this.EndCapSize;

            if (this.IsInView)
            {
                //add path

                visualData.Key = this.Name;

                if (this.StartNodeKey == null && this.EndNodeKey == null)
                {
                    if (this.StartNode != null && this.EndNode != null)
                    {
                        visualData.Path = new PathVisualData(this.StartNode.Key?.ToString() + "_" + this.EndNode.Key?.ToString(), this.ShapePath);

                        visualData.StartNodeKey = this.StartNode.Key;
                        visualData.EndNodeKey = this.EndNode.Key;
                    }
                    else
                    {
                        visualData.Path = new PathVisualData(this.Name, this.ShapePath);
                    }
                }
                else
                {
                    visualData.Path = new PathVisualData(this.StartNodeKey?.ToString() + "_" + this.EndNodeKey?.ToString(), this.ShapePath);

                    visualData.StartNodeKey = this.StartNodeKey;
                    visualData.EndNodeKey = this.EndNodeKey;
                }
            }

            // The canvas position of the shape panel is used when it is a number; otherwise the
            // left and top of BoundsWithContent are used.
            visualData.X = _shapePanel != null && !double.IsNaN(Canvas.GetLeft(_shapePanel)) ? Canvas.GetLeft(_shapePanel) : this.BoundsWithContent.X;
            visualData.Y = _shapePanel != null && !double.IsNaN(Canvas.GetTop(_shapePanel)) ? Canvas.GetTop(_shapePanel) : this.BoundsWithContent.Y;
            visualData.Width = this.BoundsWithContent.Width;
            visualData.Height = this.BoundsWithContent.Height;
            visualData.IsSelected = this.IsSelected;
            visualData.IsVisible = this.Visibility == Visibility.Visible;
            visualData.StartPosition = this.StartPosition;
            visualData.EndPosition = this.EndPosition;
            visualData.ConnectionType = this.ConnectionType;
            visualData.StartCapType = this.StartCapType;
            visualData.EndCapType = this.EndCapType;
            visualData.StartCapSize = this.StartCapSize;
            visualData.EndCapSize = this.EndCapSize;
            visualData.DisplayedMemberPathValue = GetDisplayedMemberPathValue();

            if (this.StartCapPresenter != null)
                visualData.StartCapPresenter = new VisualData.DiagramConnectionCapPresenterVisualData(this.StartCapPresenter);
            if (this.EndCapPresenter != null)
                visualData.EndCapPresenter = new VisualData.DiagramConnectionCapPresenterVisualData(this.EndCapPresenter);

            // Jump points are exported in bounds coordinates to match the exported path geometry.
            var convertedIntersections = new Dictionary<DiagramConnection, List<Point>>();
            foreach (var intersectingConnectionPair in this.Intersections)
			{
                convertedIntersections.Add(intersectingConnectionPair.Key, 
                    intersectingConnectionPair.Value.Select(p => this.WorldToBounds(p)).ToList());
            }

            visualData.ConnectionLineJumps = convertedIntersections;
                
            return visualData;
        }

        /// <summary>
        /// Walks a fixed template layout: child 0 (Grid), its child 1 (Grid), that Grid's child 0
        /// (Grid), then its child 1 (DiagramItemContentPresenter), and finally a TextBlock as that
        /// presenter's first child. Any missing level or different type returns null, so a reshaped
        /// template yields no value.
        /// </summary>
        private string GetDisplayedMemberPathValue()
        {
            if(VisualTreeHelper.GetChildrenCount(this) == 0)
                return null;

            var rootContentPanel = VisualTreeHelper.GetChild(this, 0) as Grid;
            if(rootContentPanel == null)
                return null;

            if (VisualTreeHelper.GetChildrenCount(rootContentPanel) <= 1)
                return null;

            var rootContentPanelGridImpl = VisualTreeHelper.GetChild(rootContentPanel, 1) as Grid;
            if(rootContentPanelGridImpl == null)
                return null;

            if (VisualTreeHelper.GetChildrenCount(rootContentPanelGridImpl) == 0)
                return null;

            var rootContentPanelGrid = VisualTreeHelper.GetChild(rootContentPanelGridImpl, 0) as Grid;
            if (rootContentPanelGrid == null)
                return null;

            if (VisualTreeHelper.GetChildrenCount(rootContentPanelGrid) <= 1)
                return null;

            var diagramItemContentPresenter = VisualTreeHelper.GetChild(rootContentPanelGrid, 1) as DiagramItemContentPresenter;
            if (diagramItemContentPresenter == null)
                return null;

            if (VisualTreeHelper.GetChildrenCount(diagramItemContentPresenter) == 0)
                return null;

            var tb = VisualTreeHelper.GetChild(diagramItemContentPresenter, 0) as TextBlock;

            if (tb != null)
            {
                return tb.Text;
            }

            return null;
        }

        /// <summary>
        /// Draws the route in world coordinates as plain line segments with the connection's
        /// stroke. Caps and line jumps are not drawn. For a straight line the list is just the
        /// start and the end.
        /// </summary>
        internal override System.Windows.Media.DrawingVisual GetDrawingVisual()
        {
            var visual = new DrawingVisual();
            DrawingContext dc = visual.RenderOpen();
            Pen pen = new Pen(this.Stroke, this.StrokeThickness);
            List<Point> points = new List<Point>() { this.StartPosition };
            if (this._middlePoints != null)
            {
                points.AddRange(this._middlePoints);
            }
            points.Add(this.EndPosition);
            Point pointStart = points[0];
            for (int i = 1; i < points.Count; i++)
			{
			    var endPoint = points[i];
                dc.DrawLine(pen, pointStart, endPoint);
                pointStart = endPoint;
			}

            dc.Close();

            return visual;
        }

		protected static void CloneDiagramConnectionProperties(DiagramConnection original, DiagramConnection clone)
		{
			CloneDiagramConnectionProperties(original, clone, true);
		}

		/// <summary>
		/// Base item properties are copied first, then the type, point names, cap sizes, cap types
		/// and cap styles. Copying the styles runs the style handlers on the clone, which create
		/// its cap presenters.
		/// </summary>
		protected static void CloneDiagramConnectionProperties(DiagramConnection original, DiagramConnection clone, bool cloneContent)
        {
            CloneDiagramItemProperties(original, clone, cloneContent);

            CloneDependencyProperty(original, clone, ConnectionTypeProperty);
            CloneDependencyProperty(original, clone, StartNodeConnectionPointNameProperty);
            CloneDependencyProperty(original, clone, EndNodeConnectionPointNameProperty);
            CloneDependencyProperty(original, clone, StartCapSizeProperty);
            CloneDependencyProperty(original, clone, EndCapSizeProperty);
            CloneDependencyProperty(original, clone, StartCapTypeProperty);
            CloneDependencyProperty(original, clone, EndCapTypeProperty);
            CloneDependencyProperty(original, clone, StartCapStyleProperty);
            CloneDependencyProperty(original, clone, EndCapStyleProperty);
        }

        /// <summary>
        /// Nulling the nodes removes this connection from their lists and clears the keys. The NaN
        /// positions are then ignored by the position handlers, and the diagram reference is
        /// dropped last.
        /// </summary>
        internal override void Unregister()
        {
            this.StartNode = null;
            this.EndNode = null;
            this.StartPosition = new Point(double.NaN, double.NaN);
            this.EndPosition = new Point(double.NaN, double.NaN);
            this.Diagram = null;
        }

        /// <summary>
        /// New content can change its size, so the bounds and content placement are recomputed.
        /// </summary>
        protected override void OnContentChanged(object oldValue, object newValue)
        {
            base.OnContentChanged(oldValue, newValue);
            this.UpdateBounds();
        }

        /// <summary>
        /// Keys set before the connection joined a diagram are registered now. Null is passed as
        /// the old key, so there is never an unregister call here.
        /// </summary>
        protected override void OnDiagramChanged(XamDiagram oldValue, XamDiagram newValue)
        {
            base.OnDiagramChanged(oldValue, newValue);
            this.SynchronizeStartNodeKey(null, this.StartNodeKey);
            this.SynchronizeEndNodeKey(null, this.EndNodeKey);
        }

        /// <summary>
        /// Places the control so its top-left matches Bounds. This is the origin that WorldToBounds
        /// measures from.
        /// </summary>
        protected override void OnBoundsChanged(Rect oldValue, Rect newValue)
        {
            base.OnBoundsChanged(oldValue, newValue);
            Canvas.SetTop(this, this.Bounds.Y);
            Canvas.SetLeft(this, this.Bounds.X);
        }

        public override void OnApplyTemplate()
        {
            // A new geometry group is built below, so both cap indexes are reset to match its
            // empty cap slots.
            this._startCapGeometryIndex = this._endCapGeometryIndex = -1;

			if(this._shapePanel != null)
			   this._shapePanel.Children.Clear(); // to avoid dublicated Paths when the template gets changed at runtime

            this._connectionCanvas = (Panel)this.GetTemplateChild("ConnectionCanvas");
            this._rootContentPanel = (Grid)this.GetTemplateChild("RootContentPanel");

            this.ContentPanel = (Grid)this.GetTemplateChild("ContentPanel");
            this.ContentPresenter = (DiagramItemContentPresenter)this.GetTemplateChild("ContentPresenter");
            this.EditPanel = (Panel)this.GetTemplateChild("EditPanel");
            this._shapePanel = (Panel)this.GetTemplateChild("ShapePanel");

            var underlayPath = (Path)this.GetTemplateChild("UnderlayPath");
            var path = (Path)this.GetTemplateChild("ShapePath");

            // Each template application builds a new PathGeometry holding the shared start figure.
            // That geometry sits at index 0 of a new group, and the group is shared by the
            // underlay and shape paths so both draw the same outline.
            this._pathGeometry = new PathGeometry();
            this._pathGeometry.Figures.Add(this._startPathFigure);

            this._geometryGroup = new GeometryGroup();
            this._geometryGroup.Children.Insert(0, this._pathGeometry);

            path.Data = this._geometryGroup;
            underlayPath.Data = this._geometryGroup;

            this.ShapePath = path;

            this.ResolveConnectionProperties();
            this.InitializeShapePath();

            base.OnApplyTemplate();

            // The flag is set before the updates below, because the cap routines skip all work
            // until the template parts exist.
            this._isTemplateApplied = true;

            this.ResolveConnectionProperties();            
            this.UpdateMiddlePoints();
            this.UpdateCaps();
            this.UpdateAllConnectionPaths();
        }

        /// <summary>
        /// Fills the edit panel with a centred text box holding the content text. It takes focus
        /// once loaded, and every keystroke recomputes the bounds so the content area can grow.
        /// </summary>
        internal override void CreateEditControls()
        {
            var advancedFocusTextBox = new AdvancedFocusTextBox()
                                            {
                                               Text = this.Content != null ? this.Content.ToString() : String.Empty,
                                               MinWidth = 30,
                                               TextAlignment = TextAlignment.Center,
                                               VerticalAlignment = VerticalAlignment.Center,
                                               HorizontalAlignment = HorizontalAlignment.Center,
                                               Foreground = this.Foreground
                                            };
            advancedFocusTextBox.Loaded += (obj, e) => advancedFocusTextBox.Focus();
            advancedFocusTextBox.TextChanged += (obj, e) => this.UpdateBounds();

            this.AdvancedTextBox = advancedFocusTextBox;
            this.EditPanel.Children.Add(advancedFocusTextBox);
        }

        /// <summary>
        /// Recomputes the bounds so the handles sit on the current line. The connection must be in
        /// a diagram, because Diagram is dereferenced without a check.
        /// </summary>
        internal override void UpdateResizeHandles()
        {
            this.UpdateBounds();

            HandlesManager.AddConnectionResizeHandles(this, this.Diagram.View.HandlesLayer);
        }
        
        #endregion Methods (Protected)

        #region Event overriding
        /// <summary>
        /// Clears any cursor override on each move over the connection and marks the event handled,
        /// so parent elements do not process the same mouse move.
        /// </summary>
        protected override void OnMouseMove(MouseEventArgs e)
        {
            base.OnMouseMove(e);

            //event on the MouseLeave is not sent on changing cursor icon reason. 
            Mouse.OverrideCursor = null;

            e.Handled = true;
        }
        #endregion

        #region AutomationPeer
        protected override AutomationPeer OnCreateAutomationPeer()
        {
            return new DiagramConnectionAutomationPeer(this);
        }
        #endregion AutomationPeer

        #region ZIndex event

        /// <summary>
        /// Line jumps go to the connection with the higher ZIndex in DetectCollisions, so every
        /// path in the diagram is refreshed.
        /// </summary>
        protected override void OnZIndexChanged(int oldValue, int newValue)
        {
            base.OnZIndexChanged(oldValue, newValue);
            //Redraw connections so that z index will be applied in drawing
            this.UpdateAllConnectionPaths();
        }
        #endregion

        #region OnItemAdded


        /// <summary>
        /// Detaches both nodes through their properties, so a cancelled add leaves no entries in
        /// their connection lists.
        /// </summary>
        internal override void OnItemAddingCancelled()
        {
            if (StartNode != null)
            {
                StartNode = null;
            }

            if (EndNode != null)
            {
                EndNode = null;
            }

            base.OnItemAddingCancelled();
        }
        #endregion
        /// <summary>
        /// On first load, paths are refreshed so jumps appear for connections created from data.
        /// </summary>
        private void DiagramConnection_Loaded(object sender, RoutedEventArgs e)
        {
            //NOTE: this is useful when loading data in the first time
            UpdateAllConnectionPaths();
        }
        #region Private constants: ConstantStringsFromXAML

        private const string StartNodePropertyName = "StartNode",
                             EndNodePropertyName = "EndNode";
        /// <summary>
        /// StartCapStylePropertyName and EndCapStylePropertyName feed the StyleTypedProperty
        /// attributes on the class, so they must match the property names.
        /// </summary>
        internal const string EndNodeKeyPropertyName = "EndNodeKey",
                             StartNodeKeyPropertyName = "StartNodeKey",
                             StartPositionPropertyName = "StartPosition",
                             EndEndPositionPropertyName = "EndPosition",
                             StartNodeConnectionPointNamePropertyName = "StartNodeConnectionPointName",
                             EndNodeConnectionPointNamePropertyName = "EndNodeConnectionPointName",
                             StartCapTypePropertyName = "StartCapType",
                             EndCapTypePropertyName = "EndCapType",
                             StartCapSizePropertyName = "StartCapSize",
                             EndCapSizePropertyName = "EndCapSize",
                             StartCapStylePropertyName = "StartCapStyle",
                             EndCapStylePropertyName = "EndCapStyle";
        /// <summary>
        /// ConnectionDefinitionPropertyName is the name raised by the ConnectionDefinition setter.
        /// </summary>
        private const string ConnectionTypePropertyName = "ConnectionType",
                             ContentPositionPropertyName = "ContentPosition",
                             ConnectionDefinitionPropertyName = "ConnectionDefinition";
		#endregion
    }

}
