/*
 * Base panel for the pivot grid: each cell gets its control from the shared recycling manager when
 * first rendered and hands it back on release. Cells the manager will not take back are kept in
 * NonReleasedCells; at the next arrange these, together with the manager's recently freed
 * elements, are parked off-screen. Mouse enter and leave are forwarded to virtual hooks that
 * derived panels override.
 */
using System;
using System.Collections.ObjectModel;
using System.ComponentModel;
using System.Windows;
using System.Windows.Controls;

namespace Infragistics.Controls.Grids
{
    /// <summary>
    /// Base class for the PivotGrid panels.
    /// </summary>
    [DesignTimeVisible(false)]
    public abstract class PivotPanelBase : Panel
    {
        // Cells that the recycling manager failed to release.
        protected readonly Collection<PivotGridCellBase> NonReleasedCells;

        protected PivotPanelBase()
        {
            this.NonReleasedCells = new Collection<PivotGridCellBase>();
        }

        /// <summary>
        /// Gets or sets current grid.
        /// </summary>
        internal virtual XamPivotGrid Grid { get; set; }

        /// <summary>
        /// Releases panel's cells.
        /// </summary>
        public virtual void ReleaseCells()
        {
        }

        /// <summary>
        /// Lets grid code reach the protected OnCellMouseOver hook.
        /// </summary>
        internal void InternalCellMouseEnter(PivotGridCellBase cell)
        {
            this.OnCellMouseOver(cell);
        }

        internal void InternalCellMouseLeave(PivotGridCellBase mouseOverCell)
        {
            this.OnCellMouseLeave(mouseOverCell);
        }

        protected override Size ArrangeOverride(Size finalSize)
        {
            // Place all other elements out of view because all valid cells are already arranged.
            foreach (var child in Infragistics.RecyclingManager.Manager.GetRecentlyAvailableElements(this, false))
            {
                child.Arrange(new Rect(-1000, -1000, 0, 0));
            }

            foreach (var nonReleasedCell in this.NonReleasedCells)
            {
                if (nonReleasedCell.Control != null)
                {
                    nonReleasedCell.Control.Arrange(new Rect(-1000, -1000, 0, 0));
                }
            }

            // Cleared after parking, so each unreleased cell is parked at only one arrange.
            this.NonReleasedCells.Clear();

            return base.ArrangeOverride(finalSize);
        }

        /// <summary>
        /// Attaches a recycled control when the cell has none, otherwise only re-applies the style;
        /// an attach that still leaves no control throws. Infinite limits become 10000.
        /// </summary>
        protected virtual Size RenderCell(PivotGridCellBase cell, double availableWidth, double availableHeight)
        {
            
            if (cell == null)
            {
                throw new ArgumentNullException("cell");
            }
            if (cell.Control == null)
            {
                Infragistics.RecyclingManager.Manager.AttachElement(cell, this);
                if (cell.Control == null)
                {
                    throw new InvalidOperationException("Cannot create control for the cell.");
                }
            }
            else
            {
                cell.ApplyStyle();
            }

            var width2 = double.IsInfinity(availableWidth) ? 10000 : availableWidth;
            var height2 = double.IsInfinity(availableHeight) ? 10000 : availableHeight;

            // Protection against valid width & heights different from neglecting,
            // such as border height/width values
            double height = cell.Control.Height;
            // Width and Height are set to a value that is sure to differ from the current one (2
            // when it is already 1, else 1), which forces a fresh measure at 10 x 10 before state
            // and content are ensured. The original values are then restored and the control is
            // measured at the real size.
            cell.Control.Height = Math.Abs(height - 1) < .001 ? 2 : 1;

            double width = cell.Control.Width;
            cell.Control.Width = Math.Abs(width - 1) < .001 ? 2 : 1;

            var available = new Size(width2, height2);

            cell.Control.InvalidateMeasure();
            cell.Control.Measure(new Size(10, 10));
            cell.EnsureCurrentState();
            cell.Control.EnsureContent();


            cell.Control.Height = height;
            cell.Control.Width = width;
            cell.Control.InvalidateMeasure();
            cell.Control.Measure(available);
            
            return cell.Control.DesiredSize;
        }

        /// <summary>
        /// Returns the control to the recycling manager; on refusal, the cell waits in
        /// NonReleasedCells until the next arrange parks it.
        /// </summary>
        protected virtual void ReleaseCell(PivotGridCellBase cell)
        {
            if (!Infragistics.RecyclingManager.Manager.ReleaseElement(cell, this))
            {
                this.NonReleasedCells.Add(cell);
            }
        }

        protected virtual void OnCellMouseLeave(PivotGridCellBase cell)
        {
        }

        protected virtual void OnCellMouseOver(PivotGridCellBase cell)
        {
        }
    }
}
