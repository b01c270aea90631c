/*
 * Hosts the sort options dialog for a spreadsheet. Its two commands, Apply and Cancel, are bound
 * once for the whole type and told apart by reference in ExecuteCommandImpl. Apply asks the view
 * model passed to the internal constructor to apply the options; Cancel applies nothing. Both then
 * close the ToolWindow hosting the control, if there is one. The view model is also set as
 * DataContext, so template bindings read it directly.
 */
using System.ComponentModel;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using Primitives = Infragistics.Controls.Grids.Primitives;
using Infragistics.Controls.Grids.Dialogs;
using Infragistics.Windows.Controls;
using Infragistics.Windows.Helpers;

namespace Infragistics.Controls.Grids.Primitives
{
    /// <summary>
    /// Represents an element that allows users to choose how to sort selected cells.
    /// </summary>
    public class SpreadsheetSortOptionsDialogControl : Control
    {
        /// <summary>
        /// Set by the internal constructor and used by the Apply command.
        /// </summary>
        SortOptionsDialogViewModel sortOptionsDialogViewModel;
        
        #region Commands

        /// <summary>
        /// Applies filter options and closes dialog.
        /// </summary>
        public static readonly RoutedCommand ApplyOptionsCommand;

        /// <summary>
        /// Cancel's by closing dialog.
        /// </summary>
        public static readonly RoutedCommand CancelCommand;
        #endregion

        #region Dependency Properties

        /// <summary>
        /// Identifies the <see cref="TitleDescription"/> dependency property.
        /// </summary>
        public static readonly DependencyProperty TitleDescriptionProperty;

        #endregion

        #region Static Constructor

        static SpreadsheetSortOptionsDialogControl()
        {
            // Both commands are created once per type. The handlers recognise them by reference,
            // so the template must raise these exact instances.
            ApplyOptionsCommand = new RoutedCommand("ApplyOptions", typeof(SpreadsheetSortOptionsDialogControl));
            CancelCommand = new RoutedCommand("CancelCommand", typeof(SpreadsheetSortOptionsDialogControl));

            TitleDescriptionProperty = DependencyProperty.Register("TitleDescription", typeof(string), typeof(SpreadsheetSortOptionsDialogControl), 
                new FrameworkPropertyMetadata());

            // The dialog control itself does not take keyboard focus.
            UIElement.FocusableProperty.OverrideMetadata(typeof(SpreadsheetSortOptionsDialogControl), new FrameworkPropertyMetadata(false));
            FrameworkElement.DefaultStyleKeyProperty.OverrideMetadata(typeof(SpreadsheetSortOptionsDialogControl), new FrameworkPropertyMetadata(typeof(SpreadsheetSortOptionsDialogControl)));

            #region Commands Setup

            // Class command bindings apply to every instance, so the template can raise these
            // commands with no per-instance setup. Both commands share one pair of handlers.
            CommandBinding binding2 = new CommandBinding(ApplyOptionsCommand,
                                                         new ExecutedRoutedEventHandler(ExecuteCommandHandler),
                                                         new CanExecuteRoutedEventHandler(CanExecuteCommandHandler));
            CommandManager.RegisterClassCommandBinding(typeof(SpreadsheetSortOptionsDialogControl), binding2);

            CommandBinding binding4 = new CommandBinding(CancelCommand,
                                                         new ExecutedRoutedEventHandler(ExecuteCommandHandler),
                                                         new CanExecuteRoutedEventHandler(CanExecuteCommandHandler));
            CommandManager.RegisterClassCommandBinding(typeof(SpreadsheetSortOptionsDialogControl), binding4);

            #endregion //Commands Setup
        }

        #endregion //Static Constructor
        #region Constructor

        /// <summary>
        /// Initializes a new instance of the <see cref="SpreadsheetSortOptionsDialogControl"/> class.
        /// </summary>
        [Browsable(false)]
        public SpreadsheetSortOptionsDialogControl()
        {
        }

        internal SpreadsheetSortOptionsDialogControl(SortOptionsDialogViewModel sortOptionsDialogViewModel)
        {
            this.sortOptionsDialogViewModel = sortOptionsDialogViewModel;

            // With the view model as DataContext, bindings in the template resolve against it
            // rather than against this control.
            base.DataContext = sortOptionsDialogViewModel;
        }

        #endregion //Constructor

        #region Command Related Event Handlers

        /// <summary>
        /// Both commands are always enabled; no check is made before Apply runs.
        /// </summary>
        private static void CanExecuteCommandHandler(object sender, CanExecuteRoutedEventArgs e)
        {
            SpreadsheetSortOptionsDialogControl sodc = sender as SpreadsheetSortOptionsDialogControl;
            SortOptionsDialogViewModel dvm = sodc.sortOptionsDialogViewModel;
            e.CanExecute = false;

            if (sodc != null)
            {
                // regular commands
                if (e.Command == SpreadsheetSortOptionsDialogControl.ApplyOptionsCommand)
                {
                    e.CanExecute = true;
                }
                else if (e.Command == SpreadsheetSortOptionsDialogControl.CancelCommand)
                {
                    e.CanExecute = true;
                }
                
            }
        }

        private static void ExecuteCommandHandler(object sender, ExecutedRoutedEventArgs e)
        {
            // The sender is the control the class binding fired on. The command is passed on as a
            // RoutedCommand, and anything other than the two known instances leaves the result
            // false and does nothing.
            SpreadsheetSortOptionsDialogControl sodc = sender as SpreadsheetSortOptionsDialogControl;
            if (sodc != null)
                sodc.ExecuteCommandImpl(e.Command as RoutedCommand, e.Parameter, e.Source, e.OriginalSource);
        }

        private bool ExecuteCommandImpl(RoutedCommand command, object parameter, object source, object originalSource)
        {
            bool result = false;

            //pressed OK in filter dialog
            if (command == SpreadsheetSortOptionsDialogControl.ApplyOptionsCommand)
            {
                result = this.ExecuteApplyOptionsCommand(source, originalSource, parameter);
            }
            // pressed cancel button in dialog
            else if (command == SpreadsheetSortOptionsDialogControl.CancelCommand)
            {
                result = this.ExecuteCancelCommand(source, originalSource, parameter);
            }

            return result;
        }

        private bool ExecuteApplyOptionsCommand(object source, object originalSource, object parameter)
        {
            // The view model applies the options first, and the window closes only after that call
            // returns; if it throws, the window stays open.
            this.sortOptionsDialogViewModel.ApplyOptions();

            // close the tool window as well
            ToolWindow toolWindow = ToolWindow.GetToolWindow(this);
            // If the control is not hosted in a ToolWindow there is nothing to close, and the
            // command still returns true.
            if (toolWindow != null)
            {
                toolWindow.Close();
            }

            return true;
        }

        /// <summary>
        /// Cancel never touches the view model; it only closes the hosting window.
        /// </summary>
        private bool ExecuteCancelCommand(object source, object originalSource, object parameter)
        {
            // close the tool window as well
            ToolWindow toolWindow = ToolWindow.GetToolWindow(this);
            if (toolWindow != null)
            {
                toolWindow.Close();
            }

            return true;
        }

        #endregion //Command Related Event Handlers


        #region Properties
        #region TitleDescription

        /// <summary>
        /// Gets or sets the Title user interface (UI) content text.
        /// </summary>
        [Bindable(true)]
        public string TitleDescription
        {
            // The property is registered with empty metadata, so it reads null until it is set or
            // bound.
            get
            {
                return (string)this.GetValue(TitleDescriptionProperty);
            }
            set
            {
                this.SetValue(TitleDescriptionProperty, value);
            }
        }

        #endregion //TitleDescription
        #endregion //Properties
    }
}
