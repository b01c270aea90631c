/*
 * Positions the nodes of a network control. It groups nodes into connected components, runs a
 * force-directed placement on every component with more than one node, then packs the components
 * into one bounding rectangle and returns that rectangle. Apply recomputes the component list only
 * when the control's LayoutUpdateTrigger reports a structure or expansion change, and then resets
 * the trigger, so later calls reuse the cached list. The force-directed instance is created once
 * and shared by every component and call. Packing keeps a 15-unit margin at the edges and a
 * 10-unit gap between components.
 */
using System;
using System.Collections.Generic;
using System.Windows;

namespace Infragistics.Controls.Maps
{
    internal class Layout
    {
        /// <summary>
        /// Each entry pairs a component's non-collapsed nodes with a node count. The count also
        /// includes nodes reached only through collapsed nodes.
        /// </summary>
        List<Tuple<List<NetworkNodeNode>, int>> _connectedComponents;
        readonly XamNetworkNode _networkNode;
        FruchtermanReingold _fd;

        public Layout(XamNetworkNode networkNode)
        {
            _networkNode = networkNode;
        }

        public virtual Rect Apply()
        {
            // Reading and resetting the trigger here means consecutive calls with no change skip
            // the graph traversal.
            var layoutUpdateTrigger = _networkNode.LayoutUpdateTrigger;
            if (layoutUpdateTrigger == LayoutUpdateTriggerType.GraphStructureChanged ||
                layoutUpdateTrigger == LayoutUpdateTriggerType.NodeExpansionChanged)
            {
                // After a structure change, every node's collapsed flag is cleared and the nodes
                // in CollapsedNodes are collapsed again. This rebuilds collapse state against the
                // new graph before components are found.
                if (layoutUpdateTrigger == LayoutUpdateTriggerType.GraphStructureChanged &&
                    _networkNode.CollapsedNodes.Count > 0)
                {
                    foreach (var node in _networkNode.Nodes)
                        node.IsCollapsed = false;
                    foreach (var node in _networkNode.CollapsedNodes)
                        node.Collapse();
                }

                _connectedComponents = GetConnectedComponents(_networkNode.Nodes);
                _networkNode.LayoutUpdateTrigger = LayoutUpdateTriggerType.None;
            }

            var layoutBounds = Rect.Empty;
            var horizontalFill = false;
            double left = 0, top = 0, maxWidth = 0, maxHeight = 0;
            foreach (var component in _connectedComponents)
            {
                // The average size feeds the force layout. It also caches each node's Size, which
                // GetAccumulatedBounds reads right after.
                var size = GetNodesAverageSize(_networkNode.NodesPanel, component.Item1);
                // A one-node component keeps its current position and is only moved by the packing
                // below.
                if (component.Item1.Count > 1)
                    ComputeLocations(component.Item1, size.Width, size.Height, _networkNode.IsLayoutRandom,
                        _networkNode.NodeDistance, component.Item2);

                var graphBounds = GetAccumulatedBounds(component.Item1);
                // The first component anchors the layout. Example: its bounds are 200x100 at
                // (-50,30). It is shifted by (65,-15) to start at (15,15), and layoutBounds
                // becomes 0,0 to 215x115.
                if (layoutBounds.IsEmpty)
                {
                    ShiftNodes(component.Item1, -graphBounds.Left + 15, -graphBounds.Top + 15);
                    layoutBounds = new Rect(0, 0, graphBounds.Width + 15, graphBounds.Height + 15);

                    // The first component's shape chooses the fill direction. In the example, 215
                    // > 115, so later components fill rows below it starting at left 15, top 125.
                    // A tall first component makes them fill columns to its right instead.
                    if (layoutBounds.Width > layoutBounds.Height)
                    {
                        left = layoutBounds.Left + 15;
                        top = layoutBounds.Bottom + 10;
                        horizontalFill = true;
                    }
                    else
                    {
                        left = layoutBounds.Right + 10;
                        top = layoutBounds.Top + 15;
                        horizontalFill = false;
                    }
                }
                else
                {
                    if (horizontalFill)
                    {
                        // A new row starts when the next component would cross the current right
                        // edge. The row cursor drops by the tallest component placed in the
                        // previous row plus the gap.
                        if (left + graphBounds.Width > layoutBounds.Right)
                        {
                            left = layoutBounds.Left + 15;
                            top += maxHeight + 10;
                            maxHeight = 0;
                        }
                    }
                    else
                    {
                        // In column fill, a component that would pass the bottom edge starts a new
                        // column, offset by the widest component of the previous column.
                        if (top + graphBounds.Height > layoutBounds.Bottom)
                        {
                            left += maxWidth + 10;
                            top = layoutBounds.Top + 15;
                            maxWidth = 0;
                        }
                    }

                    // The component is moved so its top-left lands on the cursor. Its bounds are
                    // moved the same way, so the union grows layoutBounds to cover it.
                    ShiftNodes(component.Item1, left - graphBounds.Left, top - graphBounds.Top);
                    graphBounds.X = left;
                    graphBounds.Y = top;
                    layoutBounds.Union(graphBounds);

                    if (horizontalFill)
                        left += graphBounds.Width + 10;
                    else
                        top += graphBounds.Height + 10;

                    // Both running maxima are kept whatever the fill direction, but only the one
                    // for the active direction is read and reset.
                    maxWidth = Math.Max(maxWidth, graphBounds.Width);
                    maxHeight = Math.Max(maxHeight, graphBounds.Height);
                }
            }

            // Adds the trailing 15-unit margin on the right and bottom. When there are no
            // components, Rect.Empty is returned unchanged.
            if (layoutBounds != Rect.Empty)
            {
                layoutBounds.Width += 15;
                layoutBounds.Height += 15;
            }

            return layoutBounds;
        }

        /// <summary>
        /// Translates every node by the same offset, so the relative positions inside a component
        /// are preserved.
        /// </summary>
        public static void ShiftNodes(IEnumerable<NetworkNodeNode> nodes, double x, double y)
        {
            foreach (var node in nodes)
            {
                node.X += x;
                node.Y += y;
            }
        }

        void ComputeLocations(List<NetworkNodeNode> nodes, double width, double height, bool isLayoutRandom, double k, int nodesNumber)
        {
            if (_fd == null)
                _fd = new FruchtermanReingold {Beautify = true};

            _fd.IsLayoutRandom = isLayoutRandom;

            // A non-positive or non-finite NodeDistance falls back to the geometric mean of the
            // average node sides. Example: 10 nodes averaging 40x20 give k ≈ 28.28. The area then
            // grows as n^0.83, here about 6.76, giving roughly 462 by 326.
            if (k <= 0 || Double.IsNaN(k) || Double.IsInfinity(k))
                k = Math.Sqrt(width * height);

            _fd.K = (float)k;
            _fd.Width = (float)(Math.Pow(nodes.Count, 0.83) * (width + _fd.K));
            _fd.Height = (float)(Math.Pow(nodes.Count, 0.83) * (height + _fd.K));
            _fd.ComputeLocations(nodes, nodesNumber, true);
        }

        /// <summary>
        /// Breadth-first search over both in- and out-connections. It only follows connections
        /// included in layout that lead to visible, unvisited nodes. Non-collapsed neighbours join
        /// the component's list and queue. A collapsed neighbour is not listed; instead, every node
        /// reachable through it is counted by TraverseGraph. Because collapsedNodesSet is shared
        /// across components, each collapsed region is counted once.
        /// </summary>
        static List<Tuple<List<NetworkNodeNode>, int>> GetConnectedComponents(IEnumerable<NetworkNodeNode> nodes)
        {
            //store the nodes which have already been traversed
            HashSet<NetworkNodeNode> nodesSet;
            //store the collapsed nodes which have already been traversed
            HashSet<NetworkNodeNode> collapsedNodesSet = new HashSet<NetworkNodeNode>();
            List<Tuple<List<NetworkNodeNode>, int>> listComponents = new List<Tuple<List<NetworkNodeNode>, int>>(1);
            Queue<NetworkNodeNode> queue = new Queue<NetworkNodeNode>();
            nodesSet = new HashSet<NetworkNodeNode>();
            foreach (var node in nodes)
            {
                if (!nodesSet.Contains(node) &&
                    node.IsIncludedInLayout)
                {
                    var listNodes = new List<NetworkNodeNode>();
                    var nodesNumber = 0;
                    // The queue is reused across components and is empty here after each search;
                    // clearing it keeps each component's search independent.
                    queue.Clear();
                    nodesSet.Add(node);
                    queue.Enqueue(node);
                    listNodes.Add(node);
                    while (queue.Count > 0)
                    {
                        var currentNode = queue.Dequeue();

                        // Each dequeued node is counted once, because a node is marked in nodesSet
                        // before it is enqueued.
                        nodesNumber++;

                        //Run through the out-connections
                        foreach (var connection in currentNode.OutConnections)
                        {
                            var nextNode = connection.Target;

                            if (connection.IsIncludedInLayout &&
                                nextNode.IsVisible &&
                                !nodesSet.Contains(nextNode))
                            {
                                // If next node does not collapsed then enque it for process(for searching components)
                                if (!nextNode.IsCollapsed)
                                {
                                    nodesSet.Add(nextNode);
                                    queue.Enqueue(nextNode);
                                    listNodes.Add(nextNode);
                                }
                                else if (!collapsedNodesSet.Contains(nextNode))
                                    nodesNumber += TraverseGraph(nextNode, nodesSet, collapsedNodesSet);
                            }
                        }

                        //Run through the in-connections
                        foreach (var connection in currentNode.InConnections)
                        {
                            var nextNode = connection.Source;

                            if (!nodesSet.Contains(nextNode) &&
                                nextNode.IsVisible &&
                                connection.IsIncludedInLayout)
                            {
                                // If next node does not collapsed then enque it for process(for searching components)
                                if (!nextNode.IsCollapsed)
                                {
                                    nodesSet.Add(nextNode);
                                    queue.Enqueue(nextNode);
                                    listNodes.Add(nextNode);
                                }
                                else if (!collapsedNodesSet.Contains(nextNode))
                                    nodesNumber += TraverseGraph(nextNode, nodesSet, collapsedNodesSet);
                            }
                        }
                    }
                    Tuple<List<NetworkNodeNode>, int> tuple = new Tuple<List<NetworkNodeNode>, int>(listNodes, nodesNumber);
                    listComponents.Add(tuple);
                }
            }
            return listComponents;

        }

        /// <summary>
        /// Counts the nodes reachable from a collapsed root, including the root, that are not
        /// already in the main component. These nodes are marked only in collapsedNodesSet, so they
        /// never enter the component's node list. Example: a collapsed C linked to unvisited,
        /// visible D and E returns 3.
        /// </summary>
        static int TraverseGraph(NetworkNodeNode rootNode, HashSet<NetworkNodeNode> nodesSet, HashSet<NetworkNodeNode> collapsedNodesSet)
        {
            var nodesNumber = 0;
            Queue<NetworkNodeNode> queue = new Queue<NetworkNodeNode>();
            collapsedNodesSet.Add(rootNode);
            queue.Enqueue(rootNode);
            while (queue.Count > 0)
            {
                var currentNode = queue.Dequeue();

                nodesNumber++;

                //Run through the out-connections
                foreach (var connection in currentNode.OutConnections)
                {
                    var nextNode = connection.Target;

                    if (connection.IsIncludedInLayout &&
                         nextNode.IsVisible &&
                    !nodesSet.Contains(nextNode) &&
                    !collapsedNodesSet.Contains(nextNode))
                    {
                        {
                            collapsedNodesSet.Add(nextNode);
                            queue.Enqueue(nextNode);
                        }
                    }
                }

                //Run through the in-connections
                foreach (var connection in currentNode.InConnections)
                {
                    var nextNode = connection.Source;

                    if (!nodesSet.Contains(nextNode) && !collapsedNodesSet.Contains(nextNode) &&
                         nextNode.IsVisible &&
                    connection.IsIncludedInLayout)
                    {
                        {
                            collapsedNodesSet.Add(nextNode);
                            queue.Enqueue(nextNode);
                        }
                    }
                }
            }

            return nodesNumber;
        }

        /// <summary>
        /// Sizes are measured once per node through the panel and cached in Size with
        /// IsSizeComputed. Later layouts reuse the cached size.
        /// </summary>
        static Size GetNodesAverageSize(NetworkNodeNodesPanel nodesPanel, List<NetworkNodeNode> nodes)
        {
            var width = 0.0;
            var height = 0.0;
            foreach (var node in nodes)
            {
                Size nodeSize;
                if (node.IsSizeComputed)
                    nodeSize = node.Size;
                else
                {
                    nodeSize = nodesPanel.GetElementSize(node);
                    node.Size = nodeSize;
                    node.IsSizeComputed = true;
                }

                width += nodeSize.Width;
                height += nodeSize.Height;
            }

            // Every component list holds at least its starting node, so the division is by one or
            // more.
            width /= nodes.Count;
            height /= nodes.Count;
            return new Size(width, height);
        }

        /// <summary>
        /// Returns the union of node rectangles built from X, Y and the cached Size. It returns
        /// Rect.Empty for no nodes.
        /// </summary>
        static Rect GetAccumulatedBounds(IEnumerable<NetworkNodeNode> nodes)
        {
            var bounds = Rect.Empty;
            // Rect is a struct, so assigning it to bounds copies it. One instance can therefore be
            // reused for every node.
            Rect nodeBounds = new Rect();
            foreach (var node in nodes)
            {
                nodeBounds.X = node.X;
                nodeBounds.Y = node.Y;
                nodeBounds.Width = node.Size.Width;
                nodeBounds.Height = node.Size.Height;
                if (bounds.IsEmpty)
                    bounds = nodeBounds;
                else
                    bounds.Union(nodeBounds);
            }

            return bounds;
        }
    }
}
