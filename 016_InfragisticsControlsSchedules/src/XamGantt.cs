/*
 * Couples the Gantt control's task table grid with its timescale chart and turns loose command
 * parameters into tasks and column definitions. During grid layout, BeforeRenderRow pushes the
 * chart's desired heights into each grid row as a minimum height, and AfterRenderRow records the
 * height each grid row asked for. AfterRowsPanelMeasure then updates or rebuilds the chart's
 * visible GanttRow list so each chart row sits at the same vertical offset as its grid row. The
 * display scroll bars are bound to the grid's own scroll bars while the InitializingScrollBars
 * flag is held. The GetCommand helpers resolve a command parameter, falling back to the selection
 * or to the grid's active cell.
 */
using System.Linq;

namespace Infragistics.Controls.Schedules
{
    /// <summary>
    /// Represents a control for displaying tabular and graphical task scheduling information, such as the duration and dependencies of tasks in a project.
    /// </summary>
    public partial class XamGantt : ProjectControlBase, Infragistics.ICommandTarget
    {
        #region Methods

        #region Internal Methods

        /// <summary>
        /// Selects the row.
        /// </summary>
        private bool SelectRow(Infragistics.Controls.Grids.Row row, Infragistics.Controls.Grids.XamGrid grid, Infragistics.Controls.Grids.InvokeAction action = Infragistics.Controls.Grids.InvokeAction.Automatic)
        {
            // Returns false without touching the grid when either argument is missing. Otherwise
            // the active cell is moved into the target row before the row is selected, so the
            // grid's active cell and its selection end up on the same row.
            if (null == row || null == grid)
                return false;

            System.Collections.ObjectModel.Collection<Infragistics.Controls.Grids.CellBase> visibleCells = row.VisibleCells;
            // A row with no visible cells skips the active-cell move and is selected directly.
            if (visibleCells.Count > 0)
            {
                // The new active cell stays in the column that is active now, or uses the row's
                // first visible cell when the grid has no active cell. For example, with the
                // active cell in the third column of row 5, selecting row 8 activates row 8's
                // third-column cell.
                Infragistics.Controls.Grids.CellBase cell = grid.ActiveCell;
                if (null == cell)
                    cell = visibleCells[0];
                else 
                    cell = row.Cells[grid.ActiveCell.Column];
                
                if (object.ReferenceEquals(cell, grid.ActiveCell) == false)
                {
                    grid.SetActiveCell(cell, action: action);
                    
                    // SetActiveCell may leave a different cell active. When the grid's active cell
                    // is not the requested one afterwards, the row is not selected and false is
                    // returned.
                    if (object.ReferenceEquals(grid.ActiveCell, cell) == false)
                        return false;
                }
            }

            // The result is whatever the grid's own SelectRow reports for the given invoke action.
            return grid.SelectRow(row, action: action);
        }

        /// <summary>
        /// Opens the task-dependency context menu anchored on the drawn line of the given
        /// dependency. The presenter that draws that dependency is found by reference among the
        /// children of the dependency-lines layer. If the chart, the layer or a matching presenter
        /// is absent, nothing is shown.
        /// </summary>
        internal void ShowContextMenu(ProjectTaskDependency dependency)
        {
            Infragistics.CoreUtilities.ValidateNotNull(dependency, nameof(dependency));
            Primitives.GanttTimescaleArea chart = this._chart;
            if (chart != null)
            {
                Infragistics.Controls.Primitives.ElementLayer<Infragistics.Controls.Schedules.Primitives.TimescaleAreaBase> layer = chart.ContentLayerManager.GetLayer(Infragistics.Controls.Schedules.Primitives.PredefinedGanttLayers.TaskDependencyLines);
                if (layer != null)
                {
                    System.Windows.Controls.Panel panel = Infragistics.Controls.Primitives.ElementLayerExtensions.ToView<Schedules.Primitives.TimescaleAreaBase>(layer);
                    foreach (object child in panel.Children)
                    {
                        Infragistics.Controls.Schedules.Primitives.GanttTaskDependencyPresenter presenter = child as Infragistics.Controls.Schedules.Primitives.GanttTaskDependencyPresenter;
                        if (presenter != null && object.ReferenceEquals(presenter.Dependency, dependency))
                        {
                            // The anchor starts at the centre of the whole presenter. It is
                            // replaced by the centre of the first line segment that is at least
                            // partly inside the panel.
                            System.Windows.FrameworkElement elementForPosition = presenter;
                            System.Windows.Point position = new System.Windows.Point(elementForPosition.ActualWidth / 2, elementForPosition.ActualHeight / 2);
                            System.Windows.Shapes.Path[] lines = presenter.GetLines();
                            if (lines != null)
                            {
                                foreach (System.Windows.Shapes.Path path in lines)
                                {
                                    if (path.Data != null)
                                    {
                                        System.Windows.Rect bounds = path.Data.Bounds;
                                        // The panel's visible rectangle is mapped into the path's
                                        // coordinate space so it can be intersected with the
                                        // geometry bounds, which are in the path's own space. For
                                        // example, with an identity transform, a 400x300 panel and
                                        // a segment with bounds (350, 10, 100, 2) intersect in
                                        // (350, 10, 50, 2). The menu then anchors at (375, 11),
                                        // the middle of the visible part of the segment.
                                        System.Windows.Rect visibleTimescaleArea = panel.TransformToVisual(path).TransformBounds(new System.Windows.Rect(0, 0, panel.ActualWidth, panel.ActualHeight));
                                        bounds.Intersect(visibleTimescaleArea);
                                        if (!bounds.IsEmpty)
                                        {
                                            position = new System.Windows.Point(bounds.Left + bounds.Width / 2, bounds.Top + bounds.Height / 2);
                                            elementForPosition = path;
                                            break;
                                        }
                                    }
                                }
                            }
                            // Whichever element supplied the point, the point is converted into
                            // the presenter's coordinates, because the menu is placed relative to
                            // the presenter.
                            position = elementForPosition.TransformToVisual(presenter).Transform(position);
                            // A zero-size rectangle at the point gives the menu helper an exact
                            // anchor. The return ends the search after the first matching
                            // presenter.
                            this._contextMenuHelper.ShowContextMenu(Schedules.GanttContextMenuArea.TaskDependency, false, Infragistics.Controls.Menus.PlacementMode.ContextMenu, presenter, new System.Windows.Rect(position, new System.Windows.Size()), null);
                            return;
                        }
                    }
                }
            }
        }

        #endregion Internal Methods


        #region Virtual Methods

        #region Internal Virtual Methods

        /// <summary>
        /// Only GanttCommand instances are accepted; any other ICommand is reported as unsupported
        /// unless a derived class overrides this.
        /// </summary>
        internal virtual bool SupportsCommand(System.Windows.Input.ICommand command)
        {
            return command is Infragistics.Controls.Schedules.Primitives.GanttCommand;
        }

        #endregion Internal Virtual Methods


        #region Protected Virtual Methods

        #region Private Methods

        /// <summary>
        /// Called after the grid renders a row. A header row's actual height becomes the chart's
        /// minimum timescale header height, so both headers line up. A task row's desired height is
        /// cached per task in _rowDesiredExtents. The desired size is returned unchanged, so this
        /// method only records values.
        /// </summary>
        private System.Windows.Size AfterRenderRow(Infragistics.Controls.Grids.RowBase row, System.Windows.Size desired)
        {
            if (row is Infragistics.Controls.Grids.Primitives.HeaderRow && this._chart != null)
                this._chart.MinTimescaleHeaderHeight = row.ActualHeight;
            else if (row.Data is Infragistics.Controls.Schedules.IProjectTask)
                this._rowDesiredExtents[row.Data as Infragistics.Controls.Schedules.IProjectTask] = desired.Height;

            return desired;
        }

        /// <summary>
        /// Runs after the grid's rows panel is measured and mirrors the grid's visible rows into
        /// the chart's VisibleRowsSource. A first pass walks the grid rows alongside the chart's
        /// existing rows and updates them in place while their tasks match in order. At the first
        /// mismatch it switches to a full rebuild. Non-task rows take up vertical space but get no
        /// chart row.
        /// </summary>
        private void AfterRowsPanelMeasure()
        {
            Primitives.ProjectTableGrid grid = this._grid;
            Schedules.Primitives.ProjectTableGridRowsPanel panel = grid == null ? null : grid.Panel as Schedules.Primitives.ProjectTableGridRowsPanel;
            if (panel != null)
            {
                // Collects every task seen on screen in this pass. The set is used at the end
                // against the cached row extents.
                System.Collections.Generic.HashSet<IProjectTask> activeTasks = new System.Collections.Generic.HashSet<Schedules.IProjectTask>();
                System.Collections.Generic.IEnumerator<Schedules.Primitives.GanttRow> visibleRowsEnumerator = this._chart != null ? this._chart.VisibleRowsManager.VisibleRows.GetEnumerator() : null;
                System.Collections.ObjectModel.Collection<Infragistics.Controls.Grids.RowBase> visibleRows = panel.VisibleRows;
                var activeRow = this.ActiveRow;
                IProjectTask activeTask = activeRow is null ? null : activeRow.Value.Task;
                // With no chart there is nothing to update in place, so the method starts in
                // rebuild mode. The rebuild itself is still skipped, because it also requires a
                // chart.
                bool createdVisibleRows = visibleRowsEnumerator == null;
                // Only the fractional part of the scroll value is used. It gives the share of the
                // first grid row that lies above the top edge.
                double offsetY = this._verticalScrollBar != null ? this._verticalScrollBar.Value % 1d : 0d;
                double nextY = this._verticalScrollBar != null ? this._verticalScrollBar.Value % 1d : 0d;
                int visibleRowIndex, visibleRowCount = visibleRows.Count;
                for (visibleRowIndex = 0; visibleRowIndex < visibleRowCount; visibleRowIndex++)
                {
                    Infragistics.Controls.Grids.RowBase gridRow = visibleRows[visibleRowIndex];
                    IProjectTask task = gridRow.Data as IProjectTask;
                    double gridRowHeight = gridRow.ActualHeight;

                    // The first row starts above the top edge by its scrolled-off share. With a
                    // scroll value of 12.25 and a first row 20 high, nextY is -5, so that row
                    // spans -5 to 15 and the next row starts at 15.
                    if (visibleRowIndex == 0)
                        nextY = -gridRowHeight * offsetY;

                    if (task != null)
                    {
                        activeTasks.Add(task);

                        if (!createdVisibleRows)   // update upto already existing visible row, it will rebuild the rest.
                        {
                            // if the row doesn't exist or there's no row in the grid or the task is 
                            // different, then enter re-build mode
                            if (!visibleRowsEnumerator.MoveNext() || visibleRowsEnumerator.Current.Task != task)
                            {
                                createdVisibleRows = true;
                            }
                            else
                            {
                                // In-place update: the chart row takes the grid row's alternate,
                                // active and selected state and its vertical position, and keeps a
                                // reference to the grid row.
                                Infragistics.Controls.Schedules.Primitives.GanttRow row = visibleRowsEnumerator.Current;
                                row.IsAlternate = gridRow.IsAlternateRow;
                                // Active is decided by reference against the task of ActiveRow.
                                // With no active row, activeTask is null, and since task is
                                // non-null here, no row is flagged.
                                row.IsActive = object.ReferenceEquals(task, activeTask);
                                row.Position = new Infragistics.Controls.Primitives.ItemPosition(nextY, gridRowHeight);
                                // Only rows of type Row carry selection; any other RowBase is
                                // shown unselected.
                                row.IsSelected = gridRow is Infragistics.Controls.Grids.Row && ((Infragistics.Controls.Grids.Row)gridRow).IsSelected;
                                row.GridRow = gridRow;
                            }
                        }
                    }

                    // Advanced for every grid row, including non-task rows, so later chart rows
                    // stay aligned with grid rows that have no chart counterpart.
                    nextY += gridRowHeight;
                }

                if (!createdVisibleRows && visibleRowsEnumerator != null && visibleRowsEnumerator.MoveNext())   // there's extra rows in the chart, remove them
                {
                    // The enumerator already stands on the first surplus chart row. Its index in
                    // VisibleRowsSource marks where the tail starts, and the whole tail is removed
                    // with one range call.
                    Infragistics.Collections.ObservableCollectionExtended<Infragistics.Controls.Schedules.Primitives.GanttRow> visibleRowsSource = this._chart.VisibleRowsManager.VisibleRowsSource;
                    int firstExtraVisibleRowIndex = visibleRowsSource.IndexOf(visibleRowsEnumerator.Current);
                    visibleRowsSource.RemoveRange(firstExtraVisibleRowIndex, visibleRowsSource.Count - firstExtraVisibleRowIndex);
                }

                // re-build rows
                if (createdVisibleRows && this._chart != null)
                {
                    Infragistics.Collections.ObservableCollectionExtended<Infragistics.Controls.Schedules.Primitives.GanttRow> visibleRowsSource = this._chart.VisibleRowsManager.VisibleRowsSource;

                    // Existing chart rows are indexed by task so the rebuild reuses their GanttRow
                    // objects and creates new ones only for tasks that have just come into view.
                    System.Collections.Generic.Dictionary<IProjectTask, Infragistics.Controls.Schedules.Primitives.GanttRow> existingRowsByTask = new System.Collections.Generic.Dictionary<IProjectTask, Infragistics.Controls.Schedules.Primitives.GanttRow>();
                    foreach (Infragistics.Controls.Schedules.Primitives.GanttRow visibleRow in visibleRowsSource)
                        existingRowsByTask[visibleRow.Task] = visibleRow;

                    // The clear and the re-adds are bracketed by BeginUpdate and EndUpdate so the
                    // source is refilled as one update rather than item by item.
                    visibleRowsSource.BeginUpdate();
                    visibleRowsSource.Clear();

                    for (visibleRowIndex = 0; visibleRowIndex < visibleRowCount; visibleRowIndex++)
                    {
                        Infragistics.Controls.Grids.RowBase gridRow = visibleRows[visibleRowIndex];
                        IProjectTask task = gridRow.Data as IProjectTask;
                        double gridRowHeight = gridRow.ActualHeight;

                        // Positions are recomputed from the same starting offset as in the first
                        // pass, because nextY already ran to the bottom there.
                        if (visibleRowIndex == 0)
                            nextY = -gridRowHeight * offsetY;

                        if (task != null)
                        {
                            if (!existingRowsByTask.TryGetValue(task, out Infragistics.Controls.Schedules.Primitives.GanttRow row))
                                row = new Infragistics.Controls.Schedules.Primitives.GanttRow(task);
                            row.IsAlternate = gridRow.IsAlternateRow;
                            row.IsActive = object.ReferenceEquals(task, activeTask);
                            row.Position = new Infragistics.Controls.Primitives.ItemPosition(nextY, gridRowHeight);
                            row.IsSelected = gridRow is Infragistics.Controls.Grids.Row && ((Infragistics.Controls.Grids.Row)gridRow).IsSelected;
                            row.GridRow = gridRow;
                            visibleRowsSource.Add(row);
                        }

                        nextY += gridRowHeight;
                    }

                    visibleRowsSource.EndUpdate();
                }

                // The cached desired heights in _rowDesiredExtents are cleared against the set of
                // tasks seen in this pass.
                this._rowDesiredExtents.ClearExcept(activeTasks);
            }
        }

        /// <summary>
        /// Sets a row's minimum height and reports whether it changed. A negative height is treated
        /// as null, meaning no minimum. A null height stays null, because a lifted comparison with
        /// null is false. For example, -1 becomes null, and if the row already has no minimum the
        /// method returns false and leaves the row alone.
        /// </summary>
        private bool ApplyMinRowHeight(Infragistics.Controls.Grids.RowBase row, double? height)
        {
            if (height < 0)
                height = null;

            if (height == row.MinimumRowHeight)
                return false;

            row.MinimumRowHeight = height;
            // ActualHeight is reset to zero only when the minimum actually changed, so rows whose
            // minimum is unchanged keep their measured height.
            row.ActualHeight = 0;
            return true;

        }

        /// <summary>
        /// Called before the grid renders a row, as the counterpart of AfterRenderRow. A header row
        /// takes the chart's desired timescale header height as its minimum, and a task row takes
        /// the chart's desired extent for its task. With no chart, the header's minimum becomes
        /// null and task rows are left unchanged.
        /// </summary>
        private void BeforeRenderRow(Infragistics.Controls.Grids.RowBase row)
        {
            if (row is Infragistics.Controls.Grids.Primitives.HeaderRow)
            {
                this.ApplyMinRowHeight(row, this._chart?.TimescaleHeaderDesiredSize.Height);
                return;
            }

            if ( row.Data is Infragistics.Controls.Schedules.IProjectTask && this._chart != null )
            {
                var desiredExtents = this._chart.TaskRowDesiredExtents;
                this.ApplyMinRowHeight(row, desiredExtents[row.Data as Infragistics.Controls.Schedules.IProjectTask]);
            }
        }

        #endregion Private Methods

        #endregion Protected Virtual Methods

        #endregion Virtual Methods

        #region Internal Methods

        /// <summary>
        /// Begins a task drag operation from the specified element according to the specified allowed drag areas.
        /// </summary>
        /// <param name="sourceElement">The <see cref="GanttTaskPresenterBase"/> from which to initiate the drag.</param>
        /// <param name="areaType">The type of task areas on which the drag can be applied.</param>
        /// <param name="mouseDownPoint">The point on which the drag operation is initiated.</param>
        /// <param name="isAutomationPeerMove">Whether the drag should be peformed by automation.</param>
        /// <param name="deltaX">The amount of X movement from the start of the drag point to the destination.</param>
        /// <param name="deltaY">The amount of Y movement from the start of the drag point to the destination.</param>
        /// <returns>Whether the drag was successfully started.</returns>
        internal bool BeginDrag(Infragistics.Controls.Schedules.Primitives.GanttTaskPresenterBase sourceElement, Infragistics.Controls.Schedules.Primitives.AllowedGanttTaskDragAreaTypes areaType, System.Windows.Point mouseDownPoint, bool isAutomationPeerMove = false, double deltaX = 0, double deltaY = 0)
        {
            // A drag starts only when a chart exists and the grid is no longer in edit mode. An
            // edit in progress is ended first, and if ExitEditMode(false) reports failure, no drag
            // starts. Automation moves pass the deltas to PerformAutomationDrag, while mouse drags
            // ignore deltaX and deltaY and start from mouseDownPoint alone.
            Primitives.GanttTimescaleArea chart = this._chart;
            if (chart == null)
                return false;

            Primitives.ProjectTableGrid grid = this._grid;
            if (grid != null && grid.CurrentEditCell != null && !grid.ExitEditMode(false))
                return false;

            if (isAutomationPeerMove)
                return chart.DragManager.PerformAutomationDrag(sourceElement, areaType, mouseDownPoint, deltaX, deltaY);
            else
                return chart.DragManager.BeginDrag(sourceElement, areaType, mouseDownPoint);

        }

        /// <summary>
        /// Binds the display horizontal scroll bar (_gridScrollBar) to the grid's horizontal bar,
        /// but only while that grid bar exists and is visible; otherwise the display bar is
        /// unbound. When resetVisibilityBinding is set, GridScrollBarVisibilityProperty is rebound
        /// to the grid bar's Visibility, or cleared when there is no grid bar.
        /// </summary>
        private void BindGridScrollBarHorizontal(bool resetVisibilityBinding)
        {
            // The previous flag value is saved and restored in finally. Nested calls, such as
            // BindGridScrollBars calling this method while already holding the flag, therefore
            // leave the flag as the outermost caller set it, even when a binding throws.
            bool initializingScrollBars = this.GetFlag(InternalFlags.InitializingScrollBars);
            this.SetFlag(InternalFlags.InitializingScrollBars, true);
            try
            {
                System.Windows.Controls.Primitives.ScrollBar gridScrollBar = this._grid == null ? null : ((Infragistics.IProvideScrollInfo)this._grid).HorizontalScrollBar;

                if (resetVisibilityBinding)
                {
                    if (gridScrollBar == null)
                        this.ClearValue(GridScrollBarVisibilityProperty);
                    else
                        this.SetBinding(GridScrollBarVisibilityProperty, new System.Windows.Data.Binding("Visibility") { Source = gridScrollBar });
                }

                if (gridScrollBar == null || gridScrollBar.Visibility.Equals(System.Windows.Visibility.Visible) == false)
                {
                    this.BindGridScrollBars(this._gridScrollBar, null, false);
                    if (this._gridScrollBar != null)
                    {
                        // An unbound display bar is disabled while there is no grid at all. When
                        // the grid exists and its bar is only hidden, IsEnabled goes back to its
                        // default.
                        if (this._grid == null)
                            this._gridScrollBar.IsEnabled = false;
                        else
                            this._gridScrollBar.ClearValue(System.Windows.Controls.Primitives.ScrollBar.IsEnabledProperty);
                    }
                }
                else
                {
                    // The false argument leaves the display bar's own Visibility unbound; only
                    // GridScrollBarVisibilityProperty tracks the grid bar's visibility.
                    this.BindGridScrollBars(this._gridScrollBar, gridScrollBar, false);
                }
            }
            finally
            {
                this.SetFlag(InternalFlags.InitializingScrollBars, initializingScrollBars);
            }
        }

        /// <summary>
        /// Rebinds both display scroll bars to the grid's current scroll bars under the
        /// InitializingScrollBars flag. The horizontal bar goes through the visibility-aware path,
        /// while the vertical bar is bound whenever the grid has one, including its Visibility.
        /// </summary>
        private void BindGridScrollBars()
        {
            bool initializingScrollBars = this.GetFlag(InternalFlags.InitializingScrollBars);
            this.SetFlag(InternalFlags.InitializingScrollBars, true);
            try
            {
                this.BindGridScrollBarHorizontal(true);
                this.BindGridScrollBars(this._verticalScrollBar, this._grid == null ? null : ((Infragistics.IProvideScrollInfo)this._grid).VerticalScrollBar, true);
            }
            finally
            {
                this.SetFlag(InternalFlags.InitializingScrollBars, initializingScrollBars);
            }
        }

        /// <summary>
        /// Mirrors one grid scroll bar onto a display bar. With no grid bar, the display bar's
        /// range and value properties are cleared back to its own values. With no display bar,
        /// nothing happens.
        /// </summary>
        private void BindGridScrollBars(System.Windows.Controls.Primitives.ScrollBar displayScrollBar, System.Windows.Controls.Primitives.ScrollBar gridScrollBar, bool bindVisibility)
        {
            if (gridScrollBar == null)
            {
                if (displayScrollBar == null)
                    return;

                displayScrollBar.ClearValue(System.Windows.Controls.Primitives.ScrollBar.ValueProperty);
                displayScrollBar.ClearValue(System.Windows.Controls.Primitives.ScrollBar.MaximumProperty);
                displayScrollBar.ClearValue(System.Windows.Controls.Primitives.ScrollBar.MinimumProperty);
                displayScrollBar.ClearValue(System.Windows.Controls.Primitives.ScrollBar.LargeChangeProperty);
                displayScrollBar.ClearValue(System.Windows.Controls.Primitives.ScrollBar.SmallChangeProperty);
                displayScrollBar.ClearValue(System.Windows.Controls.Primitives.ScrollBar.ViewportSizeProperty);
                if (bindVisibility)
                    displayScrollBar.ClearValue(System.Windows.FrameworkElement.VisibilityProperty);
                return;
            }

            if (displayScrollBar == null)
                return;

            // The range properties are one-way copies of the grid bar. Value alone is TwoWay, so
            // moving the display bar scrolls the grid. Value is bound after Minimum and Maximum,
            // which RangeBase uses to coerce it.
            displayScrollBar.SetBinding(System.Windows.Controls.Primitives.ScrollBar.ViewportSizeProperty, new System.Windows.Data.Binding("ViewportSize") { Source = gridScrollBar });
            displayScrollBar.SetBinding(System.Windows.Controls.Primitives.ScrollBar.LargeChangeProperty, new System.Windows.Data.Binding("LargeChange") { Source = gridScrollBar });
            displayScrollBar.SetBinding(System.Windows.Controls.Primitives.ScrollBar.SmallChangeProperty, new System.Windows.Data.Binding("SmallChange") { Source = gridScrollBar });
            displayScrollBar.SetBinding(System.Windows.Controls.Primitives.ScrollBar.MinimumProperty, new System.Windows.Data.Binding("Minimum") { Source = gridScrollBar });
            displayScrollBar.SetBinding(System.Windows.Controls.Primitives.ScrollBar.MaximumProperty, new System.Windows.Data.Binding("Maximum") { Source = gridScrollBar });
            displayScrollBar.SetBinding(System.Windows.Controls.Primitives.ScrollBar.ValueProperty, new System.Windows.Data.Binding("Value") { Source = gridScrollBar, Mode = System.Windows.Data.BindingMode.TwoWay });
            if (bindVisibility)
                displayScrollBar.SetBinding(System.Windows.Controls.Primitives.ScrollBar.VisibilityProperty, new System.Windows.Data.Binding("Visibility") { Source = gridScrollBar });
        }

        private Infragistics.Collections.AdapterNotifyCollection<Infragistics.Controls.Schedules.GanttGridCell, Infragistics.Controls.Grids.Cell> CreateGridCellAdapterCollection(System.Collections.Generic.IList<Infragistics.Controls.Grids.Cell> source = null)
        {
            // Each grid cell is converted outward by CreateGanttGridCell, and
            // GetGridCellFromGanttCell maps a GanttGridCell back to its grid cell.
            return new Infragistics.Collections.AdapterNotifyCollection<GanttGridCell, Infragistics.Controls.Grids.Cell>(source, CreateGanttGridCell, this.GetGridCellFromGanttCell);
        }

        private Infragistics.Collections.AdapterNotifyCollection<GanttGridColumn, Infragistics.Controls.Grids.Column> CreateGridColumnAdapterCollection(System.Collections.Generic.IList<Infragistics.Controls.Grids.Column> source = null)
        {
            return new Infragistics.Collections.AdapterNotifyCollection<GanttGridColumn, Infragistics.Controls.Grids.Column>(source, CreateGanttGridColumn, this.GetGridColumnFromGanttColumn);
        }

        private Infragistics.Collections.AdapterNotifyCollection<Infragistics.Controls.Schedules.GanttGridRow, Infragistics.Controls.Grids.Row> CreateGridRowAdapterCollection(System.Collections.Generic.IList<Infragistics.Controls.Grids.Row> source = null)
        {
            // Rows are wrapped through their tasks: TaskFromRow supplies the task for the
            // GanttGridRow, and RowFromTask finds the grid row again. The result is null when that
            // row is not a Row.
            return new Infragistics.Collections.AdapterNotifyCollection<GanttGridRow, Infragistics.Controls.Grids.Row>(
                source,
                (r) => new GanttGridRow(this.TaskFromRow(r)),
                (r) => this.RowFromTask(r.Task) as Infragistics.Controls.Grids.Row);
        }

        private static Schedules.GanttGridCell CreateGanttGridCell(Infragistics.Controls.Grids.CellBase cell)
        {

            // A cell maps to its row's task plus the key of its column's project definition. A
            // column with no definition gives a null key, and a null cell gives the default value.
            if (cell != null)
            {
                Schedules.IProjectTask task = cell.Row.Data as Schedules.IProjectTask;
                Schedules.ProjectColumnDefinition def = Infragistics.Controls.Schedules.Primitives.ProjectTableGrid.GetColumnDefinition(cell.Column);
                return new GanttGridCell(task, def == null ? null : def.Key);
            }

            return default(GanttGridCell);
        }

        private static Schedules.GanttGridColumn CreateGanttGridColumn(Infragistics.Controls.Grids.ColumnBase column)
        {

            // Columns use the same mapping as cells, without the task.
            if (column != null)
            {
                Schedules.ProjectColumnDefinition def = Infragistics.Controls.Schedules.Primitives.ProjectTableGrid.GetColumnDefinition(column);
                return new GanttGridColumn(def == null ? null : def.Key);
            }

            return default(GanttGridColumn);
        }

        private System.IDisposable CreateSuspendProjectHelper()
        {
            XamGantt suspendProjectHelperCreator = this;
            // Returns the project's DeferRecalculate handle, or a shared empty disposable when
            // there is no project, so callers can wrap changes in a using block either way.
            Project project = suspendProjectHelperCreator.Project;
            return project is null ?
                Infragistics.Controls.Schedules.ProjectUtilities.EmptyDisposable.Instance :
                project.DeferRecalculate();
        }

        internal bool ShouldIncludeSummaryConstraint(object item)
        {
            // Filters the constraint types offered for summary tasks, through
            // GetTaskConstraintFilter. Items that are not constraint types pass.
            // StartNoEarlierThan and FinishNoLaterThan always pass. Every type other than these
            // and the two schedule-direction constraints is excluded.
            if (!(item is Infragistics.Controls.Schedules.ProjectTaskConstraintType constraintType))
                return true;

            switch (constraintType)
            {
                case Schedules.ProjectTaskConstraintType.AsSoonAsPossible:
                case Schedules.ProjectTaskConstraintType.AsLateAsPossible:
                    // With a project scheduled from start, AsSoonAsPossible gives true == true and
                    // is kept, while AsLateAsPossible gives true == false and is dropped.
                    // Scheduling from finish flips both. Without a project, both are kept.
                    Project project = this.Project;
                    if (project == null)
                    {
                        return true;
                    }
                    // only show constraint if it is relevant (i.e. matches schedule calculation). 
                    return project.IsScheduledFromStart == (constraintType == Schedules.ProjectTaskConstraintType.AsSoonAsPossible);

                case Schedules.ProjectTaskConstraintType.StartNoEarlierThan:
                case Schedules.ProjectTaskConstraintType.FinishNoLaterThan:
                    return true;

                default:
                    return false;
            }
        }

        private System.Collections.Generic.IEnumerable<ProjectTask> GetAncestorTasksOnly(System.Collections.Generic.IEnumerable<Infragistics.Controls.Schedules.IProjectTask> tasks, bool ignoreProjectSummary = false)
        {
            // Reuses the precomputed AncestorOnlyTasks of a SelectedProjectTaskCollection when it
            // can. It cannot when the project summary must be ignored and that cached set contains
            // the root; that case goes through the general path.
            if (tasks is SelectedProjectTaskCollection selectedTasks)
            {
                if (!ignoreProjectSummary || !selectedTasks.AncestorOnlyTasksContainsRoot)
                    return selectedTasks.AncestorOnlyTasks;
            }

            // Other inputs are copied into a HashSet unless they are already an ISet, so
            // ProjectUtilities always receives a set and duplicates collapse.
            if (!(tasks is System.Collections.Generic.ISet<IProjectTask>))
                tasks = new System.Collections.Generic.HashSet<IProjectTask>(tasks);

            return ProjectUtilities.GetAncestorTasksOnly(tasks, ignoreProjectSummary);
        }

        private Infragistics.Controls.Schedules.ProjectColumnDefinition GetColumnDefinition(string columnKey)
        {
            ProjectColumnDefinition columnDef = null;
            // The lookup runs across all of the project's task columns. When there is no project,
            // the lookup is skipped and null is returned.
            this.Project?.AllTaskColumns.TryGetItem(columnKey, out columnDef);
            return columnDef;
        }

        private System.Collections.Generic.IList<Infragistics.Controls.Schedules.ProjectColumnDefinition> GetCommandColumnDefinitions(object commandParameter)
        {
            // Resolves a command parameter to column definitions in a fixed order. An IList of
            // definitions is returned as is. A single definition, grid column or GanttGridColumn
            // becomes a one-item array. An IList of GanttGridColumn is mapped by key, with
            // unresolved keys dropped. Anything else gives null, including a GanttGridColumn or
            // grid column whose definition cannot be found.
            if (commandParameter is System.Collections.Generic.IList<ProjectColumnDefinition> columnDefs)
                return columnDefs;

            ProjectColumnDefinition columnDef = commandParameter as ProjectColumnDefinition;
            if (columnDef == null)
            {
                Infragistics.Controls.Grids.ColumnBase gridColumn = commandParameter as Infragistics.Controls.Grids.ColumnBase;
                if (gridColumn != null)
                    columnDef = Infragistics.Controls.Schedules.Primitives.ProjectTableGrid.GetColumnDefinition(gridColumn);
                else if (commandParameter is GanttGridColumn)
                    columnDef = this.GetColumnDefinition(((GanttGridColumn)commandParameter).Key);
            }

            if (columnDef != null)
                return new[] { columnDef };

            System.Collections.Generic.IList<GanttGridColumn> ganttColumns = commandParameter as System.Collections.Generic.IList<GanttGridColumn>;
            if (ganttColumns != null)
            {
                return (from c in ganttColumns
                        let cd = this.GetColumnDefinition(c.Key)
                        where cd != null
                        select cd).ToArray();
            }

            return null;
        }

        private string GetCommandTableKey(object commandParameter)
        {
            // A ProjectTable gives its key, a string is used as the key itself, and anything else
            // yields null.
            if (commandParameter is ProjectTable)
                return ((ProjectTable)commandParameter).Key;

            return commandParameter as string;
        }

        private Infragistics.Controls.Schedules.ProjectTask GetCommandTask(object commandParameter)
        {
            // Resolves the single task a command acts on. A GanttGridRow or GanttGridCell
            // contributes its task only if that task is a ProjectTask, and then there is no
            // fallback. Only when the parameter is none of these types does the task of the grid's
            // active-cell row apply.
            ProjectTask task = commandParameter as ProjectTask;
            if (task == null)
            {
                if (commandParameter is GanttGridRow)
                    task = ((GanttGridRow)commandParameter).Task as ProjectTask;
                else if (commandParameter is GanttGridCell)
                    task = ((GanttGridCell)commandParameter).Task as ProjectTask;
                else if(this._grid != null)
                {
                    Infragistics.Controls.Grids.RowBase gridRow = this._grid.ActiveCell == null ? null : this._grid.ActiveCell.Row;
                    if (gridRow != null)
                        task = gridRow.Data as ProjectTask;
                }
            }

            return task;
        }

        private System.Collections.Generic.IEnumerable<IProjectTask> GetCommandTasks(object commandParameter)
        {
            // Resolves the tasks a command acts on, and the first match wins. The order is: a
            // sequence of tasks, cells or rows; then a single task, row or cell; then the current
            // selection; then the active cell's task. Cell and row sequences are projected lazily
            // to their tasks. The result is null when nothing applies.
            System.Collections.Generic.IEnumerable<IProjectTask> tasks = commandParameter as System.Collections.Generic.IEnumerable<Infragistics.Controls.Schedules.IProjectTask>;
            if (tasks != null)
                return tasks;

            if (commandParameter is System.Collections.Generic.IEnumerable<GanttGridCell>)
                return ((System.Collections.Generic.IEnumerable<GanttGridCell>)commandParameter).Select((c) => c.Task);

            if (commandParameter is System.Collections.Generic.IEnumerable<GanttGridRow>)
                return ((System.Collections.Generic.IEnumerable<GanttGridRow>)commandParameter).Select((c) => c.Task);

            IProjectTask task = null;
            if (commandParameter is IProjectTask)
                task = commandParameter as IProjectTask;
            else if (commandParameter is GanttGridRow)
                task = ((GanttGridRow)commandParameter).Task;
            else if (commandParameter is GanttGridCell)
                task = ((GanttGridCell)commandParameter).Task;

            if (task != null)
                return new[] { task };

            // The selected-task collection itself is returned, not a snapshot, whenever it is
            // non-empty.
            if (this._selectedTasks != null && this._selectedTasks.Count > 0)
                return this._selectedTasks;

            if(this._grid != null && this._grid.ActiveCell != null)
            {
                IProjectTask gridTask = this._grid.ActiveCell.Row.Data as IProjectTask;
                if (gridTask != null)
                    return new[] { gridTask };
            }

            return null;
        }

        private bool GetFlag(InternalFlags flag)
        {
            // True when any bit of flag is set in _flags; for a combined flag this does not
            // require all of its bits.
            return (this._flags & flag) != 0;
        }

        private Infragistics.Controls.Grids.Cell GetGridCellFromGanttCell(GanttGridCell cell)
        {
            // Maps a GanttGridCell back to the grid. Its task finds the row, and its column key
            // finds the project definition, whose grid column key then finds the grid column. Any
            // missing piece (grid, task, project, row, definition or column) yields null.
            Primitives.ProjectTableGrid grid = this._grid;
            if (grid == null || cell.Task == null)
                return null;

            Project project = this.Project;
            if (project == null)
                return null;

            Infragistics.Controls.Grids.RowBase row = this.RowFromTask(cell.Task);
            if (row == null)
                return null;

            ProjectColumnDefinition columnDef;
            if (project.AllTaskColumns.TryGetItem(cell.ColumnKey, out columnDef))
            {
                string columnKey = Infragistics.Controls.Schedules.Primitives.ProjectTableGrid.GetGridColumnKey(columnDef);
                Infragistics.Controls.Grids.Column column = grid.RowsManager.ColumnLayout.Columns[columnKey] as Infragistics.Controls.Grids.Column;
                if (column != null)
                    return row.Cells[column] as Infragistics.Controls.Grids.Cell;
            }

            return null;
        }

        private Infragistics.Controls.Grids.Column GetGridColumnFromGanttColumn(GanttGridColumn column)
        {
            // Uses the same key translation as for cells: the definition key becomes a grid column
            // key, which is then looked up in the grid's column layout.
            Primitives.ProjectTableGrid grid = this._grid;
            if (grid == null || column.Key == null)
                return null;

            Project project = this.Project;
            if (project == null)
                return null;

            ProjectColumnDefinition columnDef;
            if (project.AllTaskColumns.TryGetItem(column.Key, out columnDef))
            {
                string columnKey = Infragistics.Controls.Schedules.Primitives.ProjectTableGrid.GetGridColumnKey(columnDef);
                return grid.RowsManager.ColumnLayout.Columns[columnKey] as Infragistics.Controls.Grids.Column;
            }

            return null;
        }

        internal System.Func<object, bool> GetTaskConstraintFilter(Infragistics.Controls.Grids.Cell cell)
        {
            // Only summary tasks get a constraint filter; every other row gets null.
            IProjectTask task = cell.Row.Data as IProjectTask;
            if (task != null && task.IsSummary)
                return this.ShouldIncludeSummaryConstraint;

            return null;
        }

        private Infragistics.Controls.Grids.RowBase GetVisibleGridRowFromTask(IProjectTask task)
        {
            // Scans the panel's VisibleRows linearly and matches them by reference. A task that is
            // not among those rows yields null, even if it is in the project.
            Schedules.Primitives.ProjectTableGridRowsPanel panel = this._grid == null ? null : this._grid.Panel as Schedules.Primitives.ProjectTableGridRowsPanel;
            if (panel == null)
                return null;

            System.Collections.ObjectModel.Collection<Infragistics.Controls.Grids.RowBase> visibleRows = panel.VisibleRows;
            int count = visibleRows.Count;
            for (int iter = 0; iter < count; iter++)
            {
                Infragistics.Controls.Grids.RowBase r = visibleRows[iter];
                if (object.ReferenceEquals(r.Data as IProjectTask, task))
                    return r;
            }
            return null;
        }

        private System.Collections.Generic.IList<ProjectColumnDefinition> GetSelectedColumnDefinitions()
        {
            // Returns null when there is no grid or no selected column. Otherwise it returns the
            // definitions of the selected columns in the order of SelectedColumns. Columns without
            // a definition are skipped, so the list can be empty.
            var grid = this._grid;
            if (grid == null)
                return null;

            var selectedColumns = grid.SelectionSettings.SelectedColumns;
            if (selectedColumns == null || selectedColumns.Count == 0)
                return null;

            var columnDefs = new System.Collections.Generic.List<ProjectColumnDefinition>();
            foreach (Infragistics.Controls.Grids.Column gridColumn in selectedColumns)
            {
                ProjectColumnDefinition def = Infragistics.Controls.Schedules.Primitives.ProjectTableGrid.GetColumnDefinition(gridColumn);
                if (def != null)
                    columnDefs.Add(def);
            }

            return columnDefs;
        }

        #endregion Internal Methods

        #endregion Methods
    }
}
