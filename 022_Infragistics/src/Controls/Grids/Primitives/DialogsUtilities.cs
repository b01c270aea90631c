using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Linq;
using System.Threading;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using System.Windows.Media;
using System.Windows.Automation;
using Core = Infragistics.Controls.Grids.Core;

namespace Infragistics.Controls.Grids.Primitives
{
	/// <summary>
    /// A base class for XamSpreadsheet commands.
	/// </summary>
    public abstract class SpreadsheetCommandBase : CommandBase
	{
        /// <summary>
        /// Executes the command.
        /// </summary>
        /// <param name="ctrl">The Spreadsheet instance</param>
        /// <param name="parameter">The command parameter</param>
        protected abstract void ExecuteCommand(XamSpreadsheet ctrl, object parameter);

		/// <summary>
		/// Returns true, indicating that this command is always available.
		/// </summary>
		/// <param name="parameter">The command parameter</param>
		public override bool CanExecute(object parameter)
		{
			// Always reports the command as available; subclasses may narrow this.
			return true;
		}

		/// <summary>
		/// Execute the command if a XamSpreadsheet is present.
		/// </summary>
		/// <param name="parameter">Command parameter</param>
		public override void Execute(object parameter)
		{
            // A parameter or target that does not resolve to a spreadsheet skips the execution,
            // but base.Execute still runs.
            XamSpreadsheet spreadsheet = this.GetSpreadsheet(parameter);
            if (spreadsheet != null)
			{
                this.ExecuteCommand(spreadsheet, parameter);
				// Marks the triggering event as handled only when the command actually ran on a
				// spreadsheet.
				if (this.CommandSource != null)
					this.CommandSource.Handled = true;
			}
			base.Execute(parameter);
		}

        /// <summary>
        /// Looks for the spreadsheet in this order: the parameter, the command source's Target,
        /// then a walk up from the source element. It returns null when none of these finds one.
        /// </summary>
        internal XamSpreadsheet GetSpreadsheet(object parameter)
        {
            XamSpreadsheet ss = parameter as XamSpreadsheet;

            if (ss == null)
            {
                CommandSource cs = this.CommandSource;

                if (cs != null)
                    ss = cs.Target as XamSpreadsheet;

                if (ss == null && cs != null)
                {
                    // check for a valid source element 
                    
                    DependencyObject obj = cs.SourceElement;


                    // Content elements have no visual parent, so the walk first climbs the logical
                    // tree to a visual element.
                    while (obj is ContentElement)
                        obj = LogicalTreeHelper.GetParent(obj);

                    while (obj != null && ss == null)
                    {
                        ss = obj as XamSpreadsheet;

                        // An ancestor can point to a spreadsheet through its command target
                        // instead of being one itself.
                        if (ss == null && obj is FrameworkElement)
                            ss = Commanding.GetCommandTarget(obj as FrameworkElement) as XamSpreadsheet;

                        DependencyObject parent = VisualTreeHelper.GetParent(obj);

                        // Elements outside a visual tree, such as those in popups, fall back to
                        // their logical parent so the walk can go on.
                        if (parent == null && obj is FrameworkElement)
                            parent = (obj as FrameworkElement).Parent;

                        obj = parent;
                    }
                }
            }

            return ss;
        }
	}

    /// <summary>
    /// A command source for <see cref="SpreadsheetCommand"/>s.
    /// </summary>
    public class SpreadsheetCommandSource : CommandSource
    {
        #region Member Variables

        /// <summary>
        /// ThreadStatic keeps one pending notification per UI thread, since each dispatcher needs
        /// its own posted callback.
        /// </summary>
        [ThreadStatic]
        private static System.Windows.Threading.DispatcherOperation _pendingNotifyCanExecute;

        #endregion //Member Variables

        #region Constructor

        /// <summary>
        /// Initializes a new instance of the <see cref="SpreadsheetCommandSource"/> class.
        /// </summary>
        public SpreadsheetCommandSource()
        {
            // Many sources made in one pass share a single deferred CanExecute refresh instead of
            // posting one each.
            if (_pendingNotifyCanExecute == null)
                _pendingNotifyCanExecute = this.Dispatcher.BeginInvoke(new SendOrPostCallback(DelayedCanExecuteChanged), new object[] { null });
        }

        #endregion //Constructor

        #region Properties

        #region Public Properties

        /// <summary>
        /// Gets/sets the command type for the command.
        /// </summary>
        public SpreadsheetCommandType CommandType { get; set; }

        /// <summary>
        /// Gets/sets required modifiers for the command to become active.
        /// </summary>
        public System.Windows.Input.ModifierKeys RequiredModifiers { get; set; }


        /// <summary>
        /// Gets/sets disallowed modifiers for the command to become active.
        /// </summary>
        public System.Windows.Input.ModifierKeys DisallowedModifiers { get; set; }

        #endregion //Public Properties

        #endregion //Properties

        #region Protected methods

        /// <summary>
        /// Returns a new instance of <see cref="SpreadsheetCommand"/> based on the command type.
        /// </summary>
        /// <returns></returns>
        protected override System.Windows.Input.ICommand ResolveCommand()
        {            
            return new SpreadsheetCommand(this.CommandType);            
        }

        #endregion

        #region Private methods
        private static void DelayedCanExecuteChanged(object param)
        {
            // Cleared before notifying, so sources created after this point post a new refresh.
            _pendingNotifyCanExecute = null;
            CommandSourceManager.NotifyCanExecuteChanged(typeof(SpreadsheetCommand));
        }

        #endregion //Private methods
    }

    /// <summary>
    /// The implementation of a <see cref="SpreadsheetCommandSource"/>
    /// </summary>
    public class SpreadsheetCommand : SpreadsheetCommandBase
    {
        #region Member Variables

        private SpreadsheetCommandType _commandType;

        #endregion //Member Variables

        #region Constructor

        /// <summary>
        /// Initializes a new instance of the <see cref="SpreadsheetCommand"/> class.
        /// </summary>
        /// <param name="commandType">The command type.</param>
        public SpreadsheetCommand(SpreadsheetCommandType commandType)
        {
            this._commandType = commandType;
        }

        #endregion //Constructor

        /// <summary>
        /// With no spreadsheet found, the command is allowed; otherwise the spreadsheet decides.
        /// </summary>
        public override bool CanExecute(object parameter)
        {
            // we want to send the CanExecute check to the spreadsheet - if its not assigned we will allow the command
            var ss = this.GetSpreadsheet(parameter);

            return ss == null || ss.Implementation.CanExecuteCommand((Core.SpreadsheetCommandType)this._commandType, parameter, true);
        }

        #region ExecuteCommand

        /// <summary>
        /// Executes the command based on the command type
        /// </summary>
        /// <param name="ctrl">Spreadsheet instance to execute the command on</param>
        /// <param name="parameter">Initiating command source</param>
        /// <seealso cref="SpreadsheetCommandSource"/>
        /// <example source-language="Xaml">
        /// <para>The following illustrates a new <see cref="Button"/> control whose <see cref="Button.Command"/> property is set to the <see cref="SpreadsheetCommandSource"/>.</para>
        /// <code>
        /// &lt;Button Command="{igRibbon:SpreadsheetCommandSource CommandType=ShowAlignmentDialog}" Content="Custom Alignment" /&gt;
        /// </code>
        /// <para>In this example the source command is an XamRibbon command that is associated with the default <see cref="RibbonCommandTarget"/>.  Since the command type
        /// of the command source is <b>ShowAlignmentDialog</b> the newly created <see cref="SpreadsheetCommand"/> will show the
        /// cell alignment dialog when executed.</para>
        /// </example>
        protected override void ExecuteCommand(XamSpreadsheet ctrl, object parameter)
        {
            CommandSource source = this.CommandSource;
            SpreadsheetCommandSource src = source as SpreadsheetCommandSource;
            
            // check the modifiers
            if (src != null)
            {
                // The check is skipped when neither modifier mask is set, which avoids reading the
                // keyboard state.
                if (src.RequiredModifiers != ModifierKeys.None || src.DisallowedModifiers != ModifierKeys.None)
                {
                    // Modifiers come from the mouse event when one started the command; otherwise
                    // the current keyboard state is read.
                    ModifierKeys modifiers = source.OriginEventArgs is MouseEventArgs
                        ? PresentationUtilities.GetCurrentModifierKeys(source.OriginEventArgs as MouseEventArgs)
                        : PresentationUtilities.GetCurrentModifierKeys();

                    // Every required modifier must be held and no disallowed one held, or the
                    // command silently does nothing.
                    if ((src.RequiredModifiers & modifiers) != src.RequiredModifiers ||
                        (src.DisallowedModifiers & modifiers) != ModifierKeys.None)
                        return;
                }
            }

            // The command-type cast relies on the public and core enums keeping matching values.
            ctrl.Implementation.ExecuteCommand(
                (Core.SpreadsheetCommandType)this._commandType,
                parameter,
                source != null ? source.SourceElement : null);

        }

        #endregion //ExecuteCommand
    }

    /// <summary>
    /// Helper class for initializing the cursors for spreadsheet shapes.
    /// </summary>
    internal static class SpreadsheetCursorManager
    {
        #region Member Variables

        /// <summary>
        /// Both caches are per thread because WPF cursors, templates and dictionaries belong to the
        /// thread that made them.
        /// </summary>
        [ThreadStatic]
        private static System.Windows.ResourceDictionary _cursorTemplateDictionary;

        [ThreadStatic]
        private static Dictionary<Core.SpreadsheetCursor, Tuple<Cursor, DataTemplate, Cursor>> _cachedInfo;

        #endregion //Member Variables

        #region Methods

        #region Public Methods

        /// <summary>
        /// Fills a cursor helper for a shape cursor type, loading the template and cursor file once
        /// per type and thread and reusing them afterwards.
        /// </summary>
        internal static void InitializeCursorHelper(Core.SpreadsheetCursor cursorType, Infragistics.Controls.Primitives.CustomCursorHelper cch)
        {
            if (_cursorTemplateDictionary == null)
            {
                _cursorTemplateDictionary = new System.Windows.ResourceDictionary();
                _cursorTemplateDictionary.Source = Infragistics.CoreUtilities.BuildEmbeddedResourceUri(typeof(XamSpreadsheet).Assembly, "Cursors/CursorTemplates.xaml");
            }

            if (_cachedInfo == null)
                _cachedInfo = new Dictionary<Core.SpreadsheetCursor, Tuple<Cursor, DataTemplate, Cursor>>();

            Tuple<Cursor, DataTemplate, Cursor> info;

            if (!_cachedInfo.TryGetValue(cursorType, out info))
            {
                var cursorInfo = Core.SpreadsheetCursorHelper.GetCursorInfo(cursorType);
                var dataTemplateResourceKey = cursorInfo.Item1;
                var defaultCursor = cursorInfo.Item2;
                Cursor actualCursor = null;
                DataTemplate dataTemplate = null;

                if (dataTemplateResourceKey != null)
                {
                    // A missing template or cursor file is swallowed and cached as null, so the
                    // helper falls back to the default cursor and the load is not tried again.
                    try
                    {
                        dataTemplate = _cursorTemplateDictionary[dataTemplateResourceKey] as System.Windows.DataTemplate;
                    }
                    catch
                    {
                    }

                    try
                    {
                        // Example: the key "Move" loads the embedded file "Cursors\Move.cur".
                        actualCursor = Infragistics.Windows.Utilities.LoadCursor(typeof(XamSpreadsheet), "Cursors\\" + dataTemplateResourceKey + ".cur");
                    }
                    catch
                    {
                    }
                }

                _cachedInfo[cursorType] = info = Tuple.Create(defaultCursor, dataTemplate, actualCursor);
            }

            // The tuple is stored as (default, template, actual), so the items are passed back out
            // in reverse order.
            cch.Initialize(info.Item3, info.Item2, info.Item1);
        }

        #endregion

        #endregion //Methods
    }

    /// <summary>
    /// This class provides an easy-to-use unified way for getting objects from XamSpreadsheet in a context menu template.
    /// </summary>
    public class SpreadsheetMenuDataContext : PropertyChangeNotifier
    {
        #region Private Members

        /// <summary>
        /// Weak references keep the menu's data context from holding the spreadsheet or target
        /// element alive after they are removed.
        /// </summary>
        private WeakReference _Spreadsheet;
        private WeakReference _targetElement;
        private SpreadsheetContextMenuArea _menuArea;
        private object _oldDataContext;
        private string _clearFilterCaption;
        private string _sortAscendingCaption;
        private string _sortDescendingCaption;

        #endregion //Private Members

        #region Constructor

        /// <summary>
        /// Constructor.
        /// </summary>
        [EditorBrowsable(EditorBrowsableState.Never)]
        public SpreadsheetMenuDataContext()
        {
            // A null first argument asks for the resource strings without a specific spreadsheet.
            this.ClearFilterCaption = Core.SpreadsheetUtilities.GetResourceString(null, "MenuItem_ClearFilterEmpty");
            this.SortAscendingCaption = Core.SpreadsheetUtilities.GetResourceString(null, "MenuItem_SortAscending_Text");
            this.SortDescendingCaption = Core.SpreadsheetUtilities.GetResourceString(null, "MenuItem_SortDescending_Text");
        }

        internal SpreadsheetMenuDataContext(XamSpreadsheet spreadsheet, SpreadsheetContextMenuArea menuArea, UIElement targetElement)
            : this()
        {
            CoreUtilities.ValidateNotNull(spreadsheet, "Spreadsheet");

            this._Spreadsheet = new WeakReference(spreadsheet);
            this._menuArea = menuArea;
            // A null target element is allowed and makes TargetElement return null.
            this._targetElement = targetElement == null ? null : new WeakReference(targetElement);
        }

        #endregion //Constructor

        #region Public Properties

        /// <summary>
        /// Returns the value of ClearFilterCaption property text.
        /// </summary>
        public string ClearFilterCaption
        {
            get { return this._clearFilterCaption; }
            internal set
            {
                if (value != this._clearFilterCaption)
                {
                    this._clearFilterCaption = value;
                    this.OnPropertyChanged("ClearFilterCaption");
                }
            }
        }

        /// <summary>
        /// Returns the value of SortAscending property text.
        /// </summary>
        public string SortAscendingCaption
        {
            get { return this._sortAscendingCaption; }
            internal set
            {
                if (value != this._sortAscendingCaption)
                {
                    this._sortAscendingCaption = value;
                    this.OnPropertyChanged("SortAscendingCaption");
                }
            }
        }

        /// <summary>
        /// Returns the value of SortDescending property text.
        /// </summary>
        public string SortDescendingCaption
        {
            get { return this._sortDescendingCaption; }
            internal set
            {
                if (value != this._sortDescendingCaption)
                {
                    this._sortDescendingCaption = value;
                    this.OnPropertyChanged("SortDescendingCaption");
                }
            }
        }

        /// <summary>
        /// Returns the spreadsheet
        /// </summary>
        public XamSpreadsheet Spreadsheet
        {
            get { return CoreUtilities.GetWeakReferenceTargetSafe(this._Spreadsheet) as XamSpreadsheet; }
        }

        /// <summary>
        /// Returns the spreadsheet area over which the context menu was invoked.
        /// </summary>
        public SpreadsheetContextMenuArea MenuArea
        {
            get { return this._menuArea; }
        }

        /// <summary>
        /// Returns the element over which the context menu was invoked.
        /// </summary>
        public UIElement TargetElement
        {
            get { return CoreUtilities.GetWeakReferenceTargetSafe(this._targetElement) as UIElement; }
        }

        internal object OldDataContext
        {
            get { return this._oldDataContext; }
            set { this._oldDataContext = value; }
        }

        #endregion //Public Properties
    }

    internal class ShapeDrawingVisual : System.Windows.Media.DrawingVisual
    {
        internal ShapeDrawingVisual(Core.SpreadsheetShape shape)
        {
            this.Shape = shape;
        }

        internal Point Center
        { get; set; }

        /// <summary>
        /// Drawing state kept beside the shape for use by the rendering code.
        /// </summary>
        internal int DrawVersion
        { get; set; }

        internal int LastIndex
        { get; set; }

        internal Core.SpreadsheetShape Shape
        { get; set; }
    }
}
