using System.Collections.Generic;
using System.ComponentModel;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using Infragistics.Controls.Grids.Core.Dialogs;
using Infragistics.Windows.Controls;
using Infragistics.Windows.Helpers;
using Infragistics.Controls.Grids.Core;

namespace Infragistics.Controls.Grids.Primitives
{
    /// <summary>
    /// Represents an element that allows users to filter data based on whether or not a cell values meets a specified range or criteria.
    /// </summary>
    public class SpreadsheetTopOrBottomDialogControl : Control
    {
        /// <summary>
        /// Both are assigned only by the internal constructor. The public constructor leaves them
        /// null.
        /// </summary>
        XamSpreadsheet spreadsheet;
        TopOrBottomDialogViewModel topOrBottomDialogViewModel;
        /// <summary>
        /// These are created once per dialog and exposed unchanged through OperatorsList and
        /// TypesList for the template's combo boxes.
        /// </summary>
        List<ComboBoxListItem> operatorsList;
        List<ComboBoxListItem> typesList;

        #region Commands

        /// <summary>
        /// Applies filter options and closes dialog.
        /// </summary>
        public static readonly RoutedCommand ApplyFilterCommand;

        /// <summary>
        /// Cancel's filter options and closes dialog.
        /// </summary>
        public static readonly RoutedCommand CancelCommand;
        #endregion

        #region Dependency Properties

        /// <summary>
        /// Identifies the <see cref="IsPercent"/> dependency property.
        /// </summary>
        public static readonly DependencyProperty IsPercentProperty;

        /// <summary>
        /// Identifies the <see cref="IsTop"/> dependency property.
        /// </summary>
        public static readonly DependencyProperty IsTopProperty;

        /// <summary>
        /// Identifies the <see cref="TitleDescription"/> dependency property.
        /// </summary>
        public static readonly DependencyProperty TitleDescriptionProperty;

        /// <summary>
        /// Identifies the <see cref="Value"/> dependency property.
        /// </summary>
        public static readonly DependencyProperty ValueProperty;

        #endregion

        #region Static Constructor

        static SpreadsheetTopOrBottomDialogControl()
        {
            // All four properties are registered with empty metadata, so they default to false,
            // false, null and 0 until the constructor seeds them from the view model.
            IsPercentProperty = DependencyProperty.Register("IsPercent", typeof(bool), typeof(SpreadsheetTopOrBottomDialogControl),
                new FrameworkPropertyMetadata());

            IsTopProperty = DependencyProperty.Register("IsTop", typeof(bool), typeof(SpreadsheetTopOrBottomDialogControl),
                new FrameworkPropertyMetadata());

            TitleDescriptionProperty = DependencyProperty.Register("TitleDescription", typeof(string), typeof(SpreadsheetTopOrBottomDialogControl),
                new FrameworkPropertyMetadata());

            ValueProperty = DependencyProperty.Register("Value", typeof(int), typeof(SpreadsheetTopOrBottomDialogControl),
                new FrameworkPropertyMetadata());


            // The dialog itself never takes keyboard focus, so focus lands on the controls in its
            // template.
            UIElement.FocusableProperty.OverrideMetadata(typeof(SpreadsheetTopOrBottomDialogControl), new FrameworkPropertyMetadata(false));
            // The default style key points at this type, so the theme style for this class is
            // used.
            FrameworkElement.DefaultStyleKeyProperty.OverrideMetadata(typeof(SpreadsheetTopOrBottomDialogControl), new FrameworkPropertyMetadata(typeof(SpreadsheetTopOrBottomDialogControl)));


            #region Commands Setup

            // apply filter
            ApplyFilterCommand = new RoutedCommand("ApplyFilterCommand", typeof(SpreadsheetTopOrBottomDialogControl));

            // Both commands share one executed handler and one can-execute handler, which tell
            // them apart by the command instance.
            CommandBinding binding1 = new CommandBinding(ApplyFilterCommand,
                                                         new ExecutedRoutedEventHandler(ExecuteCommandHandler),
                                                         new CanExecuteRoutedEventHandler(CanExecuteCommandHandler));
            CommandManager.RegisterClassCommandBinding(typeof(SpreadsheetTopOrBottomDialogControl), binding1);

            // Cancel
            CancelCommand = new RoutedCommand("CancelCommand", typeof(SpreadsheetTopOrBottomDialogControl));

            CommandBinding binding2 = new CommandBinding(CancelCommand,
                                                         new ExecutedRoutedEventHandler(ExecuteCommandHandler),
                                                         new CanExecuteRoutedEventHandler(CanExecuteCommandHandler));
            CommandManager.RegisterClassCommandBinding(typeof(SpreadsheetTopOrBottomDialogControl), binding2);

            #endregion //Commands Setup
        }

        #endregion //Static Constructor

        #region Constructor

        /// <summary>
        /// Initializes a new instance of the <see cref="SpreadsheetTopOrBottomDialogControl"/> class.
        /// </summary>
        [Browsable(false)]
        public SpreadsheetTopOrBottomDialogControl()
        {
        }

        /// <summary>
        /// Unlike the sort dialog, the data context is this control. The template binds to IsTop,
        /// IsPercent, Value and the two lists on this class, and the view model is only reached
        /// when the filter is applied.
        /// </summary>
        internal SpreadsheetTopOrBottomDialogControl(XamSpreadsheet spreadsheet, TopOrBottomDialogViewModel topOrBottomDialogViewModel)
        {
            this.spreadsheet = spreadsheet;
            this.topOrBottomDialogViewModel = topOrBottomDialogViewModel;

            base.DataContext = this;

            // Just to make sure we use the same instances as setting up the filter view model, create these lists once.
            List<ComboBoxListItem> operatorsList = TopOrBottomDialogViewModel.GetTopOrBottomOperatorsList(this.spreadsheet.Implementation);
            List<ComboBoxListItem> typesList = TopOrBottomDialogViewModel.GetTopOrBottomTypesList(this.spreadsheet.Implementation);
            // The public list properties return these same instances for the whole life of the
            // dialog.
            this.operatorsList = operatorsList;
            // SetCurrentValue seeds the starting values without replacing any binding or style on
            // these properties, which SetValue would do.
            this.SetCurrentValue(SpreadsheetTopOrBottomDialogControl.IsTopProperty, topOrBottomDialogViewModel.InitialIsTop);
            this.typesList = typesList;
            this.SetCurrentValue(SpreadsheetTopOrBottomDialogControl.IsPercentProperty, topOrBottomDialogViewModel.InitialIsPercent);
            this.SetCurrentValue(SpreadsheetTopOrBottomDialogControl.ValueProperty, topOrBottomDialogViewModel.InitialValue);
        }

        #endregion //Constructor

        #region Command Related Event Handlers

        /// <summary>
        /// Apply and Cancel are always enabled. Any other command that reaches this handler is
        /// reported as not executable.
        /// </summary>
        private static void CanExecuteCommandHandler(object sender, CanExecuteRoutedEventArgs e)
        {
            SpreadsheetTopOrBottomDialogControl stobdc = sender as SpreadsheetTopOrBottomDialogControl;
            e.CanExecute = false;

            if (stobdc != null)
            {
                // regular commands
                if (e.Command == SpreadsheetTopOrBottomDialogControl.ApplyFilterCommand)
                {
                    e.CanExecute = true;
                }
                else if (e.Command == SpreadsheetTopOrBottomDialogControl.CancelCommand)
                {
                    e.CanExecute = true;
                }

            }
        }

        private static void ExecuteCommandHandler(object sender, ExecutedRoutedEventArgs e)
        {
            SpreadsheetTopOrBottomDialogControl stobdc = sender as SpreadsheetTopOrBottomDialogControl;
            if (stobdc != null)
                stobdc.ExecuteCommandImpl(e.Command as RoutedCommand, e.Parameter, e.Source, e.OriginalSource);
        }

        private bool ExecuteCommandImpl(RoutedCommand command, object parameter, object source, object originalSource)
        {
            bool result = false;

            //pressed OK in filter dialog
            if (command == SpreadsheetTopOrBottomDialogControl.ApplyFilterCommand)
            {
                result = this.ExecuteApplyFilterCommand(source, originalSource, parameter);
            }
            // pressed cancel button in dialog
            else if (command == SpreadsheetTopOrBottomDialogControl.CancelCommand)
            {
                result = this.ExecuteCancelCommand(source, originalSource, parameter);
            }


            return result;
        }

        private bool ExecuteApplyFilterCommand(object source, object originalSource, object parameter)
        {
            // Move code to local variable so it goes through the property paths less.
            bool top = this.IsTop;
            // The delegate below captures these locals, so the undo action uses the values read
            // when OK was pressed, not values read later.
            bool percent = this.IsPercent;
            int value = this.Value;

            // Wrap this up in an undo action.
            this.spreadsheet.Implementation.ExecuteActionWithUndo(
                SpreadsheetTransactionOperation.Filter,
                delegate
                {
                    // This runs inside an undo action tagged as a Filter operation, so the whole
                    // filter change is undone as one step.
                    topOrBottomDialogViewModel.ApplyFilters(top, percent, value);
                });

            // We need to close the tool, else it automatically opens again when a cell is selected.
            ToolWindow toolWindow = ToolWindow.GetToolWindow(this);
            if (toolWindow != null)
            {
                toolWindow.Close();
            }

            return true;
        }

        /// <summary>
        /// Cancel only closes the window. The view model is never called and no undo entry is
        /// recorded.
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
        #region OperatorsList

        /// <summary>
        /// Gets the list of operators items.
        /// </summary>
        public List<ComboBoxListItem> OperatorsList
        {
            get { return this.operatorsList; }

        }
        #endregion //OpertorsList

        #region TypesList


        /// <summary>
        /// Gets the list of types items.
        /// </summary>
        public List<ComboBoxListItem> TypesList
        {
            get { return this.typesList; }

        }

        #endregion //TypesList
        #region IsPercent


        /// <summary>
        /// Gets or sets a value indicating whether the pecified percent should result in values that are within or not within the 
        /// specified percentage ranges of the selected one or more cell's values.
        /// </summary>
        [Bindable(true)]
        public bool IsPercent
        {
            get
            {
                return (bool)this.GetValue(IsPercentProperty);
            }
            set
            {
                this.SetValue(IsPercentProperty, value);
            }
        }

        #endregion //IsPercent

        #region IsTop


        /// <summary>
        /// Gets or sets a value indicating whether the filtering applies to the top or bottom of the specified number of items.
        /// </summary>
        [Bindable(true)]
        public bool IsTop
        {
            get
            {
                return (bool)this.GetValue(IsTopProperty);
            }
            set
            {
                this.SetValue(IsTopProperty, value);
            }
        }

        #endregion //IsTop

        #region TitleDescription


        /// <summary>
        /// Gets or sets the Title user interface (UI) content text.
        /// </summary>
        [Bindable(true)]
        public string TitleDescription
        {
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
        #region Value


        /// <summary>
        /// Gets or sets a integer value specifying the kind of filtering to apply to the selected data cells.
        /// </summary>
        [Bindable(true)]
        public int Value
        {
            get
            {
                return (int)this.GetValue(ValueProperty);
            }
            set
            {
                this.SetValue(ValueProperty, value);
            }
        }

        #endregion //Value
        #endregion //Properties
    }
}
