/*
 * Wraps a spreadsheet engine object (Spreadsheet) in a WPF Control, so the engine's state shows up
 * as dependency properties and its notifications show up as public events. Values flow both ways.
 * A property-changed callback writes the new value into the engine through SetInnerProperty, and
 * the engine's PropertyChanged notifications are copied back by OnImplementation_PropertyChanged.
 * The shared _innerPropertyBeingSet name keeps a value just written from being echoed back. The
 * control is also the engine's ISpreadsheetView: it supplies focus, layout panels, context menus,
 * the cell drop-down, clipboard routed events and modal dialog windows. The static constructor
 * sets up routed-command bindings once for the whole type.
 */
using Infragistics.Documents.Excel;
using Infragistics.Documents.Excel.Charts;
using Infragistics.Collections;
using Infragistics.Controls.Grids.Core;
using Infragistics.Controls.Grids.Core.Dialogs;
using Infragistics.Controls.Grids.Primitives;
using Infragistics.Controls.Menus;
using Infragistics.Themes;
using Infragistics.Windows.Controls;
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Diagnostics.CodeAnalysis;
using System.Linq;
using System.Reflection;
using System.Runtime.CompilerServices;
using System.Windows;
using System.Windows.Automation.Peers;
using System.Windows.Controls;
using System.Windows.Data;
using System.Windows.Documents;
using System.Windows.Input;
using System.Windows.Media;
using System.Windows.Threading;
using Infragistics.Windows.Editors;
using Infragistics.Controls.Grids.Dialogs;
using Infragistics.Undo;
using Infragistics.Windows;

namespace Infragistics.Controls.Grids {
	/// <summary>
	/// Represents the Spreadsheet control.
	/// </summary>
	[TemplatePart(Name = PartRootPanel, Type = typeof(SpreadsheetLayoutPanel))]
    [TemplatePart(Name = PartFormulaBar, Type = typeof(FormulaBarControl))]
	[SuppressMessage("Microsoft.Maintainability", "CA1506:AvoidExcessiveClassCoupling", Justification = "This complexity is inherent in the needs of the Spreadsheet control.")]
	public class XamSpreadsheet : Control, IWidgetExternalObject, ICommandTarget, ISpreadsheetView {
		#region Member Variables

		/// <summary>
		/// Identifies the <see cref="ActiveCell"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty ActiveCellProperty;

		/// <summary>
		/// Write key for the read-only ActivePane property. Outside code can only read the value;
		/// OnImplementation_PropertyChanged sets it through this key from the engine's active pane.
		/// </summary>
		private static readonly DependencyPropertyKey ActivePanePropertyKey;

		/// <summary>
		/// Identifies the <see cref="ActivePane"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty ActivePaneProperty;

		/// <summary>
		/// Write key for ActiveSelection. Holding the key private is what makes the public property
		/// read-only, while this class still refreshes it from the engine's selection.
		/// </summary>
		private static readonly DependencyPropertyKey ActiveSelectionPropertyKey;

		/// <summary>
		/// Identifies the <see cref="ActiveSelection"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty ActiveSelectionProperty;

		/// <summary>
		/// Write key for ActiveSelectionCellRangeFormat. The value is the public wrapper of the
		/// engine's format object; InitializeEditFont reads its Font to reach the edit-mode font.
		/// </summary>
		private static readonly DependencyPropertyKey ActiveSelectionCellRangeFormatPropertyKey;

		/// <summary>
		/// Identifies the <see cref="ActiveSelectionCellRangeFormat"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty ActiveSelectionCellRangeFormatProperty;

		/// <summary>
		/// Write key for ActiveTable. The engine's WorksheetTable is stored as is, with no wrapper
		/// conversion, unlike the pane and selection values.
		/// </summary>
		private static readonly DependencyPropertyKey ActiveTablePropertyKey;

		/// <summary>
		/// Identifies the <see cref="ActiveTable"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty ActiveTableProperty;

		/// <summary>
		/// Identifies the <see cref="ActiveWorksheet"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty ActiveWorksheetProperty;

		/// <summary>
		/// Identifies the <see cref="AllowAddWorksheet"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty AllowAddWorksheetProperty;

		/// <summary>
		/// Identifies the <see cref="AllowDeleteWorksheet"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty AllowDeleteWorksheetProperty;

		/// <summary>
		/// Identifies the <see cref="AreGridlinesVisible"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty AreGridlinesVisibleProperty;

		/// <summary>
		/// Identifies the <see cref="AreHeadersVisible"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty AreHeadersVisibleProperty;

		/// <summary>
		/// Write key for CellEditMode. The engine's own enum is cast by numeric value into the
		/// public SpreadsheetCellEditMode when it is copied here, so the two enums must keep
		/// matching values.
		/// </summary>
		private static readonly DependencyPropertyKey CellEditModePropertyKey;

		/// <summary>
		/// Identifies the <see cref="CellEditMode"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty CellEditModeProperty;

		/// <summary>
		/// Identifies the <see cref="ChartAdapter"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty ChartAdapterProperty;

		/// <summary>
		/// Identifies the <see cref="EnterKeyNavigationDirection"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty EnterKeyNavigationDirectionProperty;

		/// <summary>
		/// Identifies the <see cref="FixedDecimalPlaceCount"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty FixedDecimalPlaceCountProperty;

		/// <summary>
		/// Identifies the <see cref="IsEnterKeyNavigationEnabled"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty IsEnterKeyNavigationEnabledProperty;

		/// <summary>
		/// Identifies the <see cref="IsFixedDecimalEnabled"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty IsFixedDecimalEnabledProperty;

		/// <summary>
		/// Identifies the <see cref="IsFormulaBarVisible"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty IsFormulaBarVisibleProperty;

		/// <summary>
		/// Write key for IsInEditMode, refreshed whenever the engine reports an "IsInEditMode"
		/// change.
		/// </summary>
		private static readonly DependencyPropertyKey IsInEditModePropertyKey;

		/// <summary>
		/// Identifies the <see cref="IsInEditMode"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty IsInEditModeProperty;

		/// <summary>
		/// Identifies the <see cref="IsInEndMode"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty IsInEndModeProperty;

		/// <summary>
		/// Write key for IsRenamingWorksheet; this flag is driven only by the engine and has no
		/// property-changed callback.
		/// </summary>
		private static readonly DependencyPropertyKey IsRenamingWorksheetPropertyKey;

		/// <summary>
		/// Identifies the <see cref="IsRenamingWorksheet"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty IsRenamingWorksheetProperty;

		/// <summary>
		/// Identifies the <see cref="IsUndoEnabled"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty IsUndoEnabledProperty;

		/// <summary>
		/// Identifies the <see cref="NameBoxWidth"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty NameBoxWidthProperty;

		/// <summary>
		/// Identifies the <see cref="SelectedWorksheets"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty SelectedWorksheetsProperty;

		/// <summary>
		/// Identifies the <see cref="SelectionMode"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty SelectionModeProperty;

		/// <summary>
		/// Identifies the <see cref="UndoManager"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty UndoManagerProperty;

		/// <summary>
		/// Identifies the <see cref="ValidationInputMessagePosition"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty ValidationInputMessagePositionProperty;

		/// <summary>
		/// Identifies the <see cref="Workbook"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty WorkbookProperty;

		/// <summary>
		/// Identifies the <see cref="ZoomLevel"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty ZoomLevelProperty;

		/// <summary>
		/// Backing delegate for ActiveCellChanged. While it is null, the control has no handler
		/// attached to the engine's event. The add accessor attaches one when this field first
		/// becomes non-null, and the remove accessor detaches it when the field returns to null.
		/// </summary>
		private EventHandler<SpreadsheetActiveCellChangedEventArgs> _activeCellChanged;

		private EventHandler<SpreadsheetActivePaneChangedEventArgs> _activePaneChanged;

		private EventHandler<SpreadsheetActiveTableChangedEventArgs> _activeTableChanged;

		private EventHandler<SpreadsheetActiveWorksheetChangedEventArgs> _activeWorksheetChanged;

		/// <summary>
		/// Backing delegate for CommandExecuted, which the engine exposes under the name
		/// ActionExecuted.
		/// </summary>
		private EventHandler<SpreadsheetCommandExecutedEventArgs> _commandExecuted;

		/// <summary>
		/// Backing delegate for CommandExecuting, forwarded from the engine's ActionExecuting
		/// event. Handler changes to the arguments are copied back to the engine's arguments.
		/// </summary>
		private EventHandler<SpreadsheetCommandExecutingEventArgs> _commandExecuting;

		private EventHandler<SpreadsheetEditModeEnteredEventArgs> _editModeEntered;

		private EventHandler<SpreadsheetEditModeEnteringEventArgs> _editModeEntering;

		private EventHandler<SpreadsheetEditModeExitedEventArgs> _editModeExited;

		/// <summary>
		/// Backing delegate for EditModeExiting, one of the events whose argument changes are
		/// copied back into the engine's arguments after the handlers run.
		/// </summary>
		private EventHandler<SpreadsheetEditModeExitingEventArgs> _editModeExiting;

		private EventHandler<SpreadsheetEditModeValidationErrorEventArgs> _editModeValidationError;

		/// <summary>
		/// Backing delegate for EditRangePasswordNeeded. Handlers fill in the public arguments, and
		/// OnEditRangePasswordNeeded copies the base-class part back to the engine.
		/// </summary>
		private EventHandler<SpreadsheetEditRangePasswordNeededEventArgs> _editRangePasswordNeeded;

		private EventHandler<SpreadsheetHyperlinkExecutingEventArgs> _hyperlinkExecuting;

		private EventHandler<SpreadsheetSelectionChangedEventArgs> _selectionChanged;

		private EventHandler<SpreadsheetUserPromptDisplayingEventArgs> _userPromptDisplaying;

		private EventHandler<SpreadsheetWorkbookDirtiedEventArgs> _workbookDirtied;

		/// <summary>
		/// Created in OnCreateImplementation before ContextMenuProviderResolved is first assigned.
		/// This order matters because the resolved-provider callback dereferences this helper's
		/// MenuProvider.
		/// </summary>
		private XamSpreadsheet.SpreadsheetContextMenuHelper _contextMenuHelper;
		/// <summary>
		/// Created on first read of ISpreadsheetView.SpreadsheetDialogServicesManager and reused
		/// after that.
		/// </summary>
		private Infragistics.Controls.Grids.Core.Dialogs.ISpreadsheetDialogServicesManager _dialogServicesManager;

		/// <summary>
		/// The engine this control presents. It is assigned once in the constructor, and the
		/// engine's ExternalObject points back here, so engine objects can be converted to their
		/// public wrappers.
		/// </summary>
		internal readonly Spreadsheet _implementation;

		/// <summary>
		/// Must match the TemplatePart attribute on the class. OnApplyTemplate looks the panel up
		/// by this name, and if the template has no such part, _rootPanel stays null.
		/// </summary>
		private const string PartRootPanel = "RootPanel";
        /// <summary>
        /// Template part name of the formula bar. If the part is missing, _formulaBar stays null
        /// and every use of it is guarded by a null check.
        /// </summary>
        private const string PartFormulaBar = "FormulaBar";

        /// <summary>
        /// Set in OnApplyTemplate. Before a template is applied it is null, and then
        /// ISpreadsheetView members that need it return null, false or Rect.Empty instead of a
        /// panel.
        /// </summary>
        private SpreadsheetLayoutPanel _rootPanel;
        /// <summary>
        /// Formula bar from the template. Before it is replaced, it is handed null through
        /// Initialize so it can let go of this control.
        /// </summary>
        private FormulaBarControl _formulaBar;

		/// <summary>
		/// Presents the engine's Panes as public SpreadsheetPane objects. Reading converts each
		/// engine pane through its ExternalObject, and writing converts back through the wrapper's
		/// Implementation.
		/// </summary>
		private AdapterNotifyCollection<SpreadsheetPane, Infragistics.Controls.Grids.Core.SpreadsheetPane> _panesInternal;

		/// <summary>
		/// Name of the engine property currently being written from the dependency-property side,
		/// or null when none. OnImplementation_PropertyChangedImpl drops the engine notification
		/// with this name, so the value just written is not copied straight back.
		/// </summary>
		protected string _innerPropertyBeingSet;
		#endregion // Member Variables

		#region Constructor

		/// <summary>
		/// Initializes a new instance of the <see cref="XamSpreadsheet"/> class.
		/// </summary>
		public XamSpreadsheet()
			: this(new Spreadsheet()) {
		}

		/// <summary>
		/// Links the wrapper and the engine both ways and subscribes to the engine's change
		/// notifications. OnCreateImplementation then builds the remaining helpers and does a full
		/// property sync.
		/// </summary>
		internal XamSpreadsheet(Spreadsheet impl) {
			this._implementation = impl;
			// The engine uses ExternalObject to find this control, for example when its objects
			// are converted with ToExternalObject.
			this._implementation.ExternalObject = this;
            ((INotifyPropertyChanged)this._implementation).PropertyChanged += new PropertyChangedEventHandler(this.OnImplementation_PropertyChangedImpl);

			// Runs after the PropertyChanged subscription, so any engine notification raised while
			// the helpers are built is already routed through the echo guard.
			this.OnCreateImplementation();
		}

		#endregion Constructor

		#region Public API

		#region ActiveCell

		/// <summary>
		/// Gets or sets the active cell for this Spreadsheet control.
		/// </summary>
		/// <seealso cref="ActiveCellProperty"/>
		public SpreadsheetCell ActiveCell {
			// Getting returns the wrapper last stored. Setting runs OnActiveCellPropertyChanged,
			// which unwraps the cell's Implementation and writes it into the engine.
			get { return (SpreadsheetCell)this.GetValue( ActiveCellProperty ); }
			set { this.SetValue( ActiveCellProperty, value ); }
		}

		#endregion //ActiveCell

		#region ActivePane

		/// <summary>
		/// Gets the active pane within the spreadsheet.
		/// </summary>
		public SpreadsheetPane ActivePane
		{
			get
			{
				return (SpreadsheetPane)this.GetValue(XamSpreadsheet.ActivePaneProperty);
			}
			private set
			{
				// Writes through the private key. The public DependencyProperty is read-only, so
				// SetValue with ActivePaneProperty itself would throw.
				this.SetValue(XamSpreadsheet.ActivePanePropertyKey, value);
			}
		}

		#endregion //ActivePane

		#region ActiveSelection

		/// <summary>
		/// Gets the active selection within the active pane of the current spreadsheet.
		/// </summary>
		public SpreadsheetSelection ActiveSelection {
			get { return (SpreadsheetSelection)this.GetValue( XamSpreadsheet.ActiveSelectionProperty ); }
			// Setting goes through ActiveSelectionPropertyKey because outside callers are meant
			// only to read the selection that OnImplementation_PropertyChanged copies from the
			// engine.
			private set { this.SetValue( XamSpreadsheet.ActiveSelectionPropertyKey, value ); }
		}

		#endregion //ActiveSelection

		#region ActiveSelectionCellRangeFormat

		/// <summary>
		/// Gets the cumulative format of all cells included in the <see cref="ActiveSelection"/>.  
		/// </summary>
		/// <seealso cref="XamSpreadsheet.ActiveSelectionCellRangeFormatProperty"/>
		/// <seealso cref="XamSpreadsheet.ActiveSelectionProperty"/>  
		public SpreadsheetCellRangeFormat ActiveSelectionCellRangeFormat
		{
			get { return (SpreadsheetCellRangeFormat)this.GetValue( XamSpreadsheet.ActiveSelectionCellRangeFormatProperty ); }
			// Read-only wrapper of the engine's selection format, replaced whenever the engine
			// reports ActiveSelectionCellRangeFormat changed.
			private set { this.SetValue( XamSpreadsheet.ActiveSelectionCellRangeFormatPropertyKey, value ); }
		}

		#endregion //ActiveSelectionCellRangeFormat

		#region ActiveTable

		/// <summary>
		/// Gets the table the active cell is a part of.
		/// </summary>
		public WorksheetTable ActiveTable
		{
			get { return (WorksheetTable)this.GetValue( XamSpreadsheet.ActiveTableProperty ); }
			// Holds the engine's WorksheetTable object directly; it is refreshed on an
			// "ActiveTable" notification from the engine.
			private set { this.SetValue( XamSpreadsheet.ActiveTablePropertyKey, value ); }
		}

		#endregion //ActiveTable

		#region ActiveWorksheet

		/// <summary>
		/// Gets or sets the currently selected <see cref="Worksheet"/>.
		/// </summary>
		/// <seealso cref="ActiveWorksheetProperty"/>
		public Worksheet ActiveWorksheet {
			get { return (Worksheet)this.GetValue( ActiveWorksheetProperty ); }
			// Setting forwards the worksheet to the engine through
			// OnActiveWorksheetPropertyChanged. A later engine notification with a different
			// active worksheet is written back with SetCurrentValue, so any binding on this
			// property is kept.
			set { this.SetValue( ActiveWorksheetProperty, value ); }
		}

		#endregion //ActiveWorksheet

		#region AllowAddWorksheet

		/// <summary>
		/// Gets or sets a value indicating whether new worksheets can be added to the spreadsheet.
		/// </summary>
		/// <seealso cref="AllowAddWorksheetProperty"/>
		public bool AllowAddWorksheet {
			get { return (bool)this.GetValue( XamSpreadsheet.AllowAddWorksheetProperty ); }
			// Defaults to true (registered in the static constructor). Each change is written to
			// the engine's AllowAddWorksheet.
			set { this.SetValue( XamSpreadsheet.AllowAddWorksheetProperty, value ); }
		}

		#endregion //AllowAddWorksheet

		#region AllowDeleteWorksheet

		/// <summary>
		/// Gets or sets whether worksheets can be deleted.
		/// </summary>
		/// <seealso cref="AllowDeleteWorksheetProperty"/>
		public bool AllowDeleteWorksheet {
			get { return (bool)this.GetValue( AllowDeleteWorksheetProperty ); }
			// Defaults to true; forwarded to the engine's AllowDeleteWorksheet by its change
			// callback.
			set { this.SetValue( AllowDeleteWorksheetProperty, value ); }
		}

		#endregion //AllowDeleteWorksheet

		#region AreGridlinesVisible

		/// <summary>
		/// Gets or sets a value indicating whether gridlines are displayed within worksheets contained by the spreadsheet.
		/// </summary>
		public bool AreGridlinesVisible
		{
			get { return (bool)this.GetValue( AreGridlinesVisibleProperty ); }
			// Defaults to true; a change reaches the engine through SetInnerProperty under the
			// name "AreGridlinesVisible".
			set { this.SetValue( AreGridlinesVisibleProperty, value ); }
		}

		#endregion // AreGridlinesVisible

		#region AreHeadersVisible

		/// <summary>
		/// Gets or sets a value indicating whether spreadsheet pane headers and worksheet headers are visible.
		/// </summary>
		public bool AreHeadersVisible
		{
			get { return (bool)this.GetValue( XamSpreadsheet.AreHeadersVisibleProperty ); }
			// Defaults to true; mirrored into the engine's AreHeadersVisible.
			set { this.SetValue( XamSpreadsheet.AreHeadersVisibleProperty, value ); }
		}

		#endregion // AreHeadersVisible

		#region CellEditMode

		/// <summary>
		/// Gets the cell edit mode as defined by <see cref="SpreadsheetCellEditMode"/>.
		/// </summary>
		public SpreadsheetCellEditMode CellEditMode
		{
			get { return (SpreadsheetCellEditMode)this.GetValue( CellEditModeProperty ); }
			// Read-only copy of the engine's CellEditMode, starting at NotInEditMode before the
			// first sync.
			private set { this.SetValue( CellEditModePropertyKey, value ); }
		}

		#endregion //CellEditMode

        #region ChartAdapter
        /// <summary>
        /// Gets or sets the adapter used by the spreadsheet to create and manage Chart and ChartSheet objects.
        /// </summary>
        /// <seealso cref="SpreadsheetChartAdapterBase"/>
        /// <seealso cref="WpfSpreadsheetChartAdapter"/>
        public SpreadsheetChartAdapterBase ChartAdapter
        {
			get { return (SpreadsheetChartAdapterBase)this.GetValue( XamSpreadsheet.ChartAdapterProperty ); }
            // Defaults to null. The value is passed to the engine's ChartAdapter unchanged, and
            // the engine's value is copied back on an "ChartAdapter" notification.
            set { this.SetValue( XamSpreadsheet.ChartAdapterProperty, value ); }
        }
        #endregion // ChartAdapter

		#region EnterKeyDirection

		/// <summary>
		/// Gets or sets the direction the current selection moves when the user presses the Enter key.
		/// </summary>
		/// <seealso cref="EnterKeyNavigationDirectionProperty"/>
		/// <seealso cref="IsEnterKeyNavigationEnabled"/>
		public SpreadsheetEnterKeyNavigationDirection EnterKeyNavigationDirection {
			get { return (SpreadsheetEnterKeyNavigationDirection)this.GetValue( XamSpreadsheet.EnterKeyNavigationDirectionProperty ); }
			// Defaults to Down. The public enum is cast to the engine's enum by numeric value in
			// OnEnterKeyNavigationDirectionPropertyChanged.
			set { this.SetValue( XamSpreadsheet.EnterKeyNavigationDirectionProperty, value ); }
		}

		#endregion //EnterKeyDirection

		#region FixedDecimalPlaceCount

		/// <summary>
		/// Gets or sets the number of decimals shown to the user when fixed decimals as input are enabled within an edit state.
		/// </summary>
		/// <seealso cref="IsFixedDecimalEnabled"/>
		public int FixedDecimalPlaceCount {
			get { return (int)this.GetValue( XamSpreadsheet.FixedDecimalPlaceCountProperty ); }
			// Defaults to 2. Any int is passed through to the engine's FixedDecimalPlaceCount
			// without a range check here.
			set { this.SetValue( XamSpreadsheet.FixedDecimalPlaceCountProperty, value ); }
		}

		#endregion //FixedDecimalPlaceCount

		#region Implementation

		internal Spreadsheet Implementation
		{
			// The engine behind the control, used internally by helpers such as the context menu
			// helper and the dialog controls.
			get { return this._implementation; }
		}

		#endregion //Implementation

		#region IsEnterKeyNavigationEnabled

		/// <summary>
		/// Gets or sets whether the active selection will move in a direction specified after an Enter key event when not in a cell's edit mode.
		/// </summary>
		/// <seealso cref="EnterKeyNavigationDirectionProperty"/>
		/// <seealso cref="IsEnterKeyNavigationEnabled"/>
		public bool IsEnterKeyNavigationEnabled {
			get { return (bool)this.GetValue( XamSpreadsheet.IsEnterKeyNavigationEnabledProperty ); }
			// Defaults to true; forwarded to the engine's IsEnterKeyNavigationEnabled.
			set { this.SetValue( XamSpreadsheet.IsEnterKeyNavigationEnabledProperty, value ); }
		}

		#endregion //IsEnterKeyNavigationEnabled

		#region IsFixedDecimalEnabled

		/// <summary>
		/// Gets or sets whether the user's edit input has a fixed decimal place.
		/// </summary>
		public bool IsFixedDecimalEnabled
		{
			get { return (bool)this.GetValue( XamSpreadsheet.IsFixedDecimalEnabledProperty ); }
			// Defaults to false; used together with FixedDecimalPlaceCount by the engine.
			set { this.SetValue( XamSpreadsheet.IsFixedDecimalEnabledProperty, value ); }
		}

		#endregion //IsFixedDecimalEnabled

		#region IsFormulaBarVisible

		/// <summary>
		/// Gets or sets a value indicating whether the formula bar is displayed by the control.
		/// </summary>
		public bool IsFormulaBarVisible
		{
			get { return (bool)this.GetValue( XamSpreadsheet.IsFormulaBarVisibleProperty ); }
			// Defaults to true; written to the engine's IsFormulaBarVisible.
			set { this.SetValue( XamSpreadsheet.IsFormulaBarVisibleProperty, value ); }
		}

		#endregion //IsFormulaBarVisible

		#region IsInEditMode

		/// <summary>
		/// Gets whether the active cell is in edit mode or not.
		/// </summary>
		public bool IsInEditMode {
			get { return (bool)this.GetValue( XamSpreadsheet.IsInEditModeProperty ); }
			// Mirrors the engine's IsInEditMode; it starts false and changes only when the engine
			// raises the matching notification.
			private set { this.SetValue( XamSpreadsheet.IsInEditModePropertyKey, value ); }
		}

		#endregion //IsInEditMode

		#region IsInEndMode

		/// <summary>
		/// Gets whether the End state is actively pressed on the keyboard.
		/// </summary>
		public bool IsInEndMode {
			get { return (bool)this.GetValue( XamSpreadsheet.IsInEndModeProperty ); }
			// Public setter but engine-backed. Writing it sets the engine's IsInEndMode, and the
			// engine's own changes come back through SetCurrentValue.
			set { this.SetValue( XamSpreadsheet.IsInEndModeProperty, value ); }
		}

		#endregion //IsInEndMode

		#region IsRenamingWorksheet

		/// <summary>
		/// Gets whether the spreadsheet has an editor open to allow changing the name of a <see cref="Worksheet" />.
		/// </summary>
		/// <seealso cref="IsRenamingWorksheetProperty" />
		public bool IsRenamingWorksheet {
			get { return (bool)this.GetValue( XamSpreadsheet.IsRenamingWorksheetProperty ); }
			// True while the engine reports an open worksheet-name editor.
			private set { this.SetValue( XamSpreadsheet.IsRenamingWorksheetPropertyKey, value ); }
		}

		#endregion //IsRenamingWorksheet

		#region IsUndoEnabled

		/// <summary>
		/// Gets or sets whether the undo feature is enabled.
		/// </summary>
		public bool IsUndoEnabled
		{
			get { return (bool)this.GetValue( XamSpreadsheet.IsUndoEnabledProperty ); }
			// Defaults to true; forwarded to the engine's IsUndoEnabled.
			set { this.SetValue( XamSpreadsheet.IsUndoEnabledProperty, value ); }
		}

		#endregion //IsUndoEnabled

		#region IWidgetExternalObject Members

		object IWidgetExternalObject.InternalObject
		{
			// Exposes the engine as the internal object behind this wrapper.
			get { return this.Implementation; }
		}

		#endregion //IWidgetExternalObject Members

		#region NameBoxWidth

		/// <summary>
		/// Gets or sets the width in pixels for the NameBox within the formula bar.
		/// </summary>
		public double NameBoxWidth
		{
			get { return (double)this.GetValue( XamSpreadsheet.NameBoxWidthProperty ); }
			// Defaults to 102. The engine notifies the view through OnNameBoxWidthChanged, and
			// that call tells the formula bar to re-read its name box width.
			set { this.SetValue( XamSpreadsheet.NameBoxWidthProperty, value ); }
		}

		#endregion // NameBoxWidth

		#region SelectedWorksheets

		/// <summary>
		/// Gets or sets the set of worksheets that support common editting operations when multiple worksheets are selected.
		/// </summary>
		/// <seealso cref="SelectedWorksheetsProperty"/>
		public Worksheet[] SelectedWorksheets {
			get { return (Worksheet[])this.GetValue( XamSpreadsheet.SelectedWorksheetsProperty ); }
			// The array reference is handed to the engine's SelectedWorksheets as is; this
			// property does no copying or validation.
			set { this.SetValue( SelectedWorksheetsProperty, value ); }
		}

		#endregion //SelectedWorksheets

		#region SelectionMode

		/// <summary>
		/// Gets or sets the way the spreadsheet selects cells as the user takes actions.
		/// </summary>
		/// <remarks>
		/// The default value for this property is <see cref="SpreadsheetCellSelectionMode.Normal"/>.
		/// </remarks>
		/// <seealso cref="SelectionModeProperty"/>
		/// <seealso cref="SpreadsheetCellSelectionMode"/>
		public SpreadsheetCellSelectionMode SelectionMode
		{
			get { return (SpreadsheetCellSelectionMode)this.GetValue( XamSpreadsheet.SelectionModeProperty ); }
			// The public enum is cast by numeric value into the engine's selection mode in
			// OnSelectionModePropertyChanged.
			set { this.SetValue( XamSpreadsheet.SelectionModeProperty, value ); }
		}

		#endregion //SelectionMode

		#region UndoManager

		/// <summary>
		/// Gets or sets the UndoManager for the spreadsheet that manages most of the spreadsheet's undo operations.
		/// </summary>
		/// <seealso cref="UndoManagerProperty"/>
		public UndoManager UndoManager
		{
			get { return (UndoManager)this.GetValue( XamSpreadsheet.UndoManagerProperty ); }
			// Defaults to null; the value is stored in the engine's UndoManager.
			set { this.SetValue( UndoManagerProperty, value ); }
		}

		#endregion //UndoManager

		#region ValidationInputMessagePosition

		/// <summary>
		/// Gets or sets the coordinate, in pixels, relative to the top left corner of this control, where the spreadsheet's input validation message box is displayed.
		/// </summary>
		public Point? ValidationInputMessagePosition
		{
			get { return (Point?)this.GetValue( XamSpreadsheet.ValidationInputMessagePositionProperty ); }
			// Null by default. The nullable point is passed to the engine unchanged.
			set { this.SetValue( XamSpreadsheet.ValidationInputMessagePositionProperty, value ); }
		}

		#endregion // ValidationInputMessagePosition

		#region Workbook

		/// <summary>
		/// Gets or sets the <see cref="Workbook"/> being displayed in the current instance of the <see cref="XamSpreadsheet"/> control.
		/// </summary>
		public Workbook Workbook
		{
			get { return (Workbook)this.GetValue( XamSpreadsheet.WorkbookProperty ); }
			// Setting it replaces the engine's Workbook. The engine's later workbook changes come
			// back through SetCurrentValue, so a binding on this property is preserved.
			set { this.SetValue( WorkbookProperty, value ); }
		}

		#endregion // Workbook

		#region ZoomLevel

		/// <summary>
		/// Gets or sets the scale level of the zoom shown in the <see cref="XamSpreadsheet"/> control in a percentage.
		/// </summary>
		public int ZoomLevel
		{
			get { return (int)this.GetValue( XamSpreadsheet.ZoomLevelProperty ); }
			// Defaults to 100 and is forwarded to the engine's ZoomLevel. Ctrl plus the mouse
			// wheel reaches the engine through ProcessMouseWheel rather than through this setter.
			set { this.SetValue( XamSpreadsheet.ZoomLevelProperty, value ); }
		}

		#endregion // ZoomLevel

		#region Methods
		#region ExportVisualData

		/// <summary>
		/// Exports the data respresentating the current state of the Spreadsheet and returns that data to the caller.
		/// </summary>
		/// <returns>The rendered Spreadsheet; otherwise, a value of null if no data exists.</returns>
		public object ExportVisualData() {
			// Delegates to the engine and returns whatever object it produces.
			return this.Implementation.ExportVisualData();
		}

		#endregion ExportVisualData

		#region HitTest

		/// <summary>
		/// Returns information about the object under the specified point.
		/// </summary>
		/// <param name="point">The coordinates, relative to the top left of the Spreadsheet control, of which to perform hit testing.</param>
		/// <returns>A <see cref="SpreadsheetHitTestResult"/> that provides information about the object under the specified point.</returns>
		public SpreadsheetHitTestResult HitTest(Point point) {
			// The engine's hit-test result is converted to its public wrapper. The "as" cast
			// yields null if that wrapper is not a SpreadsheetHitTestResult.
			return this.Implementation.HitTest(point).ToExternalObject() as SpreadsheetHitTestResult;
		}

		#endregion HitTest
		#endregion Methods
		#endregion Public API

		#region Private/Internal methods

		#region OnCreateImplementation

		/// <summary>
		/// Finishes wiring the engine after construction. The steps run in order: license check,
		/// pane adapter, view registration, context-menu helper, resolved providers, command-target
		/// registration, and finally a full sync of every mirrored property.
		/// </summary>
		private void OnCreateImplementation()
		{
			// Validates the license before any engine state is wired up.
			Utilities.ValidateLicense(typeof(XamSpreadsheet), this);
			// Both conversion lambdas are needed. Reads map engine panes to wrappers through
			// ExternalObject, and writes map wrappers back through their Implementation.
			this._panesInternal = new AdapterNotifyCollection<SpreadsheetPane, Infragistics.Controls.Grids.Core.SpreadsheetPane>(
				this.Implementation.Panes, 
				p => (SpreadsheetPane)((IWidgetInternalObject)p).ExternalObject,
				p => p.Implementation);

			// The engine calls back into the view for editors, render caches and focus, so the
			// view has to be set before anything that can make it ask.
			this.Implementation.View = this;
			// The helper has to exist before ContextMenuProviderResolved is set two lines below,
			// because the resolved-provider callback writes into _contextMenuHelper.MenuProvider.
			this._contextMenuHelper = new XamSpreadsheet.SpreadsheetContextMenuHelper(this) { RootElement = this };

			this._contextMenuHelper.MenuProvider = new SpreadsheetContextMenuProviderWrapper(this);
			// A ContextMenuProvider set in XAML may not be applied yet at construction, so null is
			// normal here. A fresh default provider is used then, and OnContextMenuProviderChanged
			// replaces it later.
			this.ContextMenuProviderResolved = this.ContextMenuProvider ?? new SpreadsheetContextMenuProvider();
			// Assigning this runs OnResourceProviderResolvedChanged. That callback stores the
			// provider on the engine and skips the still-null _rootPanel.
			this.ResourceProviderResolved = new SpreadsheetResourceProvider();

			// Registers the control with the command-source manager.
			// ICommandTarget.SupportsCommand and GetParameter then decide which commands it takes
			// and with what parameter.
			CommandSourceManager.RegisterCommandTarget( this );
			// An empty name makes OnImplementation_PropertyChanged copy every mirrored engine
			// property at once, so the dependency properties start out equal to the engine's
			// values.
			this.OnImplementation_PropertyChanged( string.Empty );
		} 

		#endregion //OnCreateImplementation

		#region OnImplementation_PropertyChangedImpl
		/// <summary>
		/// Handler for the engine's PropertyChanged event. It filters out the echo of a value this
		/// control is writing right now, then passes the name to the overridable sync method.
		/// </summary>
		private void OnImplementation_PropertyChangedImpl(object sender, PropertyChangedEventArgs e)
		{
			// Example: setting ZoomLevel to 150 writes the engine inside SetInnerProperty with the
			// guard set to "ZoomLevel". The engine's "ZoomLevel" notification is then ignored
			// here, while a notification for any other name raised meanwhile still syncs.
			if (this._innerPropertyBeingSet != null && e.PropertyName == this._innerPropertyBeingSet)
				return;

			// The name may be null or empty, and that selects the full refresh branch.
			this.OnImplementation_PropertyChanged(e.PropertyName);
		}
		#endregion //OnImplementation_PropertyChangedImpl

		#region OnImplementation_PropertyChanged

		/// <summary>
		/// Copies engine values onto dependency properties, either all of them (null or empty name)
		/// or only the one named. Read-write properties use SetCurrentValue so that bindings and
		/// local values set by users survive. Read-only ones use their private keys.
		/// </summary>
		internal virtual void OnImplementation_PropertyChanged( string propertyName ) {
			// Null or empty is treated as "everything may have changed", as in the initial sync
			// from OnCreateImplementation.
			if ( string.IsNullOrEmpty( propertyName ) ) {
                // A new public SpreadsheetCell wrapper is built around the engine's active cell on
                // each sync rather than reused.
                SetCurrentValue(ActiveCellProperty, new SpreadsheetCell(this.Implementation.ActiveCell));
				// Read-only properties are written with SetValue on their keys. Pane, selection
				// and format are converted to their public wrappers with ToExternalObject.
				this.SetValue(XamSpreadsheet.ActivePanePropertyKey, (SpreadsheetPane)this.Implementation.ActivePane.ToExternalObject());
				this.SetValue(XamSpreadsheet.ActiveSelectionPropertyKey, (SpreadsheetSelection)this.Implementation.ActiveSelection.ToExternalObject());
				this.SetValue(XamSpreadsheet.ActiveSelectionCellRangeFormatPropertyKey, (SpreadsheetCellRangeFormat)this.Implementation.ActiveSelectionCellRangeFormat.ToExternalObject());
				this.SetValue(XamSpreadsheet.ActiveTablePropertyKey, this.Implementation.ActiveTable);
				// SetCurrentValue still runs the property-changed callback, which writes the same
				// value back to the engine. That write happens under the echo guard, so its
				// notification is not copied again.
				SetCurrentValue(ActiveWorksheetProperty, this.Implementation.ActiveWorksheet );
                SetCurrentValue(AllowAddWorksheetProperty, this.Implementation.AllowAddWorksheet);
                SetCurrentValue(AllowDeleteWorksheetProperty, this.Implementation.AllowDeleteWorksheet);
                SetCurrentValue(AreGridlinesVisibleProperty, this.Implementation.AreGridlinesVisible );
                SetCurrentValue(AreHeadersVisibleProperty, this.Implementation.AreHeadersVisible );
				// The engine's edit mode is cast by numeric value into the public enum.
				this.SetValue(XamSpreadsheet.CellEditModePropertyKey, (SpreadsheetCellEditMode)this.Implementation.CellEditMode);
                SetCurrentValue(ChartAdapterProperty, this.Implementation.ChartAdapter);
                SetCurrentValue(EnterKeyNavigationDirectionProperty, (SpreadsheetEnterKeyNavigationDirection)this.Implementation.EnterKeyNavigationDirection);
                SetCurrentValue(FixedDecimalPlaceCountProperty, this.Implementation.FixedDecimalPlaceCount);
                SetCurrentValue(IsEnterKeyNavigationEnabledProperty, this.Implementation.IsEnterKeyNavigationEnabled );
                SetCurrentValue(IsFixedDecimalEnabledProperty, this.Implementation.IsFixedDecimalEnabled);
                SetCurrentValue(IsFormulaBarVisibleProperty, this.Implementation.IsFormulaBarVisible);
				this.SetValue(XamSpreadsheet.IsInEditModePropertyKey, this.Implementation.IsInEditMode);
                SetCurrentValue(IsInEndModeProperty, this.Implementation.IsInEndMode );
				this.SetValue(XamSpreadsheet.IsRenamingWorksheetPropertyKey, this.Implementation.IsRenamingWorksheet);
                SetCurrentValue(IsUndoEnabledProperty, this.Implementation.IsUndoEnabled );
                SetCurrentValue(NameBoxWidthProperty, this.Implementation.NameBoxWidth );
                SetCurrentValue(SelectedWorksheetsProperty, this.Implementation.SelectedWorksheets);
                SetCurrentValue(SelectionModeProperty, (SpreadsheetCellSelectionMode)this.Implementation.SelectionMode);
				SetCurrentValue(UndoManagerProperty, this.Implementation.UndoManager);
                SetCurrentValue(ValidationInputMessagePositionProperty, this.Implementation.ValidationInputMessagePosition);
                SetCurrentValue(WorkbookProperty, this.Implementation.Workbook );
                SetCurrentValue(ZoomLevelProperty, this.Implementation.ZoomLevel );
			} else {
				// Names not listed in this switch are ignored, so an engine property without a
				// case here never reaches the dependency properties.
				switch ( propertyName ) {
					case "ActiveCell":
                        SetCurrentValue(ActiveCellProperty, new SpreadsheetCell(this.Implementation.ActiveCell));
						break;
					case "ActivePane":
						this.SetValue(XamSpreadsheet.ActivePanePropertyKey, (SpreadsheetPane)this.Implementation.ActivePane.ToExternalObject());
						break;
					case "ActiveSelection":
						this.SetValue(XamSpreadsheet.ActiveSelectionPropertyKey, (SpreadsheetSelection)this.Implementation.ActiveSelection.ToExternalObject());
						break;
					case "ActiveSelectionCellRangeFormat":
						this.SetValue(XamSpreadsheet.ActiveSelectionCellRangeFormatPropertyKey, (SpreadsheetCellRangeFormat)this.Implementation.ActiveSelectionCellRangeFormat.ToExternalObject());
						break;
					case "ActiveTable":
						this.SetValue(XamSpreadsheet.ActiveTablePropertyKey, this.Implementation.ActiveTable);
						break;
					case "ActiveWorksheet":
						SetCurrentValue(ActiveWorksheetProperty, this.Implementation.ActiveWorksheet);
                        break;
                    case "AllowAddWorksheet":
                        SetCurrentValue(AllowAddWorksheetProperty, this.Implementation.AllowAddWorksheet);
                        break;
                    case "AllowDeleteWorksheet":
                        SetCurrentValue(AllowDeleteWorksheetProperty, this.Implementation.AllowDeleteWorksheet);
                        break;
                    case "AreGridlinesVisible":
                        SetCurrentValue(AreGridlinesVisibleProperty, this.Implementation.AreGridlinesVisible);
                        break;
					case "AreHeadersVisible":
                        SetCurrentValue(AreHeadersVisibleProperty, this.Implementation.AreHeadersVisible);
						break;
					case "CellEditMode":
						this.SetValue(XamSpreadsheet.CellEditModePropertyKey, (SpreadsheetCellEditMode)this.Implementation.CellEditMode);
						break;
                    case "ChartAdapter":
                        SetCurrentValue(ChartAdapterProperty, this.Implementation.ChartAdapter);
                        break;
                    case "EnterKeyNavigationDirection":
                        SetCurrentValue(EnterKeyNavigationDirectionProperty, (SpreadsheetEnterKeyNavigationDirection)this.Implementation.EnterKeyNavigationDirection);
                        break;
                    case "FixedDecimalPlaceCount":
                        SetCurrentValue(FixedDecimalPlaceCountProperty, this.Implementation.FixedDecimalPlaceCount);
                        break;
					case "IsEnterKeyNavigationEnabled":
                        SetCurrentValue(IsEnterKeyNavigationEnabledProperty, this.Implementation.IsEnterKeyNavigationEnabled);
						break;
					case "IsFixedDecimalEnabled":
                        SetCurrentValue(IsFixedDecimalEnabledProperty, this.Implementation.IsFixedDecimalEnabled);
						break;
					case "IsFormulaBarVisible":
                        SetCurrentValue(IsFormulaBarVisibleProperty, this.Implementation.IsFormulaBarVisible);
						break;
					case "IsInEditMode":
						this.SetValue(XamSpreadsheet.IsInEditModePropertyKey, this.Implementation.IsInEditMode);
						break;
					case "IsInEndMode":
                        SetCurrentValue(IsInEndModeProperty, this.Implementation.IsInEndMode);
						break;
					case "IsRenamingWorksheet":
						this.SetValue(XamSpreadsheet.IsRenamingWorksheetPropertyKey, this.Implementation.IsRenamingWorksheet);
						break;
					case "IsUndoEnabled":
                        SetCurrentValue(IsUndoEnabledProperty, this.Implementation.IsUndoEnabled);
						break;
					case "NameBoxWidth":
                        SetCurrentValue(NameBoxWidthProperty, this.Implementation.NameBoxWidth);
						break;
                    case "SelectedWorksheets":
                        SetCurrentValue(SelectedWorksheetsProperty, this.Implementation.SelectedWorksheets);
                        break;
                    case "SelectionMode":
                        SetCurrentValue(SelectionModeProperty, (SpreadsheetCellSelectionMode)this.Implementation.SelectionMode);
                        break;
                    case "UndoManager":
						SetCurrentValue(UndoManagerProperty, this.Implementation.UndoManager );
						break;
					case "ValidationInputMessagePosition":
                        SetCurrentValue(ValidationInputMessagePositionProperty, this.Implementation.ValidationInputMessagePosition);
						break;
                    case "Workbook":
                        SetCurrentValue(WorkbookProperty, this.Implementation.Workbook);
                        break;
					case "ZoomLevel":
                        SetCurrentValue(ZoomLevelProperty, this.Implementation.ZoomLevel);
						break;
				}
			}
		} 

		#endregion //OnImplementation_PropertyChanged

        #region SetInnerProperty

        /// <summary>
        /// Runs a setter that writes an engine property while _innerPropertyBeingSet holds that
        /// property's name. The engine's PropertyChanged for that same name is then ignored. The
        /// previous name is saved and restored in the finally block, so nested calls work. Example:
        /// inside a "Workbook" write that also sets "ActiveWorksheet", the guard reads
        /// "ActiveWorksheet" during the inner write and "Workbook" again afterwards.
        /// </summary>
        internal static void SetInnerProperty<T>(T d, object newValue, Action<T, object> setter, string propertyName)
            where T : XamSpreadsheet
        {
            string origCellBeingSet = d._innerPropertyBeingSet;
            d._innerPropertyBeingSet = propertyName;
            try
            {
                // If the setter throws, the finally block below still restores the guard, so later
                // engine notifications are not suppressed by a stale name.
                setter(d, newValue);
            }
            finally
            {
                // Restores the outer value, which is null when this is not a nested call.
                d._innerPropertyBeingSet = origCellBeingSet;
            }
        }
        #endregion //SetInnerProperty

        #region Property Changed Callbacks

        private static void OnActiveCellPropertyChanged(DependencyObject d, DependencyPropertyChangedEventArgs e)
        {
            // Unwraps the public cell to the engine cell before assigning it; the guard name
            // "ActiveCell" matches the case in OnImplementation_PropertyChanged.
            SetInnerProperty((XamSpreadsheet)d, e.NewValue, (c, v) => c.Implementation.ActiveCell = ((SpreadsheetCell)v).Implementation, "ActiveCell");
        }

        private static void OnActiveWorksheetPropertyChanged(DependencyObject d, DependencyPropertyChangedEventArgs e)
        {
            // Each callback below follows the same pattern. It casts the new value to the engine's
            // type and writes it through SetInnerProperty under the engine property's exact name,
            // which must equal the name the engine raises in PropertyChanged.
            SetInnerProperty((XamSpreadsheet)d, e.NewValue, (c, v) => c.Implementation.ActiveWorksheet = (Worksheet)v, "ActiveWorksheet");
        }

        private static void OnAllowAddWorksheetPropertyChanged(DependencyObject d, DependencyPropertyChangedEventArgs e)
        {
            SetInnerProperty((XamSpreadsheet)d, e.NewValue, (c, v) => c.Implementation.AllowAddWorksheet = (bool)v, "AllowAddWorksheet");
        }

        private static void OnAllowDeleteWorksheetPropertyChanged(DependencyObject d, DependencyPropertyChangedEventArgs e)
        {
            SetInnerProperty((XamSpreadsheet)d, e.NewValue, (c, v) => c.Implementation.AllowDeleteWorksheet = (bool)v, "AllowDeleteWorksheet");
        }

        private static void OnAreGridlinesVisiblePropertyChanged(DependencyObject d, DependencyPropertyChangedEventArgs e)
        {
            SetInnerProperty((XamSpreadsheet)d, e.NewValue, (c, v) => c.Implementation.AreGridlinesVisible = (bool)v, "AreGridlinesVisible");
        }

        private static void OnAreHeadersVisiblePropertyChanged(DependencyObject d, DependencyPropertyChangedEventArgs e)
        {
            SetInnerProperty((XamSpreadsheet)d, e.NewValue, (c, v) => c.Implementation.AreHeadersVisible = (bool)v, "AreHeadersVisible");
        }

        private static void OnChartAdapterPropertyChanged(DependencyObject d, DependencyPropertyChangedEventArgs e)
        {
            // The chart adapter is stored on the engine without conversion.
            SetInnerProperty((XamSpreadsheet)d, e.NewValue, (c, v) => c.Implementation.ChartAdapter = (SpreadsheetChartAdapterBase)v, "ChartAdapter");
        }

        private static void OnEnterKeyNavigationDirectionPropertyChanged(DependencyObject d, DependencyPropertyChangedEventArgs e)
        {
            // Two casts are needed: first to unbox the public enum, then to convert it by numeric
            // value into the engine's enum of the same name.
            SetInnerProperty((XamSpreadsheet)d, e.NewValue, (c, v) => c.Implementation.EnterKeyNavigationDirection = (Core.SpreadsheetEnterKeyNavigationDirection)(SpreadsheetEnterKeyNavigationDirection)v, "EnterKeyNavigationDirection");
        }

        private static void OnFixedDecimalPlaceCountPropertyChanged(DependencyObject d, DependencyPropertyChangedEventArgs e)
        {
            SetInnerProperty((XamSpreadsheet)d, e.NewValue, (c, v) => c.Implementation.FixedDecimalPlaceCount = (int)v, "FixedDecimalPlaceCount");
        }

        private static void OnIsEnterKeyNavigationEnabledPropertyChanged(DependencyObject d, DependencyPropertyChangedEventArgs e)
        {
            SetInnerProperty((XamSpreadsheet)d, e.NewValue, (c, v) => c.Implementation.IsEnterKeyNavigationEnabled = (bool)v, "IsEnterKeyNavigationEnabled");
        }

        private static void OnIsFixedDecimalEnabledPropertyChanged(DependencyObject d, DependencyPropertyChangedEventArgs e)
        {
            SetInnerProperty((XamSpreadsheet)d, e.NewValue, (c, v) => c.Implementation.IsFixedDecimalEnabled = (bool)v, "IsFixedDecimalEnabled");
        }

        private static void OnIsFormulaBarVisiblePropertyChanged(DependencyObject d, DependencyPropertyChangedEventArgs e)
        {
            SetInnerProperty((XamSpreadsheet)d, e.NewValue, (c, v) => c.Implementation.IsFormulaBarVisible = (bool)v, "IsFormulaBarVisible");
        }

        private static void OnIsInEndModePropertyChanged(DependencyObject d, DependencyPropertyChangedEventArgs e)
        {
            SetInnerProperty((XamSpreadsheet)d, e.NewValue, (c, v) => c.Implementation.IsInEndMode = (bool)v, "IsInEndMode");
        }

        private static void OnIsUndoEnabledPropertyChanged(DependencyObject d, DependencyPropertyChangedEventArgs e)
        {
            SetInnerProperty((XamSpreadsheet)d, e.NewValue, (c, v) => c.Implementation.IsUndoEnabled = (bool)v, "IsUndoEnabled");
        }

        private static void OnNameBoxWidthPropertyChanged(DependencyObject d, DependencyPropertyChangedEventArgs e)
        {
            // The width in pixels goes to the engine as a double. The engine then calls
            // OnNameBoxWidthChanged so the formula bar re-reads it.
            SetInnerProperty((XamSpreadsheet)d, e.NewValue, (c, v) => c.Implementation.NameBoxWidth = (double)v, "NameBoxWidth");
        }

        private static void OnSelectedWorksheetsPropertyChanged(DependencyObject d, DependencyPropertyChangedEventArgs e)
        {
            // The array reference is passed to the engine unchanged.
            SetInnerProperty((XamSpreadsheet)d, e.NewValue, (c, v) => c.Implementation.SelectedWorksheets = (Worksheet[])v, "SelectedWorksheets");
        }

        private static void OnSelectionModePropertyChanged(DependencyObject d, DependencyPropertyChangedEventArgs e)
        {
            // Public selection mode converted by numeric value to the engine's enum, as for the
            // Enter-key direction.
            SetInnerProperty((XamSpreadsheet)d, e.NewValue, (c, v) => c.Implementation.SelectionMode = (Core.SpreadsheetCellSelectionMode)(SpreadsheetCellSelectionMode)v, "SelectionMode");
        }

        private static void OnUndoManagerPropertyChanged(DependencyObject d, DependencyPropertyChangedEventArgs e)
        {
            SetInnerProperty((XamSpreadsheet)d, e.NewValue, (c, v) => c.Implementation.UndoManager = (UndoManager)v, "UndoManager");
        }

        private static void OnValidationInputMessagePositionPropertyChanged(DependencyObject d, DependencyPropertyChangedEventArgs e)
        {
            // Null clears the engine's position as well, since the nullable value is passed
            // unchanged.
            SetInnerProperty((XamSpreadsheet)d, e.NewValue, (c, v) => c.Implementation.ValidationInputMessagePosition = (Point?)v, "ValidationInputMessagePosition");
        }

        private static void OnWorkbookPropertyChanged(DependencyObject d, DependencyPropertyChangedEventArgs e)
        {
            // Replacing the workbook in the engine typically changes the active worksheet, cell
            // and selection too. Those come back as separate engine notifications and are synced
            // individually.
            SetInnerProperty((XamSpreadsheet)d, e.NewValue, (c, v) => c.Implementation.Workbook = (Workbook)v, "Workbook");
        }

        private static void OnZoomLevelPropertyChanged(DependencyObject d, DependencyPropertyChangedEventArgs e)
        {
            // An int percentage, with 100 as the registered default, stored on the engine's
            // ZoomLevel.
            SetInnerProperty((XamSpreadsheet)d, e.NewValue, (c, v) => c.Implementation.ZoomLevel = (int)v, "ZoomLevel");
        }

        #endregion //Property Changed Callbacks

        #region Implementation of Composite Methods since we need to mask the Table in Filter Methods

        #region ShowFilterDialogForTable

        /// <summary>
        /// Show Custom Filter Dialog for a Table
        /// </summary>
        public void ShowFilterDialogForTable(WorksheetTableColumn worksheetTableColumn, SpreadsheetFilterDialogOption spreadsheetFilterDialogOption = SpreadsheetFilterDialogOption.Custom)
        {
            // Casts the public dialog option by numeric value to the engine's dialog option and
            // lets the engine show the dialog. The engine reaches back through
            // ISpreadsheetView.ShowFilterDialog.
            this.Implementation.ShowFilterDialogForTable(worksheetTableColumn, (Core.Dialogs.SpreadsheetFilterDialogOption)spreadsheetFilterDialogOption);
        }

        #endregion //ShowFilterDialogForTable

        #region ShowFilterDialogForWorksheet

        /// <summary>
        /// Show Custom Filter Dialog for a Worksheet
        /// </summary>
        public void ShowFilterDialogForWorksheet(int relativeColumnIndex, SpreadsheetFilterDialogOption spreadsheetFilterDialogOption = SpreadsheetFilterDialogOption.Custom)
        {
            // The column index is passed on unchanged; the engine interprets it relative to its
            // own filter region.
            this.Implementation.ShowFilterDialogForWorksheet(relativeColumnIndex, (Core.Dialogs.SpreadsheetFilterDialogOption)spreadsheetFilterDialogOption);
        }

        #endregion //ShowFilterDialogForWorksheet

        #region ShowTopOrBottomDialogForTable

        /// <summary>
        /// Show TopOrBottomDialog for a table
        /// </summary>
        public void ShowTopOrBottomDialogForTable(WorksheetTableColumn worksheetTableColumn)
        {
            // Delegates to the engine, which ends up in ISpreadsheetView.ShowTopOrBottomDialog to
            // display the window.
            this.Implementation.ShowTopOrBottomDialogForTable(worksheetTableColumn);
        }

        #endregion //ShowTopOrBottomDialogForTable

        #region ShowTopOrBottomDialogForWorksheet

        /// <summary>
        /// Show TopOrBottomDialog for a Worksheet
        /// </summary>
        public void ShowTopOrBottomDialogForWorksheet(int relativeColumnIndex)
        {
            // Same as the table variant but keyed by a relative column index on the worksheet.
            this.Implementation.ShowTopOrBottomDialogForWorksheet(relativeColumnIndex);
        }

        #endregion //ShowTopOrBottomDialogForWorksheet

        #endregion //Implementation of Composite Methods since we need to mask the Table in Filter Methods

        #endregion

        #region Events

        #region ActiveCellChanged

		/// <summary>
		/// Engine-side handler. It converts the engine's arguments to the public type and raises
		/// the public event through the overridable method.
		/// </summary>
		private void OnActiveCellChanged( object sender, Infragistics.Controls.Grids.Core.SpreadsheetActiveCellChangedEventArgs e ) {
			this.OnActiveCellChanged( (SpreadsheetActiveCellChangedEventArgs)e.ToExternalObject( ) );
		}

		/// <summary>
		/// Invokes the <see cref="ActiveCellChanged"/> event.
		/// </summary>
		/// <param name="e">Arguments to the <see cref="ActiveCellChanged"/> event.</param>
		protected virtual void OnActiveCellChanged( SpreadsheetActiveCellChangedEventArgs e ) {
			// Null when no handler is attached; the engine subscription only exists while this
			// field is non-null.
			if ( this._activeCellChanged != null )
				this._activeCellChanged( this, e );
		}

		/// <summary>
		/// Occurs as the <see cref="ActiveCell"/> property value changes.
		/// </summary>
		/// <seealso cref="SpreadsheetActiveCellChangedEventArgs"/>
		/// <seealso cref="ActiveCell"/>
		public event EventHandler<SpreadsheetActiveCellChangedEventArgs> ActiveCellChanged {
			// Subscribes to the engine lazily. Example: adding the first handler moves the field
			// from null to non-null, so the engine handler is attached once; adding a second
			// handler leaves it as is.
			add {
				var oldEvent = this._activeCellChanged;
				this._activeCellChanged += value;

				// Comparing the old and new delegate values ensures the engine handler is attached
				// at most once per transition from no handlers to some.
				if ( this._activeCellChanged != null && oldEvent == null )
					this.Implementation.ActiveCellChanged += new EventHandler<Infragistics.Controls.Grids.Core.SpreadsheetActiveCellChangedEventArgs>( this.OnActiveCellChanged );
			}
			// Mirror of add. When the last handler is removed, the engine handler is detached, so
			// the engine stops converting arguments nobody listens to.
			remove {
				var oldEvent = this._activeCellChanged;
				this._activeCellChanged -= value;

				// Removing a handler that was never added leaves the field unchanged, so the
				// engine subscription is untouched.
				if ( this._activeCellChanged == null && oldEvent != null )
					this.Implementation.ActiveCellChanged -= new EventHandler<Infragistics.Controls.Grids.Core.SpreadsheetActiveCellChangedEventArgs>( this.OnActiveCellChanged );
			}
		}

		#endregion //ActiveCellChanged

		#region ActivePaneChanged

		/// <summary>
		/// Converts the engine's pane-changed arguments to the public type before raising
		/// ActivePaneChanged.
		/// </summary>
		private void OnActivePaneChanged( object sender, Infragistics.Controls.Grids.Core.SpreadsheetActivePaneChangedEventArgs e ) {
			this.OnActivePaneChanged( (SpreadsheetActivePaneChangedEventArgs)e.ToExternalObject( ) );
		}

		/// <summary>
		/// Invokes the <see cref="ActivePaneChanged"/> event.
		/// </summary>
		/// <param name="e">Arguments to the <see cref="ActivePaneChanged"/> event.</param>
		protected virtual void OnActivePaneChanged( SpreadsheetActivePaneChangedEventArgs e ) {
			if ( this._activePaneChanged != null )
				this._activePaneChanged( this, e );
		}

		/// <summary>
		/// Occurs as the <see cref="ActivePane"/> property value changes.
		/// </summary>
		/// <seealso cref="SpreadsheetActivePaneChangedEventArgs"/>
		/// <seealso cref="ActivePane"/>
		public event EventHandler<SpreadsheetActivePaneChangedEventArgs> ActivePaneChanged {
			// Same lazy subscription scheme as ActiveCellChanged, bound to the engine's
			// ActivePaneChanged.
			add {
				var oldEvent = this._activePaneChanged;
				this._activePaneChanged += value;

				if ( this._activePaneChanged != null && oldEvent == null )
					this.Implementation.ActivePaneChanged += new EventHandler<Infragistics.Controls.Grids.Core.SpreadsheetActivePaneChangedEventArgs>( this.OnActivePaneChanged );
			}
			remove {
				var oldEvent = this._activePaneChanged;
				this._activePaneChanged -= value;

				if ( this._activePaneChanged == null && oldEvent != null )
					this.Implementation.ActivePaneChanged -= new EventHandler<Infragistics.Controls.Grids.Core.SpreadsheetActivePaneChangedEventArgs>( this.OnActivePaneChanged );
			}
		}

		#endregion //ActivePaneChanged

		#region ActiveTableChanged

		/// <summary>
		/// Forwards the engine's active-table change as the public ActiveTableChanged event.
		/// </summary>
		private void OnActiveTableChanged( object sender, Infragistics.Controls.Grids.Core.SpreadsheetActiveTableChangedEventArgs e ) {
			this.OnActiveTableChanged( (SpreadsheetActiveTableChangedEventArgs)e.ToExternalObject( ) );
		}

		/// <summary>
		/// Invokes the <see cref="ActiveTableChanged"/> event.
		/// </summary>
		/// <param name="e">Arguments to the <see cref="ActiveTableChanged"/> event.</param>
		protected virtual void OnActiveTableChanged( SpreadsheetActiveTableChangedEventArgs e ) {
			if ( this._activeTableChanged != null )
				this._activeTableChanged( this, e );
		}

		/// <summary>
		/// Occurs as the <see cref="ActiveTable"/> property value changes.
		/// </summary>
		/// <seealso cref="SpreadsheetActiveTableChangedEventArgs"/>
		/// <seealso cref="ActiveTable"/>
		public event EventHandler<SpreadsheetActiveTableChangedEventArgs> ActiveTableChanged {
			// Attaches to the engine's ActiveTableChanged only while at least one public handler
			// exists.
			add {
				var oldEvent = this._activeTableChanged;
				this._activeTableChanged += value;

				if ( this._activeTableChanged != null && oldEvent == null )
					this.Implementation.ActiveTableChanged += new EventHandler<Infragistics.Controls.Grids.Core.SpreadsheetActiveTableChangedEventArgs>( this.OnActiveTableChanged );
			}
			remove {
				var oldEvent = this._activeTableChanged;
				this._activeTableChanged -= value;

				if ( this._activeTableChanged == null && oldEvent != null )
					this.Implementation.ActiveTableChanged -= new EventHandler<Infragistics.Controls.Grids.Core.SpreadsheetActiveTableChangedEventArgs>( this.OnActiveTableChanged );
			}
		}

		#endregion //ActiveTableChanged

		#region ActiveWorksheetChanged

		/// <summary>
		/// Converts and forwards the engine's active-worksheet change.
		/// </summary>
		private void OnActiveWorksheetChanged( object sender, Infragistics.Controls.Grids.Core.SpreadsheetActiveWorksheetChangedEventArgs e ) {
			this.OnActiveWorksheetChanged( (SpreadsheetActiveWorksheetChangedEventArgs)e.ToExternalObject( ) );
		}

		/// <summary>
		/// Invokes the <see cref="ActiveWorksheetChanged"/> event.
		/// </summary>
		/// <param name="e">Arguments to the <see cref="ActiveWorksheetChanged"/> event.</param>
		protected virtual void OnActiveWorksheetChanged( SpreadsheetActiveWorksheetChangedEventArgs e ) {
			if ( this._activeWorksheetChanged != null )
				this._activeWorksheetChanged( this, e );
		}

		/// <summary>
		/// Occurs as the <see cref="ActiveWorksheet"/> property value changes.
		/// </summary>
		/// <seealso cref="SpreadsheetActiveWorksheetChangedEventArgs"/>
		/// <seealso cref="ActiveWorksheet"/>
		public event EventHandler<SpreadsheetActiveWorksheetChangedEventArgs> ActiveWorksheetChanged {
			// Lazy engine subscription for ActiveWorksheetChanged, following the same
			// null-transition rule.
			add {
				var oldEvent = this._activeWorksheetChanged;
				this._activeWorksheetChanged += value;

				if ( this._activeWorksheetChanged != null && oldEvent == null )
					this.Implementation.ActiveWorksheetChanged += new EventHandler<Infragistics.Controls.Grids.Core.SpreadsheetActiveWorksheetChangedEventArgs>( this.OnActiveWorksheetChanged );
			}
			remove {
				var oldEvent = this._activeWorksheetChanged;
				this._activeWorksheetChanged -= value;

				if ( this._activeWorksheetChanged == null && oldEvent != null )
					this.Implementation.ActiveWorksheetChanged -= new EventHandler<Infragistics.Controls.Grids.Core.SpreadsheetActiveWorksheetChangedEventArgs>( this.OnActiveWorksheetChanged );
			}
		}

		#endregion //ActiveWorksheetChanged

		#region CommandExecuted

		/// <summary>
		/// The engine names this event ActionExecuted, while the public name is CommandExecuted,
		/// which the attribute on the event records.
		/// </summary>
		private void OnActionExecuted( object sender, Infragistics.Controls.Grids.Core.SpreadsheetCommandExecutedEventArgs e ) {
			this.OnCommandExecuted( (SpreadsheetCommandExecutedEventArgs)e.ToExternalObject( ) );
		}

		/// <summary>
		/// Invokes the <see cref="CommandExecuted"/> event.
		/// </summary>
		/// <param name="e">Arguments to the <see cref="CommandExecuted"/> event.</param>
		protected virtual void OnCommandExecuted( SpreadsheetCommandExecutedEventArgs e ) {
			if ( this._commandExecuted != null )
				this._commandExecuted( this, e );
		}

		/// <summary>
		/// Occurs as when the Spreadsheet has completed its processing a given command.
		/// </summary>
		/// <seealso cref="SpreadsheetCommandExecutedEventArgs"/>
		/// <seealso cref="SpreadsheetCommand"/>
		[TSWidgetMemberName( "ActionExecuted" )]
		public event EventHandler<SpreadsheetCommandExecutedEventArgs> CommandExecuted {
			// Attaches to the engine's ActionExecuted, not an event named CommandExecuted.
			add {
				var oldEvent = this._commandExecuted;
				this._commandExecuted += value;

				if ( this._commandExecuted != null && oldEvent == null )
					this.Implementation.ActionExecuted += new EventHandler<Infragistics.Controls.Grids.Core.SpreadsheetCommandExecutedEventArgs>( this.OnActionExecuted );
			}
			remove {
				var oldEvent = this._commandExecuted;
				this._commandExecuted -= value;

				if ( this._commandExecuted == null && oldEvent != null )
					this.Implementation.ActionExecuted -= new EventHandler<Infragistics.Controls.Grids.Core.SpreadsheetCommandExecutedEventArgs>( this.OnActionExecuted );
			}
		}

		#endregion //CommandExecuted

		#region CommandExecuting

		/// <summary>
		/// Handles events whose handlers may change the arguments. Base-class state is copied into
		/// the public arguments before the handlers run and copied back to the engine's arguments
		/// afterwards, so whatever a handler sets on that base class takes effect in the engine.
		/// </summary>
		private void OnActionExecuting( object sender, Infragistics.Controls.Grids.Core.SpreadsheetCommandExecutingEventArgs e ) {
            SpreadsheetCommandExecutingEventArgs externalArgs = (SpreadsheetCommandExecutingEventArgs)e.ToExternalObject();
            externalArgs.CopyFromInternalBaseClassInfo(e);
			this.OnCommandExecuting( externalArgs );
            // Without this copy-back, changes made by handlers to the public arguments would never
            // reach the engine's command processing.
            externalArgs.CopyToInternalBaseClassInfo(e);
		}

		/// <summary>
		/// Invokes the <see cref="CommandExecuting"/> event.
		/// </summary>
		/// <param name="e">Arguments to the <see cref="CommandExecuting"/> event.</param>
		protected virtual void OnCommandExecuting( SpreadsheetCommandExecutingEventArgs e ) {
			if ( this._commandExecuting != null )
				this._commandExecuting( this, e );
		}

		/// <summary>
		/// Occurs before the Spreadsheet begins processing a given command.
		/// </summary>
		/// <seealso cref="SpreadsheetCommandExecutingEventArgs"/>
		/// <seealso cref="SpreadsheetCommand"/>
		[TSWidgetMemberName( "ActionExecuting" )]
		public event EventHandler<SpreadsheetCommandExecutingEventArgs> CommandExecuting {
			// Attaches to the engine's ActionExecuting on the first handler.
			add {
				var oldEvent = this._commandExecuting;
				this._commandExecuting += value;

				if ( this._commandExecuting != null && oldEvent == null )
					this.Implementation.ActionExecuting += new EventHandler<Infragistics.Controls.Grids.Core.SpreadsheetCommandExecutingEventArgs>( this.OnActionExecuting );
			}
			remove {
				var oldEvent = this._commandExecuting;
				this._commandExecuting -= value;

				if ( this._commandExecuting == null && oldEvent != null )
					this.Implementation.ActionExecuting -= new EventHandler<Infragistics.Controls.Grids.Core.SpreadsheetCommandExecutingEventArgs>( this.OnActionExecuting );
			}
		}

		#endregion //CommandExecuting

		#region EditModeEntered

		/// <summary>
		/// Forwards the engine's edit-mode-entered notification after converting its arguments.
		/// </summary>
		private void OnEditModeEntered( object sender, Infragistics.Controls.Grids.Core.SpreadsheetEditModeEnteredEventArgs e ) {
			this.OnEditModeEntered( (SpreadsheetEditModeEnteredEventArgs)e.ToExternalObject( ) );
		}

		/// <summary>
		/// Invokes the <see cref="EditModeEntered"/> event.
		/// </summary>
		/// <param name="e">Arguments to the <see cref="EditModeEntered"/> event.</param>
		protected virtual void OnEditModeEntered( SpreadsheetEditModeEnteredEventArgs e ) {
			if ( this._editModeEntered != null )
				this._editModeEntered( this, e );
		}

		/// <summary>
		/// Occurs when the Spreadsheet has entered an edit mode.
		/// </summary>
		/// <seealso cref="SpreadsheetEditModeEnteredEventArgs"/>
		public event EventHandler<SpreadsheetEditModeEnteredEventArgs> EditModeEntered {
			// Same lazy engine subscription pattern, for EditModeEntered.
			add {
				var oldEvent = this._editModeEntered;
				this._editModeEntered += value;

				if ( this._editModeEntered != null && oldEvent == null )
					this.Implementation.EditModeEntered += new EventHandler<Infragistics.Controls.Grids.Core.SpreadsheetEditModeEnteredEventArgs>( this.OnEditModeEntered );
			}
			remove {
				var oldEvent = this._editModeEntered;
				this._editModeEntered -= value;

				if ( this._editModeEntered == null && oldEvent != null )
					this.Implementation.EditModeEntered -= new EventHandler<Infragistics.Controls.Grids.Core.SpreadsheetEditModeEnteredEventArgs>( this.OnEditModeEntered );
			}
		} 

		#endregion //EditModeEntered

		#region EditModeEntering

		/// <summary>
		/// Like OnActionExecuting, this copies the shared base-class state into the public
		/// arguments and back after the handlers, so their changes affect whether and how the
		/// engine enters edit mode.
		/// </summary>
		private void OnEditModeEntering( object sender, Infragistics.Controls.Grids.Core.SpreadsheetEditModeEnteringEventArgs e ) {
			SpreadsheetEditModeEnteringEventArgs externalArgs=(SpreadsheetEditModeEnteringEventArgs)e.ToExternalObject();
            externalArgs.CopyFromInternalBaseClassInfo(e);
			this.OnEditModeEntering( externalArgs );
            externalArgs.CopyToInternalBaseClassInfo(e);
		}

		/// <summary>
		/// Invokes the <see cref="EditModeEntering"/> event.
		/// </summary>
		/// <param name="e">Arguments to the <see cref="EditModeEntering"/> event.</param>
		protected virtual void OnEditModeEntering( SpreadsheetEditModeEnteringEventArgs e ) {
			if ( this._editModeEntering != null )
				this._editModeEntering( this, e );
		}

		/// <summary>
		/// Occurs when the Spreadsheet is on the verge of entering an edit mode.
		/// </summary>
		/// <seealso cref="SpreadsheetEditModeEnteringEventArgs"/>
		public event EventHandler<SpreadsheetEditModeEnteringEventArgs> EditModeEntering {
			// Lazy engine subscription for EditModeEntering.
			add {
				var oldEvent = this._editModeEntering;
				this._editModeEntering += value;

				if ( this._editModeEntering != null && oldEvent == null )
					this.Implementation.EditModeEntering += new EventHandler<Infragistics.Controls.Grids.Core.SpreadsheetEditModeEnteringEventArgs>( this.OnEditModeEntering );
			}
			remove {
				var oldEvent = this._editModeEntering;
				this._editModeEntering -= value;

				if ( this._editModeEntering == null && oldEvent != null )
					this.Implementation.EditModeEntering -= new EventHandler<Infragistics.Controls.Grids.Core.SpreadsheetEditModeEnteringEventArgs>( this.OnEditModeEntering );
			}
		} 

		#endregion //EditModeEntering

		#region EditModeExited

		/// <summary>
		/// Converts and raises EditModeExited; nothing is copied back because the engine has
		/// already left edit mode.
		/// </summary>
		private void OnEditModeExited( object sender, Infragistics.Controls.Grids.Core.SpreadsheetEditModeExitedEventArgs e ) {
			this.OnEditModeExited( (SpreadsheetEditModeExitedEventArgs)e.ToExternalObject( ) );
		}

		/// <summary>
		/// Invokes the <see cref="EditModeExited"/> event.
		/// </summary>
		/// <param name="e">Arguments to the <see cref="EditModeExited"/> event.</param>
		protected virtual void OnEditModeExited( SpreadsheetEditModeExitedEventArgs e ) {
			if ( this._editModeExited != null )
				this._editModeExited( this, e );
		}

		/// <summary>
		/// Occurs when the Spreadsheet has exited an edit mode and has closed the current editor.
		/// </summary>
		/// <seealso cref="SpreadsheetEditModeExitedEventArgs"/>
		public event EventHandler<SpreadsheetEditModeExitedEventArgs> EditModeExited {
			// Lazy engine subscription for EditModeExited.
			add {
				var oldEvent = this._editModeExited;
				this._editModeExited += value;

				if ( this._editModeExited != null && oldEvent == null )
					this.Implementation.EditModeExited += new EventHandler<Infragistics.Controls.Grids.Core.SpreadsheetEditModeExitedEventArgs>( this.OnEditModeExited );
			}
			remove {
				var oldEvent = this._editModeExited;
				this._editModeExited -= value;

				if ( this._editModeExited == null && oldEvent != null )
					this.Implementation.EditModeExited -= new EventHandler<Infragistics.Controls.Grids.Core.SpreadsheetEditModeExitedEventArgs>( this.OnEditModeExited );
			}
		} 

		#endregion //EditModeExited

		#region EditModeExiting

		/// <summary>
		/// Copies base-class state in both directions around the handlers so changes made while
		/// exiting reach the engine.
		/// </summary>
		private void OnEditModeExiting( object sender, Infragistics.Controls.Grids.Core.SpreadsheetEditModeExitingEventArgs e ) {
			SpreadsheetEditModeExitingEventArgs externalArgs=(SpreadsheetEditModeExitingEventArgs)e.ToExternalObject();
            externalArgs.CopyFromInternalBaseClassInfo(e);
			this.OnEditModeExiting( externalArgs );
            externalArgs.CopyToInternalBaseClassInfo(e);
		}

		/// <summary>
		/// Invokes the <see cref="EditModeExiting"/> event.
		/// </summary>
		/// <param name="e">Arguments to the <see cref="EditModeExiting"/> event.</param>
		protected virtual void OnEditModeExiting( SpreadsheetEditModeExitingEventArgs e ) {
			if ( this._editModeExiting != null )
				this._editModeExiting( this, e );
		}

		/// <summary>
		/// Occurs when the Spreadsheet is on the verge of exiting an edit mode.
		/// </summary>
		/// <seealso cref="SpreadsheetEditModeExitingEventArgs"/>
		public event EventHandler<SpreadsheetEditModeExitingEventArgs> EditModeExiting {
			// Lazy engine subscription for EditModeExiting.
			add {
				var oldEvent = this._editModeExiting;
				this._editModeExiting += value;

				if ( this._editModeExiting != null && oldEvent == null )
					this.Implementation.EditModeExiting += new EventHandler<Infragistics.Controls.Grids.Core.SpreadsheetEditModeExitingEventArgs>( this.OnEditModeExiting );
			}
			remove {
				var oldEvent = this._editModeExiting;
				this._editModeExiting -= value;

				if ( this._editModeExiting == null && oldEvent != null )
					this.Implementation.EditModeExiting -= new EventHandler<Infragistics.Controls.Grids.Core.SpreadsheetEditModeExitingEventArgs>( this.OnEditModeExiting );
			}
		} 

		#endregion //EditModeExiting

		#region EditModeValidationError

		/// <summary>
		/// Converts and forwards the engine's validation-failure notification.
		/// </summary>
		private void OnEditModeValidationError( object sender, Infragistics.Controls.Grids.Core.SpreadsheetEditModeValidationErrorEventArgs e ) {
			this.OnEditModeValidationError( (SpreadsheetEditModeValidationErrorEventArgs)e.ToExternalObject( ) );
		}

		/// <summary>
		/// Invokes the <see cref="EditModeValidationError"/> event.
		/// </summary>
		/// <param name="e">Arguments to the <see cref="EditModeValidationError"/> event.</param>
		protected virtual void OnEditModeValidationError( SpreadsheetEditModeValidationErrorEventArgs e ) {
			if ( this._editModeValidationError != null )
				this._editModeValidationError( this, e );
		}

		/// <summary>
		/// Occurs when the editor did not meet the validation requirements assigned with <see cref="SpreadsheetCell.DataValidationRule" />.
		/// </summary>
		/// <seealso cref="SpreadsheetEditModeValidationErrorEventArgs" />
		public event EventHandler<SpreadsheetEditModeValidationErrorEventArgs> EditModeValidationError {
			// Lazy engine subscription for EditModeValidationError.
			add {
				var oldEvent = this._editModeValidationError;
				this._editModeValidationError += value;

				if ( this._editModeValidationError != null && oldEvent == null )
					this.Implementation.EditModeValidationError += new EventHandler<Infragistics.Controls.Grids.Core.SpreadsheetEditModeValidationErrorEventArgs>( this.OnEditModeValidationError );
			}
			remove {
				var oldEvent = this._editModeValidationError;
				this._editModeValidationError -= value;

				if ( this._editModeValidationError == null && oldEvent != null )
					this.Implementation.EditModeValidationError -= new EventHandler<Infragistics.Controls.Grids.Core.SpreadsheetEditModeValidationErrorEventArgs>( this.OnEditModeValidationError );
			}
		}

		#endregion //EditModeValidationError

		#region EditRangePasswordNeeded

		/// <summary>
		/// Handlers supply information in these arguments, so the base-class part is copied back to
		/// the engine's arguments once they return.
		/// </summary>
		private void OnEditRangePasswordNeeded( object sender, Infragistics.Controls.Grids.Core.SpreadsheetEditRangePasswordNeededEventArgs e ) {
			SpreadsheetEditRangePasswordNeededEventArgs externalArgs=(SpreadsheetEditRangePasswordNeededEventArgs)e.ToExternalObject();
            externalArgs.CopyFromInternalBaseClassInfo(e);
			this.OnEditRangePasswordNeeded( externalArgs );
            externalArgs.CopyToInternalBaseClassInfo(e);
		}

		/// <summary>
		/// Invokes the <see cref="EditRangePasswordNeeded"/> event.
		/// </summary>
		/// <param name="e">Arguments to the <see cref="EditRangePasswordNeeded"/> event.</param>
		protected virtual void OnEditRangePasswordNeeded( SpreadsheetEditRangePasswordNeededEventArgs e ) {
			if ( this._editRangePasswordNeeded != null )
				this._editRangePasswordNeeded( this, e );
		}

		/// <summary>
		/// Occurs when accessing an <see cref="EditRange"/> which has passwords assigned. 
		/// </summary>
		public event EventHandler<SpreadsheetEditRangePasswordNeededEventArgs> EditRangePasswordNeeded {
			// Lazy engine subscription for EditRangePasswordNeeded.
			add {
				var oldEvent = this._editRangePasswordNeeded;
				this._editRangePasswordNeeded += value;

				if ( this._editRangePasswordNeeded != null && oldEvent == null )
					this.Implementation.EditRangePasswordNeeded += new EventHandler<Infragistics.Controls.Grids.Core.SpreadsheetEditRangePasswordNeededEventArgs>( this.OnEditRangePasswordNeeded );
			}
			remove {
				var oldEvent = this._editRangePasswordNeeded;
				this._editRangePasswordNeeded -= value;

				if ( this._editRangePasswordNeeded == null && oldEvent != null )
					this.Implementation.EditRangePasswordNeeded -= new EventHandler<Infragistics.Controls.Grids.Core.SpreadsheetEditRangePasswordNeededEventArgs>( this.OnEditRangePasswordNeeded );
			}
		}

		#endregion //EditRangePasswordNeeded

		#region HyperlinkExecuting

		/// <summary>
		/// Two-way copy around the handlers, so a handler's change on the shared base-class state
		/// decides how the engine proceeds with the hyperlink.
		/// </summary>
		private void OnHyperlinkExecuting( object sender, Infragistics.Controls.Grids.Core.SpreadsheetHyperlinkExecutingEventArgs e ) {
            SpreadsheetHyperlinkExecutingEventArgs externalArgs = (SpreadsheetHyperlinkExecutingEventArgs)e.ToExternalObject();
            externalArgs.CopyFromInternalBaseClassInfo(e);
			this.OnHyperlinkExecuting( externalArgs );
            externalArgs.CopyToInternalBaseClassInfo(e);
		}

		/// <summary>
		/// Invokes the <see cref="HyperlinkExecuting"/> event.
		/// </summary>
		/// <param name="e">Arguments to the <see cref="HyperlinkExecuting"/> event.</param>
		protected virtual void OnHyperlinkExecuting( SpreadsheetHyperlinkExecutingEventArgs e ) {
			if ( this._hyperlinkExecuting != null )
				this._hyperlinkExecuting( this, e );
		}

		/// <summary>
		/// Occurs before a hyperlink in the <see cref="ActiveCell"/> is executed by default. 
		/// </summary>
		/// <seealso cref="SpreadsheetHyperlinkExecutingEventArgs"/>
		public event EventHandler<SpreadsheetHyperlinkExecutingEventArgs> HyperlinkExecuting {
			// Lazy engine subscription for HyperlinkExecuting.
			add {
				var oldEvent = this._hyperlinkExecuting;
				this._hyperlinkExecuting += value;

				if ( this._hyperlinkExecuting != null && oldEvent == null )
					this.Implementation.HyperlinkExecuting += new EventHandler<Infragistics.Controls.Grids.Core.SpreadsheetHyperlinkExecutingEventArgs>( this.OnHyperlinkExecuting );
			}
			remove {
				var oldEvent = this._hyperlinkExecuting;
				this._hyperlinkExecuting -= value;

				if ( this._hyperlinkExecuting == null && oldEvent != null )
					this.Implementation.HyperlinkExecuting -= new EventHandler<Infragistics.Controls.Grids.Core.SpreadsheetHyperlinkExecutingEventArgs>( this.OnHyperlinkExecuting );
			}
		} 

		#endregion //HyperlinkExecuting

		#region SelectionChanged

		/// <summary>
		/// Converts and forwards the engine's selection change.
		/// </summary>
		private void OnSelectionChanged( object sender, Infragistics.Controls.Grids.Core.SpreadsheetSelectionChangedEventArgs e ) {
			this.OnSelectionChanged( (SpreadsheetSelectionChangedEventArgs)e.ToExternalObject( ) );
		}

		/// <summary>
		/// Invokes the <see cref="SelectionChanged"/> event.
		/// </summary>
		/// <param name="e">Arguments to the <see cref="SelectionChanged"/> event.</param>
		protected virtual void OnSelectionChanged( SpreadsheetSelectionChangedEventArgs e ) {
			if ( this._selectionChanged != null )
				this._selectionChanged( this, e );
		}

		/// <summary>
		/// Occurs as the <see cref="ActiveSelection"/> property value changes.
		/// </summary>
		/// <seealso cref="SpreadsheetSelectionChangedEventArgs"/>
		/// <seealso cref="ActiveSelection"/>
		public event EventHandler<SpreadsheetSelectionChangedEventArgs> SelectionChanged {
			// Lazy engine subscription for SelectionChanged.
			add {
				var oldEvent = this._selectionChanged;
				this._selectionChanged += value;

				if ( this._selectionChanged != null && oldEvent == null )
					this.Implementation.SelectionChanged += new EventHandler<Infragistics.Controls.Grids.Core.SpreadsheetSelectionChangedEventArgs>( this.OnSelectionChanged );
			}
			remove {
				var oldEvent = this._selectionChanged;
				this._selectionChanged -= value;

				if ( this._selectionChanged == null && oldEvent != null )
					this.Implementation.SelectionChanged -= new EventHandler<Infragistics.Controls.Grids.Core.SpreadsheetSelectionChangedEventArgs>( this.OnSelectionChanged );
			}
		} 

		#endregion //SelectionChanged

		#region UserPromptDisplaying

		/// <summary>
		/// Converts and raises UserPromptDisplaying; unlike the executing events, no state is
		/// copied back here.
		/// </summary>
		private void OnUserPromptDisplaying( object sender, Infragistics.Controls.Grids.Core.SpreadsheetUserPromptDisplayingEventArgs e ) {
			this.OnUserPromptDisplaying( (SpreadsheetUserPromptDisplayingEventArgs)e.ToExternalObject( ) );
		}

		/// <summary>
		/// Invokes the <see cref="UserPromptDisplaying"/> event.
		/// </summary>
		/// <param name="e">Arguments to the <see cref="UserPromptDisplaying"/> event.</param>
		protected virtual void OnUserPromptDisplaying( SpreadsheetUserPromptDisplayingEventArgs e ) {
			if ( this._userPromptDisplaying != null )
				this._userPromptDisplaying( this, e );
		}

		/// <summary>
		/// Occurs before a prompt is displayed to the user. 
		/// </summary>
		/// <seealso cref="SpreadsheetUserPromptDisplayingEventArgs"/>
		public event EventHandler<SpreadsheetUserPromptDisplayingEventArgs> UserPromptDisplaying {
			// Lazy engine subscription for UserPromptDisplaying.
			add {
				var oldEvent = this._userPromptDisplaying;
				this._userPromptDisplaying += value;

				if ( this._userPromptDisplaying != null && oldEvent == null )
					this.Implementation.UserPromptDisplaying += new EventHandler<Infragistics.Controls.Grids.Core.SpreadsheetUserPromptDisplayingEventArgs>( this.OnUserPromptDisplaying );
			}
			remove {
				var oldEvent = this._userPromptDisplaying;
				this._userPromptDisplaying -= value;

				if ( this._userPromptDisplaying == null && oldEvent != null )
					this.Implementation.UserPromptDisplaying -= new EventHandler<Infragistics.Controls.Grids.Core.SpreadsheetUserPromptDisplayingEventArgs>( this.OnUserPromptDisplaying );
			}
		} 

		#endregion //UserPromptDisplaying

		#region WorkbookDirtied

		/// <summary>
		/// Converts and forwards the engine's workbook-dirtied notification.
		/// </summary>
		private void OnWorkbookDirtied( object sender, Infragistics.Controls.Grids.Core.SpreadsheetWorkbookDirtiedEventArgs e ) {
			this.OnWorkbookDirtied( (SpreadsheetWorkbookDirtiedEventArgs)e.ToExternalObject( ) );
		}

		/// <summary>
		/// Invokes the <see cref="WorkbookDirtied"/> event.
		/// </summary>
		/// <param name="e">Arguments to the <see cref="WorkbookDirtied"/> event.</param>
		protected virtual void OnWorkbookDirtied( SpreadsheetWorkbookDirtiedEventArgs e ) {
			if ( this._workbookDirtied != null )
				this._workbookDirtied( this, e );
		}

		/// <summary>
		/// Occurs when the <see cref="Workbook"/> is changed to <c>Dirty</c>.
		/// </summary>
		/// <seealso cref="SpreadsheetWorkbookDirtiedEventArgs"/>
		public event EventHandler<SpreadsheetWorkbookDirtiedEventArgs> WorkbookDirtied {
			// Lazy engine subscription for WorkbookDirtied.
			add {
				var oldEvent = this._workbookDirtied;
				this._workbookDirtied += value;

				if ( this._workbookDirtied != null && oldEvent == null )
					this.Implementation.WorkbookDirtied += new EventHandler<Infragistics.Controls.Grids.Core.SpreadsheetWorkbookDirtiedEventArgs>( this.OnWorkbookDirtied );
			}
			remove {
				var oldEvent = this._workbookDirtied;
				this._workbookDirtied -= value;

				if ( this._workbookDirtied == null && oldEvent != null )
					this.Implementation.WorkbookDirtied -= new EventHandler<Infragistics.Controls.Grids.Core.SpreadsheetWorkbookDirtiedEventArgs>( this.OnWorkbookDirtied );
			}
		} 

		#endregion //WorkbookDirtied

		#endregion Events

		#region Template methods

		#region OnApplyTemplate

		/// <summary>
		/// Called when the template associated with this <see cref="XamSpreadsheet"/> is applied.
		/// </summary>
		public override void OnApplyTemplate()
		{
            // Updates the engine's pixel factor before new parts are attached, so the first layout
            // with the new template uses the current device scale.
            this.UpdateDpiFactor();
            // An open in-place or formula-bar editor may live in the template being replaced, so
            // edit mode is ended first.
            this.Implementation.ForceExitEditMode( true );

            // Detaches the previous formula bar from this control before the field is overwritten.
            if (this._formulaBar != null)
				this._formulaBar.Initialize(null);

			// Null when the template has no FormulaBar part; the rest of the class tolerates that.
			this._formulaBar = this.GetTemplateChild(PartFormulaBar) as FormulaBarControl;

            if (this._formulaBar != null)
			{
				// Enables the bar only when the engine has a sheet manager, before it is
				// initialized against this control.
				this.VerifyFormulaBarEnabled();
				this._formulaBar.Initialize(this);
			}

            // Clears the old panel's layout manager so it no longer refers to the engine or its
            // resources.
            if ( this._rootPanel != null ) {
				WpfSpreadsheetAreaLayoutManager layoutManager = this._rootPanel.LayoutManager;
				layoutManager.Spreadsheet = null;
				layoutManager.ResourceProvider = null;
			}

			// Null when the template has no RootPanel part, and then nothing is rendered through
			// the layout manager.
			this._rootPanel = this.GetTemplateChild( XamSpreadsheet.PartRootPanel ) as SpreadsheetLayoutPanel;
            if (this._rootPanel != null)
			{				
				WpfSpreadsheetAreaLayoutManager layoutManager = this._rootPanel.LayoutManager;
				// The resource provider is assigned before the engine, so the layout manager
				// already has brushes when it first works with the engine.
				layoutManager.ResourceProvider = this.ResourceProviderResolved;
				layoutManager.Spreadsheet = this.Implementation;
			}
			// Notifies the engine only after both template parts are attached or detached.
			this.Implementation.OnViewInitialized();
			base.OnApplyTemplate();
		}

		#endregion //OnApplyTemplate

		#region OnCreateAutomationPeer

		/// <summary>
		/// Returns <see cref="AutomationPeer"/> for the <see cref="Spreadsheet"/>.
		/// </summary>
		/// <returns><see cref="AutomationPeer"/> that is associated with this <see cref="Spreadsheet"/>.</returns>
		protected override AutomationPeer OnCreateAutomationPeer() { return new AutomationPeers.XamSpreadsheetAutomationPeer(this); } 

		#endregion //OnCreateAutomationPeer

		#region OnInitialized

		/// <summary>
		/// Raises the Initialized routed event.
		/// </summary>
		/// <param name="e">The <see cref="EventArgs"/> that contains the event data.</param>
		protected override void OnInitialized( EventArgs e ) {
			// The engine is initialized after the base Initialized handling has run.
			base.OnInitialized( e ); 

			this.Implementation.Initialize( );
		} 

		#endregion //OnInitialized

		#region OnKeyDown

		/// <summary>
		/// Called when a key is pressed while focus is on the Spreadsheet.
		/// </summary>
		/// <param name="e">The <see cref="System.Windows.Input.KeyEventArgs"/> that contains the event data.</param>
		protected override void OnKeyDown( KeyEventArgs e ) {
            // While the engine holds a mouse operation with capture, every key press is swallowed,
            // so a key cannot change state in the middle of a drag.
            if (this.Implementation.MouseOperationWithCapture != null)
            {
                e.Handled = true;
                return;
            }

            // ProcessKeyDown sets Handled when the engine consumed the key.
            this.ProcessKeyDown(e);
            // Keys the engine did not take fall through to the base control's handling.
            if (!e.Handled)
            {
                base.OnKeyDown(e);
            }
		} 

		#endregion //OnKeyDown

		#region OnPreviewGotKeyboardFocus

		/// <summary>
		/// Redirects keyboard focus to the cell editor when one is waiting for focus.
		/// </summary>
		/// <param name="e">Event arguments passed into this method.</param>
		protected override void OnPreviewGotKeyboardFocus( KeyboardFocusChangedEventArgs e ) {
			// Only focus that lands on the control itself is redirected; focus moving to a child
			// element is left alone.
			if ( e.NewFocus == this ) {
				// Non-null when the engine has an editor waiting to receive keyboard focus.
				SpreadsheetCellEditorBase editorToFocus = this.CellEditManager.EditorToFocus;
				if ( editorToFocus != null && editorToFocus.IsEnabled ) {
					// don't call the Spreadsheet's OnKeyDown, OnTextInput, etc. in this case.
					editorToFocus.Focus();

					// mark as handled to avoid triggering the core control's keyboard processing for this keyboard event
					e.Handled = true;
				}
			}

			// The base handler runs in both cases, including after the event was marked handled.
			base.OnPreviewGotKeyboardFocus(e);
		} 

		#endregion //OnPreviewGotKeyboardFocus

        #region OnMeasureOverride

        /// <summary>
        /// Measures the child items of the <see cref="RootPanel"/> within the <see cref="XamSpreadsheet"/> control.
        /// </summary>
        /// <param name="constraint">The maximum available size.</param>
        protected override Size MeasureOverride(Size constraint)
        {
            // make sure we don't make a measure pass with things in an invalid state
            this.Implementation.ProcessPendingChangeNotification();
            // Processing the engine's pending notifications before measuring pairs with
            // OnHasPendingChangeNotification. That call invalidates measure, so pending changes
            // are flushed on the next layout pass.
            return base.MeasureOverride(constraint);
        }
 
        #endregion OnMeasureOverride

        #region OnMouseWheel

        /// <summary>
        /// Raised when the mouse wheel is rotated when the <see cref="Control"/> has focus.
        /// </summary>
        /// <param name="e">The event data for this event.</param>
        protected override void OnMouseWheel(MouseWheelEventArgs e)
        {
            //process mouse wheel for control scroll or zoom
            bool isZoom = PresentationUtilities.IsModifierPressed(ModifierKeys.Control, ModifierKeys.None);
            // WPF reports 120 delta units per wheel notch. Example: a delta of -240 with
            // WheelScrollLines of 3 gives -2 notches and then 6 after the next line's negation, so
            // wheel-down yields a positive line count.
            double numDetents = ((double)e.Delta) / 120;
            // The sign is flipped so that rolling the wheel away from the user (positive delta)
            // becomes a negative count.
            numDetents *= -SystemParameters.WheelScrollLines; 

            // With Ctrl held (and no other modifier), the engine treats the amount as zoom rather
            // than scrolling.
            if (this.Implementation.ProcessMouseWheel(numDetents, isZoom, false))
            {
                e.Handled = true;
            }
            // The base handler is called even when the engine handled the wheel.
            base.OnMouseWheel(e);
        }

        #endregion OnMouseWheel

        #region OnTextInput

        /// <summary>
        /// Handles text input events in the spreadsheets.
        /// </summary>
        /// <param name="e">TextInput event arguments</param>
        protected override void OnTextInput(TextCompositionEventArgs e)
        {
            // The base handler runs first, then the engine gets the typed text, for example to
            // start editing the active cell.
            base.OnTextInput(e);
            // The false argument is passed through unchanged to the engine's text processing.
            if (this.Implementation.ProcessTextInput(e.Text, false))
            {
                e.Handled = true;
            }
        } 

		#endregion //OnTextInput

		#endregion //Template methods

		#region Private Properties

		internal WpfSpreadsheetCellEditManager CellEditManager {
			// The engine gets its edit manager from ISpreadsheetView.CreateCellEditManager, which
			// builds the WPF-specific type, so this cast holds for managers created by this view.
			get { return (WpfSpreadsheetCellEditManager)this.Implementation.CellEditManager; }
		}

		internal XamSpreadsheet.SpreadsheetContextMenuHelper ContextMenuHelper
		{
			// Exposes the helper that shows every menu type of this control.
			get { return this._contextMenuHelper; }
		}

		#endregion //Private Properties

		#region Public Properties

		#region ContextMenuProvider

		/// <summary>
		/// Identifies the <see cref="ContextMenuProvider"/> dependency property.
		/// </summary>
		/// <value>
		/// Identifies the <see cref="ContextMenuProvider"/> dependency property.
		/// </value>
		/// <seealso cref="ContextMenuProvider"/>
		/// <seealso cref="ContextMenuProviderResolved"/>
		/// <seealso cref="SpreadsheetContextMenuProvider"/>
		/// <seealso cref="SpreadsheetMenuDataContext"/>
		public static readonly DependencyProperty ContextMenuProviderProperty =
			DependencyPropertyUtilities.Register( "ContextMenuProvider",
				typeof( SpreadsheetContextMenuProvider ), typeof( XamSpreadsheet ),
				DependencyPropertyUtilities.CreateMetadata(
					null, OnContextMenuProviderChanged )
			);

		/// <summary>
		/// A null ContextMenuProvider falls back to a new default provider, so
		/// ContextMenuProviderResolved is not null once construction has finished.
		/// </summary>
		private static void OnContextMenuProviderChanged( DependencyObject d, DependencyPropertyChangedEventArgs e ) {

			( (XamSpreadsheet)d ).ContextMenuProviderResolved = ( (SpreadsheetContextMenuProvider)e.NewValue ) ??
				new SpreadsheetContextMenuProvider( );

		}

		/// <summary>
		/// Gets or sets the <see cref="SpreadsheetContextMenuProvider"/>
		/// for this instance of the XamSpreadsheet.</summary>
		/// <value>The default value is null.</value>
		/// <seealso cref="ContextMenuProviderProperty"/>
		/// <seealso cref="ContextMenuProviderResolved"/>
		/// <seealso cref="SpreadsheetContextMenuProvider"/>
		/// <seealso cref="SpreadsheetMenuDataContext"/>
		public SpreadsheetContextMenuProvider ContextMenuProvider {
			get {
				return (SpreadsheetContextMenuProvider)this.GetValue(
					XamSpreadsheet.ContextMenuProviderProperty );
			}
			set {
				this.SetValue( XamSpreadsheet.ContextMenuProviderProperty, value );
			}
		}
		#endregion //ContextMenuProvider

		#region ContextMenuProviderResolved

		/// <summary>
		/// Read-only key. Its callback forwards each newly resolved provider into the menu helper's
		/// wrapper.
		/// </summary>
		private static readonly DependencyPropertyKey ContextMenuProviderResolvedPropertyKey =
			DependencyPropertyUtilities.RegisterReadOnly( "ContextMenuProviderResolved",
				typeof( SpreadsheetContextMenuProvider ), typeof( XamSpreadsheet ),
				null,
				OnContextMenuProviderResolvedChanged
			);

		/// <summary>
		/// Identifies the <see cref="ContextMenuProviderResolved"/> dependency property.
		/// </summary>
		/// <value>
		/// Identifies the <see cref="ContextMenuProviderResolved"/> dependency property.
		/// </value>
		/// <seealso cref="ContextMenuProvider"/>
		/// <seealso cref="ContextMenuProviderResolved"/>
		/// <seealso cref="SpreadsheetContextMenuProvider"/>
		/// <seealso cref="SpreadsheetMenuDataContext"/>
		public static readonly DependencyProperty ContextMenuProviderResolvedProperty = ContextMenuProviderResolvedPropertyKey.DependencyProperty;

		/// <summary>
		/// Dereferences _contextMenuHelper, so any assignment to ContextMenuProviderResolved must
		/// come after the helper is created in OnCreateImplementation.
		/// </summary>
		private static void OnContextMenuProviderResolvedChanged( DependencyObject d, DependencyPropertyChangedEventArgs e ) {

			( (XamSpreadsheet)d )._contextMenuHelper.MenuProvider.InnerProvider = (SpreadsheetContextMenuProvider)e.NewValue;
		}

		/// <summary>
		/// Returns the <see cref="SpreadsheetContextMenuProvider"/>
		/// for this instance of the XamSpreadsheet.</summary>
		/// <remarks><para class="body">
		/// If this instance of the XamSpreadsheet has a <see cref="ContextMenuProvider"/>
		/// specified any methods or properties used to render the spreadsheet will look first
		/// at the <see cref="ContextMenuProvider"/>, and if they return a null will then look 
		/// at the <see cref="ContextMenuProviderResolved"/>. If both return a null then the 
		/// default values will be used. 
		/// </para></remarks>
		/// <value>Use the provider exposed by this property if no provider
		/// is specified using the <see cref="ContextMenuProvider"/> property, 
		/// or if this instance does not specify a value to the provider property.</value>
		/// <seealso cref="ContextMenuProviderProperty"/>
		/// <seealso cref="ContextMenuProviderResolved"/>
		/// <seealso cref="SpreadsheetContextMenuProvider"/>
		/// <seealso cref="SpreadsheetMenuDataContext"/>
		[Browsable( false )]
		public SpreadsheetContextMenuProvider ContextMenuProviderResolved {
			get {
				return (SpreadsheetContextMenuProvider)this.GetValue(
					XamSpreadsheet.ContextMenuProviderResolvedProperty );
			}
			private set {
				this.SetValue( XamSpreadsheet.ContextMenuProviderResolvedPropertyKey,
					value );
			}
		}
		#endregion //ContextMenuProviderResolved

		#region IsTouchSupportEnabled

        /// <summary>
        /// Identifies the <see cref="IsTouchSupportEnabled"/> dependency property.
        /// </summary>
        /// <value>
        /// Identifies the <see cref="IsTouchSupportEnabled"/> dependency property.
        /// </value>
        /// <seealso cref="IsTouchSupportEnabled"/>
        /// <seealso cref="XamSpreadsheet"/>
        public static readonly DependencyProperty IsTouchSupportEnabledProperty =
            DependencyPropertyUtilities.Register("IsTouchSupportEnabled",
            typeof(bool), typeof(XamSpreadsheet),
            DependencyPropertyUtilities.CreateMetadata(
                KnownBoxes.TrueBox,
                OnIsTouchSupportEnabledChanged));

        /// <summary>
        /// Passes old and new values to the virtual hook; the base hook does nothing.
        /// </summary>
        private static void OnIsTouchSupportEnabledChanged(DependencyObject d, DependencyPropertyChangedEventArgs e)
        {
           ((XamSpreadsheet)d).OnIsTouchSupportEnabledChanged((bool)e.OldValue, (bool)e.NewValue);
        }

	    /// <summary>
	    /// Derived types can provide behavior knowing that the <see cref="IsTouchSupportEnabled"/> has changed.
	    /// </summary>
	    /// <param name="oldValue"></param>
	    /// <param name="newValue"></param>
	    internal virtual void OnIsTouchSupportEnabledChanged(bool oldValue, bool newValue)
	    { }

        /// <summary>
        /// Gets or sets whether <see cref="XamSpreadsheet"/> supports touch.
        /// </summary>
        /// <value>The default value is true.</value>
        /// <seealso cref="IsTouchSupportEnabledProperty"/>
        /// <seealso cref="XamSpreadsheet"/>
        public bool IsTouchSupportEnabled
        {
            get
            {
                return (bool)this.GetValue(XamSpreadsheet.IsTouchSupportEnabledProperty);
            }
            set
            {
                this.SetValue(XamSpreadsheet.IsTouchSupportEnabledProperty, value);
            }
        }

		#endregion //IsTouchSupportEnabled

        #region NameBoxValue

		/// <summary>
		/// Registered without a change callback. ISpreadsheetView.OnNameBoxValueChanged copies the
		/// engine's current name box text into it.
		/// </summary>
		private static readonly DependencyPropertyKey NameBoxValuePropertyKey =
			DependencyPropertyUtilities.RegisterReadOnly( "NameBoxValue",
				typeof( string ), typeof( XamSpreadsheet ),
				null, null );

        /// <summary>
        /// Identifies the <see cref="NameBoxValue"/> dependency property.
        /// </summary>
        internal static readonly DependencyProperty NameBoxValueProperty = NameBoxValuePropertyKey.DependencyProperty;

        internal string NameBoxValue
		{
            get { return (string)this.GetValue(XamSpreadsheet.NameBoxValueProperty); }
            // Only the engine's OnNameBoxValueChanged notification writes this value.
            private set { this.SetValue(NameBoxValuePropertyKey, value); }
		}

		#endregion // NameBoxValue

		#region Panes

		/// <summary>
		/// Returns the collection of panes in the spreadsheet.
		/// </summary>
		public IList<SpreadsheetPane> Panes
		{
			// Reads and writes through the adapter, which converts between engine panes and their
			// public wrappers.
			get { return this._panesInternal; }
		}

		#endregion // Panes

		#region ResourceProvider

		/// <summary>
		/// Identifies the <see cref="ResourceProvider"/> dependency property.
		/// </summary>
		/// <value>
		/// Identifies the <see cref="ResourceProvider"/> dependency property.
		/// </value>
		/// <seealso cref="ResourceProvider"/>
		/// <seealso cref="ResourceProviderResolved"/>
		/// <seealso cref="SpreadsheetResourceProvider"/>
		public static readonly DependencyProperty ResourceProviderProperty = 
			DependencyPropertyUtilities.Register("ResourceProvider", 
				typeof(SpreadsheetResourceProvider), typeof(XamSpreadsheet), 
				DependencyPropertyUtilities.CreateMetadata(null, OnResourceProviderChanged));

		/// <summary>
		/// A null ResourceProvider resolves to a new default provider, mirroring the context-menu
		/// provider fallback.
		/// </summary>
		private static void OnResourceProviderChanged(DependencyObject d, DependencyPropertyChangedEventArgs e)
		{
			XamSpreadsheet spreadsheet = (XamSpreadsheet)d;
			// Assigning the resolved property triggers OnResourceProviderResolvedChanged, which
			// distributes the provider.
			spreadsheet.ResourceProviderResolved = (SpreadsheetResourceProvider)e.NewValue ?? new SpreadsheetResourceProvider();
		}

		/// <summary>
		/// Gets or sets the <see cref="SpreadsheetResourceProvider"/> 
		/// for this instance of the <see cref="XamSpreadsheet"/>.
		/// </summary>
		/// <value>The default value is null.</value>
		/// <seealso cref="ResourceProviderProperty"/>
		/// <seealso cref="ResourceProviderResolved"/>
		/// <seealso cref="SpreadsheetResourceProvider"/>
		public SpreadsheetResourceProvider ResourceProvider
		{
			get { return (SpreadsheetResourceProvider)this.GetValue(XamSpreadsheet.ResourceProviderProperty); }
			set { this.SetValue(XamSpreadsheet.ResourceProviderProperty, value); }
		}

		#endregion //ResourceProvider

		#region ResourceProviderResolved

		private static readonly DependencyPropertyKey ResourceProviderResolvedPropertyKey =
			DependencyPropertyUtilities.RegisterReadOnly("ResourceProviderResolved",
				typeof(SpreadsheetResourceProvider), typeof(XamSpreadsheet), 
				null, OnResourceProviderResolvedChanged);

		/// <summary>
		/// Identifies the <see cref="ResourceProviderResolved"/> dependency property.
		/// </summary>
		/// <value>
		/// Identifies the <see cref="ResourceProviderResolved"/> dependency property.
		/// </value>
		/// <seealso cref="ResourceProvider"/>
		/// <seealso cref="ResourceProviderResolved"/>
		/// <seealso cref="SpreadsheetResourceProvider"/>
		public static readonly DependencyProperty ResourceProviderResolvedProperty = ResourceProviderResolvedPropertyKey.DependencyProperty;

		/// <summary>
		/// Sends the resolved provider to the engine and, once a template is applied, to the root
		/// panel's layout manager. OnApplyTemplate covers a panel attached later.
		/// </summary>
		private static void OnResourceProviderResolvedChanged(DependencyObject d, DependencyPropertyChangedEventArgs e)
		{
			XamSpreadsheet spreadsheet = (XamSpreadsheet)d;
			// The "as" cast yields null for a null value, which is then passed on as null.
			SpreadsheetResourceProvider newProvider = e.NewValue as SpreadsheetResourceProvider;

			spreadsheet.Implementation.ResourceProvider = newProvider;

			// Before the template is applied there is no panel; OnApplyTemplate passes
			// ResourceProviderResolved to the layout manager once the panel exists.
			if (spreadsheet._rootPanel != null )
				spreadsheet._rootPanel.LayoutManager.ResourceProvider = newProvider;
		}

		/// <summary>
		/// Returns the <see cref="SpreadsheetResourceProvider"/> 
		/// for this instance of the <see cref="XamSpreadsheet"/>.
		/// </summary>
		/// <remarks><para class="body">
		/// If this instance of the <see cref="XamSpreadsheet"/> has a <see cref="ResourceProvider"/> 
		/// specified the brushes will look first at the <see cref="ResourceProvider"/>, and if the brush 
		/// on the provider is null then use the ResourceProviderResolved. If both return a null
		/// then the brush will be resolved from the default colors.
		/// </para></remarks>
		/// <value>Use the colors exposed by this property if no provider 
		/// is specified in the <see cref="ResourceProvider"/> property.</value>
		/// <seealso cref="ResourceProviderProperty"/>
		/// <seealso cref="ResourceProviderResolved"/>
		/// <seealso cref="SpreadsheetResourceProvider"/>
		[Browsable(false)]
		public SpreadsheetResourceProvider ResourceProviderResolved
		{
			get { return (SpreadsheetResourceProvider)this.GetValue(XamSpreadsheet.ResourceProviderResolvedProperty); }
			private set { this.SetValue(XamSpreadsheet.ResourceProviderResolvedPropertyKey, value); }
		}

		#endregion //ResourceProviderResolved


		internal SpreadsheetLayoutPanel RootPanel
		{
			// Root layout panel from the template, or null before OnApplyTemplate finds it.
			get { return this._rootPanel; }
		}

		#endregion Public Properties

		#region Base Class Overrides

		#region BeginInit
		/// <summary>
		/// Signals the object that initialization is starting.
		/// </summary>		
		public override void BeginInit()
		{
			base.BeginInit();
			// The engine starts batching after the base control does. EndInit reverses this by
			// finishing the base control first as well.
			this.Implementation.BeginInit();
		}
		#endregion //BeginInit	

		#endregion //Base Class Overrides

		/// <summary>
		/// Executes the specified <see cref="SpreadsheetCommandType"/> .
		/// </summary>
		/// <param name="command">The <see cref="SpreadsheetCommandType"/> used to perform the appropriate command.</param>
		/// <param name="parameter">The parameter to use when performing the appropriate command.</param>
		/// <returns>True if the command executed.</returns>
		public bool ExecuteCommand( SpreadsheetCommandType command, object parameter ) {
			// Casts the public command type by numeric value to the engine's type. No source
			// element is passed, unlike routed-command execution, which passes the original
			// source.
			return this.Implementation.ExecuteCommand((Core.SpreadsheetCommandType)command, parameter, null);
		}

		#region EndInit

		/// <summary>
		/// Signals the instance that initialization is complete.
		/// </summary>
		public override void EndInit()
		{
			base.EndInit();
			// Ends the engine's initialization batch after the base control's EndInit.
			this.Implementation.EndInit();
		} 

		#endregion //EndInit

		#region RegisterResources

		/// <summary>
		/// Registers an <see cref="Assembly"/>-based resource with the specified string.
		/// </summary>
		/// <param name="name">The resource name to associate with the resource.</param>
		/// <param name="assembly">The assembly that contains the resource.</param>
		public static void RegisterResources(string name, Assembly assembly)
		{
			// Adds the named assembly resource to the shared SR resource table, which is static
			// and affects all instances.
			SR.AddResource(name, assembly);
		}

		#endregion // RegisterResources

		#region UnregisterResources

		/// <summary>
		/// Removes the resource from the resource manager.
		/// </summary>
		/// <param name="name">The resource to be removed.</param>
		public static void UnregisterResources(string name)
		{
			// Removes the named resource from the same shared table.
			SR.RemoveResource(name);
		}

		#endregion // UnregisterResources

		#region Internal Methods

        #region GetKeyboardContextMenuPosition

        /// <summary>
        /// Chooses where a keyboard-opened context menu appears, in the source element's
        /// coordinates. For the formula-bar editor it uses the caret position; for the control or
        /// an in-place editor it uses the active cell; otherwise it uses the element's centre.
        /// </summary>
        internal Point GetKeyboardContextMenuPosition(FrameworkElement srcElement)
        {
            SpreadsheetCellEditorBase editor = srcElement as SpreadsheetCellEditorBase;
            // For the formula-bar editor, the menu is anchored at the bottom-right of the
            // character rectangle at the selection end.
            if (editor != null && editor.EditorType == SpreadsheetCellEditorType.FormularBarEditor)
            {
                return editor.Selection.End.GetCharacterRect(LogicalDirection.Forward).BottomRight;
            }

            // Only the control itself or an in-place editor use the active-cell position; other
            // elements go straight to the centre fallback.
            if (srcElement is XamSpreadsheet || editor != null)
            {
                // Needs both a selection and an applied template to locate the active cell.
                if (this.ActiveSelection != null && this._rootPanel != null)
                {
                    var pane = this.ActivePane;
                    // Null pane or a pane without a rendered panel skips to the centre fallback.
                    Panel scrollPanel = pane == null ? null : this._rootPanel.GetPanel(pane);

                    if (scrollPanel != null)
                    {
                        // Engine-computed active-cell menu point, in the coordinates of the pane's
                        // scroll panel.
                        Point pos = Spreadsheet.GetActiveCellKeyboardContextMenuPosition(pane.Implementation, false);

                        try
                        {
                            // Converts the panel point into this control's coordinates; if the
                            // panel is not a visual descendant, the transform throws and the empty
                            // catch falls through to the centre fallback.
                            Point containerPos = scrollPanel.TransformToAncestor(this).Transform(pos);

                            // For an editor source, the point is converted once more into the
                            // editor's own coordinates.
                            if (!(srcElement is XamSpreadsheet))
                                containerPos = TransformToDescendant(srcElement).Transform(containerPos);

                            return containerPos;
                        }
                        catch
                        {
                        }
                    }
                }
            }

            // Fallback: the centre of the source element. Example: an element 200 wide and 100
            // high gives (100, 50).
            return new Point(srcElement.ActualWidth / 2, srcElement.ActualHeight / 2);
        } 
        #endregion //GetKeyboardContextMenuPosition

		#region GetPanel

		/// <summary>
		/// Null before the template is applied; otherwise the root panel's panel for that pane,
		/// which may itself be null.
		/// </summary>
		internal Panel GetPanel(SpreadsheetPane pane)
		{
			if (this._rootPanel == null)
				return null;

			return this._rootPanel.GetPanel(pane);
		} 
		#endregion //GetPanel

		#endregion //Internal Methods

		#region Private Methods

		#region ProcessKeyDown

		internal void ProcessKeyDown(KeyEventArgs e)
		{
			// The key is read through PresentationUtilities.GetKey rather than e.Key directly.
			Key key = PresentationUtilities.GetKey(e);
            // The modifiers come from the live keyboard state at the time of the event, not from
            // the event arguments.
            ModifierKeys modifiers = Keyboard.Modifiers;

			// Marks the event handled only when the engine used the key, so OnKeyDown can pass
			// unused keys to the base control.
			if (this.Implementation.ProcessKeyDown(key, modifiers))
			{
				e.Handled = true;
				return;
			}
		}
		#endregion //ProcessKeyDown

		#region ShowContextMenu

		/// <summary>
		/// Shows the editor's context menu, picking the formula-bar or in-place menu by editor
		/// type. A keyboard-opened menu is positioned by GetKeyboardContextMenuPosition.
		/// </summary>
		internal bool ShowContextMenu(SpreadsheetCellEditorBase editor, ContextMenuEventArgs e)
		{
            // WPF reports -1 for both cursor coordinates when the menu is opened from the
            // keyboard; in that case the position is computed rather than taken from the mouse.
            Point relativePoint = e.CursorLeft == -1 && e.CursorTop == -1 ? this.GetKeyboardContextMenuPosition(editor) : new Point(e.CursorLeft, e.CursorTop); 

			// Editor menus are not preceded by an edit-mode exit; CanDisplayContextMenu lets both
			// editor menu types through while edit mode is still active.
			return this._contextMenuHelper.ShowContextMenu( 
                editor.EditorType == SpreadsheetCellEditorType.FormularBarEditor ? SpreadsheetMenuType.FormulaBarEditor : SpreadsheetMenuType.InPlaceEditor,
                false, PlacementMode.RelativePoint, editor, new Rect(relativePoint.X, relativePoint.Y, 0, 0), null);
		}

		/// <summary>
		/// Shows the worksheet tab menu at the given point.
		/// </summary>
		internal bool ShowContextMenu(SpreadsheetTabItem tab, Point relativePoint) {
            // Edit mode must end first. If the engine cannot leave edit mode, no menu is shown and
            // false is returned.
            if (!this.Implementation.TryExitEditMode(true))
                return false;

			return this._contextMenuHelper.ShowContextMenu(
				SpreadsheetMenuType.Tab, false, PlacementMode.RelativePoint, tab, new Rect(relativePoint.X, relativePoint.Y, 0, 0), null);
		}

		/// <summary>
		/// Same rule as the tab overload: the select-all button's menu appears only after edit mode
		/// has ended.
		/// </summary>
		internal bool ShowContextMenu(SpreadsheetSelectAllButton button, Point relativePoint) {
            if (!this.Implementation.TryExitEditMode(true))
                return false;

			return this._contextMenuHelper.ShowContextMenu(
				SpreadsheetMenuType.SelectAllButton, false, PlacementMode.RelativePoint, button, new Rect(relativePoint.X, relativePoint.Y, 0, 0), null);
		} 
		#endregion ShowContextMenu

		#region FocusSpreadsheet

		/// <summary>
		/// Focuses the editor the engine wants focused, or the control itself when there is none,
		/// and returns Focus()'s result. A null control returns false.
		/// </summary>
		internal static bool FocusSpreadsheet( XamSpreadsheet c ) {
			if ( c != null ) {
				// The edit manager's EditorToFocus is null when no editor is waiting for focus.
				UIElement element = c.CellEditManager.EditorToFocus;

				// if there is no editor, use the spreadsheet itself
				if ( element == null )
					element = c;

				return element.Focus( );
			}

			return false;
		}

		#endregion //FocusSpreadsheet

        #region GetMappedCommand
        /// <summary>
        /// Looks up the spreadsheet command mapped to a WPF routed command in
        /// RegisterCommandBindings. Returns null for a null command or one that was never mapped.
        /// </summary>
        internal static SpreadsheetCommandType? GetMappedCommand(RoutedCommand routedCommand)
        {
            SpreadsheetCommandType mappedCommand;

            // The null check comes first because Dictionary.TryGetValue throws on a null key.
            if (routedCommand == null || 
                !XamSpreadsheet._routedCommandMap.TryGetValue(routedCommand, out mappedCommand))
            {
                return null;
            }

            return mappedCommand;
        } 
        #endregion //GetMappedCommand

        #region GetCommandParameter

        /// <summary>
        /// Supplies this control as the parameter when the command source's command is a
        /// SpreadsheetCommandSource, and null otherwise.
        /// </summary>
        private object GetCommandParameter(CommandSource source)
        {
            var spreadCommand = source.Command as SpreadsheetCommandSource;
            if (spreadCommand != null)
                return this;
            return null;
        } 
        #endregion //GetCommandParameter

        #region RaiseContextMenuOpening

        /// <summary>
        /// Raises the internal opening event that the helper's RaiseContextMenuOpening uses;
        /// nothing happens without subscribers.
        /// </summary>
        private void RaiseContextMenuOpening( SpreadsheetContextMenuOpeningEventArgs e ) {
			if ( this.ChildContextMenuOpeningInternal != null )
				this.ChildContextMenuOpeningInternal( this, e );
		} 
		#endregion // RaiseContextMenuOpening

		#region SupportsCommand

		/// <summary>
		/// Only commands derived from SpreadsheetCommandBase are claimed; other commands are left
		/// to other targets.
		/// </summary>
		private bool SupportsCommand(ICommand command)
		{
			// return true for any spreadsheet command
			return command is SpreadsheetCommandBase;
		} 
		#endregion //SupportsCommand

        #region UpdateDpiFactor

        private void UpdateDpiFactor()
        {
            // Reads the device transform of this control. Its M11 entry is the horizontal scale
            // from logical to device units.
            Matrix deviceMat = Utilities.GetDeviceMatrix(true, this);
            // DeviceMatrix.M11 is most likely the scaling factor. ToLogicalPixels multiplies by 1/dpixFactor, so mark sure we multiply
            // by the inverse of what the field is. This won't matter with normal DPI scale, but with large DPI scales, there will be a 
            // problem.
            double dpiFactor = 1 / deviceMat.M11;
            // The factor is the inverse of that scale. Example: with M11 of 1.5 the engine
            // receives about 0.667, and with M11 of 1.0 it receives 1.0.
            this.Implementation.PixelConverter.LogicalToDevicePixelFactor = dpiFactor;
        }
        #endregion //UpdateDpiFactor

        #region VerifyFormulaBarEnabled

        /// <summary>
        /// Keeps the formula bar disabled while the engine has no sheet manager. It runs when the
        /// template is applied and again on each sheet-manager change.
        /// </summary>
        private void VerifyFormulaBarEnabled()
        {
            if (this._formulaBar != null)
            {
                // Enabled exactly when the engine's SheetManager is non-null.
                this._formulaBar.IsEnabled = this.Implementation.SheetManager != null;
            }
        }
        #endregion //VerifyFormulaBarEnabled

        #endregion Private Methods

        #region Internal Events

        /// <summary>
        /// Raised by RaiseContextMenuOpening just before a non-filter context menu opens; internal
        /// listeners use it.
        /// </summary>
        internal event EventHandler<SpreadsheetContextMenuOpeningEventArgs> ChildContextMenuOpeningInternal;

        #endregion //Internal Events

		#region ICommandTarget Members

		/// <summary>
		/// Explicit ICommandTarget member that forwards to GetCommandParameter.
		/// </summary>
		object ICommandTarget.GetParameter( CommandSource source ) {
			return this.GetCommandParameter( source );
		}

        /// <summary>
        /// Explicit ICommandTarget member; decides which commands the command-source manager routes
        /// to this control.
        /// </summary>
        bool ICommandTarget.SupportsCommand(ICommand command)
        {
			return this.SupportsCommand( command );
		}

		#endregion //ICommandTarget Members

		#region ISpreadsheetView Members

		/// <summary>
		/// Returns SpreadsheetUtilities.NullBool for every command, whatever the arguments, so this
		/// view does not weigh in before the engine executes.
		/// </summary>
		Nullable<bool> ISpreadsheetView.BeforeExecuteCommand(Core.SpreadsheetCommandType command, object commandParameter, object sourceElement)
		{
			return SpreadsheetUtilities.NullBool;
		}
		/// <summary>
		/// Builds or updates the visual for a chart title. It resolves default font, brush,
		/// wrapping and alignment from the text area, then chooses a text source: the formatted
		/// runs, or the engine's default title when there are none. It hands the element a factory
		/// that lays the text out for a given width.
		/// </summary>
		object ISpreadsheetView.CreateChartTitleElement( ChartTextAreaBase textArea, object oldElement )
		{
			// With no text area, no title element is produced.
			if ( textArea == null )
				return null;

			// Reuses the previous element when it is a ChartTextElement, so repeated updates
			// re-initialize it instead of creating a new one.
			var title = oldElement as ChartTextElement;
			FormattedString formattedString = textArea.Text;
			// WrapText drives two things below: text wrapping, and whether one format is applied
			// to the whole title instead of per-run formats.
			bool applySingleFormatToEntireTitle = textArea.WrapText;

			// The same cached solid-colour brush factory is used for the default font brush and
			// for each formatted run.
			IWorkbookBrushFactory brushFactory = WorkbookBrushFactory.CachedSolidColorBrush;
			var wb = textArea.Workbook;
			// Default brush from the text area's resolved default font colour within its workbook.
			var defaultFontBrush = brushFactory.CreateBrush(wb, textArea.DefaultFontColorResolved);

			// The text area's default font is resolved against the workbook's Normal style font,
			// which fills in the values it does not set.
			var defaultFont = new ResolvedWorkbookFont(textArea.DefaultFont, wb.Styles.NormalStyle.StyleFormat.Font, wb);
			// Run properties for the default font come from the render cache's shared table
			// instead of being built fresh each time.
			var textRunProps = WpfSpreadsheetRenderCache.GetOrCreateTextRunProperties(defaultFont, defaultFontBrush, null);

			// Wrapping is enabled exactly when WrapText is true.
			TextWrapping wrapping = applySingleFormatToEntireTitle ? TextWrapping.Wrap : TextWrapping.NoWrap;
			
			//
			// create a IFormattedText implementation for the title
			//
			IGTextSource textSrc;
			// With formatted runs, each run's font is resolved against the default font. The third
			// argument is true when per-run formatting should be kept, meaning WrapText is false.
			if ( formattedString != null )
				textSrc = new FormattedStringTextSource(formattedString, f => new ResolvedWorkbookFont(f, defaultFont, wb), !applySingleFormatToEntireTitle, brushFactory, this.TextFormatter);
			else
			{
				// no runs specified
				string text = this.Implementation.GetDefaultChartTitle(textArea);
				// Without runs, the whole default title string forms one run with the default
				// properties; an empty string yields a zero-length source.
				textSrc = new StringTextSource(text, 0, text.Length, textRunProps);
			}

			// Converts the chart text alignments into the text layout's alignment types.
			IGTextAlignment horizAlignment = textArea.HorizontalAlignment.ToIGTextAlignment();
			IGVerticalTextAlignment verticalAlignment = textArea.VerticalAlignment.ToIGVerticalTextAlignment();

			// Since we need to reinstantiate the IFormattedText when the size changes (width in particular)
			// we can specify several things once.
			var textParaProps = new IGTextParagraphProperties(
				FlowDirection.LeftToRight,
				textRunProps,
				wrapping,
				horizAlignment);

			// Each call lays the text out for a width w using the whole source length, so the
			// element can rebuild the text whenever its width changes.
			Func<double, IGFormattedText> createFormattedText = (double w) => new MultilineFormattedText(textSrc, textRunProps, textParaProps, w, textSrc.Length, this.TextFormatter);

			// Creates a new element only when there was none to reuse.
			if ( title == null )
				title = new ChartTextElement();

			// The border pen stays null, so no outline is drawn, when the text area has no border.
			Pen border = null;
			// The outline pen is built with a width argument of 1.
			if ( textArea.Border != null)
				border = SpreadsheetUtilities.CreateChartOutlinePen(textArea, textArea.Border, 1f);

			// The fill brush comes from the resolved fill of the text area in its workbook.
			Brush fill = textArea.FillResolved.CreateChartFillBrush(wb);

			// The element receives the text factory, vertical alignment, fill and optional border,
			// and the same element is returned.
			title.Initialize( createFormattedText, verticalAlignment, fill, border );
			return title;
		}

        /// <summary>
        /// Creates the WPF render cache the engine uses for drawing resources.
        /// </summary>
        Core.SpreadsheetRenderCache ISpreadsheetView.CreateRenderCache()
        {
            return new WpfSpreadsheetRenderCache(this);
        }

        /// <summary>
        /// True when keyboard focus is on this control or inside it, as
        /// PresentationUtilities.HasFocus reports.
        /// </summary>
        bool ISpreadsheetView.HasKeyboardFocusWithin
        {
            get { return PresentationUtilities.HasFocus(this); }
        }

        /// <summary>
        /// True when the formula bar's name box, or something inside it, has keyboard focus. It is
        /// false when there is no formula bar or no name box.
        /// </summary>
        bool ISpreadsheetView.IsInNameBox
        {
            get
            {
                FormulaBarNameBox nameBox = _formulaBar != null ? _formulaBar.NameBox : null;
                return nameBox != null && (nameBox.IsKeyboardFocusWithin || nameBox.IsKeyboardFocused);
            }
        }

        /// <summary>
        /// Reads the current toggle state of the Scroll Lock key from the keyboard.
        /// </summary>
        bool ISpreadsheetView.IsScrollLockToggled
        {
            get { return Keyboard.IsKeyToggled(Key.Scroll); }
        }

        /// <summary>
        /// Chooses synchronous updates when the control has visual children and the process is a
        /// Windows Forms application. Otherwise updates are asynchronous.
        /// </summary>
        Infragistics.Controls.Grids.Core.SpreadsheetActiveCellUpdateMode ISpreadsheetView.UpdateEditorValueMode
        {
            get
            {
                // Having no visual children means the template has not been applied yet.
                if (VisualTreeHelper.GetChildrenCount(this) > 0 && SpreadsheetUtilities.IsWindowsFormsApp)
                    return Infragistics.Controls.Grids.Core.SpreadsheetActiveCellUpdateMode.Synchronous;
                return Infragistics.Controls.Grids.Core.SpreadsheetActiveCellUpdateMode.Asynchronous;
            }
        }

        /// <summary>
        /// Adds the on-screen text rectangles of the visible cells in a pane to the given
        /// dictionary. It does nothing when the pane has no panel or the panel has no cell value
        /// container.
        /// </summary>
        void ISpreadsheetView.AddCellTextLocations(Dictionary<Infragistics.Controls.Grids.Core.SpreadsheetCell, Rect> cellTextLocations, Infragistics.Controls.Grids.Core.SpreadsheetPane pane)
        {
            // Converts the engine pane to its public wrapper to find its panel.
            Panel panel = this.GetPanel(SpreadsheetExtensions.ToPublic(pane));

            if (panel != null)
            {
                // Searches the panel's visual descendants for the layer that holds the cell text.
                var cellContainer = panel.GetVisualDescendant<SpreadsheetPaneCellValueLayer.CellValueContainer>();

                if (cellContainer != null)
                    cellContainer.AddCellLocations(cellTextLocations, panel);
            }
        }

        /// <summary>
        /// Closes whichever context menu the helper currently shows.
        /// </summary>
        void ISpreadsheetView.CloseMenu()
        {
            _contextMenuHelper.CloseMenu();
        }

        /// <summary>
        /// Builds the WPF cell edit manager. The CellEditManager property casts back to this type.
        /// </summary>
        Core.SpreadsheetCellEditManager ISpreadsheetView.CreateCellEditManager()
        {
            return new WpfSpreadsheetCellEditManager(this);
        }

        /// <summary>
        /// Builds the WPF manager for editing worksheet tab names.
        /// </summary>
        Core.SpreadsheetTabEditManager ISpreadsheetView.CreateTabEditManager()
        {
            return new WpfSpreadsheetTabEditManager(this);
        }

        /// <summary>
        /// Focuses through FocusSpreadsheet, so a waiting editor takes focus before the control
        /// itself does.
        /// </summary>
        bool ISpreadsheetView.Focus()
        {
            return XamSpreadsheet.FocusSpreadsheet(this);
        }

        /// <summary>
        /// Null before a template with a root panel is applied.
        /// </summary>
        Core.SpreadsheetAreaLayoutManager ISpreadsheetView.GetLayoutManager()
        {
            if (_rootPanel == null)
                return null;

            return _rootPanel.LayoutManager;
        }

        /// <summary>
        /// True when the cell drop-down combo is open, or else when the auto-filter menu is the
        /// helper's current menu.
        /// </summary>
        bool ISpreadsheetView.IsCellDropDownOpen
        {
            get
            {
                // Passes false to GetCellDropDown, unlike ShowCellDropDown, which passes true.
                ComboBox combo = _rootPanel != null ? _rootPanel.GetCellDropDown(false) : null;

                if (combo != null && combo.IsDropDownOpen)
                    return true;

                return _contextMenuHelper.IsOpen(SpreadsheetMenuType.AutoFilter );
            }
        }

        /// <summary>
        /// Makes command sources re-query CanExecute for spreadsheet commands after the engine's
        /// state changed.
        /// </summary>
        void ISpreadsheetView.NotifyCanExecuteChanged()
        {
            // force the commands to update their execution state
            CommandSourceManager.NotifyCanExecuteChanged(typeof(SpreadsheetCommand));
        }

        /// <summary>
        /// Invalidating measure schedules a layout pass. MeasureOverride then calls
        /// ProcessPendingChangeNotification, which flushes the engine's pending changes.
        /// </summary>
        void ISpreadsheetView.OnHasPendingChangeNotification()
        {
            // make sure the layout passes are done to perform the pending notifications
            this.InvalidateMeasure();
        }

        /// <summary>
        /// Raises the WPF DataObject pasting routed event so application handlers can replace the
        /// data, change the format or cancel. The results are written back into the engine's
        /// arguments.
        /// </summary>
        void ISpreadsheetView.OnDataObjectPasting(WorkbookDataObjectPastingEventArgs e)
        {
            // Copies the engine's data object, drag-drop flag and format into the WPF arguments.
            DataObjectPastingEventArgs args = new DataObjectPastingEventArgs(e.DataObject, e.IsDragDrop, e.FormatToApply);
            this.RaiseEvent(args);

            // Handlers may have replaced the data object or the format to apply, so both are
            // copied back.
            e.DataObject = args.DataObject;
            e.FormatToApply = args.FormatToApply;

            // A cancelled WPF paste cancels the engine's paste.
            if (args.CommandCancelled)
                e.Cancel = true;
        }

        /// <summary>
        /// When the engine's sheet manager changes, the layout manager re-checks it and the formula
        /// bar's enabled state is refreshed.
        /// </summary>
        void ISpreadsheetView.OnSheetManagerChanged(Core.SpreadsheetPaneManager oldValue, Core.SpreadsheetPaneManager newValue)
        {
            if (_rootPanel != null)
            {
                // Only a template-applied control has a layout manager to update.
                _rootPanel.LayoutManager.VerifySheetManager();
            }

            this.VerifyFormulaBarEnabled();
        }

        /// <summary>
        /// After the engine verifies its state, focus that sits on the control itself is passed to
        /// a waiting editor through FocusSpreadsheet.
        /// </summary>
        void ISpreadsheetView.OnStateVerified()
        {
            if (PresentationUtilities.GetElementWithKeyboardFocus() == this)
            {
                XamSpreadsheet.FocusSpreadsheet(this);
            }
        }

        /// <summary>
        /// Forces a synchronous re-measure of the root panel at its last measured size, without
        /// waiting for the next layout pass.
        /// </summary>
        void ISpreadsheetView.RemeasureRootPanel()
        {
            if (_rootPanel != null)
            {
                // The panel is invalidated first so that Measure with an unchanged size still
                // re-runs its measure logic.
                _rootPanel.InvalidateMeasure();
                _rootPanel.Measure(_rootPanel.LayoutManager.LastMeasureSize);
            }
        }

        /// <summary>
        /// Copies the engine's name box text into the read-only NameBoxValue property.
        /// </summary>
        void ISpreadsheetView.OnNameBoxValueChanged()
        {
            this.NameBoxValue = this.Implementation.NameBoxValue;
        }

        /// <summary>
        /// Tells the formula bar to re-read its name box width after the engine's NameBoxWidth
        /// changed.
        /// </summary>
        void ISpreadsheetView.OnNameBoxWidthChanged()
        {
            if (_formulaBar != null)
            {
                _formulaBar.InitializeNameBoxWidth();
            }
        }

        /// <summary>
        /// Raises the WPF DataObject setting-data event for one clipboard format. It returns false,
        /// so the format is left out, when a handler cancelled.
        /// </summary>
        bool ISpreadsheetView.ShouldIncludeClipboardFormat(System.Windows.IDataObject dataObject, string dataFormat)
        {
            DataObjectSettingDataEventArgs args = new DataObjectSettingDataEventArgs(dataObject, dataFormat);
            this.RaiseEvent(args);

            return !args.CommandCancelled;
        }

        /// <summary>
        /// Raises the WPF DataObject copying event; it returns false when a handler cancelled, and
        /// then nothing is copied.
        /// </summary>
        bool ISpreadsheetView.ShouldCopyToClipboard(System.Windows.IDataObject dataObject, bool isDragDrop)
        {
            DataObjectCopyingEventArgs args = new DataObjectCopyingEventArgs(dataObject, isDragDrop);
            this.RaiseEvent(args);

            return !args.CommandCancelled;
        }

        /// <summary>
        /// Shows the shared cell drop-down combo under a cell and reports each selection to
        /// onSelected. It returns false when there is no root panel, the pane has no panel, the
        /// combo did not take keyboard focus, or the drop-down did not open. The event handlers
        /// detach themselves when the drop-down closes.
        /// </summary>
        bool ISpreadsheetView.ShowCellDropDown(Core.SpreadsheetPane pane, Rect cellRect, List<string> dropdownItems, int initialSelectedIndex, Action<int> onSelected)
        {
            var layoutPanel = _rootPanel;

            // Without an applied template there is nowhere to host the combo.
            if (layoutPanel == null)
                return false;


            // Finds the pane's panel so the cell rectangle can be converted from pane coordinates
            // to root-panel coordinates.
            Panel panel = layoutPanel.GetPanel(SpreadsheetExtensions.ToPublic(pane));

            if (panel == null)
                return false;

            // transform the cell's bounds based on the panel's position
            Rect transformCellRect = panel.TransformToAncestor(layoutPanel).TransformBounds(cellRect);

            // retrieve the shared combo box
            ComboBox combo = layoutPanel.GetCellDropDown(true);
            // The combo is shared and may still be open from an earlier use, so it is closed
            // before being reconfigured. It takes the cell's width.
            combo.IsDropDownOpen = false;
            combo.Width = transformCellRect.Width;
            // Places the combo just below the cell. Example: a cell at (40, 60) that is 80 wide
            // and 20 high gives a combo 80 wide, moved to (40, 80). The font size set next is
            // clamped below at 1, so a product of 0.6 becomes 1.
            combo.RenderTransform = new TranslateTransform(transformCellRect.X, transformCellRect.Y + transformCellRect.Height);
            // The cell font size includes the zoom level so use that in the filter dropdown.
            combo.FontSize = Math.Max(1, this.FontSize * pane.ColumnScrollRegion.ZoomLevel);

            // Clears the items from the previous use before the new list is added.
            combo.Items.Clear();

            foreach (string item in dropdownItems)
                combo.Items.Add(item);

            // An index of -1 leaves nothing selected; the selection handler ignores negative
            // indexes.
            combo.SelectedIndex = initialSelectedIndex;
            combo.Visibility = Visibility.Visible;
            // The combo is made visible first, since an element that is not visible cannot take
            // focus.
            combo.Focus();

            // If focus did not move to the combo, the method returns before attaching any handler.
            if (!combo.IsKeyboardFocused)
                return false;

            // Space is translated into an Enter key press raised on the combo itself, so Space
            // commits like Enter. Every key is then marked handled so nothing routes further.
            KeyEventHandler keyDownHandler = (object o, KeyEventArgs e) =>
                {
                    if (e.Key == Key.Space)
                    {
                        // Copies the keyboard device, input source, timestamp and routed event of
                        // the original press, but with the Enter key.
                        RoutedEventArgs synthedArgs = new KeyEventArgs(e.KeyboardDevice, e.InputSource, e.Timestamp, Key.Enter)
                        {
                            RoutedEvent = e.RoutedEvent,
                            Source = combo
                        };
                        combo.RaiseEvent(synthedArgs);
                    }

                    e.Handled = true;
                };

            // Reports the new index to the engine; a cleared selection (-1) is not reported.
            SelectionChangedEventHandler selectionHandler = (object o, SelectionChangedEventArgs e)=>
                {
                    if (combo.SelectedIndex >= 0)
                        onSelected(combo.SelectedIndex);
                };

            // Declared as null first so the lambda below can refer to itself and unsubscribe.
            EventHandler ddClosed = null;

            // On close, all three handlers are removed, so each show attaches a fresh set. Focus
            // that was still in the combo goes back to the view, and the combo is collapsed.
            ddClosed = (o, e) =>
                {
                    combo.KeyDown -= keyDownHandler;
                    combo.SelectionChanged -= selectionHandler;
                    combo.DropDownClosed -= ddClosed;

                    if (combo.IsKeyboardFocused || combo.IsKeyboardFocusWithin)
                    {
                        // Focus goes back through the engine's resolved view rather than to a
                        // fixed element.
                        this.Implementation.ViewResolved.Focus();
                    }

                    combo.Visibility = Visibility.Collapsed;
                };

            // Handlers are attached only after the combo is set up, so setting SelectedIndex above
            // does not report a selection.
            combo.KeyDown += keyDownHandler;
            combo.DropDownClosed += ddClosed;
            combo.SelectionChanged += selectionHandler;
            // Opening happens last, after all handlers are attached.
            combo.IsDropDownOpen = true;
            // Reports whether the drop-down actually opened.
            return combo.IsDropDownOpen;
        }

        /// <summary>
        /// Casts the context to the select-all button and uses the overload that first ends edit
        /// mode.
        /// </summary>
        void ISpreadsheetView.ShowSelectAllContextMenu(object context, Point relativePoint)
        {
            this.ShowContextMenu((SpreadsheetSelectAllButton)context, relativePoint);
        }

        /// <summary>
        /// Shows the menu for a selection area within a pane's panel. The area enum is cast to the
        /// menu type by numeric value, so the two enums must keep matching values. Nothing is shown
        /// without a panel.
        /// </summary>
        void ISpreadsheetView.ShowContextMenu(Infragistics.Controls.Grids.Core.SpreadsheetPane pane, Infragistics.Controls.Grids.Core.SpreadsheetSelectionContextMenuArea area, Point relativePoint)
        {
            Panel panel = _rootPanel != null ? _rootPanel.GetPanel(pane.ToPublic()) : null;

            if (panel != null)
            {
                this._contextMenuHelper.ShowContextMenu((SpreadsheetMenuType)area, false, PlacementMode.RelativePoint, panel,
                    new Rect(relativePoint.X, relativePoint.Y, 0, 0), null);
            }
        }

        /// <summary>
        /// Finds the panel for an engine scroll region through its public wrapper; null before a
        /// template is applied.
        /// </summary>
        private Panel GetPanel(Core.SpreadsheetScrollRegion scrollRegion)
        {
            return _rootPanel != null ? _rootPanel.GetPanel(scrollRegion.ToPublic()) : null;
        }

        /// <summary>
        /// Shows the row-header or column-header menu for a scroll region, choosing Row for row
        /// scroll regions and Column for every other kind.
        /// </summary>
        void ISpreadsheetView.ShowContextMenu(Core.SpreadsheetScrollRegion scrollRegion, Point relativePoint)
        {
            Panel panel = this.GetPanel(scrollRegion);

            if (panel != null)
            {
                var menuType = scrollRegion is Core.SpreadsheetRowScrollRegion ?
                    SpreadsheetMenuType.Row : SpreadsheetMenuType.Column;

                this._contextMenuHelper.ShowContextMenu(menuType, false, PlacementMode.RelativePoint, panel,
                    new Rect(relativePoint.X, relativePoint.Y, 0, 0), null);
            }
        }

        /// <summary>
        /// The tab's Element is cast with "as" to SpreadsheetTabItem and passed to the tab
        /// overload, which first ends edit mode.
        /// </summary>
        void ISpreadsheetView.ShowContextMenu(Infragistics.Controls.Grids.Core.SpreadsheetTabInfo tab, Point relativePoint)
        {
            this.ShowContextMenu(tab.Element as SpreadsheetTabItem, relativePoint);
        }

        /// <summary>
        /// Shows a message box owned by the first open tool window of this control, such as an open
        /// dialog, or by the control when there is none.
        /// </summary>
        MessageBoxResult ISpreadsheetView.ShowMessageBox(string message, string caption, MessageBoxButton buttons, MessageBoxImage icon, MessageBoxResult defaultResult)
        {
            FrameworkElement parent = ToolWindow.GetToolWindows(this).FirstOrDefault() as FrameworkElement;
            if (parent == null)
                parent = this;

            // Delegates the actual display and result to SpreadsheetUtilities.ShowMessageBox.
            return SpreadsheetUtilities.ShowMessageBox(parent, message, caption, buttons, icon, defaultResult);
        }

        /// <summary>
        /// This view always reports logical pixels; device scaling is handled by the factor set in
        /// UpdateDpiFactor.
        /// </summary>
        bool ISpreadsheetView.UsesLogicalPixels
        {
            get { return true; }
        }

        /// <summary>
        /// Forces any pending layout to complete synchronously.
        /// </summary>
        void ISpreadsheetView.VerifyLayout()
        {
            this.UpdateLayout();
        }

        #region Filter AutomationFeature

        /// <summary>
        /// Shows the custom filter dialog modally in a non-resizable tool window owned by this
        /// control. The window title is bound to the dialog's description. The control's resources
        /// are lent to the window until it closes.
        /// </summary>
        void ISpreadsheetView.ShowFilterDialog(Infragistics.Controls.Grids.Core.Dialogs.FilterDialogViewModel filterDialogViewModel)
        {
            var spreadsheetFilterDialog = new SpreadsheetFilterDialogControl(this, filterDialogViewModel);
            var toolWindow = new ToolWindow
                                 {
                                     Content = spreadsheetFilterDialog,
                                     ResizeMode = ResizeMode.NoResize
                                 };
            FrameworkElement parentWindow = this;
            // A one-way binding keeps the window title in step with the dialog control's
            // TitleDescription.
            toolWindow.SetBinding(ToolWindow.TitleProperty, Utilities.CreateBindingObject(SpreadsheetFilterDialogControl.TitleDescriptionProperty, BindingMode.OneWay, spreadsheetFilterDialog));
            // Sharing the control's resources lets the dialog pick up styles defined on the
            // control; OnCustomFilterDialogClosed clears them again.
            toolWindow.Resources = this.Resources;
            toolWindow.WindowStartupLocation = ToolWindowStartupLocation.CenterOwner;

            // move the focus into the dialog once it has been loaded
            toolWindow.Loaded += (sender, e) =>
            {
                // Focus is moved to the first focusable element in the dialog through the
                // dispatcher at Loaded priority, after the window's own load handling.
                var dispatcherOperation = new DispatcherOperationCallback((param) =>
                {

                    var currentToolWindow = (ToolWindow)param;
                    currentToolWindow.MoveFocus(new TraversalRequest(FocusNavigationDirection.First));
                    return null;
                });

                ((ToolWindow)sender).Dispatcher.BeginInvoke(DispatcherPriority.Loaded, dispatcherOperation, sender);
            };

            // The close callback is passed with ShowDialog and runs when the window closes.
            toolWindow.ShowDialog(parentWindow, OnCustomFilterDialogClosed);
        }

        /// <summary>
        /// Drops the reference to the control's resource dictionary that was lent to the window.
        /// </summary>
        private void OnCustomFilterDialogClosed(ToolWindow toolWindow, bool? dialogResult)
        {
            toolWindow.Resources = null;
        }
        #endregion //Filter AutomationFeature

        #region TopOrBottom AutomationFeature
        /// <summary>
        /// Same window setup as the filter dialog, hosting the top-or-bottom dialog, with its own
        /// close callback that clears the lent resources.
        /// </summary>
        void ISpreadsheetView.ShowTopOrBottomDialog(Infragistics.Controls.Grids.Core.Dialogs.TopOrBottomDialogViewModel TopOrBottomDialogViewModel)
        {
            var spreadsheetTopOrBottomDialog = new SpreadsheetTopOrBottomDialogControl(this, TopOrBottomDialogViewModel);
            var toolWindow = new ToolWindow
            {
                Content = spreadsheetTopOrBottomDialog,
                ResizeMode = ResizeMode.NoResize
            };
            FrameworkElement parentWindow = this;
            toolWindow.SetBinding(ToolWindow.TitleProperty, Utilities.CreateBindingObject(SpreadsheetTopOrBottomDialogControl.TitleDescriptionProperty, BindingMode.OneWay, spreadsheetTopOrBottomDialog));
            toolWindow.Resources = this.Resources;
            toolWindow.WindowStartupLocation = ToolWindowStartupLocation.CenterOwner;

            // move the focus into the dialog once it has been loaded
            toolWindow.Loaded += (sender, e) =>
            {
                var dispatcherOperation = new DispatcherOperationCallback((param) =>
                {
                    var currentToolWindow = (ToolWindow)param;
                    currentToolWindow.MoveFocus(new TraversalRequest(FocusNavigationDirection.First));
                    return null;
                });

                ((ToolWindow)sender).Dispatcher.BeginInvoke(DispatcherPriority.Loaded, dispatcherOperation, sender);
            };

            toolWindow.ShowDialog(parentWindow, OnCustomTopOrBottomDialogClosed);
        }

        /// <summary>
        /// Drops the lent resources when the top-or-bottom dialog closes.
        /// </summary>
        private void OnCustomTopOrBottomDialogClosed(ToolWindow toolWindow, bool? dialogResult)
        {
            toolWindow.Resources = null;
        }
        #endregion //TopOrBottom AutomationFeature

        #region Sort Automation

        /// <summary>
        /// Shows the sort dialog in a resizable tool window with a minimum size of 745 by 229.
        /// After closing, it clears the lent resources and calls onClosed when one was given.
        /// </summary>
        void ISpreadsheetView.ShowCustomSortDialog(Infragistics.Controls.Grids.Dialogs.SortDialogViewModel sortDialogViewModel, Action onClosed)
        {
            var spreadsheetSortDialog = new SpreadsheetSortDialogControl(this, sortDialogViewModel);
            var toolWindow = new ToolWindow
                                 {
                                     Content = spreadsheetSortDialog,
                                     ResizeMode = ResizeMode.CanResizeWithGrip,
                                     MinWidth = 745,
                                     MinHeight = 229
                                 };

            FrameworkElement parentWindow = this;

            toolWindow.SetBinding(ToolWindow.TitleProperty, Utilities.CreateBindingObject(SpreadsheetSortDialogControl.TitleDescriptionProperty, BindingMode.OneWay, spreadsheetSortDialog));
            toolWindow.Resources = this.Resources;
            toolWindow.WindowStartupLocation = ToolWindowStartupLocation.CenterOwner;

            // move the focus into the dialog once it has been loaded and fix its size
            toolWindow.Loaded += (sender, e) =>
            {
                var dispatcherOperation = new DispatcherOperationCallback((param) =>
                {
                    var currentToolWindow = (ToolWindow)param;
                    currentToolWindow.MoveFocus(new TraversalRequest(FocusNavigationDirection.First));
                    return null;
                });

                ((ToolWindow)sender).Dispatcher.BeginInvoke(DispatcherPriority.Loaded, dispatcherOperation, sender);
                
                // Fixes the window at the size it laid out to on load. The window keeps that size
                // until the user resizes it with the grip.
                toolWindow.Width = toolWindow.ActualWidth;
                toolWindow.Height = toolWindow.ActualHeight;
            };

            // The close delegate captures toolWindow and clears its resources; a null onClosed is
            // skipped.
            toolWindow.ShowDialog( parentWindow, delegate( ToolWindow tw, Nullable<bool> result ) {
                toolWindow.Resources = null;

                if (onClosed != null)
                    onClosed();
            } );

        }

        #endregion //Sort Automation

        /// <summary>
        /// Shows the auto-filter menu for a filter drop-down button. It is placed below the
        /// button's bottom-right corner, and the engine cell at the button's row and column is
        /// passed as context. It returns false when the pane has no panel.
        /// </summary>
        bool ISpreadsheetView.ShowFilterMenu(Core.SpreadsheetPane pane, Core.SpreadsheetDropDownButton button)
        {
            Panel panel = _rootPanel != null ? _rootPanel.GetPanel(pane.ToPublic()) : null;

            if (panel == null)
                return false;

            // The cell passed here becomes the context that InitializeContextMenuBeforeShow casts
            // back to Core.SpreadsheetCell to fill the filter menu.
            return this._contextMenuHelper.ShowContextMenu(SpreadsheetMenuType.AutoFilter, false, PlacementMode.Bottom, panel,
                new Rect(button.RenderBounds.Right, button.RenderBounds.Bottom, 0, 0), new Core.SpreadsheetCell(button.RowIndex, button.ColumnIndex));
        }

        #region FormatCellsAutomation

        /// <summary>
        /// Shows the format-cells dialog in a fixed 500 by 500 non-resizable tool window. When it
        /// closes, the lent resources are cleared and onClosed receives the view model's
        /// DialogResult.
        /// </summary>
        void ISpreadsheetView.ShowFormatCellsDialog(Infragistics.Controls.Grids.Core.Dialogs.FormatCellsDialogViewModel formatCellsDialogViewModel, Action<Infragistics.Controls.Grids.Core.Dialogs.SpreadsheetDialogResult> onClosed)
        {
            var spreadsheetFormatCellsDialog = new SpreadsheetFormatCellsDialogControl(formatCellsDialogViewModel);
            var toolWindow = new ToolWindow
            {
                Content = spreadsheetFormatCellsDialog,
                ResizeMode = ResizeMode.NoResize,
                Width = 500,
                Height = 500
            };

            FrameworkElement parentWindow = this;

            toolWindow.SetBinding(ToolWindow.TitleProperty, Utilities.CreateBindingObject(SpreadsheetFormatCellsDialogControl.TitleDescriptionProperty, BindingMode.OneWay, spreadsheetFormatCellsDialog));
            toolWindow.Resources = this.Resources;
            toolWindow.WindowStartupLocation = ToolWindowStartupLocation.CenterOwner;

            XamNumericEditor numericEditor = new XamNumericEditor();

            // move the focus into the dialog once it has been loaded and fix its size
            toolWindow.Loaded += (sender, e) =>
            {
                var dispatcherOperation = new DispatcherOperationCallback((param) =>
                {
                    var currentToolWindow = (ToolWindow)param;
                    currentToolWindow.MoveFocus(new TraversalRequest(FocusNavigationDirection.First));
                    return null;
                });

                ((ToolWindow)sender).Dispatcher.BeginInvoke(DispatcherPriority.Loaded, dispatcherOperation, sender);

                // As with the sort dialog, the window is pinned to the size it laid out at on
                // load.
                toolWindow.Width = toolWindow.ActualWidth;
                toolWindow.Height = toolWindow.ActualHeight;
            };           

            toolWindow.ShowDialog( parentWindow, delegate( ToolWindow tw, Nullable<bool> result ) {
                toolWindow.Resources = null;
                // The result is read from the view model at close time, so it reflects what the
                // dialog set on it.
                onClosed(formatCellsDialogViewModel.DialogResult);
            } );
        }

        #endregion //FormatCellsAutomation

		/// <summary>
		/// Creates the dialog services manager on first access and returns the same instance after
		/// that.
		/// </summary>
		Core.Dialogs.ISpreadsheetDialogServicesManager ISpreadsheetView.SpreadsheetDialogServicesManager
		{
			get
			{
				if (this._dialogServicesManager == null)
					this._dialogServicesManager = new Primitives.SpreadsheetDialogServicesManager();

				return this._dialogServicesManager;
			}
		}

		/// <summary>
		/// Returns the scroll region's panel bounds in this control's coordinates, or Rect.Empty
		/// when there is no panel.
		/// </summary>
		Rect ISpreadsheetView.GetRect(Core.SpreadsheetScrollRegion scrollRegion)
		{
			Panel panel = this.GetPanel(scrollRegion);

			if (panel == null)
				return Rect.Empty;

			// Converts the panel's own rectangle, from (0, 0) to its actual size, into control
			// coordinates.
			return panel.TransformToAncestor(this).TransformBounds(new Rect(0, 0, panel.ActualWidth, panel.ActualHeight));
		}

		/// <summary>
		/// Finds the tab item panel inside the tab item area and returns its bounds in control
		/// coordinates, or Rect.Empty when either is missing.
		/// </summary>
		Rect ISpreadsheetView.GetTabItemAreaRect()
		{
			SpreadsheetTabItemArea tabItemArea = Utilities.GetDescendantFromType<SpreadsheetTabItemArea>(this, true, null);
			SpreadsheetTabItemPanel tabItemPanel = tabItemArea == null ? null : Utilities.GetDescendantFromType<SpreadsheetTabItemPanel>(tabItemArea, true, null);

			if (tabItemPanel != null)
				return tabItemPanel.TransformToAncestor(this).TransformBounds(new Rect(0, 0, tabItemPanel.ActualWidth, tabItemPanel.ActualHeight));

			return Rect.Empty;
		}

		/// <summary>
		/// Pane bounds in control coordinates, converted through the pane's public wrapper;
		/// Rect.Empty when there is no panel.
		/// </summary>
		Rect ISpreadsheetView.GetPaneRect(Core.SpreadsheetPane pane)
		{
			Panel panel = this.GetPanel(SpreadsheetExtensions.ToPublic(pane));

			if (panel == null)
				return Rect.Empty;

			return panel.TransformToAncestor(this).TransformBounds(new Rect(0, 0, panel.ActualWidth, panel.ActualHeight));
		} 

		/// <summary>
		/// Passes the edit font information to the selection's format font, but only when that font
		/// is the WPF edit-mode font type; otherwise it does nothing.
		/// </summary>
		void ISpreadsheetView.InitializeEditFont(Core.EditModeWorkbookFontInfo fontInfo, bool selectionStartOnly)
		{
			var editFont = this.ActiveSelectionCellRangeFormat.Font as Core.WpfEditModeWorkbookFont;

			if (editFont != null)
				editFont.InitializeSelectionFont(fontInfo, selectionStartOnly);
		}
		#endregion //ISpreadsheetView Members
		
		#region Command Stuffs 

		/// <summary>
		/// Runs once for the type. It registers all engine-mirrored dependency properties with
		/// their defaults and callbacks, adjusts base-class metadata, sets up command bindings and
		/// the theme, and adds a class handler for popup mouse-up. Static field initializers,
		/// including _routedCommandMap, run before this body in C#.
		/// </summary>
		static XamSpreadsheet() {
			// Read-write properties are registered with a change callback that forwards to the
			// engine; read-only ones get a key and no callback, since only engine syncs write
			// them.
			ActiveCellProperty = DependencyPropertyUtilities.Register("ActiveCell", typeof(SpreadsheetCell), typeof(XamSpreadsheet), default(SpreadsheetCell), OnActiveCellPropertyChanged);
			ActivePanePropertyKey = DependencyPropertyUtilities.RegisterReadOnly("ActivePane", typeof(SpreadsheetPane), typeof(XamSpreadsheet), null, null);
			ActivePaneProperty = ActivePanePropertyKey.DependencyProperty;
			ActiveSelectionPropertyKey = DependencyPropertyUtilities.RegisterReadOnly("ActiveSelection", typeof(SpreadsheetSelection), typeof(XamSpreadsheet), null, null);
			ActiveSelectionProperty = ActiveSelectionPropertyKey.DependencyProperty;
			ActiveSelectionCellRangeFormatPropertyKey = DependencyPropertyUtilities.RegisterReadOnly("ActiveSelectionCellRangeFormat", typeof(SpreadsheetCellRangeFormat), typeof(XamSpreadsheet), null, null);
			ActiveSelectionCellRangeFormatProperty = ActiveSelectionCellRangeFormatPropertyKey.DependencyProperty;
			ActiveTablePropertyKey = DependencyPropertyUtilities.RegisterReadOnly("ActiveTable", typeof(WorksheetTable), typeof(XamSpreadsheet), null, null);
			ActiveTableProperty = ActiveTablePropertyKey.DependencyProperty;
			ActiveWorksheetProperty = DependencyPropertyUtilities.Register("ActiveWorksheet", typeof(Worksheet), typeof(XamSpreadsheet), null, OnActiveWorksheetPropertyChanged);
			AllowAddWorksheetProperty = DependencyPropertyUtilities.Register("AllowAddWorksheet", typeof(bool), typeof(XamSpreadsheet), true, OnAllowAddWorksheetPropertyChanged);
			AllowDeleteWorksheetProperty = DependencyPropertyUtilities.Register("AllowDeleteWorksheet", typeof(bool), typeof(XamSpreadsheet), true, OnAllowDeleteWorksheetPropertyChanged);
			AreGridlinesVisibleProperty = DependencyPropertyUtilities.Register("AreGridlinesVisible", typeof(bool), typeof(XamSpreadsheet), true, OnAreGridlinesVisiblePropertyChanged);
			AreHeadersVisibleProperty = DependencyPropertyUtilities.Register("AreHeadersVisible", typeof(bool), typeof(XamSpreadsheet), true, OnAreHeadersVisiblePropertyChanged);
			// Defaults of the read-only flags match the engine's idle state: not in edit mode, not
			// renaming.
			CellEditModePropertyKey = DependencyPropertyUtilities.RegisterReadOnly("CellEditMode", typeof(SpreadsheetCellEditMode), typeof(XamSpreadsheet), SpreadsheetCellEditMode.NotInEditMode, null);
			CellEditModeProperty = CellEditModePropertyKey.DependencyProperty;
			ChartAdapterProperty = DependencyPropertyUtilities.Register("ChartAdapter", typeof(SpreadsheetChartAdapterBase), typeof(XamSpreadsheet), null, OnChartAdapterPropertyChanged);
			EnterKeyNavigationDirectionProperty = DependencyPropertyUtilities.Register("EnterKeyNavigationDirection", typeof(SpreadsheetEnterKeyNavigationDirection), typeof(XamSpreadsheet), SpreadsheetEnterKeyNavigationDirection.Down, OnEnterKeyNavigationDirectionPropertyChanged);
			// Defaults registered here: 2 fixed decimals, 102-pixel name box and 100 percent zoom.
			// The initial sync in OnCreateImplementation then overwrites them with the engine's
			// values.
			FixedDecimalPlaceCountProperty = DependencyPropertyUtilities.Register("FixedDecimalPlaceCount", typeof(int), typeof(XamSpreadsheet), 2, OnFixedDecimalPlaceCountPropertyChanged);
			IsEnterKeyNavigationEnabledProperty = DependencyPropertyUtilities.Register("IsEnterKeyNavigationEnabled", typeof(bool), typeof(XamSpreadsheet), true, OnIsEnterKeyNavigationEnabledPropertyChanged);
			IsFixedDecimalEnabledProperty = DependencyPropertyUtilities.Register("IsFixedDecimalEnabled", typeof(bool), typeof(XamSpreadsheet), false, OnIsFixedDecimalEnabledPropertyChanged);
			IsFormulaBarVisibleProperty = DependencyPropertyUtilities.Register("IsFormulaBarVisible", typeof(bool), typeof(XamSpreadsheet), true, OnIsFormulaBarVisiblePropertyChanged);
			IsInEditModePropertyKey = DependencyPropertyUtilities.RegisterReadOnly("IsInEditMode", typeof(bool), typeof(XamSpreadsheet), false, null);
			IsInEditModeProperty = IsInEditModePropertyKey.DependencyProperty;
			IsInEndModeProperty = DependencyPropertyUtilities.Register("IsInEndMode", typeof(bool), typeof(XamSpreadsheet), false, OnIsInEndModePropertyChanged);
			IsRenamingWorksheetPropertyKey = DependencyPropertyUtilities.RegisterReadOnly("IsRenamingWorksheet", typeof(bool), typeof(XamSpreadsheet), false, null);
			IsRenamingWorksheetProperty = IsRenamingWorksheetPropertyKey.DependencyProperty;
			IsUndoEnabledProperty = DependencyPropertyUtilities.Register("IsUndoEnabled", typeof(bool), typeof(XamSpreadsheet), true, OnIsUndoEnabledPropertyChanged);
			NameBoxWidthProperty = DependencyPropertyUtilities.Register("NameBoxWidth", typeof(double), typeof(XamSpreadsheet), 102d, OnNameBoxWidthPropertyChanged);
			SelectedWorksheetsProperty = DependencyPropertyUtilities.Register("SelectedWorksheets", typeof(Worksheet[]), typeof(XamSpreadsheet), null, OnSelectedWorksheetsPropertyChanged);
			SelectionModeProperty = DependencyPropertyUtilities.Register("SelectionMode", typeof(SpreadsheetCellSelectionMode), typeof(XamSpreadsheet), SpreadsheetCellSelectionMode.Normal, OnSelectionModePropertyChanged);
			UndoManagerProperty = DependencyPropertyUtilities.Register("UndoManager", typeof(UndoManager), typeof(XamSpreadsheet), null, OnUndoManagerPropertyChanged);
			ValidationInputMessagePositionProperty = DependencyPropertyUtilities.Register("ValidationInputMessagePosition", typeof(Point?), typeof(XamSpreadsheet), null, OnValidationInputMessagePositionPropertyChanged);
			WorkbookProperty = DependencyPropertyUtilities.Register("Workbook", typeof(Workbook), typeof(XamSpreadsheet), null, OnWorkbookPropertyChanged);
			ZoomLevelProperty = DependencyPropertyUtilities.Register("ZoomLevel", typeof(int), typeof(XamSpreadsheet), 100, OnZoomLevelPropertyChanged);

			// Points the default style key at this type so the theme style for XamSpreadsheet is
			// applied.
			DefaultStyleKeyProperty.OverrideMetadata( typeof( XamSpreadsheet ), new FrameworkPropertyMetadata( typeof( XamSpreadsheet ) ) );
			// When the text formatting mode changes, the sheet manager releases its resources.
			// TextFormatter picks a different formatter by this mode, so resources built with the
			// old mode are dropped.
			TextOptions.TextFormattingModeProperty.OverrideMetadata( typeof( XamSpreadsheet ),
				new FrameworkPropertyMetadata(
					delegate( DependencyObject o, DependencyPropertyChangedEventArgs e ) {
						var sheetManager = ((XamSpreadsheet)o).Implementation.SheetManager;
						if ( sheetManager != null )
							sheetManager.ReleaseResources();
					}
				)
			);
			// An empty focus visual style means the control draws no default focus rectangle.
			FocusVisualStyleProperty.OverrideMetadata( typeof( XamSpreadsheet ), new FrameworkPropertyMetadata( SpreadsheetUtilities.CreateEmptyStyle() ) );

			// Must run after the static field initializers, which C# guarantees, because it fills
			// _routedCommandMap.
			RegisterCommandBindings();

			// register theme
			ThemeManager.RegisterControl( typeof( XamSpreadsheet ) );

            // A class handler on every Popup's preview mouse-up. For this control's context menus,
            // it marks the left or right mouse-up handled at the popup's class-handler stage. A
            // one-shot instance handler, registered with handledEventsToo, then clears Handled
            // again and removes itself.
            EventManager.RegisterClassHandler(typeof(System.Windows.Controls.Primitives.Popup), Mouse.PreviewMouseUpEvent, new MouseButtonEventHandler((o, args) =>
                {
                    // in WPF if a left or right mouse down occurs when the popup is up the popup is closed and the event is
                    // still routed to any controls underneath. if you right click on the spreadsheet, a context menu is 
                    // shown and then clicking outside it would close it but the mouse up would still reach the element 
                    // underneath. we need to consume the mouseup and detect if the popup was still open after the mouseup
                    if (args.ChangedButton == MouseButton.Right || args.ChangedButton == MouseButton.Left)
                    {
                        // The menu is looked for as the first child of the Panel that is the
                        // popup's child; other popup layouts are ignored.
                        System.Windows.Controls.Primitives.Popup p = (System.Windows.Controls.Primitives.Popup)o;
                        Panel realPopupElement = p.Child as Panel;
                        XamContextMenu contextMenu = realPopupElement != null && realPopupElement.Children.Count > 0 ? realPopupElement.Children[0] as XamContextMenu : null;

                        // Only context menus whose command target is a XamSpreadsheet are
                        // affected; other popups route normally.
                        if (contextMenu != null && Commanding.GetCommandTarget(contextMenu) is XamSpreadsheet)
                        {
                            // Acts only when the original source's logical parent is the popup
                            // itself; clicks on other elements are left alone.
                            if (!(args.OriginalSource is DependencyObject) || p != LogicalTreeHelper.GetParent(args.OriginalSource as DependencyObject))
                                return;

                            // Declared first so the lambda can remove itself after one run.
                            MouseButtonEventHandler afterPreviewMouseUp = null;

                            afterPreviewMouseUp = (obj, arg) =>
                            {
                                // Runs after the class handler has marked the event handled; it
                                // clears the flag and detaches itself, so each qualifying mouse-up
                                // adds and removes exactly one such handler.
                                arg.Handled = false;
                                ((System.Windows.Controls.Primitives.Popup)(obj)).RemoveHandler(Mouse.PreviewMouseUpEvent, afterPreviewMouseUp);
                            };

                            // The true argument makes this handler run even though Handled is
                            // already set.
                            p.AddHandler(Mouse.PreviewMouseUpEvent, afterPreviewMouseUp, true);

                            args.Handled = true;
                        }
                    }
                }));
		}

        /// <summary>
        /// Maps WPF routed commands to spreadsheet command types and registers class-level command
        /// and input bindings for each. The edit-command map is registered first, then the standard
        /// application, component, navigation and editing commands.
        /// </summary>
        private static void RegisterCommandBindings()
        {
            // Registers one routed command. It records the mapping, adds a class command binding
            // that executes and queries through the engine, and rebinds the command's gestures.
            System.Action<RoutedCommand, SpreadsheetCommandType> registerCommand = (cmd, id) =>
            {
                // The indexer overwrites, so if a routed command is registered twice, the last
                // command type wins in the map, while each call still adds its own class binding.
                _routedCommandMap[cmd] = id;

                // Execution passes the command parameter and the original source element to the
                // engine, then marks the routed event handled.
                CommandManager.RegisterClassCommandBinding(typeof(XamSpreadsheet), new CommandBinding(cmd, delegate(object o, ExecutedRoutedEventArgs e)
                {
                    ((XamSpreadsheet)o).Implementation.ExecuteCommand((Core.SpreadsheetCommandType)id, e.Parameter, e.OriginalSource as FrameworkElement);
                    e.Handled = true;
                }, delegate(object o, CanExecuteRoutedEventArgs e)
                {
                    // When a TextBox is the original source, the query is left untouched, so the
                    // TextBox's own handling of the command applies.
                    if (!(e.OriginalSource is TextBox))
                    {
                        // The true argument is passed through unchanged to the engine's
                        // CanExecuteCommand.
                        e.CanExecute = ((XamSpreadsheet)o).Implementation.CanExecuteCommand((Core.SpreadsheetCommandType)id, e.Parameter, true);

                        // A command the engine cannot run keeps routing, so an ancestor can still
                        // handle it.
                        if (!e.CanExecute)
                        {
                            e.ContinueRouting = true;
                        }
                        else
                        {
                            // A command the engine can run stops routing here.
                            e.Handled = true;
                        }
                    }
                }));

                // Each default gesture of the routed command is bound at class level to
                // ApplicationCommands.NotACommand. On this control, those keys therefore do not
                // invoke the routed command through its gesture.
                foreach (InputGesture gesture in cmd.InputGestures)
                {
                    // Input bindings are registered per gesture, so a command with three default
                    // gestures adds three bindings.
                    CommandManager.RegisterClassInputBinding(typeof(XamSpreadsheet), new InputBinding(ApplicationCommands.NotACommand, gesture));
                }
            };

            // The edit-command map comes from the cell edit manager; its keys are cast by numeric
            // value to SpreadsheetCommandType.
            foreach (var kvpair in WpfSpreadsheetCellEditManager.CreateEditCommandMap())
            {
                registerCommand(kvpair.Value, (SpreadsheetCommandType)kvpair.Key);
            }

            // Delete clears cell contents, and SelectAll selects all cells.
            registerCommand(ApplicationCommands.Delete, SpreadsheetCommandType.ClearContents);
            registerCommand(ApplicationCommands.SelectAll, SpreadsheetCommandType.SelectAllCells);

            // The extend-selection commands map to the shift-style select commands, one per
            // direction.
            registerCommand(ComponentCommands.ExtendSelectionDown, SpreadsheetCommandType.SelectCellBelow);
            registerCommand(ComponentCommands.ExtendSelectionLeft, SpreadsheetCommandType.SelectCellLeft);
            registerCommand(ComponentCommands.ExtendSelectionRight, SpreadsheetCommandType.SelectCellRight);
            registerCommand(ComponentCommands.ExtendSelectionUp, SpreadsheetCommandType.SelectCellAbove);

            // MoveFocusBack and MoveFocusForward move within the selection, unlike plain MoveLeft
            // and MoveRight.
            registerCommand(ComponentCommands.MoveFocusBack, SpreadsheetCommandType.CellInSelectionLeft);

            // Several routed commands share a spreadsheet command; for example MoveFocusDown and
            // MoveDown both map to CellBelow.
            registerCommand(ComponentCommands.MoveFocusDown, SpreadsheetCommandType.CellBelow);
            registerCommand(ComponentCommands.MoveFocusForward, SpreadsheetCommandType.CellInSelectionRight);
            registerCommand(ComponentCommands.MoveFocusPageDown, SpreadsheetCommandType.CellPageBelow);
            registerCommand(ComponentCommands.MoveFocusPageUp, SpreadsheetCommandType.CellPageAbove);
            registerCommand(ComponentCommands.MoveFocusUp, SpreadsheetCommandType.CellAbove);
            registerCommand(ComponentCommands.MoveDown, SpreadsheetCommandType.CellBelow);
            registerCommand(ComponentCommands.MoveLeft, SpreadsheetCommandType.CellLeft);
            registerCommand(ComponentCommands.MoveRight, SpreadsheetCommandType.CellRight);
            // MoveToEnd goes to the last used cell and MoveToHome to the first cell of the
            // worksheet.
            registerCommand(ComponentCommands.MoveToEnd, SpreadsheetCommandType.LastUsedCell);
            registerCommand(ComponentCommands.MoveToHome, SpreadsheetCommandType.FirstCellInWorksheet);
            registerCommand(ComponentCommands.MoveToPageDown, SpreadsheetCommandType.CellPageBelow);
            registerCommand(ComponentCommands.MoveToPageUp, SpreadsheetCommandType.CellPageAbove);
            registerCommand(ComponentCommands.MoveUp, SpreadsheetCommandType.CellAbove);

            // ScrollByLine maps to scrolling down.
            registerCommand(ComponentCommands.ScrollByLine, SpreadsheetCommandType.ScrollDown);
            registerCommand(ComponentCommands.ScrollPageDown, SpreadsheetCommandType.ScrollPageBelow);
            registerCommand(ComponentCommands.ScrollPageLeft, SpreadsheetCommandType.ScrollPageLeft);
            registerCommand(ComponentCommands.ScrollPageRight, SpreadsheetCommandType.ScrollPageRight);
            registerCommand(ComponentCommands.ScrollPageUp, SpreadsheetCommandType.ScrollPageAbove);

            // Select-to-end and select-to-home extend the selection to the last used and first
            // cells.
            registerCommand(ComponentCommands.SelectToEnd, SpreadsheetCommandType.SelectLastUsedCell);
            registerCommand(ComponentCommands.SelectToHome, SpreadsheetCommandType.SelectFirstCellInWorksheet);
            registerCommand(ComponentCommands.SelectToPageDown, SpreadsheetCommandType.SelectCellPageBelow);
            registerCommand(ComponentCommands.SelectToPageUp, SpreadsheetCommandType.SelectCellPageAbove);

            // The zoom commands are mapped to ZoomIn and ZoomOut.
            registerCommand(NavigationCommands.IncreaseZoom, SpreadsheetCommandType.ZoomIn);
            registerCommand(NavigationCommands.DecreaseZoom, SpreadsheetCommandType.ZoomOut);
            // Backspace starts editing the active cell with its value cleared.
            registerCommand(EditingCommands.Backspace, SpreadsheetCommandType.EnterEditModeAndClearValue);
            // Tab and Shift+Tab editing commands move within the selection, like MoveFocusForward
            // and MoveFocusBack.
            registerCommand(EditingCommands.TabBackward, SpreadsheetCommandType.CellInSelectionLeft);
            registerCommand(EditingCommands.TabForward, SpreadsheetCommandType.CellInSelectionRight);
        }

        /// <summary>
        /// Filled in RegisterCommandBindings and read by GetMappedCommand. As a static field
        /// initializer, it exists before the static constructor body runs, even though it appears
        /// later in the file.
        /// </summary>
        private static readonly Dictionary<RoutedCommand, SpreadsheetCommandType> _routedCommandMap =
            new Dictionary<RoutedCommand, SpreadsheetCommandType>();
		#endregion //Command Stuffs 

		#region ShouldEnterEditModeFromTextInputStart
        /// <summary>
        /// Returns true exactly when the process is a Windows Forms application.
        /// </summary>
        internal static bool ShouldEnterEditModeFromTextInputStart()
        {
            return SpreadsheetUtilities.IsWindowsFormsApp;
        } 
		#endregion //ShouldEnterEditModeFromTextInputStart

        #region TextFormatter

        /// <summary>
        /// Picks the text formatter by this control's TextFormattingMode: the display formatter for
        /// Display mode, and the ideal formatter otherwise.
        /// </summary>
        internal System.Windows.Media.TextFormatting.TextFormatter TextFormatter
        {
            get
            {
                if (TextOptions.GetTextFormattingMode(this) != TextFormattingMode.Display)
                {
                    return IGFormattedText.IdealTextFormatter;
                }

                return IGFormattedText.DisplayTextFormatter;
            }
        }

        #endregion // TextFormatter

		#region SpreadsheetContextMenuHelper Class

		/// <summary>
		/// Context-menu helper for this control. It tags each menu with its menu type in an
		/// attached property. It requires edit mode to end except for editor menus, builds the
		/// menu's data context or filter items before showing, and restores the old data context
		/// afterwards.
		/// </summary>
		internal class SpreadsheetContextMenuHelper : Infragistics.Controls.Primitives.ContextMenuHelper<XamSpreadsheet, SpreadsheetContextMenuProviderWrapper, SpreadsheetMenuType, object> {
            /// <summary>
            /// Attached property that records which kind of menu an XamContextMenu currently shows;
            /// it defaults to Cell.
            /// </summary>
            private static readonly DependencyProperty MenuTypeProperty = DependencyProperty.RegisterAttached("MenuType", typeof(SpreadsheetMenuType), typeof(SpreadsheetContextMenuHelper), new PropertyMetadata(SpreadsheetMenuType.Cell));

			/// <summary>
			/// The control this helper works for; used to end edit mode, read the selection and
			/// raise the opening event.
			/// </summary>
			private XamSpreadsheet _owner;

			internal SpreadsheetContextMenuHelper( XamSpreadsheet owner )
				: base( owner ) {
					this._owner = owner;
				}

			/// <summary>
			/// In-place and formula-bar editor menus may show during editing. Any other menu shows
			/// only if the engine can leave edit mode first.
			/// </summary>
			protected override bool CanDisplayContextMenu( SpreadsheetMenuType menuArea, object context ) {

				// Editor menus return true at once, before any edit-mode check is attempted.
				switch (menuArea ) {
                    case SpreadsheetMenuType.InPlaceEditor:
                    case SpreadsheetMenuType.FormulaBarEditor:
                        return true;
                }

                // disallow showing a context menu if the spreadsheet couldn't exit edit mode
                if (!this._owner.Implementation.TryExitEditMode(true))
                    return false;

				// Reached only after edit mode was left successfully.
				return true;
			}

            /// <summary>
			/// Cleans out the old cms before taking the new.
			/// </summary>
			protected override void CleanOldContextMenu( XamContextMenu oldMenu ) {
				// A menu that was given a SpreadsheetMenuDataContext gets its previous data
				// context back, and a cell editor target is told its menu is no longer shown. Any
				// other menu just has its local DataContext cleared.
				if ( oldMenu.DataContext is SpreadsheetMenuDataContext ) {
					var dataContext = oldMenu.DataContext as SpreadsheetMenuDataContext;
					// OldDataContext was captured when the data context was built in
					// InitializeContextMenuBeforeShow.
					oldMenu.DataContext = dataContext.OldDataContext;

					if ( dataContext.TargetElement is SpreadsheetCellEditorBase )
						( (SpreadsheetCellEditorBase)dataContext.TargetElement ).IsContextMenuShown = false;
				}
				else
					oldMenu.ClearValue( FrameworkElement.DataContextProperty );
			}
			/// <summary>
			/// Delegates to the control's keyboard-position logic: caret, active cell or element
			/// centre.
			/// </summary>
			protected override System.Windows.Point GetPositionForKeyboardContextMenu( System.Windows.FrameworkElement srcElement ) {
				return this._owner.GetKeyboardContextMenuPosition( srcElement );
			}

			/// <summary>
			/// Prepares a menu before it opens. It flags an editor target, tags the menu type, and
			/// then either fills the auto-filter items for the given cell or builds a data context
			/// with clear-filter and sort captions for the active cell.
			/// </summary>
			protected override void InitializeContextMenuBeforeShow( XamContextMenu menu, SpreadsheetMenuType menuArea, object context ) {
				// The flag set here is cleared again in CleanOldContextMenu.
				if ( menu.PlacementTarget is SpreadsheetCellEditorBase )
					( (SpreadsheetCellEditorBase)menu.PlacementTarget ).IsContextMenuShown = true;

				// The tag lets IsOpen and RaiseContextMenuOpening tell menu types apart later.
				SetMenuType( menu, menuArea );

				if ( menuArea== SpreadsheetMenuType.AutoFilter )
				{
					// For AutoFilter the context must be the engine cell passed by ShowFilterMenu;
					// any other context type makes this cast throw.
					var cell = (Core.SpreadsheetCell)context;
					// Filter menus keep their existing data context; only their items are
					// initialized from the cell.
					MenuProvider.InitializeFilterMenu(menu, cell);
				}
				else
				{
					// The menu type is cast by numeric value to the context-menu area enum, and
					// the previous DataContext is kept so it can be restored.
					var dataContext = new SpreadsheetMenuDataContext(_owner, (SpreadsheetContextMenuArea)menuArea, menu.PlacementTarget) { OldDataContext = menu.DataContext };
					if ( this._owner != null )
					{
						// Captions are computed from the engine's active cell, not from the click
						// position.
						var selectedCell = _owner.Implementation.ActiveCell;
						// The clear-filter and sort captions depend on the engine and the active
						// cell.
						dataContext.ClearFilterCaption = SpreadsheetUtilities.GetClearFilterMenuItemCaption(_owner.Implementation, selectedCell);
						dataContext.SortAscendingCaption = SpreadsheetUtilities.GetSortMenuItemCaption(true, _owner.Implementation, selectedCell);
						dataContext.SortDescendingCaption = SpreadsheetUtilities.GetSortMenuItemCaption(false, _owner.Implementation, selectedCell);
					}
					// The data context is set before the provider builds the menu, so the provider
					// can rely on it.
					menu.DataContext = dataContext;
					MenuProvider.InitializeMenu( menu );
				}
			}

			/// <summary>
			/// Makes spreadsheet command sources re-query their CanExecute state, as
			/// ISpreadsheetView.NotifyCanExecuteChanged does.
			/// </summary>
			protected override void NotifyCanExecuteChanged() {
                CommandSourceManager.NotifyCanExecuteChanged(typeof(SpreadsheetCommand));
			}

			/// <summary>
			/// Raises the ContextMenuOpening event of the owning spreadsheet instance.
			/// </summary>
			protected override void RaiseContextMenuOpening( XamContextMenu menu ) {
				// AutoFilter menus get no SpreadsheetMenuDataContext in
				// InitializeContextMenuBeforeShow, and the opening event's arguments need one, so
				// no event is raised for them.
				if (GetMenuType(menu) == SpreadsheetMenuType.AutoFilter)
					return;
                // Casts the menu's DataContext to the data context built before show and raises
                // the control's internal opening event.
                _owner.RaiseContextMenuOpening(new SpreadsheetContextMenuOpeningEventArgs(menu, ((SpreadsheetMenuDataContext)menu.DataContext)));
			}

			/// <summary>
			/// Opens the cell menu for a right-click or keyboard request whose source is inside a
			/// XamSpreadsheet. The menu area comes from the active selection and the position from
			/// the callback. It returns false when the source is not inside a spreadsheet or there
			/// is no selection.
			/// </summary>
			protected override bool ShowContextMenuForSource( DependencyObject originalSource, Func<FrameworkElement, Point> getPositionCallback, bool checkOnly ) {
				// We need to determine if there is a spreadsheet in the visual or logical ancestor so we have to check the
				// logical parent of content elements.
				DependencyObject visualOrLogicalAncestor = originalSource;
				// Walks up logical parents while the element is a ContentElement, such as text
				// inside a run, until it reaches a visual element or null.
				for (; visualOrLogicalAncestor is ContentElement; visualOrLogicalAncestor = LogicalTreeHelper.GetParent(visualOrLogicalAncestor))   { }

				// A cell editor is replaced by the spreadsheet it belongs to, so editor clicks
				// count as clicks on the control.
				if (visualOrLogicalAncestor is SpreadsheetCellEditorBase)
					visualOrLogicalAncestor = ((SpreadsheetCellEditorBase)visualOrLogicalAncestor).Spreadsheet;

				// Sources outside a spreadsheet fall through to return false.
				if (visualOrLogicalAncestor is XamSpreadsheet)
				{
					// The selection is read from this helper's owner, not from the spreadsheet
					// found above.
					SpreadsheetSelection selection = _owner.ActiveSelection;
					if ( selection != null ) {
						// The engine decides which cell menu area applies to the current
						// selection.
						var menuType = (SpreadsheetContextMenuArea)selection.Implementation.GetCellContextMenuArea();
						var spreadsheet = visualOrLogicalAncestor as XamSpreadsheet;
						// The callback returns the position relative to the spreadsheet found.
						Point pos = getPositionCallback( spreadsheet );
						// The area is cast by numeric value to the menu type; with checkOnly set,
						// the helper only checks whether a menu could be shown.
						return ShowContextMenu((SpreadsheetMenuType)menuType, checkOnly, PlacementMode.RelativePoint, spreadsheet, new Rect(pos.X, pos.Y, 0, 0), null);
					}
				}

				return false;
			}

			#region Internal Methods

			/// <summary>
			/// True when a menu is showing and its type tag equals the requested type.
			/// </summary>
			internal bool IsOpen(SpreadsheetMenuType type) {
				// CurrentMenu is null when no menu from this helper is open.
				var currentMenu = this.CurrentMenu;
				return currentMenu != null && type == GetMenuType(currentMenu);
			}

			#endregion // Internal Methods

			#region Private Methods

			/// <summary>
			/// Reads the type tag set by SetMenuType, or Cell for a menu that was never tagged.
			/// </summary>
			private static SpreadsheetMenuType GetMenuType(DependencyObject obj) {
				return (SpreadsheetMenuType)obj.GetValue(XamSpreadsheet.SpreadsheetContextMenuHelper.MenuTypeProperty);
			}

			/// <summary>
			/// Tags a menu with the type it is about to show; called from
			/// InitializeContextMenuBeforeShow.
			/// </summary>
			private static void SetMenuType(DependencyObject obj, SpreadsheetMenuType value) {
				obj.SetValue(XamSpreadsheet.SpreadsheetContextMenuHelper.MenuTypeProperty, value);
			}

			#endregion // Private Methods
		}

		#endregion //SpreadsheetContextMenuHelper Class
	}
}
