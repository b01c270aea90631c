/*
 * Shows a font preview whose template must supply a SpreadsheetFontPreviewControl and two baseline
 * marker rectangles; a FontControlViewModel is read from DataContext. When the template is
 * applied, the control caches the parts and subscribes to the view model's PropertyChanged event.
 * After that, any font-related change has the view model write its font settings into cell A1 of
 * the preview. The control then moves both markers down by an offset derived from the font size.
 * DataContext must already hold the view model when the template is applied, because
 * OnApplyTemplate uses it without a null check.
 */
using Infragistics.Controls.Grids.Core;
using Infragistics.Controls.Grids.Core.Dialogs;
using System;
using System.ComponentModel;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Media;
using System.Windows.Shapes;


namespace Infragistics.Controls.Grids.Primitives
{
    /// <summary>
    /// A custom control providing UI for setting a font and a font preview.
    /// </summary>
    public class SpreadsheetFontControl : Control
    {
        // Constants
        #region Template Parts

        private const string PartFontPreviewControl = "FontPreviewControl";
        /// <summary>
        /// Set in OnApplyTemplate; a non-null value also means a PropertyChanged handler is
        /// currently attached.
        /// </summary>
        private SpreadsheetFontPreviewControl _fontPreviewControl;
        private const string PartLeftBaselineMarker = "LeftBaselineMarker";
        private const string PartRightBaselineMarker = "RightBaselineMarker";

        #endregion Template Parts

        #region Private Members

        private Rectangle _leftBaselineMarker;
        private Rectangle _rightBaselineMarker;

        #endregion Private Members

        #region Constructor

        static SpreadsheetFontControl()
        {
            DefaultStyleKeyProperty.OverrideMetadata(typeof(SpreadsheetFontControl), new FrameworkPropertyMetadata(typeof(SpreadsheetFontControl)));
            FocusVisualStyleProperty.OverrideMetadata(typeof(SpreadsheetFontControl), new FrameworkPropertyMetadata(SpreadsheetUtilities.CreateEmptyStyle()));
        }
        /// <summary>
        /// Creates a new SpreadsheetFontControl object.
        /// </summary>
        public SpreadsheetFontControl()
            : base()
        {
        }
        #endregion Constructor

        // Overrides
        #region OnApplyTemplate

        /// <summary>
        /// Finds and caches template parts.
        /// </summary>
        public override void OnApplyTemplate()
        {
            // On re-templating, the old handler is detached first so the view model never calls
            // OnViewModelPropertyChanged twice per change.
            if (_fontPreviewControl != null)
            {
                this.ViewModel.PropertyChanged -= new PropertyChangedEventHandler(OnViewModelPropertyChanged);
                _fontPreviewControl = null;
            }

            base.OnApplyTemplate();

            // A missing or wrongly typed part throws InvalidOperationException with a localized
            // message naming the part and its expected type.
            _fontPreviewControl = GetTemplateChild(PartFontPreviewControl) as SpreadsheetFontPreviewControl;
            if (_fontPreviewControl == null)
            {
                throw new InvalidOperationException(SpreadsheetUtilities.GetResourceString(null, "LE_MissingTemplatePart", new object[] { PartFontPreviewControl,  typeof(SpreadsheetFontPreviewControl).Name, typeof(SpreadsheetFontPreviewControl).Name }));
            }
            _fontPreviewControl.BorderThickness = new Thickness(0);
            // The handler is attached only after the preview part is found, because
            // UpdateFontPreview writes into it.
            this.ViewModel.PropertyChanged += new PropertyChangedEventHandler(OnViewModelPropertyChanged);


            // Both markers are required, because UpdateFontPreview sets a transform on each of
            // them without a null check.
            _leftBaselineMarker = GetTemplateChild(PartLeftBaselineMarker) as Rectangle;
            if (_leftBaselineMarker == null)
            {
                throw new InvalidOperationException(SpreadsheetUtilities.GetResourceString(null, "LE_MissingTemplatePart", new object[] { PartLeftBaselineMarker, typeof(Rectangle).Name, typeof(Rectangle).Name }));
            }
            _rightBaselineMarker = GetTemplateChild(PartRightBaselineMarker) as Rectangle;
            if (_rightBaselineMarker == null)
            {
                throw new InvalidOperationException(SpreadsheetUtilities.GetResourceString(null, "LE_MissingTemplatePart", new object[] { PartRightBaselineMarker, typeof(Rectangle).Name, typeof(Rectangle).Name }));
            }

            // The first preview is drawn only when a font name is already selected; otherwise
            // drawing waits for the first matching property change.
            if (!string.IsNullOrEmpty(ViewModel.SelectedFontName))
            {
                UpdateFontPreview();
            }
        }
        #endregion OnApplyTemplate

        #region ViewModel

        /// <summary>
        /// Returns null when DataContext is not a FontControlViewModel.
        /// </summary>
        private FontControlViewModel ViewModel
        {
            get
            {
                return this.DataContext as FontControlViewModel;
            }
        }
        #endregion ViewModel

        #region OnViewModelPropertyChanged

        private void OnViewModelPropertyChanged(object sender, PropertyChangedEventArgs e)
        {
            // Only these property names redraw the preview; all other notifications are ignored.
            switch (e.PropertyName)
            {
                case "SelectedFontName":
                case "SelectedFontSize":
                case "SelectedFontColorInfo":
                case "SelectedFontStyle":
                case "SelectedFontUnderlineStyle":
                case "Strikeout":
                case "Subscript":
                case "Superscript":
                    this.UpdateFontPreview();
                    break;
            }
        }
        #endregion

        #region UpdateFontPreview

        private void UpdateFontPreview()
        {
            // A1 is the cell the preview control sizes to fill itself, so it is the only cell
            // whose font matters.
            Documents.Excel.WorksheetCell cell = _fontPreviewControl.Workbook.Worksheets[0].GetCell("A1");
            this.ViewModel.UpdateFontPreviewCellFontInfo(cell);

            // Offsets are in device-independent units below the markers' template position; 11 is
            // the reference size and 72 the top of the size range.
            double baselinePositionMin = 2;
            double baselinePositionMax = 32;
            double controlDefaultFontSize = 11;
            double controlMaximumFontSize = 72;
            double baselinePosition = baselinePositionMin;
            // For sizes below 11 the result is always 2: size 8 gives 2 - (3/11 × 2) ≈ 1.45, which
            // Math.Max lifts back to 2.
            if (ViewModel.SelectedFontSize < controlDefaultFontSize)
            {
                double difference = (controlDefaultFontSize - ViewModel.SelectedFontSize) / controlDefaultFontSize * baselinePositionMin;
                baselinePosition -= difference;

                baselinePosition = Math.Max(baselinePositionMin, baselinePosition);
            }
            else
            {
                double rangeSpan = controlMaximumFontSize - controlDefaultFontSize;
                // rangeSpan cancels out, so the offset grows by 0.9 per point above 11: size 20
                // gives 2 + 8.1 = 10.1, and any size above about 44.3 is clamped to 32 (72 would
                // give 56.9).
                double difference = (ViewModel.SelectedFontSize - controlDefaultFontSize) / rangeSpan * rangeSpan * 0.9;
                baselinePosition += difference;

                baselinePosition = Math.Min(baselinePositionMax, baselinePosition);
            }

            // One transform is shared by both markers so they always move together; a positive Y
            // moves them down.
            TranslateTransform translateTransform = new TranslateTransform(0, baselinePosition);

            _leftBaselineMarker.RenderTransform = translateTransform;
            _rightBaselineMarker.RenderTransform = translateTransform;
        }
        #endregion UpdateFontPreview
    }
}
