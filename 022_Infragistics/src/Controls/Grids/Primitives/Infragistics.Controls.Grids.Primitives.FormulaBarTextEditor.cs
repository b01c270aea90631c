/*
 * Provides the formula bar's text editor area, a FormulaBarTextEditorControl from the template
 * whose height switches between one line and a remembered number of lines. IsExpanded is bound two
 * ways to the formula bar's IsFormulaEditorExpanded. The expander toggle button inside the text
 * box and the ResizeThumb drag both change IsExpanded. Every path ends in VerifyTextBoxHeight,
 * which turns IsExpanded, the expanded line count and a measured line height into a pixel height.
 * _ignoreExpanderButtonEvents keeps programmatic updates of the toggle from feeding back into
 * IsExpanded.
 */
namespace Infragistics.Controls.Grids.Primitives {
[System.Windows.TemplatePartAttribute(Name = "FormulaTextBox", Type = typeof(FormulaBarTextEditorControl))]
[System.Windows.TemplatePartAttribute(Name = "ResizeThumb", Type = typeof(System.Windows.Controls.Primitives.Thumb))]
public sealed class FormulaBarTextEditor : FormulaBarEditorControlBase
{
    private const string PartFormulaTextBox = "FormulaTextBox";
    
    private const string PartResizeThumb = "ResizeThumb";
    
    /// <summary>
    /// An expanded editor shows between MIN and MAX lines and starts at DEFAULT. A collapsed editor
    /// always shows exactly one line. TEXTBOX_PADDING is added once to every computed height.
    /// </summary>
    private const int DEFAULT_VISIBLE_LINE_COUNT_EXPANDED = 3;
    
    private const int MIN_VISIBLE_LINE_COUNT_EXPANDED = 2;
    
    private const int MAX_VISIBLE_LINE_COUNT_EXPANDED = 10;
    
    private const int VISIBLE_LINE_COUNT_COLLAPSED = 1;
    
    private const double TEXTBOX_PADDING = 6d;
    
    private static readonly System.Windows.DependencyProperty IsExpandedProperty;
    
    private FormulaBarTextEditorControl _formulaTextBox;
    
    private System.Windows.Controls.Primitives.Thumb _resizeThumb;
    
    /// <summary>
    /// Zero means not measured yet. The LineHeight getter fills this cache, and a font change
    /// resets it to zero.
    /// </summary>
    private double _lineHeight;
    
    private int _visibleLineCountWhenExpanded;
    
    private System.Windows.Controls.Primitives.ToggleButton _expanderButton;
    
    private bool _ignoreExpanderButtonEvents;
    
    /// <summary>
    /// The text box bottom in spreadsheet coordinates. Drag deltas are measured from it, and it is
    /// re-based after every resize step.
    /// </summary>
    private double _formulaTextBoxBottomY;
    
    /// <summary>
    /// The state at drag start, so OnResizeThumbDragCompleted can restore the expanded line count
    /// when a drag collapses the editor.
    /// </summary>
    private int _lineCountAtStartOfResize;
    
    private bool _expandedStateAtStartOfResize;
    
    static FormulaBarTextEditor()
    {
        IsExpandedProperty = Infragistics.DependencyPropertyUtilities.Register("IsExpanded", typeof(bool), typeof(FormulaBarTextEditor), Infragistics.KnownBoxes.FalseBox, new System.Windows.PropertyChangedCallback(OnIsExpandedChanged));
        System.Windows.FrameworkElement.DefaultStyleKeyProperty.OverrideMetadata(typeof(FormulaBarTextEditor), new System.Windows.FrameworkPropertyMetadata(typeof(FormulaBarTextEditor)));
        // Font size, family, weight and style changes all invalidate the cached line height and
        // recompute the text box height.
        System.Windows.Controls.Control.FontSizeProperty.OverrideMetadata(typeof(FormulaBarTextEditor), new System.Windows.FrameworkPropertyMetadata(new System.Windows.PropertyChangedCallback(OnFontRelatedPropertyChanged)));
        System.Windows.Controls.Control.FontFamilyProperty.OverrideMetadata(typeof(FormulaBarTextEditor), new System.Windows.FrameworkPropertyMetadata(new System.Windows.PropertyChangedCallback(OnFontRelatedPropertyChanged)));
        System.Windows.Controls.Control.FontWeightProperty.OverrideMetadata(typeof(FormulaBarTextEditor), new System.Windows.FrameworkPropertyMetadata(new System.Windows.PropertyChangedCallback(OnFontRelatedPropertyChanged)));
        System.Windows.Controls.Control.FontStyleProperty.OverrideMetadata(typeof(FormulaBarTextEditor), new System.Windows.FrameworkPropertyMetadata(new System.Windows.PropertyChangedCallback(OnFontRelatedPropertyChanged)));
    }
    
    public FormulaBarTextEditor() : 
            base()
    {
        // Goes through the clamping setter. VerifyTextBoxHeight returns early here because no
        // template is applied yet.
        VisibleLineCountWhenExpanded = DEFAULT_VISIBLE_LINE_COUNT_EXPANDED;
    }
    
    protected override System.Windows.Size ArrangeOverride(System.Windows.Size finalSize)
    {
        // The expander button lives inside the text box's own template, so it is looked up by name
        // at arrange time. That happens after both templates are applied, and the lookup repeats
        // after OnApplyTemplate clears the field.
        if (_expanderButton == null)
        {
            _expanderButton = Infragistics.Windows.Utilities.GetDescendantFromName(_formulaTextBox, "ExpanderButton") as System.Windows.Controls.Primitives.ToggleButton;
            _expanderButton.IsThreeState = false;
            _expanderButton.Checked += new System.Windows.RoutedEventHandler(OnExpanderButtonCheckedStateChanged);
            _expanderButton.Unchecked += new System.Windows.RoutedEventHandler(OnExpanderButtonCheckedStateChanged);
            VerifyExpanderButtonState();
        }
        return base.ArrangeOverride(finalSize);
    }
    
    protected internal override void Initialize(FormulaBarControl formulaBarControl)
    {
        // Disconnect runs before base.Initialize swaps the formula bar, and Connect runs
        // afterwards for a non-null bar.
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
    
    public override void OnApplyTemplate()
    {
        // Handlers on the previous template's thumb and expander are removed before the new
        // template is read. The expander is set to null so ArrangeOverride looks it up again.
        if (_resizeThumb != null)
        {
            _resizeThumb.DragStarted -= new System.Windows.Controls.Primitives.DragStartedEventHandler(OnResizeThumbDragStarted);
            _resizeThumb.DragDelta -= new System.Windows.Controls.Primitives.DragDeltaEventHandler(OnResizeThumbDragDelta);
            _resizeThumb.DragCompleted -= new System.Windows.Controls.Primitives.DragCompletedEventHandler(OnResizeThumbDragCompleted);
        }
        if (_expanderButton != null)
        {
            _expanderButton.Checked -= new System.Windows.RoutedEventHandler(OnExpanderButtonCheckedStateChanged);
            _expanderButton.Unchecked -= new System.Windows.RoutedEventHandler(OnExpanderButtonCheckedStateChanged);
            _expanderButton = null;
        }
        base.OnApplyTemplate();
        _formulaTextBox = base.GetTemplateChild(PartFormulaTextBox) as FormulaBarTextEditorControl;
        if (_formulaTextBox == null)
        {
            throw new System.InvalidOperationException(Infragistics.Controls.Grids.Core.SpreadsheetUtilities.GetResourceString(null, "LE_MissingTemplatePart", new object[] { PartFormulaTextBox, typeof(FormulaBarTextEditorControl).Name, typeof(FormulaBarTextEditor).Name }));
        }
        _resizeThumb = base.GetTemplateChild(PartResizeThumb) as System.Windows.Controls.Primitives.Thumb;
        if (_resizeThumb == null)
        {
            throw new System.InvalidOperationException(Infragistics.Controls.Grids.Core.SpreadsheetUtilities.GetResourceString(null, "LE_MissingTemplatePart", new object[] { PartResizeThumb, typeof(System.Windows.Controls.Primitives.Thumb).Name, typeof(FormulaBarTextEditor).Name }));
        }
        // Thumb handlers are attached only after both required parts have been checked. Each
        // missing part throws InvalidOperationException.
        _resizeThumb.DragStarted += new System.Windows.Controls.Primitives.DragStartedEventHandler(OnResizeThumbDragStarted);
        _resizeThumb.DragDelta += new System.Windows.Controls.Primitives.DragDeltaEventHandler(OnResizeThumbDragDelta);
        _resizeThumb.DragCompleted += new System.Windows.Controls.Primitives.DragCompletedEventHandler(OnResizeThumbDragCompleted);
        Connect();
        // Sets the initial height now that the text box exists.
        VerifyTextBoxHeight();
    }
    
    private static void OnIsExpandedChanged(System.Windows.DependencyObject d, System.Windows.DependencyPropertyChangedEventArgs e)
    {
        FormulaBarTextEditor editor = (FormulaBarTextEditor)d;
        // Any IsExpanded change, whether from the binding, the toggle or a drag, brings the toggle
        // and the height back in line.
        editor.VerifyExpanderButtonState();
        editor.VerifyTextBoxHeight();
    }
    
    private bool IsExpanded
    {
        get
        {
            return (bool)base.GetValue(IsExpandedProperty);
        }
        set
        {
            base.SetValue(IsExpandedProperty, value);
        }
    }
    
    private double LineHeight
    {
        get
        {
            // Measures the height of "Wg" in the text box's current font and caches it. For
            // example, a measured 16 gives a collapsed height of 22 through
            // TextBoxSingleLineHeight.
            if (0d == _lineHeight)
            {
                System.Windows.Media.FormattedText formattedText = new System.Windows.Media.FormattedText(
                    "Wg",
                    System.Globalization.CultureInfo.CurrentCulture,
                    System.Globalization.CultureInfo.CurrentCulture.TextInfo.IsRightToLeft ? System.Windows.FlowDirection.RightToLeft : System.Windows.FlowDirection.LeftToRight,
                    new System.Windows.Media.Typeface(_formulaTextBox.FontFamily, _formulaTextBox.FontStyle, _formulaTextBox.FontWeight, _formulaTextBox.FontStretch),
                    _formulaTextBox.FontSize,
                    System.Windows.Media.Brushes.White);
                _lineHeight = formattedText.Height;
            }
            return _lineHeight;
        }
    }
    
    private double TextBoxSingleLineHeight
    {
        get
        {
            return LineHeight + TEXTBOX_PADDING;
        }
    }
    
    private int VisibleLineCountWhenExpanded
    {
        get
        {
            return _visibleLineCountWhenExpanded;
        }
        set
        {
            // Clamps to the range 2 to 10, so 0 becomes 2 and 15 becomes 10. Every set also
            // recomputes the height.
            int lineCount = System.Math.Max(MIN_VISIBLE_LINE_COUNT_EXPANDED, value);
            lineCount = System.Math.Min(MAX_VISIBLE_LINE_COUNT_EXPANDED, lineCount);
            _visibleLineCountWhenExpanded = lineCount;
            VerifyTextBoxHeight();
        }
    }
    
    private void Connect()
    {
        // Requires both the formula bar and the template text box, because Initialize and
        // OnApplyTemplate can come in either order.
        if (this.FormulaBarControl == null || _formulaTextBox == null)
        {
            return;
        }
        base.SetBinding(IsExpandedProperty, new System.Windows.Data.Binding
        {
            Source = this.FormulaBarControl,
            Mode = System.Windows.Data.BindingMode.TwoWay,
            Path = new System.Windows.PropertyPath("IsFormulaEditorExpanded")
        });
        // Gives the text box the spreadsheet it edits for, which its command handlers use.
        _formulaTextBox.Spreadsheet = this.FormulaBarControl.SpreadsheetControl;
    }
    
    private void Disconnect()
    {
        if (_formulaTextBox != null)
        {
            _formulaTextBox.Spreadsheet = null;
        }
        // Clears the IsExpanded binding along with every other binding on this element.
        System.Windows.Data.BindingOperations.ClearAllBindings(this);
    }
    
    private void OnExpanderButtonCheckedStateChanged(object sender, System.Windows.RoutedEventArgs e)
    {
        // Skips changes caused by VerifyExpanderButtonState, so only user clicks write IsExpanded.
        if (_ignoreExpanderButtonEvents)
        {
            return;
        }
        System.Windows.Controls.Primitives.ToggleButton button = sender as System.Windows.Controls.Primitives.ToggleButton;
        if (button != null)
        {
            if (IsExpanded != button.IsChecked.Value)
            {
                IsExpanded = button.IsChecked.Value;
            }
        }
    }
    
    private static void OnFontRelatedPropertyChanged(System.Windows.DependencyObject sender, System.Windows.DependencyPropertyChangedEventArgs args)
    {
        FormulaBarTextEditor instance = sender as FormulaBarTextEditor;
        if (instance != null)
        {
            // Resetting the cache and recomputing are queued on the dispatcher rather than run
            // inside the property change callback.
            instance.Dispatcher.BeginInvoke(new System.Action(() =>
            {
                instance._lineHeight = 0d;
                instance.VerifyTextBoxHeight();
            }));
        }
    }
    
    private void OnResizeThumbDragCompleted(object sender, System.Windows.Controls.Primitives.DragCompletedEventArgs e)
    {
        // A drag that began expanded and ended collapsed restores the line count from the drag
        // start. For example, shrinking 5 to 2 and then collapsing means the next expansion shows
        // 5 lines again.
        if (_expandedStateAtStartOfResize && !IsExpanded)
        {
            VisibleLineCountWhenExpanded = _lineCountAtStartOfResize;
        }
    }
    
    private void OnResizeThumbDragDelta(object sender, System.Windows.Controls.Primitives.DragDeltaEventArgs e)
    {
        // Mouse Y relative to the last saved bottom edge gives the pixel offset. Integer division,
        // truncating toward zero, turns it into whole lines. With a line height of 16, an offset
        // of 40 gives +2, so 3 lines become 5, while -20 gives -1.
        System.Windows.Point mousePosition = System.Windows.Input.Mouse.GetPosition(SpreadsheetControl);
        double offset = mousePosition.Y - _formulaTextBoxBottomY;
        bool isShrinking = offset < 0d;
        int lineDelta = (int)offset / (int)LineHeight;
        int currentLineCount = IsExpanded ? VisibleLineCountWhenExpanded : VISIBLE_LINE_COUNT_COLLAPSED;
        // The result is clamped to 1 to 10 lines. Ties with the current count return early, so
        // nothing is re-based until a full line has been crossed.
        int newLineCount = System.Math.Min(MAX_VISIBLE_LINE_COUNT_EXPANDED, System.Math.Max(VISIBLE_LINE_COUNT_COLLAPSED, currentLineCount + lineDelta));
        if (newLineCount == currentLineCount)
        {
            return;
        }
        if (isShrinking)
        {
            // A collapsed editor cannot shrink further. Going below 2 lines while expanded
            // collapses the editor and keeps the stored expanded count.
            if (!IsExpanded)
            {
                return;
            }
            if (newLineCount < MIN_VISIBLE_LINE_COUNT_EXPANDED)
            {
                IsExpanded = false;
            }
            else
            {
                VisibleLineCountWhenExpanded = newLineCount;
                IsExpanded = true;
            }
        }
        else if (newLineCount > VISIBLE_LINE_COUNT_COLLAPSED)
        {
            VisibleLineCountWhenExpanded = newLineCount;
            IsExpanded = true;
        }
        else
        {
            IsExpanded = false;
        }
        VerifyTextBoxHeight();
        VerifyExpanderButtonState();
        // Re-bases the reference bottom after the resize, so the next delta is measured from the
        // new edge.
        SaveFormulaTextBoxBottomY();
    }
    
    private void OnResizeThumbDragStarted(object sender, System.Windows.Controls.Primitives.DragStartedEventArgs e)
    {
        SaveFormulaTextBoxBottomY();
        // Captures the expanded count and state before any delta changes them.
        _lineCountAtStartOfResize = VisibleLineCountWhenExpanded;
        _expandedStateAtStartOfResize = IsExpanded;
    }
    
    private void SaveFormulaTextBoxBottomY()
    {
        // An unset (NaN) height falls back to the single-line height, so the bottom edge can still
        // be located before any height has been assigned.
        double height = !double.IsNaN(_formulaTextBox.Height) ? _formulaTextBox.Height : TextBoxSingleLineHeight;
        _formulaTextBoxBottomY = _formulaTextBox.TranslatePoint(new System.Windows.Point(0d, height), SpreadsheetControl).Y;
    }
    
    private void VerifyExpanderButtonState()
    {
        if (_expanderButton == null)
        {
            return;
        }
        // The flag suppresses the Checked and Unchecked handler while the toggle is set from code.
        // The finally block clears it even if setting IsChecked throws.
        _ignoreExpanderButtonEvents = true;
        try
        {
            _expanderButton.IsChecked = IsExpanded;
        }
        finally
        {
            _ignoreExpanderButtonEvents = false;
        }
    }
    
    private void VerifyTextBoxHeight()
    {
        if (_formulaTextBox == null)
        {
            return;
        }
        if (!IsExpanded)
        {
            _formulaTextBox.Height = TextBoxSingleLineHeight;
            return;
        }
        // Expanded height is lines times line height plus padding once, for example 3 × 16 + 6 =
        // 54. It is assigned only when it differs from the current height.
        double expandedHeight = VisibleLineCountWhenExpanded * LineHeight + TEXTBOX_PADDING;
        if (_formulaTextBox.Height != expandedHeight)
        {
            _formulaTextBox.Height = expandedHeight;
        }
    }
}
}
