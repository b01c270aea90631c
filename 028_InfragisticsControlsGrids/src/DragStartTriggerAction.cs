/*
 * Prepares a drag source when a drag begins. It sets the drag template, fills in missing data from
 * the element's DataContext, and lets a pivot control found by walking up the templated-parent
 * chain veto the start. It then picks drag channels from the kind of data being dragged. The
 * DragEnd handler unsubscribes itself, reports which pivot part the item was dropped on, and
 * clears the shared _pivotDragDrop field. Each drag creates a new DropAction and detaches the
 * previous one, so at most one is held, and OnDetaching releases it.
 */
using System;
using System.Windows;
using Infragistics.DragDrop;
using Infragistics.Olap;
using Infragistics.Olap.Data;

namespace Infragistics.Controls.Grids
{
	/// <summary>
	/// Represents an action that is used to fill the builder of the drag triggering object.
	/// </summary>
	public class DragStartTriggerAction : XamTriggerAction<DragSource>
	{
		/// <summary>
		/// DropAction for the current drag; the drag-end handler rethrows its DragDropException if
		/// one was recorded.
		/// </summary>
		private DropAction _action;
		/// <summary>
		/// Pivot control that received the drag start; the drag-end handler reports only while this
		/// is non-null.
		/// </summary>
		private IPivotDragDrop _pivotDragDrop;

		#region Methods

		#region Protected Methods

		/// <summary>
		/// Called when the action is invoked.
		/// </summary>
		protected override void Invoke(object parameter)
		{
			// Cleared first so a drag cancelled below carries no channels from an earlier drag.
			this.AssociatedObject.DragChannels.Clear();
			DragDropStartEventArgs args = (DragDropStartEventArgs)parameter;
			args.DragTemplate = PivotGridDataTemplates.DragTemplate;
			object data = args.Data;
			DragSource source = this.AssociatedObject;
			// With no data, the element's DataContext is written back to args, so the pivot
			// control and the type checks below see the same object.
			if (data == null)
			{
				var frameworkElement = source.AssociatedObject as FrameworkElement;
				if (frameworkElement != null)
				{
					data = frameworkElement.DataContext;
					args.Data = data;
				}
			}

			this._pivotDragDrop = TemplatedParentHelper.GetTemplatedParentInstance<IPivotDragDrop>(args.DragSource);
			if (this._pivotDragDrop != null)
			{
				var dragSource = DragDropManager.GetDragSource(args.DragSource);
				// Subscribed before raising the start event; the catch undoes the subscription if
				// raising throws.
				dragSource.DragEnd += this.PivotItemDragSource_DragEnd;
				try
				{
					// A false result vetoes the drag, which returns before any DropAction or
					// channel is set up.
					if (!this._pivotDragDrop.RaisePivotItemDragStart(args, args.Data))
					{
						args.Cancel = true;
						return;
					}
				}
				catch (Exception)
				{
					dragSource.DragEnd -= this.PivotItemDragSource_DragEnd;
					this._pivotDragDrop = null;
					throw;
				}
			}

			if (this._action != null)
			{
				this._action.Detach();
			}

			this._action = new DropAction(source);

			// For example, an IHierarchy gets the Rows, Columns, Filters and RowsGroups channels,
			// while unmatched data cancels the drag.
			if (data is IMeasureViewModel || data is IMeasure)
			{
				this.AssociatedObject.DragChannels.Add("Measures");
			}
			else if (data is IFilterViewModel || data is ICalculatedItemViewModel || data is IHierarchy)
			{
				this.AssociatedObject.DragChannels.Add("Rows");
				this.AssociatedObject.DragChannels.Add("Columns");
				this.AssociatedObject.DragChannels.Add("Filters");
				this.AssociatedObject.DragChannels.Add("RowsGroups");
			}
			else if (data is IMeasureListViewModel)
			{
				this.AssociatedObject.DragChannels.Add("MeasureList");
			}
			else
			{
				args.Cancel = true;
			}
		}

		/// <summary>
		/// Called when the action starts to get detached.
		/// </summary>
		public override void OnDetaching()
		{
			base.OnDetaching();
			if (this._action != null)
			{
				this._action.Detach();
				this._action = null;
			}
		}

		#endregion // Protected Methods

		#region Private Methods

		private void PivotItemDragSource_DragEnd(object sender, DragDropEventArgs e)
		{
			((DragSource)sender).DragEnd -= this.PivotItemDragSource_DragEnd;
			if (this._pivotDragDrop != null)
			{
				PivotPartType? pivotPartType = null;
				if (e.DropTarget != null)
				{
					// A missing drop target, or one without a pivot part, is reported as
					// PivotPartType.None.
					pivotPartType = XamPivotGrid.GetPivotPartType(e.DropTarget);
				}
				try
				{
					if (!pivotPartType.HasValue)
					{
						pivotPartType = PivotPartType.None;
					}
					this._pivotDragDrop.RaisePivotItemDragEnd(e, pivotPartType.Value, e.Data);
				}
				catch (Exception)
				{
					// Exceptions from the drag-end report are swallowed unless the DropAction
					// recorded a DragDropException, which is thrown instead.
					if (this._action.DragDropException != null)
					{
						throw this._action.DragDropException;
					}
				}
				finally
				{
					// Cleared in finally so the next drag starts without a stale control.
					this._pivotDragDrop = null;
				}
			}
		}

		#endregion // Private Methods

		#endregion // Methods
	}
}
