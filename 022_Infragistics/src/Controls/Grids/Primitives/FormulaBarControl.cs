/*
 * Hosts the formula bar for a XamSpreadsheet. The template must supply a name box and a text
 * editor, and may supply a splitter between them. Initialize connects the control to a
 * spreadsheet. After that, the name box width is pulled from the spreadsheet implementation by
 * InitializeNameBoxWidth and pushed back by the NameBoxWidth change callback. The spreadsheet's
 * CellEditMode is bound one way into a private property whose callback keeps the read-only
 * IsInEditMode in step. OnApplyTemplate hands each template part a reference to this control, and
 * double-clicking the splitter asks the spreadsheet to reset the name box width.
 */
using System;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Data;
using System.Windows.Input;
using Infragistics.AutomationPeers;
using Infragistics.Controls.Grids.Core;
using Infragistics.Windows.Helpers;

namespace Infragistics.Controls.Grids.Primitives
{
    /// <summary>
    /// Represents the formula bar UI that gets shown in the <see cref="XamSpreadsheet"/> control.
    /// </summary>
    [TemplatePart(Name = PartFormulaBarNameBox, Type = typeof(FormulaBarNameBox))]
    [TemplatePart(Name = PartFormulaBarTextEditor, Type = typeof(FormulaBarTextEditor))]
    [TemplatePart(Name = PartFormulaBarNameBoxSplitter, Type = typeof(GridSplitter))]
    public class FormulaBarControl : Control
    {
        /// <summary>
        /// These are the names OnApplyTemplate looks up, so a custom template must use them
        /// exactly; the name box and text editor are required and the splitter is optional.
        /// </summary>
        private const string PartFormulaBarNameBox = "FormulaBarNameBox";
        private const string PartFormulaBarTextEditor = "FormulaBarTextEditor";
        private const string PartFormulaBarNameBoxSplitter = "FormulaBarNameBoxSplitter";

        /// <summary>
        /// The parts of the current template are kept so that the next OnApplyTemplate can detach
        /// them before it fetches new ones.
        /// </summary>
        private FormulaBarNameBox _formulaBarNameBox;
        private FormulaBarTextEditor _formulaBarTextEditor;
        private GridSplitter _nameBoxSplitter;

        /// <summary>
        /// Only Initialize sets this field, and null means the bar is not attached to a
        /// spreadsheet. The width callback, InitializeNameBoxWidth and the splitter handler each
        /// check it before touching the spreadsheet.
        /// </summary>
        private XamSpreadsheet _spreadsheetControl;


        #region Dependency Properties

        internal static readonly DependencyProperty IsFormulaEditorExpandedProperty;

        /// <summary>
        /// Only this class can set IsInEditMode, through this key; IsInEditModeProperty exposes the
        /// same property read-only to everyone else.
        /// </summary>
        private static readonly DependencyPropertyKey IsInEditModePropertyKey;

        /// <summary>
        /// Identifies the <see cref="IsInEditMode"/> dependency property.
        /// </summary>
        public static readonly DependencyProperty IsInEditModeProperty;


        /// <summary>
        /// Identifies the <see cref="NameBoxWidth"/> dependency property.
        /// </summary>
        public static readonly DependencyProperty NameBoxWidthProperty;

        /// <summary>
        /// This private property is the target of the one-way binding created in Initialize, and
        /// its change callback derives IsInEditMode from it.
        /// </summary>
        private static readonly DependencyProperty CellEditModeProperty;

        #endregion //Dependency Properties

        #region Constructors

        static FormulaBarControl()
        {
            IsFormulaEditorExpandedProperty = DependencyPropertyUtilities.Register("IsFormulaEditorExpanded",
                typeof(bool), typeof(FormulaBarControl),
                KnownBoxes.FalseBox, null);

            IsInEditModePropertyKey = DependencyPropertyUtilities.RegisterReadOnly("IsInEditMode", typeof(bool), typeof(FormulaBarControl), KnownBoxes.FalseBox, null);
            IsInEditModeProperty = IsInEditModePropertyKey.DependencyProperty;

            // The width is stored as a GridLength with a 125-pixel default. The callback forwards
            // only absolute lengths, and only once a spreadsheet is connected. For example,
            // setting NameBoxWidth = 200 stores GridLength(200), which is absolute, so
            // Implementation.NameBoxWidth becomes 200. An Auto or star length leaves the
            // implementation unchanged.
            NameBoxWidthProperty = DependencyProperty.Register("NameBoxWidth", typeof(GridLength), typeof(FormulaBarControl),
                new FrameworkPropertyMetadata(new GridLength(125D), delegate(DependencyObject o, DependencyPropertyChangedEventArgs e)
                    {
                        FormulaBarControl fbc = (FormulaBarControl)o;
                        GridLength newLength = (GridLength)e.NewValue;

                        if (fbc._spreadsheetControl != null && newLength.IsAbsolute)
                            fbc._spreadsheetControl.Implementation.NameBoxWidth = newLength.Value;
                    }));

            CellEditModeProperty = DependencyPropertyUtilities.Register("CellEditMode",
                typeof(SpreadsheetCellEditMode), typeof(FormulaBarControl),
                SpreadsheetCellEditMode.NotInEditMode, OnCellEditModeChanged);

            // Points the control at its default theme style, which is where the template with the
            // parts named above comes from.
            DefaultStyleKeyProperty.OverrideMetadata(typeof(FormulaBarControl), new FrameworkPropertyMetadata(typeof(FormulaBarControl)));
        }

        /// <summary>
        /// Initializes a new instance of the <see cref="FormulaBarControl"/> class.
        /// </summary>
        public FormulaBarControl()
        {
        }

        #endregion //Constructors

        #region Base class overrides

        #region OnApplyTemplate

        /// <summary>
        /// Draws the control using the associated style.
        /// </summary>
        public override void OnApplyTemplate()
        {
            // Before the new parts are looked up, the parts from the previous template are handed
            // null through Initialize.
            if (_formulaBarNameBox != null)
                _formulaBarNameBox.Initialize(null);

            if (_formulaBarTextEditor != null)
                _formulaBarTextEditor.Initialize(null);

            base.OnApplyTemplate();

            _formulaBarNameBox = this.GetTemplateChild(PartFormulaBarNameBox) as FormulaBarNameBox;
            // A missing name box or text editor throws an InvalidOperationException. Its resource
            // message names the part, its expected type and this control.
            if (_formulaBarNameBox == null)
                throw new InvalidOperationException(SpreadsheetUtilities.GetResourceString(null, "LE_MissingTemplatePart", new object[] { PartFormulaBarNameBox, typeof(FormulaBarNameBox).Name, typeof(FormulaBarControl).Name }));

            _formulaBarNameBox.Initialize(this);

            _formulaBarTextEditor = this.GetTemplateChild(PartFormulaBarTextEditor) as FormulaBarTextEditor;
            if (_formulaBarTextEditor == null)
                throw new InvalidOperationException(SpreadsheetUtilities.GetResourceString(null, "LE_MissingTemplatePart", new object[] { PartFormulaBarTextEditor, typeof(FormulaBarTextEditor).Name, typeof(FormulaBarControl).Name }));

            _formulaBarTextEditor.Initialize(this);

            // The handler is removed from the old splitter before the new one is fetched. This way
            // a re-templated control does not keep the old splitter subscribed, and does not
            // subscribe twice if the same splitter comes back.
            if (_nameBoxSplitter != null)
                _nameBoxSplitter.MouseDoubleClick -= this.OnNameBoxSplitterDoubleClick;

            _nameBoxSplitter = this.GetTemplateChild(PartFormulaBarNameBoxSplitter) as GridSplitter;
            if (_nameBoxSplitter != null)
                _nameBoxSplitter.MouseDoubleClick += this.OnNameBoxSplitterDoubleClick;
        }

        #endregion //OnApplyTemplate

        #region OnCreateAutomationPeer

        /// <summary>
        /// Returns class-specific <see cref="System.Windows.Automation.Peers.AutomationPeer"/> implementations to the automation infrastructure.
        /// </summary>
        /// <returns>An instance of <see cref="FormulaBarControlAutomationPeer"/>.</returns>
        protected override System.Windows.Automation.Peers.AutomationPeer OnCreateAutomationPeer()
        {
            return new FormulaBarControlAutomationPeer(this);
        }

        #endregion //OnCreateAutomationPeer

        #endregion //Base class overrides

        #region Properties

        #region Public Properties

        #region Public

        #region IsFormulaEditorExpanded

        /// <summary>
        /// Gets or sets a value determining if the Formula Bar is expanded or not.
        /// </summary>
        public bool IsFormulaEditorExpanded
        {
            get { return (bool)this.GetValue(FormulaBarControl.IsFormulaEditorExpandedProperty); }
            set { this.SetValue(FormulaBarControl.IsFormulaEditorExpandedProperty, value); }
        }

        #endregion // IsFormulaEditorExpanded

        #region IsInEditMode

        /// <summary>
        /// Gets a value indicating if cell edit mode is active.
        /// </summary>
        public bool IsInEditMode
        {
            get { return ((bool)this.GetValue(FormulaBarControl.IsInEditModeProperty)); }
            private set { this.SetValue(IsInEditModePropertyKey, value); }
        }

        #endregion //IsInEditMode

        #region NameBoxWidth

        /// <summary>
        /// Gets or sets the width of the name box portion of the formula bar.
        /// </summary>
        public double NameBoxWidth
        {
            // The getter returns GridLength.Value, which is a pixel width only while the stored
            // length is absolute. The setter always stores an absolute length, and the change
            // callback then forwards it to the spreadsheet.
            get { return ((GridLength)this.GetValue(FormulaBarControl.NameBoxWidthProperty)).Value; }
            set { this.SetValue(FormulaBarControl.NameBoxWidthProperty, new GridLength(value)); }
        }

        #endregion //NameBoxWidth

        #region SpreadsheetControl

        /// <summary>
        /// Gets the <see cref="XamSpreadsheet"/> control to which this instance is associated.
        /// </summary>
        public XamSpreadsheet SpreadsheetControl
        {
            get { return _spreadsheetControl; }
        }

        #endregion //SpreadsheetControl

        #endregion //Public

        #endregion //Public Properties

        #region Private/Internal Properties

        private SpreadsheetCellEditMode CellEditMode
        {
            get { return (SpreadsheetCellEditMode)this.GetValue(FormulaBarControl.CellEditModeProperty); }
            set { this.SetValue(FormulaBarControl.CellEditModeProperty, value); }
        }

        private bool IsConnected
        {
            get { return _spreadsheetControl != null; }
        }

        internal FormulaBarNameBox NameBox
        {
            get { return _formulaBarNameBox; }
        }

        #endregion //Private/Internal Properties

        #endregion //Properties

        #region Methods

        #region Internal

        #region Initialize

        /// <summary>
        /// Connects the bar to a spreadsheet, or disconnects it when given null. The field is
        /// assigned first because InitializeNameBoxWidth and the NameBoxWidth callback both read
        /// it.
        /// </summary>
        internal void Initialize(XamSpreadsheet spreadsheetControl)
        {
            _spreadsheetControl = spreadsheetControl;

            if (spreadsheetControl == null)
            {
                // Disconnecting clears every binding on this control, not only the CellEditMode
                // one, so CellEditMode no longer follows the spreadsheet.
                BindingOperations.ClearAllBindings(this);
                return;
            }

            // The width is copied from the spreadsheet before the edit mode binding is added.
            this.InitializeNameBoxWidth();

            // The binding is one way: the spreadsheet drives the edit mode and the bar never
            // writes it back.
            this.SetBinding(CellEditModeProperty, new Binding { Source = this.SpreadsheetControl, Mode = BindingMode.OneWay, Path = new PropertyPath("CellEditMode") });
        }

        #endregion //Initialize

        #region InitializeNameBoxWidth

        /// <summary>
        /// SetCurrentValue copies the implementation's width in as an absolute GridLength without
        /// replacing the property's value source. When the value actually changes, the change
        /// callback writes that same width back to the implementation.
        /// </summary>
        internal void InitializeNameBoxWidth()
        {
            if (_spreadsheetControl != null)
                this.SetCurrentValue(FormulaBarControl.NameBoxWidthProperty, new GridLength(_spreadsheetControl.Implementation.NameBoxWidth));
        }

        #endregion //InitializeNameBoxWidth

        #endregion //Internal

        #region Private

        private static void OnCellEditModeChanged(DependencyObject d, DependencyPropertyChangedEventArgs e)
        {
            FormulaBarControl formulaBar = (FormulaBarControl)d;
            // Every mode other than NotInEditMode counts as editing, so IsInEditMode is a plain
            // true/false view of the bound CellEditMode.
            bool isInEditMode = (SpreadsheetCellEditMode)e.NewValue != SpreadsheetCellEditMode.NotInEditMode;

            formulaBar.IsInEditMode = isInEditMode;
        }

        #region OnNameBoxSplitterDoubleClick

        private void OnNameBoxSplitterDoubleClick(object sender, MouseButtonEventArgs e)
        {
            if (_spreadsheetControl != null)
            {
                // Runs the ResetNameBoxWidth command with the splitter as the source element. The
                // double-click is marked handled only when ExecuteCommand returns true.
                e.Handled = _spreadsheetControl.Implementation.ExecuteCommand(Core.SpreadsheetCommandType.ResetNameBoxWidth, null, sender as FrameworkElement);
            }
        }

        #endregion //OnNameBoxSplitterDoubleClick

        #endregion //Private

        #endregion //Methods
    }
}
