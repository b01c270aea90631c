/*
 * Forwards pointer activity over one element to callbacks supplied by the caller. Entering and
 * moving both invoke the move action with the event arguments, and leaving invokes the leave
 * action with none.
 */
using System;
using System.Windows;
using System.Windows.Input;

namespace Infragistics.Controls.Schedules.Primitives
{
    internal class MouseMoveHelper
    {
        private Action<MouseEventArgs> _moveAction;
        private Action _leaveAction;
        private UIElement _source;

        internal MouseMoveHelper(UIElement sourceElement, Action<MouseEventArgs> moveAction, Action leaveAction)
        {
            _source = sourceElement;
            _moveAction = moveAction;
            _leaveAction = leaveAction;

            // Passing true for handledEventsToo means the callbacks still run when another handler
            // has already marked the event handled. The element's handler list keeps this helper
            // reachable for as long as the element is.
            sourceElement.AddHandler(UIElement.MouseEnterEvent, new MouseEventHandler(OnMouseEnter), true);
            sourceElement.AddHandler(UIElement.MouseLeaveEvent, new MouseEventHandler(OnMouseLeave), true);
            sourceElement.AddHandler(UIElement.MouseMoveEvent, new MouseEventHandler(OnMouseMove), true);
        }

        private void OnMouseEnter(object sender, MouseEventArgs e)
        {
            // Entry is reported through the move action, so the consumer receives the entry
            // position as an ordinary move.
            _moveAction.Invoke(e);
        }

        private void OnMouseLeave(object sender, MouseEventArgs e)
        {
            _leaveAction.Invoke();
        }

        private void OnMouseMove(object sender, MouseEventArgs e)
        {
            _moveAction.Invoke(e);
        }
    }
}
