/*
 * Prepares a data tree node for dragging into a pivot view. A node whose Data is a
 * HierarchicalItem is converted into a data object, and drag channels are chosen from that
 * object's type. Unlike the general drag trigger, the DropAction and channels are set up before
 * the pivot control is consulted. A veto from that control therefore only cancels the drag and
 * leaves them in place. The drag-end handler unsubscribes itself, reports the drop target's pivot
 * part, and clears _pivotDragDrop.
 */
using System;
using System.Windows;
using Infragistics.Controls.Menus;
using Infragistics.DragDrop;
using Infragistics.Olap;
using Infragistics.Olap.Data;

namespace Infragistics.Controls.Grids
{
	/// <summary>
	/// Represents an action that is used to fill the builder of the drag triggering object.
	/// </summary>
	public class DragStartXamDataTreeTriggerAction : XamTriggerAction<XamDataTree>
	{
		/// <summary>
		/// DropAction for the current drag, replaced on each Invoke and released in OnDetaching.
		/// </summary>
		private DropAction _action;
		/// <summary>
		/// Pivot control notified of the drag start; non-null only between a successful start and
		/// the drag end.
		/// </summary>
		private IPivotDragDrop _pivotDragDrop;

		#region Methods

		#region Protected Methods

		/// <summary>
		/// Called when the action is invoked.
		/// </summary>
		protected override void Invoke(object parameter)
		{
			var args = (DragDropStartEventArgs)parameter;
			args.DragTemplate = PivotGridDataTemplates.DragTemplate;
			var data = args.Data;
			if (data != null)
			{
				// Non-null data is treated as a XamDataTreeNode; any other node content is left as
				// the node itself for the type checks below.
				if (((XamDataTreeNode)args.Data).Data is HierarchicalItem)
				{
					var item = (args.Data as XamDataTreeNode).Data as HierarchicalItem;
					var converter = new ObjectTypeToDataObjectConverter();
					data = converter.Convert(item, null, null, null);
					// UnsetValue means the converter produced no data object for the item, so the
					// drag is cancelled.
					if (data == DependencyProperty.UnsetValue)
					{
						args.Cancel = true;
						return;
					}
					args.Data = data;
				}
			}
			else
			{
				// Without data nothing is changed, so the previous drag's channels and DropAction
				// remain.
				return;
			}

			if (this._action != null)
			{
				this._action.Detach();
			}

			// Channels go on the DragSource resolved from args.DragSource, not on the tree itself.
			var dragSource = DragDropManager.GetDragSource(args.DragSource);
			this._action = new DropAction(dragSource);

			dragSource.DragChannels.Clear();

			// For example, an IKpi maps to Measures and an IHierarchy to Rows, Columns and
			// Filters; there is no RowsGroups channel here.
			if (data is IMeasure || data is IKpi)
			{
				dragSource.DragChannels.Add("Measures");
			}
			else if (data is IFilterViewModel || data is ICalculatedItemViewModel || data is IHierarchy)
			{
				dragSource.DragChannels.Add("Rows");
				dragSource.DragChannels.Add("Columns");
				dragSource.DragChannels.Add("Filters");
			}
			else if (data is IMeasureListViewModel)
			{
				dragSource.DragChannels.Add("MeasureList");
			}
			else
			{
				args.Cancel = true;
			}

			// Consulted only after the channels are set, so a false result cancels the drag but
			// keeps them.
			this._pivotDragDrop = TemplatedParentHelper.GetTemplatedParentInstance<IPivotDragDrop>(args.DragSource);
			if (this._pivotDragDrop != null)
			{
				var dragSource1 = DragDropManager.GetDragSource(args.DragSource);
				// Subscribed before raising; the catch reverses it if raising throws.
				dragSource1.DragEnd += this.PivotItemDragSource_DragEnd;
				try
				{
					if (!this._pivotDragDrop.RaisePivotItemDragStart(args, args.Data))
					{
						args.Cancel = true;
					}
				}
				catch (Exception)
				{
					dragSource1.DragEnd -= this.PivotItemDragSource_DragEnd;
					this._pivotDragDrop = null;
					throw;
				}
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
					// A null target, or no pivot part on it, becomes PivotPartType.None before
					// reporting.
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
					// A failing report is swallowed unless the DropAction holds a
					// DragDropException, which replaces it.
					if (this._action.DragDropException != null)
					{
						throw this._action.DragDropException;
					}
				}
				finally
				{
					// Always cleared so a later drag end without a new start reports nothing.
					this._pivotDragDrop = null;
				}
			}
		}

		#endregion // Private Methods

		#endregion // Methods
	}
}
