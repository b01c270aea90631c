/*
 * Turns a spreadsheet control into a preview of one cell: A1 of the first worksheet shows a value
 * under a chosen fill, font color and number format. The constructor hides the formula bar, tab
 * bar, scroll bars, headers, gridlines and selection visuals. It also resizes row 0 and column 0
 * whenever the control's size changes, so that one cell fills the control. Each of the four
 * dependency properties has a static change callback that writes its new value straight into that
 * cell, and each property affects a different part of it. WPF runs these callbacks only when a
 * value changes, so the defaults (Transparent, null) are never pushed into the cell at
 * construction.
 */
using Infragistics.Controls.Grids.Core;
using Infragistics.Controls.Grids.Core.Dialogs;
using Infragistics.Controls.Grids.Core.Layouts;
using Infragistics.Documents.Excel;
using Infragistics.Windows;
using System.Windows;
using System.Windows.Media;


namespace Infragistics.Controls.Grids.Primitives
{
    /// <summary>
    /// A XamSpreadsheet that displays a preview for a cell format.
    /// </summary>
    public class CellFormatPreviewControl : XamSpreadsheet
    {
        #region Static Constructor/Dependency Properties

        /// <summary>
        /// Registers dependency properties and property overrides
        /// </summary>
        static CellFormatPreviewControl()
        {
            // All four registrations happen here rather than in field initializers, so the fields
            // are assigned before any instance exists; the name constants passed in must match the
            // CLR wrapper names for XAML and bindings to resolve them.
            CellFormatPreviewControl.PreviewBackgroundColorProperty = DependencyProperty.Register(PreviewBackgroundColorPropertyName, typeof(Color), typeof(CellFormatPreviewControl), new PropertyMetadata(Colors.Transparent, new PropertyChangedCallback(OnPreviewBackgroundColorPropertyChanged)));
            CellFormatPreviewControl.PreviewForegroundColorProperty = DependencyProperty.Register(PreviewForegroundColorPropertyName, typeof(Color), typeof(CellFormatPreviewControl), new PropertyMetadata(Colors.Transparent, new PropertyChangedCallback(OnPreviewForegroundColorPropertyChanged)));
            // The mask defaults to null, and because the callback does not run for a default, the
            // cell keeps its own format string until a mask is set.
            CellFormatPreviewControl.PreviewFormatMaskProperty = DependencyProperty.Register(PreviewFormatMaskPropertyName, typeof(string), typeof(CellFormatPreviewControl), new PropertyMetadata(null, new PropertyChangedCallback(OnPreviewFormatMaskPropertyChanged)));
            // Typed as object, so whatever is assigned (number, string, null) is passed to the
            // cell's Value without conversion here.
            CellFormatPreviewControl.PreviewValueProperty = DependencyProperty.Register(PreviewValuePropertyName, typeof(object), typeof(CellFormatPreviewControl), new PropertyMetadata(null, new PropertyChangedCallback(OnPreviewValuePropertyChanged)));

            // An empty focus style plus Focusable=false keeps keyboard focus and any focus
            // rectangle off the preview, so it stays display-only.
            FocusVisualStyleProperty.OverrideMetadata(
                typeof(CellFormatPreviewControl),
                new FrameworkPropertyMetadata(SpreadsheetUtilities.CreateEmptyStyle()));
            FocusableProperty.OverrideMetadata(
                typeof(CellFormatPreviewControl),
                new FrameworkPropertyMetadata(false));
        }
        #endregion Static Constructor/Dependency Properties

        #region Constructor

        /// <summary>
        /// Initializes a new instance of the <see cref="CellFormatPreviewControl"/> class.
        /// </summary>
        public CellFormatPreviewControl()
        {
            // Everything below runs before any preview property can change, because the static
            // callbacks assume this layout and that Worksheets[0] exists.
            this.IsFormulaBarVisible = false;
            this.Workbook.WindowOptions.TabBarVisible = false;
            this.Workbook.WindowOptions.ScrollBars = ScrollBars.None;
            Worksheet selectedWorksheet = this.Workbook.Worksheets[0];
            // The value is left-aligned and vertically centered; the font preview control centers
            // it horizontally instead.
            selectedWorksheet.Rows[0].Cells[0].CellFormat.VerticalAlignment = VerticalCellAlignment.Center;
            selectedWorksheet.Rows[0].Cells[0].CellFormat.Alignment = HorizontalCellAlignment.Left;

            #pragma warning disable CS0618 // Type or member is obsolete
                        // These display options are marked obsolete, so the CS0618 warning is
                        // suppressed around each assignment.
                        selectedWorksheet.DisplayOptions.ShowRowAndColumnHeaders = false;
            #pragma warning restore CS0618 // Type or member is obsolete

            #pragma warning disable CS0618 // Type or member is obsolete
                        selectedWorksheet.DisplayOptions.ShowGridlines = false;
            #pragma warning restore CS0618 // Type or member is obsolete

            //GOAL: hide selection rectangle

            ResourceDictionary resourceOverrides = new ResourceDictionary();
            // A single shared transparent brush is used for every selection resource below.
            SolidColorBrush transparentSolidColorBrush = Brushes.Transparent;
            // Overriding each selection-related resource key with a transparent brush hides the
            // outline, handle, fill and drag border that would otherwise draw around A1.
            resourceOverrides[SpreadsheetResourceId.CellSelectionHandleBorder.ToString()] = transparentSolidColorBrush;
            resourceOverrides[SpreadsheetResourceId.CellSelectionInnerBorder.ToString()] = transparentSolidColorBrush;
            resourceOverrides[SpreadsheetResourceId.CellSelectionOuterBorder.ToString()] = transparentSolidColorBrush;
            resourceOverrides[SpreadsheetResourceId.CellSelectionHandleFill.ToString()] = transparentSolidColorBrush;
            resourceOverrides[SpreadsheetResourceId.CellSelectionFill.ToString()] = transparentSolidColorBrush;
            resourceOverrides[SpreadsheetResourceId.CellSelectionDragBorder.ToString()] = transparentSolidColorBrush;

            // Assigning the dictionary replaces any overrides the resource provider held before.
            this.ResourceProviderResolved.ResourceOverrides = resourceOverrides;

            // The handler keeps the single cell the same size as the control: height is converted
            // from pixels to twips (for example, at 96 DPI 20 pixels is 300 twips, since a twip is
            // 1/1440 inch) and truncated to int, while width is set directly in pixels.
            SizeChanged += (s, a) =>
            {
                selectedWorksheet.Rows[0].Height = (int)Workbook.ConvertPixelsToTwips(Workbook, a.NewSize.Height, true);
                selectedWorksheet.Columns[0].SetWidth(a.NewSize.Width, WorksheetColumnWidthUnit.Pixels);
            };
        }
        #endregion Constructor

        #region PreviewBackgroundColor Property

        #region PreviewBackgroundColorPropertyName
        internal const string PreviewBackgroundColorPropertyName = "PreviewBackgroundColor";
        #endregion PreviewBackgroundColorPropertyName

        #region PreviewBackgroundColorProperty
        /// <summary>
        /// Identifies the <see cref="PreviewBackgroundColor"/> dependency property.
        /// </summary>
        public static readonly DependencyProperty PreviewBackgroundColorProperty;
        #endregion PreviewBackgroundColorProperty

        #region OnPreviewBackgroundColorPropertyChanged
        private static void OnPreviewBackgroundColorPropertyChanged(DependencyObject d, DependencyPropertyChangedEventArgs e)
        {
            CellFormatPreviewControl instance = (CellFormatPreviewControl)d;
            // The cell fill gets a new solid fill built from the new color each time, replacing
            // any earlier fill.
            instance.Workbook.Worksheets[0].Rows[0].Cells[0].CellFormat.Fill = CellFill.CreateSolidFill(new WorkbookColorInfo((Color)e.NewValue));
            // The control's own Background is set to the same color so any area outside the cell
            // matches the preview fill.
            instance.Background = new SolidColorBrush((Color)e.NewValue);
        }
        #endregion OnPreviewBackgroundColorPropertyChanged

        #region PreviewBackgroundColor
        /// <summary>
        /// Gets or sets the background color used for previewing the effects of a cell format change.
        /// </summary>
        public Color PreviewBackgroundColor
        {
            get
            {
                // The wrappers only call GetValue/SetValue because XAML and bindings bypass them;
                // any logic belongs in the change callback.
                return (Color)this.GetValue(CellFormatPreviewControl.PreviewBackgroundColorProperty);
            }
            set
            {
                this.SetValue(CellFormatPreviewControl.PreviewBackgroundColorProperty, value);
            }
        }
        #endregion PreviewBackgroundColor

        #endregion PreviewBackgroundColor Property

        #region PreviewForegroundColor Property

        #region PreviewForegroundColorPropertyName
        internal const string PreviewForegroundColorPropertyName = "PreviewForegroundColor";
        #endregion PreviewForegroundColorPropertyName

        #region PreviewForegroundColorProperty
        /// <summary>
        /// Identifies the <see cref="PreviewForegroundColor"/> dependency property.
        /// </summary>
        public static readonly DependencyProperty PreviewForegroundColorProperty;
        #endregion PreviewForegroundColorProperty

        #region OnPreviewForegroundColorPropertyChanged
        private static void OnPreviewForegroundColorPropertyChanged(DependencyObject d, DependencyPropertyChangedEventArgs e)
        {
            CellFormatPreviewControl instance = (CellFormatPreviewControl)d;
            // Only the cell font's color is changed; the control's Foreground is left untouched.
            instance.Workbook.Worksheets[0].Rows[0].Cells[0].CellFormat.Font.ColorInfo = new WorkbookColorInfo((Color)e.NewValue);
        }
        #endregion OnPreviewForegroundColorPropertyChanged

        #region PreviewForegroundColor
        /// <summary>
        /// Gets or sets the foreground color used for previewing the effects of a cell format change.
        /// </summary>
        public Color PreviewForegroundColor
        {
            get
            {
                return (Color)this.GetValue(CellFormatPreviewControl.PreviewForegroundColorProperty);
            }
            set
            {
                this.SetValue(CellFormatPreviewControl.PreviewForegroundColorProperty, value);
            }
        }
        #endregion PreviewForegroundColor

        #endregion PreviewForegroundColor Property

        #region PreviewFormatMask Property

        #region PreviewFormatMaskPropertyName
        internal const string PreviewFormatMaskPropertyName = "PreviewFormatMask";
        #endregion PreviewFormatMaskPropertyName

        #region PreviewFormatMaskProperty
        /// <summary>
        /// Identifies the <see cref="PreviewFormatMask"/> dependency property.
        /// </summary>
        public static readonly DependencyProperty PreviewFormatMaskProperty;
        #endregion PreviewFormatMaskProperty

        #region OnPreviewFormatMaskPropertyChanged
        private static void OnPreviewFormatMaskPropertyChanged(DependencyObject d, DependencyPropertyChangedEventArgs e)
        {
            CellFormatPreviewControl instance = (CellFormatPreviewControl)d;
            // The mask is copied as-is; clearing the property writes null into the cell's
            // FormatString.
            instance.Workbook.Worksheets[0].Rows[0].Cells[0].CellFormat.FormatString = (string)e.NewValue;
        }
        #endregion OnPreviewFormatMaskPropertyChanged

        #region PreviewFormatMask
        /// <summary>
        /// Gets or sets the format string used for previewing the effects of a cell format change.
        /// </summary>
        public string PreviewFormatMask
        {
            get
            {
                return (string)this.GetValue(CellFormatPreviewControl.PreviewFormatMaskProperty);
            }
            set
            {
                this.SetValue(CellFormatPreviewControl.PreviewFormatMaskProperty, value);
            }
        }
        #endregion PreviewFormatMask

        #endregion PreviewFormatMask Property

        #region PreviewValue Property

        #region PreviewValuePropertyName
        internal const string PreviewValuePropertyName = "PreviewValue";
        #endregion PreviewValuePropertyName

        #region PreviewValueProperty
        /// <summary>
        /// Identifies the <see cref="PreviewValue"/> dependency property.
        /// </summary>
        public static readonly DependencyProperty PreviewValueProperty;
        #endregion PreviewValueProperty

        #region OnPreviewValuePropertyChanged
        private static void OnPreviewValuePropertyChanged(DependencyObject d, DependencyPropertyChangedEventArgs e)
        {
            CellFormatPreviewControl instance = (CellFormatPreviewControl)d;
            // The workbook formats this value with whatever FormatString the mask callback last
            // set, so the two properties can be set in either order.
            instance.Workbook.Worksheets[0].Rows[0].Cells[0].Value = e.NewValue;
        }
        #endregion OnPreviewValuePropertyChanged

        #region PreviewValue
        /// <summary>
        /// Gets or sets the value used for previewing the effects of a cell format change.
        /// </summary>
        public object PreviewValue
        {
            get
            {
                return this.GetValue(CellFormatPreviewControl.PreviewValueProperty);
            }
            set
            {
                this.SetValue(CellFormatPreviewControl.PreviewValueProperty, value);
            }
        }
        #endregion PreviewValue

        #endregion PreviewValue Property
    }
}
