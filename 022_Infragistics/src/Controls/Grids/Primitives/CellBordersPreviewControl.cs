#nullable disable
using System.ComponentModel;
using Infragistics.Controls.Grids.Core;
using Infragistics.Controls.Grids.Core.Dialogs;
using Infragistics.Documents.Excel;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Media;

namespace Infragistics.Controls.Grids.Primitives
{
	/// <summary>
	/// A <see cref="XamSpreadsheet"/> derivative specialized to preview the border settings of a cell.
	/// </summary>
	/// <remarks>
	/// <para class="body">The purpose of this class is to provide an embeddable approximate view of the <see cref="FormatCellsDialogBorderInfo"/> settings. 
	/// The central aim of this class is to provide a view to the borders. Most, if not all, other properties of <see cref="XamSpreadsheet"/> 
	/// should be used with care, and are only exposed for a more convenient API.</para>
	/// </remarks>
	/// <seealso cref="XamSpreadsheet"/>
	public class CellBordersPreviewControl : XamSpreadsheet
	{
		#region Members

		private bool _initialized;
		private CellBordersPreviewControlHelper _cellBordersPreviewControlHelper;

		#endregion Members

		#region Constructor

		static CellBordersPreviewControl()
		{
			// The preview is display only: it gets no focus visual and is not focusable.
			FocusVisualStyleProperty.OverrideMetadata(typeof(CellBordersPreviewControl), new FrameworkPropertyMetadata(SpreadsheetUtilities.CreateEmptyStyle()));
			FocusableProperty.OverrideMetadata(typeof(CellBordersPreviewControl), new FrameworkPropertyMetadata(false));
			// The data context is watched through metadata rather than an event, so every instance
			// picks up the border info from a TabItemDataContext.
			DataContextProperty.OverrideMetadata(typeof(CellBordersPreviewControl), new FrameworkPropertyMetadata((o, e) =>
			{
				if (o is CellBordersPreviewControl cellBordersPreview)
				{
					cellBordersPreview.OnDataContextChanged();
				}
			}));
		}

		/// <summary>
		/// Creates an instance of <see cref="CellBordersPreviewControl"/>.
		/// </summary>
		public CellBordersPreviewControl()
		{
			this.IsFormulaBarVisible = false;
			// Tab bar, scroll bars, headers and gridlines are turned off so that only the cell
			// borders stay visible.
			this.Workbook.WindowOptions.TabBarVisible = false;
			this.Workbook.WindowOptions.ScrollBars = ScrollBars.None;

			Worksheet sheet = this.Workbook.Worksheets[0];
			sheet.DisplayOptions.ShowRowAndColumnHeaders = false;
			sheet.DisplayOptions.ShowGridlines = false;


			// Every selection brush is overridden with Transparent so that the active cell
			// selection does not hide the previewed borders.
			ResourceDictionary resourceNames = new ResourceDictionary();

			var resourceNamesClear = System.Windows.Media.Brushes.Transparent;
			resourceNames[SpreadsheetResourceId.CellSelectionHandleBorder.ToString()] = resourceNamesClear;
			resourceNames[SpreadsheetResourceId.CellSelectionInnerBorder.ToString()] = resourceNamesClear;
			resourceNames[SpreadsheetResourceId.CellSelectionOuterBorder.ToString()] = resourceNamesClear;
			resourceNames[SpreadsheetResourceId.CellSelectionHandleFill.ToString()] = resourceNamesClear;
			resourceNames[SpreadsheetResourceId.CellSelectionFill.ToString()] = resourceNamesClear;
			resourceNames[SpreadsheetResourceId.CellSelectionDragBorder.ToString()] = resourceNamesClear;

			ResourceProviderResolved.ResourceOverrides = resourceNames;

			// Initialization waits for a size change, because the helper needs the actual pixel
			// size. Each size change also disables the control again to keep it from taking input.
			this.SizeChanged += (s, a) =>
			{
				this.IsEnabled = false;

				if (!_initialized)
				{
					this.Initialize();
				}
			};
			this.Loaded += (s, a) =>
			{
			};
			this.Initialized += (s, e) =>
			{
			};
		}

		#endregion Constructor

		#region Properties

		#region OriginalWorkbook
		/// <summary>
		/// Identifies the <see cref="OriginalWorkbook"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty OriginalWorkbookProperty = DependencyProperty.Register(
			OriginalWorkbookPropertyName,
			typeof(Workbook),
			typeof(CellBordersPreviewControl),
			new PropertyMetadata((Workbook)null, OnOriginalWorkbookPropertyChanged));

		static void OnOriginalWorkbookPropertyChanged(DependencyObject d, DependencyPropertyChangedEventArgs e)
		{
		}

		/// <summary>
		/// The workbook whose border settings are previewed.
		/// </summary>
		public Workbook OriginalWorkbook
		{
			get { return (Workbook)this.GetValue(OriginalWorkbookProperty); }
			set { this.SetValue(OriginalWorkbookProperty, value); }
		}

		internal const string OriginalWorkbookPropertyName = "OriginalWorkbook";
		#endregion OriginalWorkbook

		#region PreviewBackgroundColor
		/// <summary>
		/// Identifies the <see cref="PreviewBackgroundColor"/> dependency property.
		/// </summary>
		/// <seealso cref="PreviewBackgroundColor"/>
		public static readonly DependencyProperty PreviewBackgroundColorProperty = DependencyProperty.Register(
			PreviewBackgroundColorPropertyName,
			typeof(Color),
			typeof(CellBordersPreviewControl),
			new PropertyMetadata(Colors.Transparent, OnPreviewBackgroundColorPropertyChanged));

		private static void OnPreviewBackgroundColorPropertyChanged(DependencyObject d, DependencyPropertyChangedEventArgs e)
		{
			CellBordersPreviewControl preview = (CellBordersPreviewControl)d;
			// The loop covers a fixed 4 by 4 block of cells on the first sheet, which is assumed
			// to be the preview area. The foreground handler uses the same range.
			for (int i = 0; i < 4; i++)
			{
				for (int j = 0; j < 4; j++)
				{
					preview.Workbook.Worksheets[0].Rows[i].Cells[j].CellFormat.Fill = Documents.Excel.CellFill.CreateSolidFill(
						new WorkbookColorInfo((Color)e.NewValue));
				}
			}

			preview.Background = new SolidColorBrush((Color)e.NewValue);
		}

		/// <summary>
		/// Background color of preview region.
		/// </summary>
		/// <seealso cref="PreviewBackgroundColorProperty"/>
		public Color PreviewBackgroundColor
		{
			get { return (Color)this.GetValue(PreviewBackgroundColorProperty); }
			set { this.SetValue(PreviewBackgroundColorProperty, value); }
		}

		internal const string PreviewBackgroundColorPropertyName = "PreviewBackgroundColor";
		#endregion Background

		#region PreviewForegroundColor
		/// <summary>
		/// Identifies the <see cref="PreviewForegroundColor"/> dependency property.
		/// </summary>
		/// <seealso cref="PreviewForegroundColor"/>
		public static readonly DependencyProperty PreviewForegroundColorProperty = DependencyProperty.Register(
			PreviewForegroundColorPropertyName,
			typeof(Color),
			typeof(CellBordersPreviewControl),
			new PropertyMetadata(Colors.Transparent, OnPreviewForegroundColorPropertyChanged));

		private static void OnPreviewForegroundColorPropertyChanged(DependencyObject d, DependencyPropertyChangedEventArgs e)
		{
			CellBordersPreviewControl preview = (CellBordersPreviewControl)d;
			for (int i = 0; i < 4; i++)
			{
				for (int j = 0; j < 4; j++)
				{
					preview.Workbook.Worksheets[0].Rows[i].Cells[j].CellFormat.Font.ColorInfo = new WorkbookColorInfo((Color)e.NewValue);
				}
			}
		}

		/// <summary>
		/// Foreground color of preview region.
		/// </summary>
		/// <seealso cref="PreviewForegroundColorProperty"/>
		public Color PreviewForegroundColor
		{
			get { return (Color)this.GetValue(PreviewForegroundColorProperty); }
			set { this.SetValue(PreviewForegroundColorProperty, value); }
		}

		internal const string PreviewForegroundColorPropertyName = "PreviewForegroundColor";
		#endregion Foreground

		#region TotalPreviewCols
		/// <summary>
		/// Returns total number of columns programmatically set in preview.
		/// </summary>
		public int TotalPreviewCols
		{
			// This throws before the control has been initialized, because the helper is created
			// only in Initialize.
			get { return this._cellBordersPreviewControlHelper.TotalPrimaryCols; }
		}
		#endregion TotalPreviewCols

		#region TotalPreviewRows
		/// <summary>
		/// Returns total number of rows programmatically set in preview.
		/// </summary>
		public int TotalPreviewRows
		{
			get { return this._cellBordersPreviewControlHelper.TotalPrimaryRows; }
		}
		#endregion TotalPreviewCols

		#region CellBorderInfo
		internal const string PreviewCellBorderInfoPropertyName = "PreviewCellBorderInfo";

		internal static readonly DependencyProperty PreviewCellBorderInfoProperty = DependencyProperty.Register(
			PreviewCellBorderInfoPropertyName,
			typeof(FormatCellsDialogBorderInfo),
			typeof(CellBordersPreviewControl),
			new PropertyMetadata(null, OnPreviewCellBorderInfoPropertyChanged));

		private static void OnPreviewCellBorderInfoPropertyChanged(DependencyObject d, DependencyPropertyChangedEventArgs e)
		{
		}

		internal FormatCellsDialogBorderInfo PreviewCellBorderInfo
		{
			get { return (FormatCellsDialogBorderInfo)this.GetValue(PreviewCellBorderInfoProperty); }
			set { this.SetValue(PreviewCellBorderInfoProperty, value); }
		}

		#endregion Properties

		#endregion Properties

		#region Methods

		/// <summary>
		/// Method for returning a <see cref="WorkbookColorInfo"/> value based on the specified row and column indexes, and the specified border side. 
		/// </summary>
		/// <param name="rowIndex">Row index of the cell from which the border color is to be returned. Indexes are based 0.</param>
		/// <param name="colIndex">Column index of the cell. Based 0.</param>
		/// <param name="borderSide">Description of which border of the specfied cell is being queried. Can be top, left, bottom or right.</param>
		/// <returns>Returns the <see cref="WorkbookColorInfo"/> value of the border color. Returns the default value of null if there is no border of the given side.</returns>
		public WorkbookColorInfo GetBorderLineColor(int rowIndex, int colIndex, string borderSide)
		{
			return this._cellBordersPreviewControlHelper.GetBorderLineColor(rowIndex, colIndex, borderSide);
		}

		/// <summary>
		/// Method for returning a <see cref="CellBorderLineStyle"/> value based on the specified row and column indexes, and the specified border side. 
		/// </summary>
		/// <param name="rowIndex">Row index of the cell from which the border color is to be returned. Indexes are based 0.</param>
		/// <param name="colIndex">Column index of the cell. Based 0.</param>
		/// <param name="borderSide">Description of which border of the specfied cell is being queried. Can be top, left, bottom or right.</param>
		/// <returns>Returns the <see cref="CellBorderLineStyle"/> value of the border color. Returns the default value of null if there is no border of the given side.</returns>
		public CellBorderLineStyle? GetBorderLineStyle(int rowIndex, int colIndex, string borderSide)
		{
			return this._cellBordersPreviewControlHelper.GetBorderLineStyle(rowIndex, colIndex, borderSide);
		}

		private void Initialize()
		{
			// Without border info there is nothing to preview. _initialized stays false, so a
			// later size change tries again.
			if (this.PreviewCellBorderInfo == null)
			{
				return;
			}

			if (_initialized)
			{
				return;
			}

			// Actual sizes are logical units and are converted to device pixels before being
			// handed to the helper.
			int previewActualWidth = Infragistics.Windows.Utilities.ConvertFromLogicalPixels(this.ActualWidth);
			int previewActualHeight = Infragistics.Windows.Utilities.ConvertFromLogicalPixels(this.ActualHeight);

			_cellBordersPreviewControlHelper = new CellBordersPreviewControlHelper(this.Workbook,
				this.PreviewCellBorderInfo, previewActualWidth, previewActualHeight, this.OriginalWorkbook, 9);

			// The flag is set only after the helper exists, so each instance builds its helper at
			// most once, using its size at that moment.
			_initialized = true;
		}

		private void OnDataContextChanged()
		{
			if (this.DataContext is TabItemDataContext dataContext)
			{
				// Any other kind of data context leaves the current border info unchanged.
				this.PreviewCellBorderInfo = dataContext.ViewModel.CellBorderInfo;
			}
		}

		#endregion Methods

	}
}
