namespace Infragistics.Controls.Grids.Primitives
{
    /// <summary>
    /// An element for a tab in the TabItemArea.
    /// </summary>
    [System.Windows.TemplateVisualState(GroupName = "SelectionStates", Name = "Selected")]
    [System.Windows.TemplateVisualState(GroupName = "SelectionStates", Name = "Unselected")]
    [System.Windows.TemplateVisualState(GroupName = "ActiveStates", Name = "Active")]
    [System.Windows.TemplateVisualState(GroupName = "ActiveStates", Name = "Inactive")]
    [System.Windows.TemplateVisualState(GroupName = "CommonStates", Name = "Normal")]
    [System.Windows.TemplateVisualState(GroupName = "CommonStates", Name = "MouseOver")]
    [System.Windows.TemplatePart(Name = PartTextBox, Type = typeof(System.Windows.Controls.TextBox))]
    public class SpreadsheetTabItem : System.Windows.Controls.Control
    {
        #region Constructor

        /// <summary>
        /// Initializes a new instance of the SpreadsheetTabItem class.
        /// </summary>
        public SpreadsheetTabItem()
        {
            // The listener is handed to ManageListenerHelper for both the tab info and the
            // resource provider, so one callback serves both sources and tells them apart by
            // sender type.
            _listener = new Infragistics.PropertyChangeListener<SpreadsheetTabItem>(this, OnPrivateSubObjectPropertyChanged, false);
            // MouseHelper filters left button downs; OnMouseLeftButtonDown only forwards a press
            // to the layout manager when this helper accepts it.
            _mouseHelper = new MouseHelper(this);
        }

        static SpreadsheetTabItem()
        {
            System.Windows.FrameworkElement.DefaultStyleKeyProperty.OverrideMetadata(typeof(SpreadsheetTabItem), new System.Windows.FrameworkPropertyMetadata(typeof(SpreadsheetTabItem)));
            // An empty focus visual style keeps the default dashed focus rectangle from being
            // drawn around the tab.
            System.Windows.FrameworkElement.FocusVisualStyleProperty.OverrideMetadata(typeof(SpreadsheetTabItem), new System.Windows.FrameworkPropertyMetadata(Core.SpreadsheetUtilities.CreateEmptyStyle()));
        }
        #endregion //Constructor

        #region Base class overrides

        #region OnApplyTemplate

        /// <summary>
        /// Called when the object’s visual tree has been generated.
        /// </summary>
        public override void OnApplyTemplate() 
        {
            base.OnApplyTemplate();
            // The previous template's TextBox must be unhooked before the field is replaced, or
            // its handlers would keep firing for a part no longer shown.
            System.Windows.Controls.TextBox oldTextBox = _textBox;

            if (null != oldTextBox)
            {
                oldTextBox.LostFocus -= new System.Windows.RoutedEventHandler(this.OnTextBoxLostFocus);
                oldTextBox.PreviewLostKeyboardFocus -= new System.Windows.Input.KeyboardFocusChangedEventHandler(this.OnTextBoxPreviewLostFocus);
            }

            XamSpreadsheet spreadsheet = this.Spreadsheet;
            // A template change while this tab is being renamed would discard the TextBox being
            // typed in, so the rename is ended first.
            if (null != spreadsheet
                && spreadsheet.Implementation.TabInEdit == this.Tab)
            {
                spreadsheet.Implementation.EndTabRenaming(true, true, false);
            }

            // The TextBox part is optional; when the template has none, renaming has no editor and
            // no handlers are attached.
            _textBox = this.GetTemplateChild(PartTextBox) as System.Windows.Controls.TextBox;

            System.Windows.Controls.TextBox textBox = _textBox;
            if (null != textBox)
            {
                textBox.LostFocus += new System.Windows.RoutedEventHandler(this.OnTextBoxLostFocus);
                textBox.PreviewLostKeyboardFocus += new System.Windows.Input.KeyboardFocusChangedEventHandler(this.OnTextBoxPreviewLostFocus);

                // disable this textbox element's context menu; otherwise when we open 
                // the sheet tab context menu it will close the open context menu on this
                // element. It also stops the context menu from flickering with the default
                // context menu for this element.
                textBox.ContextMenu = null;
            }

            //manage visual states

            this.EnsureVisualStates(false);
        }
        #endregion //OnApplyTemplate

        #region OnCreateAutomationPeer

        /// <summary>
        /// Creates  an object that implements the <see cref="System.Windows.Automation.Peers.AutomationPeer"/> for <see cref="Infragistics.Controls.Grids.Primitives.SpreadsheetTabItem"/>.
        /// </summary>
        /// <returns><see cref="Infragistics.Controls.Grids.Primitives.SpreadsheetTabItem"/> corresponding <see cref="System.Windows.Automation.Peers.AutomationPeer"/>.</returns>
        protected override System.Windows.Automation.Peers.AutomationPeer OnCreateAutomationPeer()
        {
            return new Infragistics.AutomationPeers.SpreadsheetTabItemAutomationPeer(this);
        }
        #endregion //OnCreateAutomationPeer

        #region OnKeyDown
        /// <summary>
        /// Invoked when an unhandled System.Windows.Input.Keyboard.KeyDown attached event reaches an element in its route that is derived from this class.
        /// </summary>
        /// <param name="e">The event data for the event.</param>
        protected override void OnKeyDown(System.Windows.Input.KeyEventArgs e)
        {
            // Keys not handled by the tab are passed on to the spreadsheet so grid shortcuts still
            // work while a tab has focus.
            base.OnKeyDown(e);

            XamSpreadsheet spreadsheet = this.Spreadsheet;
            if (null != spreadsheet)
                spreadsheet.ProcessKeyDown(e);
        }
        #endregion //OnKeyDown

        #region OnLostMouseCapture

        /// <summary>
        /// Invoked when an unhandled <see cref="M:System.Windows.Input.Mouse.LostMouseCapture"/> attached event reaches an element in its route that is derived from this class. 
        /// </summary>
        /// <param name="e">The <see cref="T:System.Windows.Input.MouseEventArgs"/> that contains the event data. This event data reports details about the mouse button that was pressed and the handled state.</param>
        protected override void OnLostMouseCapture(System.Windows.Input.MouseEventArgs e)
        {
            base.OnLostMouseCapture(e);

            // Mouse handling lives in the panel's layout manager; a tab outside a
            // SpreadsheetTabItemPanel ignores the mouse.
            SpreadsheetTabItemPanel tabItemPanel = PresentationUtilities.GetVisualAncestor<SpreadsheetTabItemPanel>(this, null, null);
            if (null != tabItemPanel)
                tabItemPanel.LayoutManager.OnLostMouseCaptureForTab();
        }
        #endregion //OnLostMouseCapture

        #region OnMouseDown

        /// <summary>
        /// Handles a mouse down event.
        /// </summary>
        /// <param name="e">Input idata for the event.</param>
        protected override void OnMouseDown(System.Windows.Input.MouseButtonEventArgs e)
        {
            SpreadsheetTabItemPanel tabItemPanel = PresentationUtilities.GetVisualAncestor<SpreadsheetTabItemPanel>(this, null, null);
            if (null != tabItemPanel
                && tabItemPanel.LayoutManager.OnMouseDownTab(new Infragistics.Controls.Core.MouseProxy(this, e), this))
            {
                e.Handled = true;
            }

            // The base call comes after the layout manager so the manager sees the press before
            // class handling of the base control.
            base.OnMouseDown(e);
        }
        #endregion //OnMouseDown        
        
        #region OnMouseEnter

        /// <summary>
        /// Invoked when an unhandled <see cref="M:System.Windows.UIElement.MouseEnter"/> attached event is raised on this element. Implement this method to add class handling for this event.
        /// </summary>
        /// <param name="e">The <see cref="T:System.Windows.Input.MouseEventArgs"/> that contains the event data. This event data reports details about the mouse button that was pressed and the handled state.</param>
        protected override void OnMouseEnter(System.Windows.Input.MouseEventArgs e)
        {
            base.OnMouseEnter(e);

            // Mouse over is one of three state groups; EnsureVisualStates reapplies all of them so
            // the other groups stay consistent.
            this.EnsureVisualStates(true);
        }
        #endregion //OnMouseEnter

        #region OnMouseLeave

        /// <summary>
        /// Called before the MouseLeave event occurs.
        /// </summary>
        /// <param name="e">A <see cref="System.Windows.Input.MouseEventArgs"/> containing event data.</param>
        protected override void OnMouseLeave(System.Windows.Input.MouseEventArgs e)
        {
            base.OnMouseLeave(e);

            this.EnsureVisualStates(true);
        }
        #endregion //OnMouseLeave

        #region OnMouseLeftButtonDown
        /// <summary>
        /// Raises the <see cref="M:System.Windows.UIElement.PreviewMouseLeftButtonDown"/> routed event.
        /// </summary>
        /// <param name="e">Information about the event.</param>
        protected override void OnMouseLeftButtonDown(System.Windows.Input.MouseButtonEventArgs e)
        {
            // Only presses accepted by the mouse helper reach the layout manager from this
            // override; other button downs arrive through OnMouseDown.
            if (_mouseHelper.OnMouseLeftButtonDown(e, true))
            {
                SpreadsheetTabItemPanel tabItemPanel = PresentationUtilities.GetVisualAncestor<SpreadsheetTabItemPanel>(this, null, null);
                if (null != tabItemPanel
                    && tabItemPanel.LayoutManager.OnMouseDownTab(new Infragistics.Controls.Core.MouseProxy(this, e), this))
                {
                    e.Handled = true;
                }
            }

            base.OnMouseLeftButtonDown(e);
        }
        #endregion //OnMouseLeftButtonDown

        #region OnMouseLeftButtonUp

        /// <summary>
        /// Handles a mouse left button up event.
        /// </summary>
        /// <param name="e">Input idata for the event.</param>
        protected override void OnMouseLeftButtonUp(System.Windows.Input.MouseButtonEventArgs e)
        {
            SpreadsheetTabItemPanel tabItemPanel = PresentationUtilities.GetVisualAncestor<SpreadsheetTabItemPanel>(this, null, null);
            if (null != tabItemPanel)
                tabItemPanel.LayoutManager.OnMouseUpTab(new Infragistics.Controls.Core.MouseProxy(this, e), this);

            base.OnMouseLeftButtonUp(e);
        }
        #endregion //OnMouseLeftButtonUp

        #region OnMouseMove

        /// <summary>
        /// Invoked when an unhandled <see cref="M:System.Windows.UIElement.MouseMove"/> attached event reaches an element in its route that is derived from this class. Implement this method to add class handling for this event.
        /// </summary>
        /// <param name="e">The <see cref="T:System.Windows.Input.MouseEventArgs"/> that contains the event data. This event data reports details about the mouse button that was pressed and the handled state.</param>
        protected override void OnMouseMove(System.Windows.Input.MouseEventArgs e)
        {
            base.OnMouseMove(e);

            SpreadsheetTabItemPanel tabItemPanel = PresentationUtilities.GetVisualAncestor<SpreadsheetTabItemPanel>(this, null, null);
            if (null != tabItemPanel
                && tabItemPanel.LayoutManager.OnMouseMoveTab(new Infragistics.Controls.Core.MouseProxy(this, e), this))
            {
                e.Handled = true;
            }
        }
        #endregion //OnMouseMove        
        #endregion //Base class overrides

        #region Properties

        #region CustomColor

        /// <summary>
        /// Read-only key: the value is set only from DirtyTabBrush, based on the worksheet's tab
        /// colour.
        /// </summary>
        private static readonly System.Windows.DependencyPropertyKey CustomColorPropertyKey =
            Infragistics.DependencyPropertyUtilities.RegisterReadOnly("CustomColor", typeof(System.Windows.Media.Color?), typeof(SpreadsheetTabItem), null,
            OnCustomColorChanged);

        /// <summary>
        /// Identifies the <see cref="CustomColor"/> dependency property.
        /// </summary>
        public static readonly System.Windows.DependencyProperty CustomColorProperty = CustomColorPropertyKey.DependencyProperty;

        static void OnCustomColorChanged(System.Windows.DependencyObject d, System.Windows.DependencyPropertyChangedEventArgs e)
        {
            SpreadsheetTabItem item = (SpreadsheetTabItem)d;
        }

        /// <summary>
        /// Gets the custom color of the tab.  This property is read-only.
        /// </summary>
        /// <remarks>
        /// <p class="body">When the background of the tab is set to a custom color via the <see cref="Infragistics.Documents.Excel.DisplayOptions.TabColorInfo"/>, 
        /// this property returns that color. When a custom tab color has not been specified, the property value is <b>NULL</b>.</p>
        /// </remarks>
        /// <seealso cref="CustomColorProperty"/>
        [System.ComponentModel.Browsable(false)]
        public System.Windows.Media.Color? CustomColor
        {
            get
            {
                return (System.Windows.Media.Color?)this.GetValue(SpreadsheetTabItem.CustomColorProperty);
            }
            private set
            {
                this.SetValue(SpreadsheetTabItem.CustomColorPropertyKey, value);
            }
        }
        #endregion //CustomColor

        #region HasCustomColor

        private static readonly System.Windows.DependencyPropertyKey HasCustomColorPropertyKey =
            Infragistics.DependencyPropertyUtilities.RegisterReadOnly("HasCustomColor", typeof(bool), typeof(SpreadsheetTabItem), Infragistics.KnownBoxes.FalseBox,
            OnHasCustomColorChanged);

        /// <summary>
        /// Identifies the <see cref="HasCustomColor"/> dependency property.
        /// </summary>
        public static readonly System.Windows.DependencyProperty HasCustomColorProperty = HasCustomColorPropertyKey.DependencyProperty;
       
        static void OnHasCustomColorChanged(System.Windows.DependencyObject d, System.Windows.DependencyPropertyChangedEventArgs e)
        {
            SpreadsheetTabItem item = (SpreadsheetTabItem)d;
        }

        /// <summary>
        /// Gets a value indicating whether the tab has a custom color specified.  This property is read-only.
        /// </summary>
        /// <remarks>
        /// <p class="body">When the background of the tab is set to a custom color via the <see cref="Infragistics.Documents.Excel.DisplayOptions.TabColorInfo"/>, 
        /// this property returns <b>true</b>.</p>
        /// </remarks>
        /// <seealso cref="HasCustomColorProperty"/>
        [System.ComponentModel.Browsable(false)]
        public bool HasCustomColor
        {
            get
            {
                return (bool)this.GetValue(SpreadsheetTabItem.HasCustomColorProperty);
            }
            private set
            {
                this.SetValue(SpreadsheetTabItem.HasCustomColorPropertyKey, value);
            }
        }
        #endregion //HasCustomColor

        #region IsActive

        private static readonly System.Windows.DependencyPropertyKey IsActivePropertyKey =
            Infragistics.DependencyPropertyUtilities.RegisterReadOnly("IsActive", typeof(bool), typeof(SpreadsheetTabItem), false,
            OnIsActiveChanged);

        /// <summary>
        /// Identifies the <see cref="IsActive"/> dependency property.
        /// </summary>
        public static readonly System.Windows.DependencyProperty IsActiveProperty = IsActivePropertyKey.DependencyProperty;
       
        static void OnIsActiveChanged(System.Windows.DependencyObject d, System.Windows.DependencyPropertyChangedEventArgs e)
        {
            SpreadsheetTabItem item = (SpreadsheetTabItem)d;
            // Visual states read _tab.IsActive rather than this property, so the tab info must
            // already hold the new value when this runs.
            item.EnsureVisualStates(true);
        }

        /// <summary>
        /// Gets a value indicating whether this tab is the active tab.  This property is read-only.
        /// </summary>
        /// <seealso cref="IsActiveProperty"/>
        [System.ComponentModel.Browsable(false)]
        public bool IsActive
        {
            get
            {
                return (bool)this.GetValue(SpreadsheetTabItem.IsActiveProperty);
            }
            private set
            {
                this.SetValue(SpreadsheetTabItem.IsActivePropertyKey, value);
            }
        }
        #endregion //IsActive

        #region IsEditing

        private static readonly System.Windows.DependencyPropertyKey IsEditingPropertyKey =
            Infragistics.DependencyPropertyUtilities.RegisterReadOnly("IsEditing", typeof(bool), typeof(SpreadsheetTabItem), Infragistics.KnownBoxes.FalseBox,
            null);

        /// <summary>
        /// Identifies the <see cref="IsEditing"/> dependency property.
        /// </summary>
        public static readonly System.Windows.DependencyProperty IsEditingProperty = IsEditingPropertyKey.DependencyProperty;

        /// <summary>
        /// Gets a value indicating whether this tab is currently in rename for editing. This property is read-only.
        /// </summary>
        /// <seealso cref="IsEditingProperty"/>
        [System.ComponentModel.Browsable(false)]
        public bool IsEditing
        {
            get
            {
                return (bool)this.GetValue(SpreadsheetTabItem.IsEditingProperty);
            }
            private set
            {
                this.SetValue(SpreadsheetTabItem.IsEditingPropertyKey, value);
            }
        }
        #endregion //IsEditing

        #region IsSelected

        private static readonly System.Windows.DependencyPropertyKey IsSelectedPropertyKey =
            Infragistics.DependencyPropertyUtilities.RegisterReadOnly("IsSelected", typeof(bool), typeof(SpreadsheetTabItem), false,
            OnIsSelectedChanged);

        /// <summary>
        /// Identifies the <see cref="IsSelected"/> dependency property.
        /// </summary>
        public static readonly System.Windows.DependencyProperty IsSelectedProperty = IsSelectedPropertyKey.DependencyProperty;
       
        static void OnIsSelectedChanged(System.Windows.DependencyObject d, System.Windows.DependencyPropertyChangedEventArgs e)
        {
            SpreadsheetTabItem item = (SpreadsheetTabItem)d;
            // Visual states use _tab.IsSelected, not the value of this property.
            item.EnsureVisualStates(true);

            // update the automation for the change.
            Infragistics.AutomationPeers.SpreadsheetTabItemAutomationPeer peer = System.Windows.Automation.Peers.UIElementAutomationPeer.FromElement(item) as Infragistics.AutomationPeers.SpreadsheetTabItemAutomationPeer;
            if (null != peer)
            {
                bool value = (bool)e.NewValue;
                // The old value is passed as the inverse of the new one, which holds because the
                // property is a bool that only raises on change.
                peer.RaisePropertyChangedEvent(System.Windows.Automation.SelectionItemPatternIdentifiers.IsSelectedProperty, !value, value);
            }
        }

        /// <summary>
        /// Gets a value indicating whether this tab is the selected tab.  This property is read-only.
        /// </summary>
        /// <seealso cref="IsSelectedProperty"/>
        [System.ComponentModel.Browsable(false)]
        public bool IsSelected
        {
            get
            {
                return (bool)this.GetValue(SpreadsheetTabItem.IsSelectedProperty);
            }
            private set
            {
                this.SetValue(SpreadsheetTabItem.IsSelectedPropertyKey, value);
            }
        }
        #endregion //IsSelected

        #region WorksheetName

        private static readonly System.Windows.DependencyPropertyKey WorksheetNamePropertyKey =
            Infragistics.DependencyPropertyUtilities.RegisterReadOnly("WorksheetName", typeof(string), typeof(SpreadsheetTabItem), null,
            null);

        /// <summary>
        /// Identifies the <see cref="WorksheetName"/> dependency property.
        /// </summary>
        public static readonly System.Windows.DependencyProperty WorksheetNameProperty = WorksheetNamePropertyKey.DependencyProperty;

        /// <summary>
        /// Gets the name of the worksheet that this tab is associated with. This property is read-only.
        /// </summary>
        /// <seealso cref="WorksheetNameProperty"/>
        [System.ComponentModel.Browsable(false)]
        public string WorksheetName
        {
            get
            {
                return (string)this.GetValue(SpreadsheetTabItem.WorksheetNameProperty);
            }
            private set
            {
                this.SetValue(SpreadsheetTabItem.WorksheetNamePropertyKey, value);
            }
        }
        #endregion //WorksheetName

        #region ResourceProvider

        internal SpreadsheetResourceProvider ResourceProvider
        {
            get { return _resourceProvider; }
            set
            {
                if (value != _resourceProvider)
                {
                    // The listener is moved from the old provider to the new one so
                    // ResourceVersion changes refresh the tab colour.
                    Infragistics.PropertyChangeListenerList.ManageListenerHelper(ref _resourceProvider, value, _listener, true);

                    Infragistics.Controls.Primitives.ResourceProvider.SetResourceProvider(this, value);
                }
            }
        }
        #endregion //ResourceProvider

        #region Spreadsheet

        private XamSpreadsheet Spreadsheet
        {
            get
            {
                // Resolved on each access rather than cached, so it returns null while the tab is
                // not inside a XamSpreadsheet.
                return Infragistics.Windows.Utilities.GetAncestorFromType(this, typeof(XamSpreadsheet), true) as XamSpreadsheet;
            }
        }
        #endregion //Spreadsheet

        #region Tab

        internal Core.SpreadsheetTabInfo Tab
        {
            get { return _tab; }
            set
            {
                if (value != _tab)
                {
                    Core.SpreadsheetTabInfo oldTab = _tab;
                    // Swaps the listener from the old tab info to the new one before the values
                    // are copied, so later changes come through OnPrivateSubObjectPropertyChanged.
                    Infragistics.PropertyChangeListenerList.ManageListenerHelper(ref _tab, value, _listener, true);

                    // With a null tab the previous name, state and visibility are left as they
                    // were.
                    if (null != value)
                    {
                        this.IsActive = value.IsActive;
                        this.IsSelected = value.IsSelected;
                        this.WorksheetName = value.Name;
                        // Any visibility other than Visible, hidden or otherwise, collapses the
                        // tab so it takes no room in the strip.
                        this.Visibility = 
                            value.Visibility == Infragistics.Documents.Excel.WorksheetVisibility.Visible
                            ? System.Windows.Visibility.Visible
                            : System.Windows.Visibility.Collapsed;

                        this.DirtyTabBrush();

                        // ZIndex is copied onto the panel attached property so overlapping tabs
                        // stack in the order the tab info gives.
                        System.Windows.Controls.Panel.SetZIndex(this, value.ZIndex);
                    }

                    XamSpreadsheet spreadsheet = this.Spreadsheet;
                    // If the tab that was being renamed is detached from this element, its rename
                    // is ended, since this TextBox no longer shows it.
                    if (null != spreadsheet
                        && spreadsheet.Implementation.TabInEdit == oldTab)
                    {
                        spreadsheet.Implementation.EndTabRenaming(true, true, false);
                    }
                }
            }
        }
        #endregion //Tab

        #region TempSkipExitEditPrompts

        /// <summary>
        /// True only between a rejected rename commit and the next dispatcher pass; see
        /// OnTextBoxPreviewLostFocus.
        /// </summary>
        internal bool TempSkipExitEditPrompts
        {
            get { return _tempSkipExitEditPrompts; }
        }
        #endregion //TempSkipExitEditPrompts

        #region TextBox

        internal System.Windows.Controls.TextBox TextBox
        {
            get { return _textBox; }
        }
        #endregion //TextBox

        #endregion //Properties

        #region Methods

        #region Private

        #region DirtyTabBrush

        private void DirtyTabBrush()
        {
            // Stays null, meaning no custom colour, when there is no tab, no workbook or no tab
            // colour info.
            System.Windows.Media.Color? value = null;

            // The workbook check comes first because colour resolution needs the workbook.
            if (null != _tab && null != _tab.Worksheet.Workbook)
            {
                Infragistics.Documents.Excel.WorkbookColorInfo colorInfo = _tab.Worksheet.DisplayOptions.TabColorInfo;

                if (null != colorInfo)
                {
                    value = colorInfo.GetResolvedColor(_tab.Worksheet.Workbook);
                }
            }

            this.CustomColor = value;
            // Both properties are set together so HasCustomColor is true exactly when CustomColor
            // has a value.
            this.HasCustomColor = value.HasValue;
        }
        #endregion //DirtyTabBrush

        #region EnsureVisualStates

        private void EnsureVisualStates(bool useTransitions)
        {
            // Each of the three state groups is set on every call so one group is never left stale
            // when another changes.
            if (_tab != null && _tab.IsActive)
                System.Windows.VisualStateManager.GoToState(this, "Active", useTransitions);
            else
                System.Windows.VisualStateManager.GoToState(this, "Inactive", useTransitions);

            if (this.IsMouseOver)
                System.Windows.VisualStateManager.GoToState(this, "MouseOver", useTransitions);
            else
                System.Windows.VisualStateManager.GoToState(this, "Normal", useTransitions);

            if (_tab != null && _tab.IsSelected)
                System.Windows.VisualStateManager.GoToState(this, "Selected", useTransitions);
            else
                System.Windows.VisualStateManager.GoToState(this, "Unselected", useTransitions);
        }
        #endregion //EnsureVisualStates

        #region OnPrivateSubObjectPropertyChanged

        private void OnPrivateSubObjectPropertyChanged(object sender, string property, object extraInfo)
        {
            // Property names are matched as strings; a name not listed here is ignored.
            if (sender is Core.SpreadsheetTabInfo)
            {
                    Core.SpreadsheetTabInfo tab = sender as Core.SpreadsheetTabInfo;
                    switch (property)
                    {
                        case "Color":
                            this.DirtyTabBrush();
                            return;
                        case "IsActive": this.IsActive = tab.IsActive; return;
                        case "IsSelected": this.IsSelected = tab.IsSelected; return;
                        case "IsEditing": this.IsEditing = tab.IsEditing; return;
                        case "Name": this.WorksheetName = tab.Name; return;
                        case "Visibility":
                            this.Visibility = tab.Visibility == Infragistics.Documents.Excel.WorksheetVisibility.Visible
                            ? System.Windows.Visibility.Visible
                            : System.Windows.Visibility.Collapsed;
                            return;
                        case "ZIndex": System.Windows.Controls.Panel.SetZIndex(this, tab.ZIndex); return;                       
                    }
            }
            else if (sender is ISpreadsheetResourceProvider)
            {
                // A resource change can alter how the tab colour resolves, so the brush is
                // recomputed.
                if (property == "ResourceVersion")
                    this.DirtyTabBrush();
            }
        }

        /// <summary>
        /// Static form matching the listener's callback signature, forwarding to the instance
        /// method.
        /// </summary>
        private static void OnPrivateSubObjectPropertyChanged(SpreadsheetTabItem tab, object sender, string property, object extraInfo)
        {
            tab.OnPrivateSubObjectPropertyChanged(sender, property, extraInfo);
        }
        #endregion //OnPrivateSubObjectPropertyChanged

        #region OnTextBoxLostFocus

        private void OnTextBoxLostFocus(object sender, System.Windows.RoutedEventArgs e)
        {
            XamSpreadsheet spreadsheet = this.Spreadsheet;
            if (null != spreadsheet
                && spreadsheet.Implementation.TabInEdit == this.Tab
                && !spreadsheet.Implementation.TabEditManager.IsExitingEditMode)
            {
                spreadsheet.Implementation.ForceExitEditMode(true);
            }
        }
        #endregion //OnTextBoxLostFocus

        #region OnTextBoxPreviewLostFocus
        private void OnTextBoxPreviewLostFocus(object sender, System.Windows.Input.KeyboardFocusChangedEventArgs e)
        {
            XamSpreadsheet spreadsheet = this.Spreadsheet;
            // Null new focus, such as focus leaving the window, is let through with no prompt.
            if (null != spreadsheet 
                && !spreadsheet.Implementation.TabEditManager.IsExitingEditMode
                && (e.NewFocus as System.Windows.DependencyObject) != null)
            {
                // the event is only marked as handled while the user is prompted
                // when the new element is within the same focus scope.

                System.Windows.DependencyObject focusedElement = e.NewFocus as System.Windows.DependencyObject;
                System.Windows.DependencyObject myFocusScope = System.Windows.Input.FocusManager.GetFocusScope(this);

                // Focus moving to another focus scope, like a menu or toolbar, does not trigger
                // the commit attempt here.
                if (System.Windows.Input.FocusManager.GetFocusScope(focusedElement) == myFocusScope)
                {
                    // When the commit fails, focus is kept in the TextBox by marking the event
                    // handled, and exit prompts are skipped until the dispatcher runs the reset
                    // queued below.
                    if (!spreadsheet.Implementation.TabEditManager.EndEdit(false, false, true))
                    {
                        _tempSkipExitEditPrompts = true;

                    // The flag is cleared on a later dispatcher pass, after the current focus
                    // change has finished.
                    this.Dispatcher.BeginInvoke((System.Action)(() =>
                    {
                        _tempSkipExitEditPrompts = false;
                    }));
                        e.Handled = true;
                    }
                }
            }
        }
        #endregion //OnTextBoxPreviewLostFocus
        #endregion Private
        #endregion //Methods 

        #region Fields

        private System.Windows.Controls.TextBox _textBox;
        private Infragistics.Controls.Grids.Core.SpreadsheetTabInfo _tab;
        private Infragistics.IPropertyChangeListener _listener;
        private SpreadsheetResourceProvider _resourceProvider;
        private MouseHelper _mouseHelper;

        private bool _tempSkipExitEditPrompts;
        #endregion //Fields

        #region Constants  

	    // document parts
        private const string PartTextBox = "TextBox";
        #endregion //Constants
    }
}
