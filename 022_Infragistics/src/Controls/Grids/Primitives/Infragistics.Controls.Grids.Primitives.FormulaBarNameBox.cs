/*
 * Hosts the spreadsheet's name box, an editable ComboBox in the template that shows the
 * spreadsheet's current name box value and sends typed or picked entries back to it. The control
 * works only once both the formula bar (through Initialize) and the template combo (through
 * OnApplyTemplate) are present. Whichever of the two arrives last makes Connect succeed. Connect
 * binds the spreadsheet's NameBoxValue one way into SpreadsheetNameBoxValue, whose change callback
 * pushes the text into the combo. Enter or closing the drop-down commits the text through the
 * spreadsheet implementation, and the combo text is reset from the bound value when that call
 * returns false.
 */
namespace Infragistics.Controls.Grids.Primitives {
[System.Windows.TemplatePartAttribute(Name = "NameBoxCombo", Type = typeof(System.Windows.Controls.ComboBox))]
public sealed class FormulaBarNameBox : FormulaBarEditorControlBase
{
    private const string PartNameBoxCombo = "NameBoxCombo";
    
    private System.Windows.Controls.ComboBox _nameBoxCombo;
    
    /// <summary>
    /// Set only once the embedded TextBox has actually been found, so MeasureOverride keeps
    /// searching on each measure pass until the template has produced it.
    /// </summary>
    private bool _embeddedTextboxInitializationComplete;
    
    /// <summary>
    /// Mirrors the spreadsheet's NameBoxValue through a one-way binding made in Connect. It
    /// defaults to an empty string, and its callback refreshes the combo text whenever the
    /// spreadsheet value changes.
    /// </summary>
    internal static readonly System.Windows.DependencyProperty SpreadsheetNameBoxValueProperty;
    
    static FormulaBarNameBox()
    {
        SpreadsheetNameBoxValueProperty = System.Windows.DependencyProperty.Register("SpreadsheetNameBoxValue", typeof(string), typeof(FormulaBarNameBox), new System.Windows.FrameworkPropertyMetadata(string.Empty, new System.Windows.PropertyChangedCallback(OnSpreadsheetNameBoxValueChanged)));
        System.Windows.FrameworkElement.DefaultStyleKeyProperty.OverrideMetadata(typeof(FormulaBarNameBox), new System.Windows.FrameworkPropertyMetadata(typeof(FormulaBarNameBox)));
    }
    
    public FormulaBarNameBox() : 
            base()
    {
    }
    
    /// <summary>
    /// The old formula bar is disconnected before base.Initialize replaces it, and the new one is
    /// connected afterwards. A null argument therefore just detaches the control.
    /// </summary>
    protected internal override void Initialize(FormulaBarControl formulaBarControl)
    {
        if (this.FormulaBarControl != null)
        {
            Disconnect();
        }
        base.Initialize(formulaBarControl);
        if (formulaBarControl != null)
        {
            Connect();
        }
    }
    
    protected override System.Windows.Size MeasureOverride(System.Windows.Size constraint)
    {
        // The first TextBox in the visual tree is limited to 255 characters and gets no context
        // menu. This happens once, on the first measure pass that finds it.
        if (!_embeddedTextboxInitializationComplete)
        {
            System.Windows.Controls.TextBox textBox = PresentationUtilities.GetVisualDescendant<System.Windows.Controls.TextBox>(this, null, null);
            if (textBox != null)
            {
                textBox.MaxLength = 255;
                textBox.ContextMenu = null;
                _embeddedTextboxInitializationComplete = true;
            }
        }
        return base.MeasureOverride(constraint);
    }
    
    public override void OnApplyTemplate()
    {
        base.OnApplyTemplate();
        // A missing or wrongly typed NameBoxCombo part throws, so every later method can rely on
        // the combo existing after a template is applied.
        _nameBoxCombo = base.GetTemplateChild(PartNameBoxCombo) as System.Windows.Controls.ComboBox;
        if (_nameBoxCombo == null)
        {
            throw new System.InvalidOperationException(Infragistics.Controls.Grids.Core.SpreadsheetUtilities.GetResourceString(null, "LE_MissingTemplatePart", new object[] { PartNameBoxCombo, typeof(System.Windows.Controls.ComboBox).Name, typeof(FormulaBarNameBox).Name }));
        }
        Connect();
    }
    
    protected override void OnKeyDown(System.Windows.Input.KeyEventArgs e)
    {
        // Tab is marked handled but still passed to the base class. Escape returns focus to the
        // spreadsheet's resolved view and is marked handled only when a spreadsheet is present.
        switch (PresentationUtilities.GetKey(e))
        {
            case System.Windows.Input.Key.Tab:
                e.Handled = true;
                break;
            case System.Windows.Input.Key.Escape:
                if (SpreadsheetControl != null)
                {
                    SpreadsheetControl.Implementation.ViewResolved.Focus();
                    e.Handled = true;
                }
                break;
        }
        base.OnKeyDown(e);
    }
    
    private static void OnSpreadsheetNameBoxValueChanged(System.Windows.DependencyObject d, System.Windows.DependencyPropertyChangedEventArgs e)
    {
        FormulaBarNameBox nameBox = (FormulaBarNameBox)d;
        // Refreshing waits until the control is connected and has its combo. Before that there is
        // no combo text to update, and Connect establishes the binding anyway.
        if (nameBox.IsConnected && nameBox._nameBoxCombo != null)
        {
            nameBox.InitializeNameBoxComboText();
        }
    }
    
    internal string SpreadsheetNameBoxValue
    {
        get
        {
            return (string)base.GetValue(SpreadsheetNameBoxValueProperty);
        }
        set
        {
            base.SetValue(SpreadsheetNameBoxValueProperty, value);
        }
    }
    
    private void Connect()
    {
        // Exits quietly until the formula bar, the template combo and the spreadsheet all exist,
        // because both Initialize and OnApplyTemplate call this method.
        if (this.FormulaBarControl == null || _nameBoxCombo == null || SpreadsheetControl == null)
        {
            return;
        }
        base.SetBinding(SpreadsheetNameBoxValueProperty, new System.Windows.Data.Binding
        {
            Source = SpreadsheetControl,
            Mode = System.Windows.Data.BindingMode.OneWay,
            Path = new System.Windows.PropertyPath("NameBoxValue")
        });
        // The combo's items come straight from the spreadsheet implementation's NameBoxItems
        // collection.
        _nameBoxCombo.ItemsSource = SpreadsheetControl.Implementation.NameBoxItems;
        _nameBoxCombo.KeyDown += new System.Windows.Input.KeyEventHandler(OnNameBoxComboKeyDown);
        _nameBoxCombo.DropDownClosed += new System.EventHandler(OnNameBoxComboDropDownClosed);
        // Turning off text search stops the combo from auto-selecting an item that matches a typed
        // prefix, so the typed text is what gets committed.
        _nameBoxCombo.IsTextSearchEnabled = false;
    }
    
    private void Disconnect()
    {
        // Only called when a formula bar was set; the template combo may not exist yet.
        System.Windows.Data.BindingOperations.ClearAllBindings(this);
        if (_nameBoxCombo == null)
        {
            return;
        }
        _nameBoxCombo.ItemsSource = null;
        _nameBoxCombo.KeyDown -= new System.Windows.Input.KeyEventHandler(OnNameBoxComboKeyDown);
        _nameBoxCombo.DropDownClosed -= new System.EventHandler(OnNameBoxComboDropDownClosed);
    }
    
    private void InitializeNameBoxComboText()
    {
        if (_nameBoxCombo != null)
        {
            // The bound value is written to Text first. If it does not match the selected item,
            // the selection is cleared and the text is written again, so the value stays in the
            // box after the selection reset.
            string value = SpreadsheetNameBoxValue;
            _nameBoxCombo.Text = value;
            if (!object.Equals(value, _nameBoxCombo.SelectedValue))
            {
                _nameBoxCombo.SelectedIndex = -1;
                _nameBoxCombo.Text = value;
            }
        }
    }
    
    private void OnNameBoxComboDropDownClosed(object sender, System.EventArgs e)
    {
        // Only a non-empty selected value is committed. Closing the list without a selection does
        // nothing.
        if (!string.IsNullOrEmpty((string)_nameBoxCombo.SelectedValue))
        {
            System.Windows.Input.ModifierKeys modifiers = System.Windows.Input.Keyboard.Modifiers;
            // Shift and Control held at close time are passed on as flags. A false result means
            // the entry was not accepted, so the text reverts to the spreadsheet's value.
            if (!SpreadsheetControl.Implementation.OnNameBoxValueChanged(_nameBoxCombo.Text, (modifiers & System.Windows.Input.ModifierKeys.Shift) == System.Windows.Input.ModifierKeys.Shift, (modifiers & System.Windows.Input.ModifierKeys.Control) == System.Windows.Input.ModifierKeys.Control))
            {
                InitializeNameBoxComboText();
            }
        }
    }
    
    private void OnNameBoxComboKeyDown(object sender, System.Windows.Input.KeyEventArgs e)
    {
        if (!IsConnected)
        {
            return;
        }
        // Enter commits the typed text with the current Shift and Control state and is always
        // marked handled. On a false result the text reverts, as it does after the drop-down
        // closes.
        if (e.Key == System.Windows.Input.Key.Enter)
        {
            System.Windows.Input.ModifierKeys modifiers = System.Windows.Input.Keyboard.Modifiers;
            if (!SpreadsheetControl.Implementation.OnNameBoxValueChanged(_nameBoxCombo.Text, (modifiers & System.Windows.Input.ModifierKeys.Shift) == System.Windows.Input.ModifierKeys.Shift, (modifiers & System.Windows.Input.ModifierKeys.Control) == System.Windows.Input.ModifierKeys.Control))
            {
                InitializeNameBoxComboText();
            }
            e.Handled = true;
        }
    }
}
}
