/*
 * Routes XamGantt commands from command sources, key gestures or direct calls to the control that
 * should run them. A GanttCommandSource builds a GanttCommand from its CommandType.
 * GanttCommandBase.Execute then finds the target XamGantt through GetGantt and, only when one is
 * found, hands it to ExecuteCommand, which GanttCommand forwards to XamGantt.ExecuteCommand along
 * with its id. GanttCommandsHelper feeds the per-command definitions and keyboard gestures to
 * CommandsHelper. Constructing a command source queues one dispatcher callback per thread that
 * raises CanExecuteChanged for every GanttCommand at once.
 */
using System;

using System.Windows;
using System.Windows.Input;
using System.Windows.Controls;

using Infragistics.Controls.Grids;
using Infragistics.Collections;
using Infragistics.Controls.Primitives;
using System.Windows.Media;
using Infragistics.Controls.Schedules;

namespace Infragistics.Controls.Schedules.Primitives
{
    /// <summary>
    /// Base for commands that act on a XamGantt: it finds the control for every invocation, so
    /// subclasses implement only the action in ExecuteCommand.
    /// </summary>
    public abstract class GanttCommandBase : CommandBase
    {
        /// <summary>
        /// Executes the command against the specified <see cref="XamGantt"/>.
        /// </summary>
        /// <param name="gantt">The control the command acts upon.</param>
        /// <param name="parameter">The command parameter.</param>
        protected abstract void ExecuteCommand(XamGantt gantt, object parameter);

        /// <summary>
        /// At this level a command is always executable; GanttCommand overrides this to ask the
        /// resolved control.
        /// </summary>
        public override bool CanExecute(object parameter)
        {
            return true;
        }

        public override void Execute(object parameter)
        {
            // Resolution can fail, for example when a source is not inside any gantt; the command
            // is then skipped, but base.Execute below still runs.
            XamGantt gantt = this.GetGantt(parameter);

            if (gantt != null)
            {
                this.ExecuteCommand(gantt, parameter);

                // The command source is marked handled only when the command actually ran against
                // a gantt, so unresolved invocations are not swallowed.
                if (this.CommandSource != null)
                    this.CommandSource.Handled = true;
            }

            base.Execute(parameter);
        }

        internal XamGantt GetGantt(object parameter)
        {
            // Resolution order: the parameter itself, then the command source's Target, then the
            // grid that owns a column parameter, and finally a walk up the tree from the source
            // element; null is returned if all of these fail.
            XamGantt target = parameter as XamGantt;

            if (target == null)
            {
                // if we were invoked through a command source, try
                // to get the XamGantt the command source is pointed at
                // or inside of. we still also do the grid conversions
                // because we may already be in the grid and may need
                // to convert it to the xamgantt
                CommandSource cs = this.CommandSource;
                if (cs != null)
                    target = cs.Target as XamGantt;

                if (target == null)
                {
                    // A column parameter reaches the gantt through its layout's grid: when that
                    // grid is a ProjectTableGrid, the gantt is its templated parent.
                    if (parameter is ColumnBase)
                    {
                        var csp = (parameter as ColumnBase).ColumnLayout;

                        if (csp != null)
                        {
                            ProjectTableGrid tableGrid = csp.Grid as ProjectTableGrid;

                            if (null != tableGrid)
                                target = PresentationUtilities.GetTemplatedParent(tableGrid) as XamGantt;
                        }

                    }

                    // The tree walk needs a starting element, so it is only possible when the
                    // command was invoked through a command source.
                    if (target == null && cs != null)
                    {
                        DependencyObject root = cs.SourceElement;
                        // VisualTreeHelper.GetParent throws for non-visual objects such as a
                        // ContentElement, so those are climbed through the logical tree first.
                        while (root is ContentElement)
                        {
                            root = LogicalTreeHelper.GetParent(root);
                        }

                        while (root != null && target == null)
                        {
                            // At each ancestor, either the element is the gantt itself or it names
                            // a XamGantt as its command target through
                            // Commanding.GetCommandTarget; the first match ends the loop.
                            target = root as Infragistics.Controls.Schedules.XamGantt
                                ?? (root is FrameworkElement ? Commanding.GetCommandTarget(root as FrameworkElement) as Infragistics.Controls.Schedules.XamGantt : null);

                            // The visual parent is preferred, falling back to the logical Parent
                            // of a FrameworkElement; the walk ends when neither exists.
                            root = VisualTreeHelper.GetParent(root) ?? (root is FrameworkElement ? ((FrameworkElement)root).Parent : null);
                        }
                    }
                }
            }

            return target;
        }
    }


    #region GanttCommandSource

    /// <summary>
    /// Command source class for commands defined in <see cref="GanttCommand"/>.
    /// </summary>
    public class GanttCommandSource : CommandSource
    {
        #region Member Variables

        /// <summary>
        /// Dispatchers are per-thread, so each thread tracks its own pending notification rather
        /// than sharing one across UI threads.
        /// </summary>
        [ThreadStatic]
        private static System.Windows.Threading.DispatcherOperation _pendingNotifyCanExecute;

        #endregion //Member Variables

        #region Constructor

        /// <summary>
        /// Initializes a new GanttCommandSource
        /// </summary>
        public GanttCommandSource() : base()
        {
            // Only one notification is queued at a time, so many sources created in a burst result
            // in a single CanExecuteChanged broadcast once the dispatcher gets to it.
            if (_pendingNotifyCanExecute == null)
                _pendingNotifyCanExecute = this.Dispatcher.BeginInvoke(new System.Threading.SendOrPostCallback(DelayedCanExecuteChanged), new object[] { null });
        }

        #endregion //Constructor

        #region Properties
        /// <summary>
        /// Returns/sets the command to execute when this source is invoked.
        /// </summary>
        public GanttCommandId CommandType
        {
            get;
            set;
        }

        #endregion

        #region Base class override

        /// <summary>
        /// Resolves the command property into the actual command this source is connected to.
        /// </summary>
        protected override ICommand ResolveCommand()
        {
            // A fresh command carrying only the id is created on each resolve; all state the
            // command needs comes from the gantt found at execution time.
            return new GanttCommand(this.CommandType);
        }
        #endregion //Base class override

        #region Methods

        #region DelayedCanExecuteChanged
        private static void DelayedCanExecuteChanged(object param)
        {
            // The field is cleared before notifying so that sources constructed from now on queue
            // a new notification.
            _pendingNotifyCanExecute = null;

            // The notification covers every source bound to a GanttCommand, not only the one that
            // queued it.
            CommandSourceManager.NotifyCanExecuteChanged(typeof(GanttCommand));
        }
        #endregion //DelayedCanExecuteChanged

        #endregion //Methods
    }
    #endregion //GanttCommandSource 


    public class GanttCommand : GanttCommandBase
    {
        /// <summary>
        /// Fixed at construction; every CanExecute and Execute call is forwarded to the gantt under
        /// this id.
        /// </summary>
        private GanttCommandId _commandType;

        public GanttCommand(GanttCommandId commandType)
            : base()
        {
            _commandType = commandType;
        }

        /// <summary>
        /// Determines whether the command can execute.
        /// </summary>
        public override bool CanExecute(object parameter)
        {
            // With no resolvable gantt this returns true, so the source stays enabled; Execute
            // would then find no gantt and do nothing.
            XamGantt e = this.GetGantt(parameter);
            return e == null || e.CanExecuteCommand(_commandType, parameter);
        }

        protected override void ExecuteCommand(XamGantt gantt, object parameter)
        {
            var cs = this.CommandSource;
            // The source element is passed when the command came through a command source, and
            // null for a direct call with no source.
            gantt.ExecuteCommand(_commandType, parameter, cs != null ? cs.SourceElement : null, true);
        }
    }


    /// <summary>
    /// Supplies CommandsHelper with the gesture wrappers and the per-command definitions; the two
    /// tables are built in the constructor call, so each helper instance gets its own arrays.
    /// </summary>
    internal class GanttCommandsHelper : CommandsHelper<GanttCommandId>
    {
        internal GanttCommandsHelper() : base(GanttCommandsHelper.GetCommandWrappers(), GanttCommandsHelper.GetMinimumStates())
        {
        }
        

        /// <summary>
        /// Each definition pairs a command id with two values that CommandsHelper interprets;
        /// related commands share the same pair, for example IndentTask, OutdentTask and the two
        /// task-mode changes all use 33 and 8.
        /// </summary>
        private static CommandDefinition[] GetMinimumStates()
        {
            return new CommandDefinition[]
			{
				new CommandDefinition( GanttCommandId.IndentTask, 33, 8 ),
				new CommandDefinition( GanttCommandId.OutdentTask, 33, 8 ),
				new CommandDefinition( GanttCommandId.ChangeTaskToAutomatic, 33, 8 ),
				new CommandDefinition( GanttCommandId.ChangeTaskToManual, 33, 8 ),
				new CommandDefinition( GanttCommandId.HideSubtasks, 1, 8 ),
				new CommandDefinition( GanttCommandId.ShowSubtasks, 1, 8 ),
				new CommandDefinition( GanttCommandId.ClearSort, 1, 0 ),
				new CommandDefinition( GanttCommandId.ScrollToNextTimescaleItem, 1, 0 ),
				new CommandDefinition( GanttCommandId.ScrollToPreviousTimescaleItem, 1, 0 ),
				new CommandDefinition( GanttCommandId.ScrollToNextTimescalePage, 1, 0 ),
				new CommandDefinition( GanttCommandId.ScrollToPreviousTimescalePage, 1, 0 ),
                new CommandDefinition( GanttCommandId.ScrollToProjectFinish, 1, 0 ),
                new CommandDefinition( GanttCommandId.ScrollToProjectStart, 1, 0 ),
                new CommandDefinition( GanttCommandId.ScrollToTaskFinish, 1, 4 ),
                new CommandDefinition( GanttCommandId.ScrollToTaskStart, 1, 4 ),
                new CommandDefinition( GanttCommandId.ChangeTaskToInactive, 33, 10 ),
                new CommandDefinition( GanttCommandId.ChangeTaskToActive, 33, 10 ),
                new CommandDefinition( GanttCommandId.ToggleTaskActive, 33, 10 ),
                new CommandDefinition( GanttCommandId.InsertColumn, 1, 0 ),
                new CommandDefinition( GanttCommandId.HideColumn, 1, 0 ),
                new CommandDefinition( GanttCommandId.InsertTask, 33, 2 ),
                new CommandDefinition( GanttCommandId.AddTask, 33, 2 ),
                new CommandDefinition( GanttCommandId.AddSubtask, 33, 2 ),
                new CommandDefinition( GanttCommandId.DeleteTask, 33, 8 ),
                new CommandDefinition( GanttCommandId.DeleteLink, 33, 0 ),
                new CommandDefinition( GanttCommandId.ChangeViewTable, 1, 0 ),
                new CommandDefinition( GanttCommandId.CalculateProject, 1, 2 ),
                new CommandDefinition( GanttCommandId.RespectLinks, 1, 8 ),
                new CommandDefinition( GanttCommandId.CancelTaskBarDrag, 0, 16 ),
                new CommandDefinition( GanttCommandId.EnterEditMode, 33, 514 ),
                new CommandDefinition( GanttCommandId.ExitEditModeAndAcceptChanges, 0, 1 ),
                new CommandDefinition( GanttCommandId.ExitEditModeAndDiscardChanges, 0, 1 ),
			};
        }

        /// <summary>
        /// Maps commands to key gestures plus a further ModifierKeys value. HideSubtasks and
        /// ShowSubtasks each take both the numeric keypad and the main-keyboard minus/plus keys.
        /// Escape is listed for both CancelTaskBarDrag and ExitEditModeAndDiscardChanges, and
        /// DeleteTask is the only wrapper whose two numeric arguments are not zero.
        /// </summary>
        private static CommandWrapper[] GetCommandWrappers()
        {
            return new CommandWrapper[]
			{
                new CommandWrapper(GanttCommandId.IndentTask, 0, 0, 
                    new KeyGesture[] { new KeyGesture(Key.Right, ModifierKeys.Alt | ModifierKeys.Shift) }, 
                    ModifierKeys.Control),
                new CommandWrapper(GanttCommandId.OutdentTask, 0, 0, 
                    new KeyGesture[] { new KeyGesture(Key.Left, ModifierKeys.Alt | ModifierKeys.Shift) }, 
                    ModifierKeys.Control),
                new CommandWrapper(GanttCommandId.ChangeTaskToManual, 0, 0, 
                    new KeyGesture[] { new KeyGesture(Key.M, ModifierKeys.Control | ModifierKeys.Shift) }, 
                    ModifierKeys.Alt),
                new CommandWrapper(GanttCommandId.ClearSort, 0, 0, 
                    new KeyGesture[] { new KeyGesture(Key.F3, ModifierKeys.Shift) },
                    ModifierKeys.Alt | ModifierKeys.Control),
                new CommandWrapper(GanttCommandId.ChangeTaskToAutomatic, 0, 0, 
                    new KeyGesture[] { new KeyGesture(Key.A, ModifierKeys.Control | ModifierKeys.Shift) }, 
                    ModifierKeys.Alt),
                new CommandWrapper(GanttCommandId.HideSubtasks, 0, 0, 
                    new KeyGesture[] { new KeyGesture(Key.Subtract, ModifierKeys.Alt | ModifierKeys.Shift), 
                    new KeyGesture(Key.OemMinus, ModifierKeys.Alt | ModifierKeys.Shift) }, 
                    ModifierKeys.Control),
				new CommandWrapper(GanttCommandId.ShowSubtasks, 0, 0, 
                    new KeyGesture[] { new KeyGesture(Key.Add, ModifierKeys.Alt | ModifierKeys.Shift), 
                    new KeyGesture(Key.OemPlus, ModifierKeys.Alt | ModifierKeys.Shift) }, 
                    ModifierKeys.Control),
				new CommandWrapper(GanttCommandId.ScrollToProjectStart, 0, 0, new KeyGesture[] { new KeyGesture(Key.Home, ModifierKeys.Alt) }, ModifierKeys.Control | ModifierKeys.Shift),
				new CommandWrapper(GanttCommandId.ScrollToProjectFinish, 0, 0, new KeyGesture[] { new KeyGesture(Key.End, ModifierKeys.Alt) }, ModifierKeys.Control | ModifierKeys.Shift),
				new CommandWrapper(GanttCommandId.ScrollToPreviousTimescaleItem, 0, 0, new KeyGesture[] { new KeyGesture(Key.Left, ModifierKeys.Alt) }, ModifierKeys.Control | ModifierKeys.Shift),
				new CommandWrapper(GanttCommandId.ScrollToNextTimescaleItem, 0, 0, new KeyGesture[] { new KeyGesture(Key.Right, ModifierKeys.Alt) }, ModifierKeys.Control | ModifierKeys.Shift),
				new CommandWrapper(GanttCommandId.ScrollToPreviousTimescalePage, 0, 0, new KeyGesture[] { new KeyGesture(Key.PageUp, ModifierKeys.Alt) }, ModifierKeys.Control | ModifierKeys.Shift),
				new CommandWrapper(GanttCommandId.ScrollToNextTimescalePage, 0, 0, new KeyGesture[] { new KeyGesture(Key.PageDown, ModifierKeys.Alt) }, ModifierKeys.Control | ModifierKeys.Shift),
				new CommandWrapper(GanttCommandId.ScrollToTaskStart, 0, 0, new KeyGesture[] { new KeyGesture(Key.F5, ModifierKeys.Control | ModifierKeys.Shift) }, ModifierKeys.Alt),
				new CommandWrapper(GanttCommandId.CancelTaskBarDrag, 0, 0, new KeyGesture[] { new KeyGesture(Key.Escape, ModifierKeys.None) }, ModifierKeys.Alt | ModifierKeys.Control),
                new CommandWrapper(GanttCommandId.DeleteTask, 384, 64, new KeyGesture[] { new KeyGesture(Key.Delete, ModifierKeys.None) }, ModifierKeys.Control | ModifierKeys.Alt | ModifierKeys.Shift),
                new CommandWrapper(GanttCommandId.EnterEditMode, 0, 0, new KeyGesture[] { new KeyGesture(Key.F2, ModifierKeys.None) }, ModifierKeys.Control | ModifierKeys.Alt | ModifierKeys.Shift),
                new CommandWrapper(GanttCommandId.ExitEditModeAndDiscardChanges, 0, 0, new KeyGesture[] { new KeyGesture(Key.Escape, ModifierKeys.None) }, ModifierKeys.Control | ModifierKeys.Alt | ModifierKeys.Shift),
                new CommandWrapper(GanttCommandId.ExitEditModeAndAcceptChanges, 0, 0, new KeyGesture[] { new KeyGesture(Key.Enter, ModifierKeys.None) }, ModifierKeys.Control | ModifierKeys.Alt | ModifierKeys.Shift)
			};
        }
    }
    
}
