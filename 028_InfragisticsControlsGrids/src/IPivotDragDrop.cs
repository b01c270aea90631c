/*
 * Contract for raising and exposing the drag-and-drop events of pivot items: start, enter, leave,
 * drop and end. Each event has a matching raise method that takes the drag-drop arguments and the
 * dragged data, and all except start also take the pivot part involved. The drop raiser also
 * carries a target index and an optional change action.
 */
using Infragistics.DragDrop;
using System;

namespace Infragistics.Controls.Grids
{
    internal interface IPivotDragDrop
    {
        event EventHandler<PivotItemDragDropStartEventArgs> PivotItemDragStart;
        event EventHandler<PivotItemDragDropEventArgs> PivotItemDragEnter;
        event EventHandler<PivotItemDragDropEventArgs> PivotItemDragLeave;
        event EventHandler<PivotItemDragDropEventArgs> PivotItemDrop;
        event EventHandler<PivotItemDragDropEventArgs> PivotItemDragEnd;

        bool RaisePivotItemDragStart(DragDropEventArgs dragDropEventArgs, object data);
        void RaisePivotItemDragEnter(DragDropEventArgs dragDropEventArgs, PivotPartType pivotPartType, object data);
        void RaisePivotItemDragLeave(DragDropEventArgs dragDropEventArgs, PivotPartType pivotPartType, object data);
        void RaisePivotItemDrop(DragDropEventArgs dragDropEventArgs, PivotPartType pivotPartType, int index, NeedChangeAction? changeAction, object data);
        void RaisePivotItemDragEnd(DragDropEventArgs dragDropEventArgs, PivotPartType pivotPartType, object data);
    }
}
