using System;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.Collections.Specialized;
using System.ComponentModel;
using System.Linq;
using System.Reflection;
using System.Windows;
using System.Windows.Automation.Peers;
using System.Windows.Controls;
using System.Windows.Controls.Primitives;
using System.Windows.Data;
using System.Windows.Input;
using System.Windows.Media;
using System.Windows.Threading;

using Infragistics.Controls.Grids.AutomationPeers;
using Infragistics.Controls.Menus;
using Infragistics.Olap;
using Infragistics.Themes;
using Infragistics.Windows.Reporting;
using System.ComponentModel.DataAnnotations;
using Infragistics.Windows.Licensing;
using Infragistics.Windows;
using Infragistics.DragDrop;
using Infragistics.Controls.Grids.Primitives;
using Infragistics.Olap.Data;

namespace Infragistics.Controls.Grids
{
	/// <summary>
	/// The XamPivotGrid control is a lightweight, dynamically bound, data aggregation control designed to arrange, aggregate and summarize measures.
	/// </summary>
	[TemplatePart(Name = "MainLayout", Type = typeof(PivotGridPanel))]
	[LicenseProvider(typeof(global::Infragistics.Windows.Licensing.UltraLicenseProvider))]
	[UltraLicense("XamPivotGrid", UltraLicenseAttribute.WpfProductType.Trial)]
	public class XamPivotGrid : Control, IEmbeddedVisualPaginatorFactory, Infragistics.ICommandTarget, IPivotViewModel, IPivotScrollInfo, System.ComponentModel.INotifyPropertyChanged, IDisposable, IPivotStringSetting, IPivotDragDrop
	{
		#region Private Members

		private PivotReportSettings _reportSettings;
		private const int DragOffset = 3;
		private HiddenAxisSettings _hiddenAxisSettings;
		private EditSettings _editSettings;
		private RowsFieldDropAreaControl _rowsDropArea;
		private ColumnsFieldDropAreaControl _columnsDropArea;
		private FiltersFieldDropAreaControl _filtersDropArea;
		private MeasuresFieldDropAreaControl _measuresDropArea;
		private Panel _areaItemChooserControlPanel;
		private PivotColumnResizingSettings _columnResizingSettings;
		private PivotSortingSettings _sortingSettings;
		private PivotCell _activeCell;
		private PivotGridPanel _gridPanel;
		private ScrollBar _verticalScrollbar;
		private ScrollBar _horizontalScrollbar;
		private PivotGridCellBase _mouseDownCell;
		private PivotGridCellBase _doubleClickCell;
		private long _doubleClickTimeStamp;
		private double _minRowsHeaderWidth;
		private PivotSelectionSettings _selectionSettings;
		private PivotDragSelectType _dragSelectType;
		private Point _mousePosition;
		private RowsAreaSettings _rowsAreaSettings;
		private ColumnsAreaSettings _columnsAreaSettings;
		private FiltersAreaSettings _filtersAreaSettings;
		private MeasuresAreaSettings _measuresAreaSettings;
		private DispatcherTimer _selectRowsCellsTimer;
		private PivotCellBase _mouseOverCell;
		private int _columnEditIndex;
		private int _rowEditIndex;
		private bool _shouldKeepEdit;
		private bool _isDragging;
		private bool _isMouseCaptured;
		private Point _initialDraggingPosition;
		private bool _isTemplateApplied;
		private bool _layoutUpdated;
		private Collection<HeaderTemplate> _columnHeaderTemplates;
		private Collection<HeaderTemplate> _rowHeaderTemplates;
		private Collection<DataCellTemplate> _dataCellTemplates;
		private Collection<KpiCellTemplate> _kpiCellTemplates;
		private FieldChooser _fieldChooser;

		#endregion Private Members

		#region Base class overrides

		IEmbeddedVisualPaginator IEmbeddedVisualPaginatorFactory.Create()
		{
            // The report gets the existing settings, or defaults when there are none.
            return new PivotGridReportControl(this, ReportSettings ?? new PivotReportSettings());
		}

        /// <summary>
        /// Gets/sets the object that holds the parameters for generating report from <see cref="XamPivotGrid"/>.
        /// </summary>
        /// <value>A <see cref="PivotReportSettings"/> instance.</value>
        public PivotReportSettings ReportSettings 
        {
            get
            {
                if (this._reportSettings == null)
                {
                    this._reportSettings = new PivotReportSettings();
                }
                return this._reportSettings;
            }
            set
            {
                if (this._reportSettings != value)
                {
                    this._reportSettings = value;
                    this.OnPropertyChanged("ReportSettings");
                }
            }
        }

		/// <summary>
		/// Initializes the static resources for <see cref="XamPivotGrid"/> class.
		/// </summary>
		static XamPivotGrid()
		{
			AllowCompactLayoutProperty = DependencyProperty.Register("AllowCompactLayout", typeof(bool), typeof(XamPivotGrid), new PropertyMetadata(new PropertyChangedCallback(XamPivotGrid.AllowCompactLayoutChanged)));
			SuperCompactLayoutIndentProperty = DependencyProperty.Register("SuperCompactLayoutIndent", typeof(int), typeof(XamPivotGrid), new PropertyMetadata(new PropertyChangedCallback(XamPivotGrid.SuperCompactLayoutIndentChanged)));
			CompactLayoutIndentProperty = DependencyProperty.Register("CompactLayoutIndent", typeof(int), typeof(XamPivotGrid), new PropertyMetadata(20, new PropertyChangedCallback(XamPivotGrid.CompactLayoutIndentChanged)));
			AllowSuperCompactLayoutProperty = DependencyProperty.Register("AllowSuperCompactLayout", typeof(bool), typeof(XamPivotGrid), new PropertyMetadata(new PropertyChangedCallback(XamPivotGrid.AllowSuperCompactLayoutChanged)));
			AllowHidingColumnsProperty = DependencyProperty.Register("AllowHidingColumns", typeof(bool), typeof(XamPivotGrid), new PropertyMetadata(new PropertyChangedCallback(XamPivotGrid.AllowHidingColumnsChanged)));
			AllowHiddingColumnsProperty = XamPivotGrid.AllowHidingColumnsProperty;
			AllowHidingRowsProperty = DependencyProperty.Register("AllowHidingRows", typeof(bool), typeof(XamPivotGrid), new PropertyMetadata(new PropertyChangedCallback(XamPivotGrid.AllowHidingRowsChanged)));
			AllowHiddingRowsProperty = XamPivotGrid.AllowHidingRowsProperty;
			AllowHeaderRowsSortingProperty = DependencyProperty.Register("AllowHeaderRowsSorting", typeof(bool), typeof(XamPivotGrid), new PropertyMetadata(new PropertyChangedCallback(XamPivotGrid.AllowHeaderRowsSortingChanged)));
			AllowHeaderColumnsSortingProperty = DependencyProperty.Register("AllowHeaderColumnsSorting", typeof(bool), typeof(XamPivotGrid), new PropertyMetadata(new PropertyChangedCallback(XamPivotGrid.AllowHeaderColumnsSortingChanged)));
			CellStyleProperty = DependencyProperty.Register("CellStyle", typeof(Style), typeof(XamPivotGrid), new PropertyMetadata(new PropertyChangedCallback(XamPivotGrid.CellStyleChanged)));
			DataSourceProperty = DependencyProperty.Register("DataSource", typeof(IOlapViewModel), typeof(XamPivotGrid), new PropertyMetadata(new PropertyChangedCallback(XamPivotGrid.DataSourceChanged)));
			EditorStyleProperty = DependencyProperty.Register("EditorStyle", typeof(Style), typeof(XamPivotGrid), new PropertyMetadata(new PropertyChangedCallback(XamPivotGrid.EditorStyleChanged)));
			EnableAdvancedFilteringProperty = DependencyProperty.Register("EnableAdvancedFiltering",typeof(bool),typeof(XamPivotGrid),new PropertyMetadata(new PropertyChangedCallback(XamPivotGrid.EnableAdvancedFilteringChanged)));
			ColumnHeaderStyleProperty = DependencyProperty.Register("ColumnHeaderStyle", typeof(Style), typeof(XamPivotGrid), new PropertyMetadata(new PropertyChangedCallback(XamPivotGrid.ColumnHeaderStyleChanged)));
			ParentInFrontForColumnsProperty = DependencyProperty.Register("ParentInFrontForColumns", typeof(bool), typeof(XamPivotGrid), new PropertyMetadata(new PropertyChangedCallback(XamPivotGrid.ParentInFrontForColumnsChanged)));
			ParentInFrontForRowsProperty = DependencyProperty.Register("ParentInFrontForRows", typeof(bool), typeof(XamPivotGrid), new PropertyMetadata(new PropertyChangedCallback(XamPivotGrid.ParentInFrontForRowsChanged)));
			PivotPartTypeProperty = DependencyProperty.RegisterAttached("PivotPartType", typeof(PivotPartType), typeof(XamPivotGrid), new PropertyMetadata(PivotPartType.None, new PropertyChangedCallback(XamPivotGrid.OnPivotPartTypeChanged)));
			RowHoverProperty = DependencyProperty.Register("RowHover", typeof(PivotRowHoverType), typeof(XamPivotGrid), new PropertyMetadata(new PropertyChangedCallback(XamPivotGrid.RowHoverChanged)));
			RowHeaderStyleProperty = DependencyProperty.Register("RowHeaderStyle", typeof(Style), typeof(XamPivotGrid), new PropertyMetadata(new PropertyChangedCallback(XamPivotGrid.RowHeaderStyleChanged)));
			TotalRowStyleProperty = DependencyProperty.Register("TotalRowStyle", typeof(Style), typeof(XamPivotGrid), new PropertyMetadata(new PropertyChangedCallback(XamPivotGrid.TotalRowStyleChanged)));
			TotalColumnStyleProperty = DependencyProperty.Register("TotalColumnStyle", typeof(Style), typeof(XamPivotGrid), new PropertyMetadata(new PropertyChangedCallback(XamPivotGrid.TotalColumnStyleChanged)));
			DefaultStyleKeyProperty.OverrideMetadata(typeof(XamPivotGrid), new FrameworkPropertyMetadata(typeof(XamPivotGrid)));
			ThemeManager.RegisterControl(typeof(XamPivotGrid));
		}

		/// <summary>
		/// Initializes a new instance of the <see cref="XamPivotGrid"/> class.
		/// </summary>
		public XamPivotGrid()
		{
			// In design mode, one XamDataTree is created and discarded.
			if (DesignerProperties.GetIsInDesignMode(this)) {
				XamDataTree t = new XamDataTree();
			}
			this.GridLayout = new PivotGridLayout(this);
			this.RowsManager = new PivotRowsManager(this);
			this._initialDraggingPosition = new Point(0, 0);
			_setting = new PivotStringSettings();

			Utilities.ValidateLicense(typeof(XamPivotGrid), this);

			//General used handlers
			this.AddHandler(UIElement.KeyDownEvent, new KeyEventHandler(this.PivotGrid_KeyDown), true);
			this.AddHandler(UIElement.MouseLeftButtonDownEvent, new MouseButtonEventHandler(this.PivotGrid_MouseLeftButtonDown), false);
			this.AddHandler(UIElement.MouseLeftButtonUpEvent, new MouseButtonEventHandler(this.PivotGrid_MouseLeftButtonUp), false);
			this.LayoutUpdated += new EventHandler(this.XamPivotGrid_LayoutUpdated);
			PivotCellEditController.RegisterGrid(this);

			MinEmptyRowsHeaderWidth = 150;
			this.Loaded += delegate(object sender, RoutedEventArgs args) { CommandSourceManager.RegisterCommandTarget(this); };
			this.Unloaded += delegate(object sender, RoutedEventArgs args) { CommandSourceManager.UnregisterCommandTarget(this); };
		}

		#endregion Base class overrides

		#region Public Properties

		#region ActiveCell

		/// <summary>
		/// Gets/sets the active PivotCell.
		/// </summary>
		/// <value>The  <see cref="PivotCell"/> that is currently active.</value>
		public PivotCell ActiveCell
		{
			get { return _activeCell; }
			set
			{
				this.SetActiveCell(value, PivotCellAlignment.NotSet, PivotInvokeAction.Code, true, true, true);
			}
		}

		#endregion ActiveCell

		#region AllowCompactLayout

		/// <summary>
		/// Identifies the <see cref="XamPivotGrid.AllowCompactLayout"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty AllowCompactLayoutProperty;
		/// <summary>
		/// Returns true if the Compact layout is allowed, and false in other case.
		/// </summary>
		public bool AllowCompactLayout
		{
			get { return (bool)this.GetValue(XamPivotGrid.AllowCompactLayoutProperty); }
			set
			{
				this.SetValue(XamPivotGrid.AllowCompactLayoutProperty, value);
			}
		}
		private static void AllowCompactLayoutChanged(DependencyObject obj, DependencyPropertyChangedEventArgs e)
		{
			XamPivotGrid pvt = (XamPivotGrid)obj;
			// Setting the other layout flag through its "Silence" setter re-enters this callback
			// path; this flag makes that nested callback return at once, so the two flags never
			// bounce each other and only the outer change arranges the layout and raises
			// PropertyChanged.
			if (pvt._changePropertySilence)
			{
				pvt._changePropertySilence = false;
				return;
			}
			// Compact and super-compact layouts are mutually exclusive: turning this one on (or
			// changing it at all) clears the other without running the other's arrange logic.
			if (pvt.AllowSuperCompactLayout)
				pvt.SetAllowSuperCompactLayoutSilence(false);
			
			if (pvt.DataSource != null && pvt.DataSource.Result != null)
			{
				pvt.ArrangeLayout();
			}

			pvt.OnAllowCompactLayoutChanged((bool)e.NewValue, (bool)e.OldValue);
		}

		/// <summary>
		/// Called before the AllowCompactLayout property value changes.
		/// </summary>
		protected virtual void OnAllowCompactLayoutChanged(bool newValue, bool oldValue)
		{
			this.OnPropertyChanged("AllowCompactLayout");
		}

		#endregion //AllowCompactLayout

		#region AllowCompactLayout internals

		/// <summary>
		/// One-shot flag shared by both compact-layout callbacks. It is set just before a
		/// programmatic SetValue and cleared by the first callback that sees it. If SetValue does
		/// not change the value, no callback runs and the flag stays set, so the next real change
		/// of either property would be swallowed.
		/// </summary>
		bool _changePropertySilence;
		internal void SetAllowCompactLayoutSilence(bool value)
		{
			_changePropertySilence = true;
			this.AllowCompactLayout = value;
		}

		#endregion //AllowCompactLayout internals

		#region SuperCompactLayoutIndent

		/// <summary>
		/// Identifies the <see cref="XamPivotGrid.SuperCompactLayoutIndent"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty SuperCompactLayoutIndentProperty;
		/// <summary>
		/// Indentation used in SuperCompact layout.
		/// </summary>
		public int SuperCompactLayoutIndent
		{
			get { return (int)this.GetValue(XamPivotGrid.SuperCompactLayoutIndentProperty); }
			set
			{
				this.SetValue(XamPivotGrid.SuperCompactLayoutIndentProperty, value);
			}
		}
		private static void SuperCompactLayoutIndentChanged(DependencyObject obj, DependencyPropertyChangedEventArgs e)
		{
			XamPivotGrid pvt = (XamPivotGrid)obj;
			
            // Only widths the layout computed itself are reset to zero so they are measured again
            // with the new indent; widths set explicitly (IsColumnWidthSetFrom) are kept.
            foreach (PivotHeaderColumn column in pvt.GridLayout.PrivateColumnsForRowPanel)
            {
                if (!column.IsColumnWidthSetFrom) 
                {
                    column.ColumnWidthInternal = 0;
                }
            }
            
            pvt.OnSuperCompactLayoutIndentChanged((int)e.NewValue, (int)e.OldValue);
			pvt.InvalidateScrollPanel();
		}

		/// <summary>
		/// Called before the SuperCompactLayoutIndent property value changes.
		/// </summary>
		protected virtual void OnSuperCompactLayoutIndentChanged(int newValue, int oldValue)
		{
			this.OnPropertyChanged("SuperCompactLayoutIndent");
		}

		#endregion //SuperCompactLayoutIndent

		#region CompactLayoutIndent

		/// <summary>
		/// Identifies the CompactLayoutIndent dependency property
		/// </summary>
		public static readonly DependencyProperty CompactLayoutIndentProperty;
		
		/// <summary>
		/// Indentation used in Compact Layout.
		/// </summary>
		public int CompactLayoutIndent
		{
			get { return (int)this.GetValue(CompactLayoutIndentProperty); }
			set
			{
				this.SetValue(CompactLayoutIndentProperty, value);
			}
		}
		private static void CompactLayoutIndentChanged(DependencyObject obj, DependencyPropertyChangedEventArgs e)
		{
			XamPivotGrid pvt = (XamPivotGrid)obj;
			pvt.OnCompactLayoutIndentChanged((int)e.NewValue, (int)e.OldValue);
			pvt.InvalidateScrollPanel();
		}

		/// <summary>
		/// Called before the CompactLayoutIndent property value changes.
		/// </summary>
		protected virtual void OnCompactLayoutIndentChanged(int newValue, int oldValue)
		{
			this.OnPropertyChanged("CompactLayoutIndent");
		}

		#endregion //CompactLayoutIndent

		#region AllowSuperCompactLayout
		/// <summary>
		/// Identifies the <see cref="XamPivotGrid.AllowSuperCompactLayout"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty AllowSuperCompactLayoutProperty;
		/// <summary>
		/// Returns true if the SuperCompact layout is allowed, and false in other case.
		/// </summary>
		public bool AllowSuperCompactLayout
		{
			get { return (bool)this.GetValue(XamPivotGrid.AllowSuperCompactLayoutProperty); }
			set
			{
				this.SetValue(XamPivotGrid.AllowSuperCompactLayoutProperty, value);
			}
		}
		private static void AllowSuperCompactLayoutChanged(DependencyObject obj, DependencyPropertyChangedEventArgs e)
		{
			XamPivotGrid pvt = (XamPivotGrid)obj;
			// Mirror of the AllowCompactLayout guard: the nested callback raised by
			// SetAllowSuperCompactLayoutSilence consumes the flag and returns without arranging or
			// notifying.
			if (pvt._changePropertySilence)
			{
				pvt._changePropertySilence = false;
				return;
			}
			if (pvt.AllowCompactLayout)
				pvt.SetAllowCompactLayoutSilence(false);

			if (pvt.DataSource != null && pvt.DataSource.Result != null)
			{
				pvt.ArrangeLayout();
			}

			pvt.OnAllowSuperCompactLayoutChanged((bool)e.NewValue, (bool)e.OldValue);
		}

		/// <summary>
		/// Called before the AllowSuperCompactLayout property value changes.
		/// </summary>
		protected virtual void OnAllowSuperCompactLayoutChanged(bool newValue, bool oldValue)
		{
			this.OnPropertyChanged("AllowSuperCompactLayout");
		}

		#endregion //AllowSuperCompactLayout

		#region AllowSuperCompactLayout internals

		internal void SetAllowSuperCompactLayoutSilence(bool value)
		{
			_changePropertySilence = true;
			this.AllowSuperCompactLayout = value;
		}

		#endregion //AllowSuperCompactLayout internals

		#region AllowHidingColumns

		/// <summary>
		/// Identifies the <see cref="XamPivotGrid.AllowHidingColumns"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty AllowHidingColumnsProperty;
		/// <summary>
		/// Indicates if the header columns are allowed to be hidden/shown.
		/// </summary>
		public bool AllowHidingColumns
		{
			get { return (bool)this.GetValue(XamPivotGrid.AllowHidingColumnsProperty); }
			set
			{
				this.SetValue(XamPivotGrid.AllowHidingColumnsProperty, value);
			}
		}
		private static void AllowHidingColumnsChanged(DependencyObject obj, DependencyPropertyChangedEventArgs e)
		{
			((XamPivotGrid)obj).OnAllowHidingColumnsChanged((bool)e.NewValue, (bool)e.OldValue);
		}

		/// <summary>
		/// Called before the AllowHidingColumns property value changes.
		/// </summary>
		protected virtual void OnAllowHidingColumnsChanged(bool newValue, bool oldValue)
		{
			this.InvalidateScrollPanel();
			this.OnPropertyChanged("AllowHidingColumns");
		}

		#endregion AllowHidingColumns

		#region AllowHiddingColumns [Obsolete]

		/// <summary>
		/// Identifies the <see cref="AllowHiddingColumns"/> dependency property.
		/// </summary>
		[Obsolete("Please use the AllowHidingColumnsProperty field.")]
		[EditorBrowsable(EditorBrowsableState.Never), Browsable(false)]
		public static readonly DependencyProperty AllowHiddingColumnsProperty;
		/// <summary>
		/// Indicates if the header columns are allowed to be hidden/shown.
		/// </summary>
		[Obsolete("Please use the AllowHidingColumns property.")]
		[EditorBrowsable(EditorBrowsableState.Never), Browsable(false)]
		public bool AllowHiddingColumns
		{
			get { return AllowHidingColumns; }
			set { AllowHidingColumns = value; }
		}

		#endregion AllowHiddingColumns [Obsolete]

		#region AllowHidingRows

		/// <summary>
		/// Identifies the <see cref="XamPivotGrid.AllowHidingRows"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty AllowHidingRowsProperty;
		/// <summary>
		/// Indicates if the header rows are allowed to be hidden/shown.
		/// </summary>
		public bool AllowHidingRows
		{
			get { return (bool)this.GetValue(XamPivotGrid.AllowHidingRowsProperty); }
			set
			{
				this.SetValue(XamPivotGrid.AllowHidingRowsProperty, value);
			}
		}
		private static void AllowHidingRowsChanged(DependencyObject obj, DependencyPropertyChangedEventArgs e)
		{
			((XamPivotGrid)obj).OnAllowHidingRowsChanged((bool)e.NewValue, (bool)e.OldValue);
		}

		/// <summary>
		/// Called before the AllowHidingRows property value changes.
		/// </summary>
		protected virtual void OnAllowHidingRowsChanged(bool newValue, bool oldValue)
		{
			this.InvalidateScrollPanel();
			this.OnPropertyChanged("AllowHidingRows");
		}

		#endregion AllowHidingRows

		#region AllowHiddingRows [Obsolete]

		/// <summary>
		/// Identifies the <see cref="AllowHiddingRows"/> dependency property.
		/// </summary>
		[Obsolete("Please use the AllowHidingRowsProperty field.")]
		[EditorBrowsable(EditorBrowsableState.Never), Browsable(false)]
		public static readonly DependencyProperty AllowHiddingRowsProperty;
		/// <summary>
		/// Indicates if the header rows are allowed to be hidden/shown.
		/// </summary>
		[Obsolete("Please use the AllowHidingRows property.")]
		[EditorBrowsable(EditorBrowsableState.Never), Browsable(false)]
		public bool AllowHiddingRows
		{
			get { return AllowHidingRows; }
			set { AllowHidingRows = value; }
		}

		#endregion AllowHiddingRows [Obsolete]

		#region AllowHeaderRowsSorting

		/// <summary>
		/// Identifies the <see cref="XamPivotGrid.AllowHeaderRowsSorting"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty AllowHeaderRowsSortingProperty;
		/// <summary>
		/// Indicates if the rows inside the row headers area are allowed to be sorted.
		/// </summary>
		public bool AllowHeaderRowsSorting
		{
			get { return (bool)this.GetValue(XamPivotGrid.AllowHeaderRowsSortingProperty); }
			set
			{
				this.SetValue(XamPivotGrid.AllowHeaderRowsSortingProperty, value);
			}
		}
		private static void AllowHeaderRowsSortingChanged(DependencyObject obj, DependencyPropertyChangedEventArgs e)
		{
			((XamPivotGrid)obj).OnAllowHeaderRowsSortingChanged((bool)e.NewValue, (bool)e.OldValue);
		}

		/// <summary>
		/// Called before the AllowHeaderRowsSorting property value changes.
		/// </summary>
		protected virtual void OnAllowHeaderRowsSortingChanged(bool newValue, bool oldValue)
		{
			this.InvalidateScrollPanel();
			this.OnPropertyChanged("AllowHeaderRowsSorting");
		}

		#endregion //AllowHeaderRowsSorting

		#region AllowHeaderColumnsSorting

		/// <summary>
		/// Identifies the <see cref="XamPivotGrid.AllowHeaderColumnsSorting"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty AllowHeaderColumnsSortingProperty;
		/// <summary>
		/// Indicates if the columns inside the row column headers area are allowed to be sorted.
		/// </summary>
		public bool AllowHeaderColumnsSorting
		{
			get { return (bool)this.GetValue(XamPivotGrid.AllowHeaderColumnsSortingProperty); }
			set
			{
				this.SetValue(XamPivotGrid.AllowHeaderColumnsSortingProperty, value);
			}
		}
		private static void AllowHeaderColumnsSortingChanged(DependencyObject obj, DependencyPropertyChangedEventArgs e)
		{
			((XamPivotGrid)obj).OnAllowHeaderColumnsSortingChanged((bool)e.NewValue, (bool)e.OldValue);
		}

		/// <summary>
		/// Called before the AllowHeaderColumnsSorting property value changes.
		/// </summary>
		protected virtual void OnAllowHeaderColumnsSortingChanged(bool newValue, bool oldValue)
		{
			this.InvalidateScrollPanel();
			this.OnPropertyChanged("AllowHeaderColumnsSorting");
		}

		#endregion AllowHeaderColumnsSorting

		#region CellStyle

		/// <summary>
		/// Identifies the <see cref="XamPivotGrid.CellStyle"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty CellStyleProperty;
		/// <summary>
		/// Gets/sets the style to be used for rendering cells in the grid. 
		/// </summary>
		public Style CellStyle
		{
			get { return (Style)this.GetValue(XamPivotGrid.CellStyleProperty); }
			set
			{
				this.SetValue(XamPivotGrid.CellStyleProperty, value);
			}
		}
		private static void CellStyleChanged(DependencyObject obj, DependencyPropertyChangedEventArgs e)
		{
			XamPivotGrid pvt = (XamPivotGrid)obj;
			pvt.InvalidateScrollPanel();
			pvt.OnPropertyChanged("CellStyle");
		}

		#endregion CellStyle

		#region CellFormatString

		/// <summary>
		/// The format string used to change the appearance of the pivot cell values
		/// </summary>
		public string CellFormatString { get; set; }

		#endregion

		#region ColumnResizingSettings

		/// <summary>
		/// Gets/sets the object that holds the settings related to the resizing of the columns within the pivot grid.
		/// </summary>
		public PivotColumnResizingSettings ColumnResizingSettings
		{
			get
			{
				if (this._columnResizingSettings == null)
					this._columnResizingSettings = new PivotColumnResizingSettings();
				
				// The getter assigns Grid on every read, so a settings object set from outside
				// gets linked to this grid the first time it is read.
				this._columnResizingSettings.Grid = this;
				return this._columnResizingSettings;
			}
			set
			{
				if (value != this._columnResizingSettings)
				{
					this._columnResizingSettings = value;
					this.OnPropertyChanged("ColumnResizingSettings");
				}
			}
		}

		#endregion ColumnResizingSettings

		#region ColumnsAreaSettings

		/// <summary>
		/// Gets/sets the object that holds the settings related to the Column Headers area.
		/// </summary>
		public ColumnsAreaSettings ColumnsAreaSettings
		{
			get
			{
				if (this._columnsAreaSettings == null)
					this._columnsAreaSettings = new ColumnsAreaSettings();
				this._columnsAreaSettings.Grid = this;
				return this._columnsAreaSettings;
			}
			set
			{
				if (this._columnsAreaSettings != value)
				{
					this._columnsAreaSettings = value;
					this.OnPropertyChanged("ColumnsAreaSettings");
				}
			}
		}

		#endregion ColumnsAreaSettings

		#region DataRows

		/// <summary>
		/// Gets/sets the collection of <see cref="PivotDataRow"/> objects.
		/// </summary>
		public PivotDataRowCollection DataRows { get { return this.GridLayout.Rows; } }

		#endregion DataRows


		#region DataColumns

		/// <summary>
		/// Gets/sets the collection of <see cref="PivotDataColumn"/> objects.
		/// </summary>
		public PivotDataColumnCollection DataColumns { get { return this.GridLayout.Columns; } }

		#endregion DataColumns

		#region DataSource

		/// <summary>
		/// Identifies the <see cref="XamPivotGrid.DataSource"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty DataSourceProperty;
		/// <summary>
		/// Gets/sets the <see cref="IOlapViewModel"/> object to be used as data source of the pivot grid.
		/// </summary>
		public IOlapViewModel DataSource
		{
			get { return (IOlapViewModel)this.GetValue(XamPivotGrid.DataSourceProperty); }
			set
			{
				this.SetValue(XamPivotGrid.DataSourceProperty, value);
			}
		}
		private static void DataSourceChanged(DependencyObject obj, DependencyPropertyChangedEventArgs e)
		{
			XamPivotGrid grid = (XamPivotGrid)obj;
			IOlapViewModel newDataSource = e.NewValue as IOlapViewModel;
			IOlapViewModel oldDataSource = e.OldValue as IOlapViewModel;

			grid.OnDataSourceChanged(newDataSource, oldDataSource);
		}

		private void AreaItem_CollectionChanged(object sender, NotifyCollectionChangedEventArgs e)
		{

		}

		private void DataSourceResultChanged(object sender, Infragistics.Olap.ResultChangedEventArgs e)
		{
			this.DataSourceState = e.SourceState;
			IOlapViewModel model = sender as IOlapViewModel;
			if (model != null && model.Result != null)
			{
				// Result changes can arrive on another thread; the layout is then rebuilt through
				// the dispatcher.
				this.GridLayout.IsMeasureSelectedInternal = model.Measures.Count == 0 ? false : true;
				if (base.Dispatcher.CheckAccess())
					this.OnArrangeLayout();
				else
					base.Dispatcher.BeginInvoke(new Action(this.OnArrangeLayout), null);
			}
		}

		/// <summary>
		/// Called before the DataSource property value changes.
		/// </summary>
		protected virtual void OnDataSourceChanged(IOlapViewModel newDataSource, IOlapViewModel oldDataSource)
		{
			if (oldDataSource != null)
			{
				this.DataSourceState = null;
				oldDataSource.ResultChanged -= new EventHandler<ResultChangedEventArgs>(this.DataSourceResultChanged);
				oldDataSource.Columns.CollectionChanged -= new NotifyCollectionChangedEventHandler(this.AreaItem_CollectionChanged);
				oldDataSource.Rows.CollectionChanged -= new NotifyCollectionChangedEventHandler(this.AreaItem_CollectionChanged);
				oldDataSource.Measures.CollectionChanged -= new NotifyCollectionChangedEventHandler(this.AreaItem_CollectionChanged);
				BindingOperations.ClearBinding(this, XamPivotGrid.ParentInFrontForColumnsProperty);
				BindingOperations.ClearBinding(this, XamPivotGrid.ParentInFrontForRowsProperty);
			}
			if (newDataSource != null)
			{
				newDataSource.ResultChanged += new EventHandler<ResultChangedEventArgs>(this.DataSourceResultChanged);
				newDataSource.Columns.CollectionChanged += new NotifyCollectionChangedEventHandler(this.AreaItem_CollectionChanged);
				newDataSource.Rows.CollectionChanged += new NotifyCollectionChangedEventHandler(this.AreaItem_CollectionChanged);
				newDataSource.Measures.CollectionChanged += new NotifyCollectionChangedEventHandler(this.AreaItem_CollectionChanged);
				// The data source is given the grid's current values first, so the two-way
				// bindings below start from the grid's settings and do not overwrite them with the
				// source's.
				newDataSource.ParentInFrontForColumns = this.ParentInFrontForColumns;
				newDataSource.ParentInFrontForRows = this.ParentInFrontForRows;

				Binding binding = new Binding("ParentInFrontForColumns") { Mode = BindingMode.TwoWay, Source = newDataSource };
				this.SetBinding(XamPivotGrid.ParentInFrontForColumnsProperty, binding);

				Binding binding2 = new Binding("ParentInFrontForRows") { Mode = BindingMode.TwoWay, Source = newDataSource, UpdateSourceTrigger = UpdateSourceTrigger.PropertyChanged };
				this.SetBinding(XamPivotGrid.ParentInFrontForRowsProperty, binding2);

				if (newDataSource.Result != null)
				{
					GridLayout.Result = newDataSource.Result;
					this.ArrangeLayout();
				}
				// The schema is loaded here only after the first LayoutUpdated has already
				// happened. Before that, XamPivotGrid_LayoutUpdated loads it, so it is loaded just
				// once at startup.
				if (this._layoutUpdated)
				{
					newDataSource.LoadSchemaAsync();
				}
			}
			else
			{
				GridLayout.Result = null;
				this.GridLayout.InitializeLayout(true);
			}
			this.OnPropertyChanged("DataSource");
		}

		#endregion DataSource

		#region FieldChooser

        /// <summary>
        /// Gets or sets the FieldChooser that will be displayed for the grid.
        /// </summary>
        /// <value>A <see cref="FieldChooser"/> value.</value>
        public FieldChooser FieldChooser
        {
            get
            {
                return this._fieldChooser;
            }
            set
            {
                if (this._fieldChooser != value)
                {
                    // The chooser is detached from the panel and its owner before a replacement is
                    // attached; if the template is not applied yet, OnApplyTemplate adds it later.
                    if (this._fieldChooser != null)
                    {
                        if (this._areaItemChooserControlPanel != null)
                        {
                            this._areaItemChooserControlPanel.Children.Remove(this._fieldChooser);
                        }
                        this._fieldChooser.Owner = null;
                    }
                    this._fieldChooser = value;
                    if (this._fieldChooser != null)
                    {
                        if (this._areaItemChooserControlPanel != null)
                        {
                            this._areaItemChooserControlPanel.Children.Add(this._fieldChooser);
                        }
                        this._fieldChooser.Owner = this;
                    }
                }
            }
        }

        #endregion FieldChooser

        #region FiltersAreaSettings

        /// <summary>
        /// Gets/sets the object that holds the settings related to the Filters area.
        /// </summary>
        public FiltersAreaSettings FiltersAreaSettings
		{
			get
			{
				if (this._filtersAreaSettings == null)
					this._filtersAreaSettings = new FiltersAreaSettings();
				this._filtersAreaSettings.Grid = this;
				return this._filtersAreaSettings;
			}
			set
			{
				if (this._filtersAreaSettings != value)
				{
					this._filtersAreaSettings = value;
					this.OnPropertyChanged("FiltersAreaSettings");
				}
			}
		}

		#endregion FiltersAreaSettings

		#region HiddenRowsColumnsSettings

		/// <summary>
		/// Gets/sets the object that holds the settings related to the hidden rows and columns.
		/// </summary>
		public HiddenAxisSettings HiddenAxisSettings
		{
			get
			{
				if (this._hiddenAxisSettings == null)
					this._hiddenAxisSettings = new HiddenAxisSettings();
				_hiddenAxisSettings.Grid = this;
				return this._hiddenAxisSettings;
			}
			set
			{
				if (this._hiddenAxisSettings != value)
				{
					this._hiddenAxisSettings = value;
					_hiddenAxisSettings.Grid = this;
					this.OnPropertyChanged("HiddenAxisSettings");
				}
			}
		}

		#endregion HiddenRowsColumnsSettings

		#region EditSettings

		/// <summary>
		/// Gets/sets the object that holds the settings related to the editing within the pivot grid.
		/// </summary>
		public EditSettings EditSettings
		{
			get
			{
				if (this._editSettings == null)
					this._editSettings = new EditSettings();

				_editSettings.Grid = this;
				return this._editSettings;
			}
			set
			{
				if (this._editSettings != value)
				{
					this._editSettings = value;
					this.OnPropertyChanged("EditSettings");
				}
			}
		}

		#endregion EditSettings

		#region EditingPropertyStyle

		/// <summary>
		/// Identifies the <see cref="XamPivotGrid.EditorStyle"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty EditorStyleProperty;
		/// <summary>
		/// Gets/sets the style to be applied to the editor control.
		/// </summary>
		public Style EditorStyle
		{
			get { return (Style)this.GetValue(XamPivotGrid.EditorStyleProperty); }
			set
			{
				this.SetValue(XamPivotGrid.EditorStyleProperty, value);
			}
		}
		private static void EditorStyleChanged(DependencyObject obj, DependencyPropertyChangedEventArgs e)
		{
			XamPivotGrid pvt = (XamPivotGrid)obj;
			pvt.OnPropertyChanged("EditorStyle");
		}

		#endregion EditingPropertyStyle

		#region EnableAdvancedFiltering

		/// <summary>
		/// Identifies the <see cref="XamPivotGrid.EnableAdvancedFiltering"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty EnableAdvancedFilteringProperty;
		/// <summary>
		/// Gets/sets whether to display the advanced filtering option in the FilterArea context menu.
		/// </summary>
		public bool EnableAdvancedFiltering
		{
			get { return (bool)this.GetValue(XamPivotGrid.EnableAdvancedFilteringProperty); }
			set
			{
				this.SetValue(XamPivotGrid.EnableAdvancedFilteringProperty, value);
			}
		}
		private static void EnableAdvancedFilteringChanged(DependencyObject obj, DependencyPropertyChangedEventArgs e)
		{
			XamPivotGrid xpg = (XamPivotGrid)obj;
			if (xpg.RowsDropControl != null && xpg.RowsDropControl.Items.Count > 0) 
			{
				// Setting and then clearing the container style forces existing item containers to
				// be regenerated, so their menus pick up the new advanced-filtering setting.
				xpg.RowsDropControl.ItemContainerStyle = new Style();
				xpg.RowsDropControl.ItemContainerStyle = null;
			}

			if (xpg.ColumnsDropControl != null && xpg.ColumnsDropControl.Items.Count > 0) 
			{
				xpg.ColumnsDropControl.ItemContainerStyle = new Style();
				xpg.ColumnsDropControl.ItemContainerStyle = null;
			}

			if (xpg.FiltersDropControl != null && xpg.FiltersDropControl.Items.Count > 0) 
			{
				xpg.FiltersDropControl.ItemContainerStyle = new Style();
				xpg.FiltersDropControl.ItemContainerStyle = null;
			}

			if (xpg.MeasuresDropControl != null && xpg.MeasuresDropControl.Items.Count > 0) 
			{
				xpg.MeasuresDropControl.ItemContainerStyle = new Style();
				xpg.MeasuresDropControl.ItemContainerStyle = null;
			}

			xpg.OnPropertyChanged("EnableAdvancedFiltering");
		}

		#endregion EnableAdvancedFiltering

		#region GridLayout

		/// <summary>
		/// Gets/sets the class that stores the positioning and sizing data of the elements that are present in the pivot grid. 
		/// </summary>
		public PivotGridLayout GridLayout { get; protected set; }

		#endregion GridLayout

		#region ColumnHeaderStyle

		/// <summary>
		/// Identifies the <see cref="XamPivotGrid.ColumnHeaderStyle"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty ColumnHeaderStyleProperty;
		/// <summary>
		/// Gets/sets the style to be used for rendering column headers in the grid. 
		/// </summary>
		public Style ColumnHeaderStyle
		{
			get { return (Style)this.GetValue(XamPivotGrid.ColumnHeaderStyleProperty); }
			set
			{
				this.SetValue(XamPivotGrid.ColumnHeaderStyleProperty, value);
			}
		}
		private static void ColumnHeaderStyleChanged(DependencyObject obj, DependencyPropertyChangedEventArgs e)
		{
			XamPivotGrid pvt = (XamPivotGrid)obj;
			pvt.InvalidateScrollPanel();
			pvt.OnPropertyChanged("ColumnHeaderStyle");
		}

		#endregion ColumnHeaderStyle

		#region MeasuresAreaSettings

		/// <summary>
		/// Gets/sets the object that holds the settings related to the Measures area.
		/// </summary>
		public MeasuresAreaSettings MeasuresAreaSettings
		{
			get
			{
				if (this._measuresAreaSettings == null)
					this._measuresAreaSettings = new MeasuresAreaSettings();
				this._measuresAreaSettings.Grid = this;
				return this._measuresAreaSettings;
			}
			set
			{
				if (this._measuresAreaSettings != value)
				{
					this._measuresAreaSettings = value;
					this.OnPropertyChanged("MeasuresAreaSettings");
				}
			}
		}

		#endregion MeasuresAreaSettings

		#region ParentInFrontForColumns

		/// <summary>
		/// Identifies the <see cref="XamPivotGrid.ParentInFrontForColumns"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty ParentInFrontForColumnsProperty;
		/// <summary>
		/// Gets/sets if the parent item of a nested column is always displayed with higher z-index. 
		/// </summary>
		public bool ParentInFrontForColumns
		{
			get { return (bool)this.GetValue(XamPivotGrid.ParentInFrontForColumnsProperty); }
			set
			{
				this.SetValue(XamPivotGrid.ParentInFrontForColumnsProperty, value);
			}
		}
		private static void ParentInFrontForColumnsChanged(DependencyObject obj, DependencyPropertyChangedEventArgs e)
		{
			((XamPivotGrid)obj).OnParentInFrontForColumnsChanged((bool)e.NewValue, (bool)e.OldValue);
		}

		/// <summary>
		/// Called before the ParentInFrontForColumns property value changes.
		/// </summary>
		protected virtual void OnParentInFrontForColumnsChanged(bool newValue, bool oldValue)
		{
			this.OnPropertyChanged("ParentInFrontForColumns");
		}

		#endregion ParentInFrontForColumns

		#region ParentInFrontForRows

		/// <summary>
		/// Identifies the <see cref="XamPivotGrid.ParentInFrontForRows"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty ParentInFrontForRowsProperty;
		/// <summary>
		/// Gets/sets if the parent item of a nested row is always displayed with higher z-index. 
		/// </summary>
		public bool ParentInFrontForRows
		{
			get { return (bool)this.GetValue(XamPivotGrid.ParentInFrontForRowsProperty); }
			set
			{
				this.SetValue(XamPivotGrid.ParentInFrontForRowsProperty, value);
			}
		}
		private static void ParentInFrontForRowsChanged(DependencyObject obj, DependencyPropertyChangedEventArgs e)
		{
			((XamPivotGrid)obj).OnParentInFrontForRowsChanged((bool)e.NewValue, (bool)e.OldValue);
		}

		/// <summary>
		/// Called before the ParentInFrontForRows property value changes.
		/// </summary>
		protected virtual void OnParentInFrontForRowsChanged(bool newValue, bool oldValue)
		{
			this.OnPropertyChanged("ParentInFrontForRows");
		}

		#endregion ParentInFrontForRows

		#region PivotPartType

		#region PivotPartTypeProperty

		/// <summary>
		/// Identifies the PivotPartType dependency property
		/// </summary>
		public static readonly DependencyProperty PivotPartTypeProperty;
		#endregion //PivotPartTypeProperty

		#region GetPivotPartType

		/// <summary>
		/// Gets and returns the part type to which this element belongs
		/// </summary>
		/// <param name="obj">The element to which this value is attached</param>
		public static PivotPartType GetPivotPartType(DependencyObject obj)
		{
			return (PivotPartType)obj.GetValue(XamPivotGrid.PivotPartTypeProperty);
		}

		#endregion //GetPivotPartType

		#region SetPivotPartType

		/// <summary>
		/// Sets the part type for this element
		/// </summary>
		public static void SetPivotPartType(DependencyObject obj, PivotPartType value)
		{
			obj.SetValue(XamPivotGrid.PivotPartTypeProperty, value);
		}

		#endregion //SetPivotPartType

		#region OnPivotPartTypeChanged

		private static void OnPivotPartTypeChanged(DependencyObject target, DependencyPropertyChangedEventArgs e)
		{
			XamPivotGrid xamGrid = target as XamPivotGrid;

			if (xamGrid == null)
				return;

			xamGrid.OnPivotPartTypeChanged(target as UIElement, e.OldValue, e.NewValue);

		}

		/// <summary>
		/// Called when the pivot part type is changed on an element
		/// </summary>
		protected virtual void OnPivotPartTypeChanged(UIElement element, object oldValue, object newValue)
		{

		}

		#endregion //OnPivotPartTypeChanged

		#endregion PivotPartType

		#region RowsAreaSettings

		/// <summary>
		/// Gets/sets the object that holds the settings related to the Row Headers area.
		/// </summary>
		public RowsAreaSettings RowsAreaSettings
		{
			get
			{
				if (this._rowsAreaSettings == null)
				{
					this._rowsAreaSettings = new RowsAreaSettings();
					this._rowsAreaSettings.PropertyChanged += new PropertyChangedEventHandler(HeaderAreaSettings_PropertyChanged);

				}
				this._rowsAreaSettings.Grid = this;
				return this._rowsAreaSettings;
			}
			set
			{
				if (this._rowsAreaSettings != value)
				{
					if (this._rowsAreaSettings != null)
						this._rowsAreaSettings.PropertyChanged -= new PropertyChangedEventHandler(HeaderAreaSettings_PropertyChanged);

					this._rowsAreaSettings = value;
					this._rowsAreaSettings.PropertyChanged += new PropertyChangedEventHandler(HeaderAreaSettings_PropertyChanged);
					this.OnPropertyChanged("RowsAreaSettings");
				}
			}
		}

		/// <summary>
		/// Property changes on the row area settings are passed on as this grid's own
		/// PropertyChanged under the same name.
		/// </summary>
		void HeaderAreaSettings_PropertyChanged(object sender, PropertyChangedEventArgs e)
		{
			this.OnPropertyChanged(e.PropertyName);
		}
		#endregion RowsAreaSettings

		#region RowHover

		/// <summary>
		/// Identifies the <see cref="XamPivotGrid.RowHover"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty RowHoverProperty;
		/// <summary>
		/// Gets/sets how the Rows changes are highlighted when MouseOver is changed
		/// </summary>
		public PivotRowHoverType RowHover
		{
			get { return (PivotRowHoverType)this.GetValue(XamPivotGrid.RowHoverProperty); }
			set
			{
				this.SetValue(XamPivotGrid.RowHoverProperty, value);
			}
		}
		private static void RowHoverChanged(DependencyObject obj, DependencyPropertyChangedEventArgs e)
		{
		}

		#endregion RowHover

		#region RowsManager

		/// <summary>
		/// Gets/sets the object that manages the hidden rows in the grid.
		/// </summary>
		public PivotRowsManager RowsManager { get; set; }

		#endregion RowsManager

		#region SelectionSettings

		/// <summary>
		/// Gets/sets the object that holds the settings related to the selection within the pivot grid.
		/// </summary>
		public PivotSelectionSettings SelectionSettings
		{
			get
			{
				if (this._selectionSettings == null)
					this._selectionSettings = new PivotSelectionSettings();

				_selectionSettings.Grid = this;
				return this._selectionSettings;
			}
			set
			{
				if (value != this._selectionSettings)
				{
					this._selectionSettings = value;
					this.OnPropertyChanged("SelectionSettings");
				}
			}
		}
		#endregion SelectionSettings

		#region RowHeaderStyle

		/// <summary>
		/// Identifies the <see cref="XamPivotGrid.RowHeaderStyle"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty RowHeaderStyleProperty;
		/// <summary>
		/// Gets/sets the style to be used for rendering row headers in the grid. 
		/// </summary>
		public Style RowHeaderStyle
		{
			get { return (Style)this.GetValue(XamPivotGrid.RowHeaderStyleProperty); }
			set
			{
				this.SetValue(XamPivotGrid.RowHeaderStyleProperty, value);
			}
		}
		private static void RowHeaderStyleChanged(DependencyObject obj, DependencyPropertyChangedEventArgs e)
		{
			XamPivotGrid pvt = (XamPivotGrid)obj;
			pvt.InvalidateScrollPanel();
			pvt.OnPropertyChanged("RowHeaderStyle");
		}

		#endregion RowHeaderStyle


		#region TotalRowStyle

		/// <summary>
		/// Identifies the <see cref="XamPivotGrid.TotalRowStyle"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty TotalRowStyleProperty;
		/// <summary>
		/// Gets/sets the style to apply to the data cells in a total row. The style may be overridden by an associated data cell template,  or it can be used in conjunction with a data cell template.
		/// </summary>
		public Style TotalRowStyle
		{
			get { return (Style)this.GetValue(XamPivotGrid.TotalRowStyleProperty); }
			set
			{
				this.SetValue(XamPivotGrid.TotalRowStyleProperty, value);
			}
		}
		private static void TotalRowStyleChanged(DependencyObject obj, DependencyPropertyChangedEventArgs e)
		{
			XamPivotGrid pvt = (XamPivotGrid)obj;
			pvt.InvalidateScrollPanel();
			pvt.OnPropertyChanged("TotalRowStyle");
		}

		#endregion TotalRowStyle


		#region TotalColumnStyle

		/// <summary>
		/// Identifies the <see cref="XamPivotGrid.TotalColumnStyle"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty TotalColumnStyleProperty;
		/// <summary>
		/// Gets/sets the style to apply to the data cells in a total column. The style may be overridden by an associated data cell template,  or it can be used in conjunction with a data cell template.
		/// </summary>
		public Style TotalColumnStyle
		{
			get { return (Style)this.GetValue(XamPivotGrid.TotalColumnStyleProperty); }
			set
			{
				this.SetValue(XamPivotGrid.TotalColumnStyleProperty, value);
			}
		}
		private static void TotalColumnStyleChanged(DependencyObject obj, DependencyPropertyChangedEventArgs e)
		{
			XamPivotGrid pvt = (XamPivotGrid)obj;
			pvt.InvalidateScrollPanel();
			pvt.OnPropertyChanged("TotalColumnStyle");
		}

		#endregion TotalColumnStyle

		#region SortingSettings

		/// <summary>
		/// Gets/sets the object that holds the settings related to the sorting within the pivot grid.
		/// </summary>
		public PivotSortingSettings SortingSettings
		{
			get
			{
				if (this._sortingSettings == null)
					this._sortingSettings = new PivotSortingSettings();

				_sortingSettings.Grid = this;
				return this._sortingSettings;
			}
			set
			{
				if (value != this._sortingSettings)
				{
					this._sortingSettings = value;
					this.OnPropertyChanged("SortingSettings");
				}
			}
		}

		#endregion SortingSettings

		#region FiltersDropControl

		/// <summary>
		/// Gets the control that represents the Filters DropArea.
		/// </summary>
		/// <value>The <see cref="FiltersFieldDropAreaControl"/> for the filters drop area.</value>
		public FiltersFieldDropAreaControl FiltersDropControl
		{
			get
			{
				return this._filtersDropArea;
			}
		}

		#endregion FiltersDropControl

		#region RowsDropControl

		/// <summary>
		/// Gets the control that represents the Rows DropArea.
		/// </summary>
		/// <value>The <see cref="RowsFieldDropAreaControl"/> for the row drop area.</value>
		public RowsFieldDropAreaControl RowsDropControl
		{
			get
			{
				return this._rowsDropArea;
			}
		}

		#endregion RowsDropControl

		#region ColumnsDropControl

		/// <summary>
		/// Gets the control that represents the Columns DropArea.
		/// </summary>
		/// <value>The <see cref="ColumnsFieldDropAreaControl"/> for the columns drop area.</value>
		public ColumnsFieldDropAreaControl ColumnsDropControl
		{
			get
			{
				return this._columnsDropArea;
			}
		}

		#endregion ColumnsDropControl

		#region MeasuresDropControl

		/// <summary>
		/// Gets the control that represents the Measures DropArea.
		/// </summary>
		/// <value>The <see cref="MeasuresFieldDropAreaControl"/> for the measures drop area.</value>
		public MeasuresFieldDropAreaControl MeasuresDropControl
		{
			get
			{
				return this._measuresDropArea;
			}
		}
		#endregion MeasuresDropControl

		#region MinEmptyRowsHeaderWidth

		/// <summary>
		/// Gets/sets a the minimum width of the Row Headers area when there are no rows in the data. The default width is 150 px.
		/// </summary>
		public double MinEmptyRowsHeaderWidth
		{
			get { return this._minRowsHeaderWidth; }
			set
			{
				// Widths below 20 and positive infinity are rejected. NaN passes, because both
				// comparisons are false for NaN.
				if (value < 20 || double.IsPositiveInfinity(value))
					throw new ArgumentOutOfRangeException("value");

				_minRowsHeaderWidth = value;
			}
		}

		#endregion MinEmptyRowsHeaderWidth

		#region ColumnHeaderTemplates

		/// <summary>
		/// Gets/sets the collection of <see cref="HeaderTemplate"/>s to be used for rendering the content of column headers.
		/// </summary>
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
		public Collection<HeaderTemplate> ColumnHeaderTemplates
		{
			get
			{
				return this._columnHeaderTemplates ?? (this._columnHeaderTemplates = new Collection<HeaderTemplate>());
			}

			set
			{
				this._columnHeaderTemplates = value;
			}
		}

		#endregion ColumnHeaderTemplates

		#region RowHeaderTemplates

		/// <summary>
		/// Gets/sets the collection of <see cref="HeaderTemplate"/>s to be used for rendering the content of row headers.
		/// </summary>
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
		public Collection<HeaderTemplate> RowHeaderTemplates
		{
			get
			{
				return this._rowHeaderTemplates ?? (this._rowHeaderTemplates = new Collection<HeaderTemplate>());
			}

			set
			{
				this._rowHeaderTemplates = value;
			}
		}

		#endregion RowHeaderTemplates

		#region DataCellTemplates

		/// <summary>
		/// Gets/sets the collection of <see cref="DataCellTemplate"/>s to be used for rendering the content of the cells.
		/// </summary>
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
		public Collection<DataCellTemplate> DataCellTemplates
		{
			get
			{
				return this._dataCellTemplates ?? (this._dataCellTemplates = new Collection<DataCellTemplate>());
			}

			set
			{
				this._dataCellTemplates = value;
			}
		}

		#endregion DataCellTemplates

		#region KpiCellTemplates

		/// <summary>
		/// Gets/sets the collection of <see cref="KpiCellTemplate"/>s to be used for rendering the content of the KPI cells.
		/// </summary>
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
		public Collection<KpiCellTemplate> KpiCellTemplates
		{
			get
			{
				return this._kpiCellTemplates ?? (this._kpiCellTemplates = new Collection<KpiCellTemplate>());
			}

			set
			{
				this._kpiCellTemplates = value;
			}
		}

		#endregion KpiCellTemplates

		#region MouseOverCell

		/// <summary>
		/// Gets the <see cref="PivotCellBase"/> being moused over
		/// </summary>
		/// <value>A <see cref="PivotCellBase"/> object.</value>
		public PivotGridCellBase MouseOverCell
		{
			get
			{
				return this._mouseOverCell;
			}
		}

		#endregion MouseOverCell

		#endregion Public Properties

		#region Internal Properties

		#region GridPanel

		internal PivotGridPanel GridPanel
		{
			get { return this._gridPanel; }
			set
			{
				if (this._gridPanel != value)
				{
					this._gridPanel = value;
					this.OnPropertyChanged("GridPanel");
				}
			}
		}

		#endregion GridPanel

		#region DataSourceState

		/// <summary>
		/// Gets/sets the state of the data source as reported by its last result change.
		/// </summary>
		protected internal Infragistics.Olap.DataSourceBase.DataSourceState DataSourceState
		{
			get;
			set;
		}
		
		#endregion //DataSourceState

		#region IsColumnResizing

		/// <summary>
		/// Gets/sets whether a column is currently being resized.
		/// </summary>
		protected internal bool IsColumnResizing
		{
			get;
			set;
		}

		#endregion IsColumnResizing

		#region VerticalScrollBar

		/// <summary>
		/// Gets the VerticalScrollBar used in the scroll view port.
		/// </summary>
		protected virtual ScrollBar VerticalScrollBar
		{
			get { return this._verticalScrollbar; }
		}

		#endregion VerticalScrollBar

		#region HorizontalScrollBar

		/// <summary>
		/// Gets the HorizontalScrollBar used in the scroll view port.
		/// </summary>
		protected virtual ScrollBar HorizontalScrollBar
		{
			get { return this._horizontalScrollbar; }
		}

		#endregion HorizontalScrollBar

		#endregion Internal Properties

		#region Base class overrides

		#region ArrangeOverride

		/// <summary>
		/// Called to arrange and size the content of this object.
		/// </summary>
		/// <param name="finalSize">The size that this object should use to arrange its own content and any child elements.</param>
		protected override System.Windows.Size ArrangeOverride(System.Windows.Size finalSize)
		{
			// An arrange rebuilds the cell objects, so the edit started in ArrangeLayout is moved
			// back onto the cell at the same row and column indexes, if they still exist.
			if (_shouldKeepEdit)
			{
				if (_rowEditIndex < this.DataRows.Count && _columnEditIndex < this.DataColumns.Count)
				{
					PivotCellEditController.ChangeEditCell(this.DataRows[_rowEditIndex].Cells[_columnEditIndex]);
				}
				_shouldKeepEdit = false;
			}
			return base.ArrangeOverride(finalSize);
		}

		#endregion ArrangeOverride

		#region OnApplyTemplate

		/// <summary>
		/// Builds the visual tree for the <see cref="XamPivotGrid"/> when a new template is applied.
		/// </summary>
		public override void OnApplyTemplate()
		{
			base.OnApplyTemplate();

			// Initialize the view.
			this.GridLayout.View = null;
			this.GridPanel = this.GetTemplateChild("MainLayout") as PivotGridPanel;

			if (this.GridPanel != null)
			{
				this.GridPanel.PivotView = this.GridLayout.View;
				this.GridLayout.DataRowsPanel = this.GetTemplateChild("DataRowsPanel") as PivotDataRowsPanel;
				if (this.GridLayout.DataRowsPanel != null)
				{
					this.InitializeHeaderDropArea(this.GridLayout.DataRowsPanel, PivotPartType.Measures);
				}
				this.GridLayout.RowsHeaderPanel = this.GetTemplateChild("RowsHeaderPanel") as PivotRowsPanel;
				if (this.GridLayout.RowsHeaderPanel != null)
				{
					this.InitializeHeaderDropArea(this.GridLayout.RowsHeaderPanel, PivotPartType.Rows);
				}
				this.GridLayout.ColumnsHeaderPanel = this.GetTemplateChild("ColumnsHeaderPanel") as PivotColumnsPanel;
				if (this.GridLayout.ColumnsHeaderPanel != null)
				{
					this.InitializeHeaderDropArea(this.GridLayout.ColumnsHeaderPanel, PivotPartType.Columns);
				}
				this.GridLayout.ColumnChooser = this.GetTemplateChild("ColumnChooser") as HiddenAxisChooser;
				this.GridLayout.RowChooser = this.GetTemplateChild("RowChooser") as HiddenAxisChooser;

				if (this.GridPanel.SharedSizeColumn == null)
				{
					this.GridPanel.SharedSizeColumn = new ColumnDefinition();
				}

				this.GridLayout.RowsDataAreaPanel = this.GetTemplateChild("PivotRowsDataArea") as PivotRowDataAreaPanel;
			}

			// The field chooser is moved from the old template's panel into the new one, since a
			// visual can have only one parent.
			{
                if (_areaItemChooserControlPanel != null)
                {
                    _areaItemChooserControlPanel.Children.Clear();
                }
				_areaItemChooserControlPanel = this.GetTemplateChild("FieldChooserPanel") as Panel;
                if (_areaItemChooserControlPanel != null)
                {
                    if (this.FieldChooser != null)
                    {
                        _areaItemChooserControlPanel.Children.Add(this.FieldChooser);
                    }
                    this.GridLayout.FieldChooserPanel = _areaItemChooserControlPanel;
                }
			}

			#region Find the child dropArea controls

			_rowsDropArea = this.GetTemplateChild("RowsDropArea") as RowsFieldDropAreaControl;
			InitializeDropArea(_rowsDropArea, this.RowsAreaSettings);
			ContentControl rowsIconPath = this.GetTemplateChild("RowsIconPath") as ContentControl;
			if (rowsIconPath != null && _rowsDropArea != null) 
			{
				rowsIconPath.SetBinding(ContentControl.VisibilityProperty, new Binding("Visibility") { Source = _rowsDropArea });
			}

			_columnsDropArea = this.GetTemplateChild("ColumnsDropArea") as ColumnsFieldDropAreaControl;
			InitializeDropArea(_columnsDropArea, this.ColumnsAreaSettings);
			ContentControl columnsIconPath = this.GetTemplateChild("ColumnsIconPath") as ContentControl;
			if (columnsIconPath != null && _columnsDropArea != null) 
			{
				columnsIconPath.SetBinding(ContentControl.VisibilityProperty, new Binding("Visibility") { Source = _columnsDropArea });
			}

			_filtersDropArea = this.GetTemplateChild("FiltersDropArea") as FiltersFieldDropAreaControl;
			InitializeDropArea(_filtersDropArea, this.FiltersAreaSettings);
			ContentControl filtersIconPath = this.GetTemplateChild("FilterIconPath") as ContentControl;
			if (filtersIconPath != null && _filtersDropArea != null) 
			{
				filtersIconPath.SetBinding(ContentControl.VisibilityProperty, new Binding("Visibility") { Source = _filtersDropArea });
			}

			_measuresDropArea = this.GetTemplateChild("MeasuresDropArea") as MeasuresFieldDropAreaControl;
			InitializeDropArea(_measuresDropArea, this.MeasuresAreaSettings);
			ContentControl measuresIconPath = this.GetTemplateChild("MeasuresIconPath") as ContentControl;
			if (measuresIconPath != null && _measuresDropArea != null) 
			{
				measuresIconPath.SetBinding(ContentControl.VisibilityProperty, new Binding("Visibility") { Source = _measuresDropArea });
			}

			#endregion Find the child dropArea controls

			// Handlers are removed from the old template's scroll bars before the parts are
			// replaced, so a re-applied template does not leave duplicate handlers.
			if (_verticalScrollbar != null)
			{
				_verticalScrollbar.Scroll -= VerticalScrollbar_Scroll;
				_verticalScrollbar.ValueChanged -= _verticalScrollbar_ValueChanged;
			}
			_verticalScrollbar = this.GetTemplateChild("VerticalScrollBar") as ScrollBar;

			if (_verticalScrollbar != null)
			{
				_verticalScrollbar.Scroll += VerticalScrollbar_Scroll;
				_verticalScrollbar.ValueChanged += _verticalScrollbar_ValueChanged;
				_verticalScrollbar.Orientation = Orientation.Vertical;
				_verticalScrollbar.Visibility = Visibility.Collapsed;
			}

			if (_horizontalScrollbar != null)
			{
				_horizontalScrollbar.Scroll -= HorizontalScrollbar_Scroll;
				_horizontalScrollbar.ValueChanged -= _horizontalScrollbar_ValueChanged;
			}
			_horizontalScrollbar = this.GetTemplateChild("HorizontalScrollBar") as ScrollBar;

			if (_horizontalScrollbar != null)
			{
				_horizontalScrollbar.Orientation = Orientation.Horizontal;
				_horizontalScrollbar.Visibility = Visibility.Collapsed;
				_horizontalScrollbar.Scroll += HorizontalScrollbar_Scroll;
				_horizontalScrollbar.ValueChanged += _horizontalScrollbar_ValueChanged;
			}

			this._isTemplateApplied = true;
			this.OnArrangeLayout();
		}

		void _horizontalScrollbar_ValueChanged(object sender, RoutedPropertyChangedEventArgs<double> e)
		{
			this.GridPanel.InvalidateMeasure();
		}

		void _verticalScrollbar_ValueChanged(object sender, RoutedPropertyChangedEventArgs<double> e)
		{
			this.GridPanel.InvalidateMeasure();
		}

		#endregion OnApplyTemplate

		#region OnLostMouseCapture

		///<summary>
		///Called before the LostMouseCapture event occurs.
		///</summary> 
		///<param name="e">The System.Windows.Input.MouseEventArgs that contains event data.</param>
		protected override void OnLostMouseCapture(MouseEventArgs e)
		{
			base.OnLostMouseCapture(e);
			this._isDragging = false;
			this._isMouseCaptured = false;
			this._dragSelectType = PivotDragSelectType.None;
		}

		#endregion OnLostMouseCapture


		#region OnMouseEnter

		///<summary>
		///Called before the MouseEnter event occurs.
		///</summary> 
		///<param name="e">The System.Windows.Input.MouseEventArgs that contains event data.</param>
		protected override void OnMouseEnter(MouseEventArgs e)
		{
			base.OnMouseEnter(e);
			if (this._selectRowsCellsTimer != null)
			{
				this._selectRowsCellsTimer.Stop();
			}
		}

		#endregion OnMouseEnter

		#region OnMouseLeave

		///<summary>
		///Called before the MouseLeave event occurs.
		///</summary> 
		///<param name="e">The System.Windows.Input.MouseEventArgs that contains event data.</param>
		protected override void OnMouseLeave(MouseEventArgs e)
		{
			if (this.IsColumnResizing)
				return;

			if (this._mouseOverCell != null)
			{
				this._mouseOverCell.Row.IsMouseOver = false;
				if (this._mouseOverCell.Row.Control != null)
				{
					this._mouseOverCell.Row.Control.InternalCellMouseLeave(this._mouseOverCell);
				}
				this._mouseOverCell = null;
			}

			base.OnMouseLeave(e);
		}

		#endregion OnMouseLeave

		#region OnMouseMove

		///<summary>
		///Called before the MouseMove event occurs.
		///</summary> 
		///<param name="e">The System.Windows.Input.MouseEventArgs that contains event data.</param>
		protected override void OnMouseMove(MouseEventArgs e)
		{
			Point grdPanelRelativePoint;
			PivotCellBaseControl panel;
			PivotScrollPanel scrollPane;
			base.OnMouseMove(e);
			this._mousePosition = e.GetPosition(null);
			if (!this._isDragging && this._isMouseCaptured)
			{
				Point position = e.GetPosition(this);
				// A drag starts only after the pointer moves more than DragOffset (3)
				// device-independent pixels on either axis from the captured press point. For
				// example, a press at (10,10) starts a drag at (14,10) but not at (13,12).
				if ((Math.Abs(position.X - this._initialDraggingPosition.X) > XamPivotGrid.DragOffset) || (Math.Abs(position.Y - this._initialDraggingPosition.Y) > XamPivotGrid.DragOffset))
				{
					this._isDragging = true;
				}
			}

			grdPanelRelativePoint = e.GetPosition(this.GridPanel);
			panel = GetCellFromPoint(grdPanelRelativePoint);

			if (panel != null)
			{

				if (panel.Cell != this._mouseOverCell)
				{
					if (this._mouseOverCell != null)
					{
						this._mouseOverCell.Row.IsMouseOver = false;
						if (this._mouseOverCell.Row.Control != null)
						{
							this._mouseOverCell.Row.Control.InternalCellMouseLeave(this._mouseOverCell);
						}
					}
					if (panel.Cell != null)
					{
						this._mouseOverCell = (PivotCellBase)panel.Cell;
						this._mouseOverCell.Row.IsMouseOver = true;

						if (this._mouseOverCell.Row.Control != null)
						{
							this._mouseOverCell.Row.Control.InternalCellMouseEnter(this._mouseOverCell);
						}
					}
				}

				if (this._dragSelectType != PivotDragSelectType.None && panel.Cell != null && this._isDragging)
				{
					panel.Cell.OnCellDragging(this._dragSelectType);
				}
				if (panel.Cell != null)
				{
					panel.Cell.OnCellMouseMove(e);
				}
			}
			else
			{
				if (this._mouseOverCell != null)
				{
					this._mouseOverCell.Row.IsMouseOver = false;
					if (this._mouseOverCell.Row.Control != null)
					{
						this._mouseOverCell.Row.Control.InternalCellMouseLeave(this._mouseOverCell);
					}
					this._mouseOverCell = null;
				}
			}

			if (this._dragSelectType != PivotDragSelectType.None && !this.IsColumnResizing && this._isDragging)
			{
				if (this.SelectionSettings.CellSelection == PivotSelectionType.Multiple ||
					this.SelectionSettings.ColumnSelection == PivotSelectionType.Multiple ||
					this.SelectionSettings.RowSelection == PivotSelectionType.Multiple)
				{
					if (this._selectRowsCellsTimer == null)
					{
						this._selectRowsCellsTimer = new DispatcherTimer();
						this._selectRowsCellsTimer.Tick += new EventHandler(SelectRowsCellsTimer_Tick);
						// An interval of zero makes the timer tick as often as the dispatcher
						// allows, so auto-scroll selection keeps pace with the mouse while the
						// pointer is outside the panel.
						this._selectRowsCellsTimer.Interval = TimeSpan.FromMilliseconds(0);
					}

					scrollPane = GetScrollPaneFromPoint(grdPanelRelativePoint);
					
					// The timer is needed only when the pointer has left the panel that owns the
					// drag type. Inside that panel, OnCellDragging already extends the selection.
					if (this.HasToStartTimer(scrollPane))
					{
						this._selectRowsCellsTimer.Start();
					}
				}
			}
		}

		#endregion OnMouseMove

		#region OnMouseWheel

		/// <summary>
		/// Called before the MouseWheel event occurs.
		/// </summary>
		/// <param name="e">The mouse wheel event data.</param>
		protected override void OnMouseWheel(MouseWheelEventArgs e)
		{
			bool hasChangedValue = false;
			// Wheel down (negative Delta) scrolls forward one SmallChange. Vertical scrolling
			// takes priority and horizontal is used only when no vertical bar is visible. Only the
			// upper bound is clamped here; ScrollBar coerces values below Minimum itself.
			int multiplier = e.Delta < 0 ? 1 : -1;
			if (this._verticalScrollbar != null && this._verticalScrollbar.Visibility == Visibility.Visible)
			{
				hasChangedValue = true;
				double scrollStep = this._verticalScrollbar.SmallChange * multiplier;
				if (this._verticalScrollbar.Value + scrollStep > this._verticalScrollbar.Maximum)
				{
					this._verticalScrollbar.Value = this._verticalScrollbar.Maximum;
				}
				else
				{
                    this._verticalScrollbar.Value += scrollStep;
				}
			}
			else if (this._horizontalScrollbar != null && this._horizontalScrollbar.Visibility == Visibility.Visible)
			{
				hasChangedValue = true;
				double scrollStep = this._horizontalScrollbar.SmallChange * multiplier;

				if (this._horizontalScrollbar.Value + scrollStep > this._horizontalScrollbar.Maximum)
				{
					this._horizontalScrollbar.Value = this._horizontalScrollbar.Maximum;
				}
				else
				{
                    this._horizontalScrollbar.Value += scrollStep;					
				}
			}

			if (hasChangedValue)
			{
				this.GridPanel.InvalidateMeasure();
				e.Handled = true;
			}
		}

		#endregion OnMouseWheel

		#region OnCreateAutomationPeer

		///<summary>
		///Creates the automation peer for this control.
		///</summary>
		///<returns>
		///Returns a class-specific <see cref="XamPivotGridAutomationPeer"/> subclass.
		///</returns>
		protected override AutomationPeer OnCreateAutomationPeer()
		{
			return new XamPivotGridAutomationPeer(this);
		}

		#endregion OnCreateAutomationPeer

		#endregion Base class overrides

		#region Public Methods

		#region ArrangeLayout

		/// <summary>
		/// Arranges the layout.
		/// </summary>
		public void ArrangeLayout()
		{
			// The edited cell's indexes are saved before rebuilding, so ArrangeOverride can put
			// the same position back into edit mode afterwards.
			if (PivotCellEditController.CurrentEditCell != null)
			{
				_columnEditIndex = PivotCellEditController.CurrentEditCell.Column.Index;
				_rowEditIndex = PivotCellEditController.CurrentEditCell.Row.Index;
				_shouldKeepEdit = true;
				this.OnArrangeLayout();
			}
			else
			{
				this.OnArrangeLayout();
			}
		}

		#endregion ArrangeLayout

		#region InvalidateScrollPanel

		/// <summary>
		/// Invalidates the scroll panel so the extent gets recalculated. The IOlapViewModel is not changed with this call so a query against it is not needed. 
		/// </summary>
		public void InvalidateScrollPanel()
		{
			if (this.GridPanel != null)
			{
				// -1 clears any scroll-extent overrides, so the next measure computes the extent
				// again.
				this.GridLayout.OverrideHorizontalMax = -1;
				this.GridLayout.OverrideVerticalMax = -1;
				this.GridPanel.InvalidateMeasure();
			}
		}

		#endregion InvalidateScrollPanel

		#region UnselectCell

		/// <summary>
		/// Unselects the specified cell
		/// </summary>
		/// <param name="cell">The <see cref="PivotCell"/> to be unselected</param>
		public void UnselectCell(PivotCell cell)
		{
			if (this.SelectionSettings.SelectedCells.Contains(cell))
			{
				this.SelectionSettings.SelectedCells.Remove(cell);
			}
		}

		#endregion UnselectCell

		#region UnselectRow

		/// <summary>
		/// Unselects the specified row
		/// </summary>
		/// <param name="row">The <see cref="PivotDataRow"/> to be unselected</param>
		public void UnselectRow(PivotDataRow row)
		{
			if (this.SelectionSettings.SelectedRows.Contains(row))
			{
				this.SelectionSettings.SelectedRows.Remove(row);
			}
		}

		#endregion UnselectRow

		#region UnselectColumn

		/// <summary>
		/// Unselects the specified column
		/// </summary>
		/// <param name="dataColumn">The <see cref="PivotDataColumn"/> to be unselected</param>
		public void UnselectColumn(PivotDataColumn dataColumn)
		{
			if (this.SelectionSettings.SelectedColumns.Contains(dataColumn))
			{
				this.SelectionSettings.SelectedColumns.Remove(dataColumn);
			}
		}

		#endregion UnselectColumn

		#region ScrollCellIntoView

		/// <summary>
		/// Brings the specified object into view.
		/// </summary>
		/// <param name="cell">One of the <see cref="PivotCellBase"/> objects from within the working set.</param>
		public void ScrollCellIntoView(PivotCellBase cell)
		{
			ScrollCellIntoView(cell, PivotCellAlignment.NotSet);
		}

		private void ScrollCellIntoView(PivotCellBase cell, PivotCellAlignment alignment)
		{
			if (this.GridPanel != null && cell != null)
			{
				this.GridPanel.ScrollCellIntoView(cell, alignment);
			}
		}

		#endregion ScrollCellIntoView

		#region MoveEditCell

		/// <summary>
		/// Sets the specified cell for edit. If currently edited cell is different than the new cell, it will update the value.
		/// </summary>
		/// <param name="cell">The cell to put in edit mode.</param>
		/// <param name="completeEdit">Whether the current edit is committed first.</param>
		public void MoveEditCell(PivotCell cell, bool completeEdit)
		{
			if (completeEdit)
			{
				if (PivotCellEditController.ProcessUserEdit(this, false))
				{
					return;
				}
			}

			PivotCellEditController.ChangeEditCell(cell);
		}

		#endregion MoveEditCell

		#endregion Public Methods

		#region Internal Methods

		#region OnArrangeLayout

		/// <summary>
		/// Resets the selection and rebuilds the layout from the current data source result.
		/// </summary>
		internal protected virtual void OnArrangeLayout()
		{
			// Every rebuild clears the active cell and all cell, row and column selections,
			// because they point to objects from the previous result.
			this.ActiveCell = null;
			this.SelectionSettings.SelectedCells.Clear();
			this.SelectionSettings.SelectedRows.Clear();
			this.SelectionSettings.SelectedColumns.Clear();

			if ((this.DataSource != null) && (this.DataSource.Result != null))
			{
				this.GridLayout.IsMeasureSelectedInternal = this.DataSource.Measures.Count == 0 ? false : true;
				this.GridLayout.Result = this.DataSource.Result;
			}

			if (this.GridPanel != null)
			{
				// Update the grid panel layout.
				this.GridPanel.InvalidateMeasure();
				this.GridLayout.InitializeLayout();
				this.OnLayoutLoaded();
			}
		}

		#endregion OnArrangeLayout

		#region IPivotDragDrop Members

		bool IPivotDragDrop.RaisePivotItemDragStart(DragDropEventArgs dragDropEventArgs, object data)
		{
			PivotItemDragDropStartEventArgs args = new PivotItemDragDropStartEventArgs(dragDropEventArgs, data);
			if (OnPivotItemDragStart(args))
			{
				return true;
			}
			return false;
		}

		void IPivotDragDrop.RaisePivotItemDragEnter(DragDropEventArgs dragDropEventArgs, PivotPartType pivotPartType, object data)
		{
			PivotItemDragDropEventArgs args = new PivotItemDragDropEventArgs(dragDropEventArgs, pivotPartType, data);
			OnPivotItemDragEnter(args);
		}

		void IPivotDragDrop.RaisePivotItemDragLeave(DragDropEventArgs dragDropEventArgs, PivotPartType pivotPartType, object data)
		{
			PivotItemDragDropEventArgs args = new PivotItemDragDropEventArgs(dragDropEventArgs, pivotPartType, data);
			OnPivotItemDragLeave(args);
		}

		/// <summary>
		/// A handler that sets Handled keeps the drop from changing the data source collections.
		/// </summary>
		void IPivotDragDrop.RaisePivotItemDrop(DragDropEventArgs dragDropEventArgs, PivotPartType pivotPartType, int index, NeedChangeAction? changeAction, object data)
		{
			PivotItemDragDropEventArgs args = new PivotItemDragDropEventArgs(dragDropEventArgs, pivotPartType, data);
			OnPivotItemDrop(args);
			if (args.Handled)
				return;

			if (changeAction.HasValue)
			{
				ModifyCollectionInfo modifyCollInfo = new ModifyCollectionInfo();
				modifyCollInfo.Index = index;
				modifyCollInfo.PivotPartType = pivotPartType;
				modifyCollInfo.ChangeAction = changeAction.Value;
				IKpi kpi = data as IKpi;
				// A KPI is dropped as the measures it names: value, goal, status, trend and
				// weight, each added only when its name is present.
				if (kpi != null)
				{
					if (!string.IsNullOrEmpty(kpi.KpiValue))
					{
						var kpiValueMeasure = this.DataSource.Cube.Measures[kpi.KpiValue];
						var measureModel = this.DataSource.CreateMeasureViewModel(kpiValueMeasure);
						modifyCollInfo.Items.Add(measureModel);
					}
					if (!string.IsNullOrEmpty(kpi.KpiGoal))
					{
						var kpiGoalMeasure = this.DataSource.Cube.Measures[kpi.KpiGoal];
						var measureModel = this.DataSource.CreateMeasureViewModel(kpiGoalMeasure);
						modifyCollInfo.Items.Add(measureModel);
					}
					if (!string.IsNullOrEmpty(kpi.KpiStatus))
					{
						var kpiStatusMeasure = this.DataSource.Cube.Measures[kpi.KpiStatus];
						var measureModel = this.DataSource.CreateMeasureViewModel(kpiStatusMeasure);
						modifyCollInfo.Items.Add(measureModel);
					}
					if (!string.IsNullOrEmpty(kpi.KpiTrend))
					{
						var kpiTrendMeasure = this.DataSource.Cube.Measures[kpi.KpiTrend];
						var measureModel = this.DataSource.CreateMeasureViewModel(kpiTrendMeasure);
						modifyCollInfo.Items.Add(measureModel);
					}
					if (!string.IsNullOrEmpty(kpi.KpiWeight))
					{
						var kpiWeightMeasure = this.DataSource.Cube.Measures[kpi.KpiWeight];
						var measureModel = this.DataSource.CreateMeasureViewModel(kpiWeightMeasure);
						modifyCollInfo.Items.Add(measureModel);
					}
				}
				else
					modifyCollInfo.Items.Add(data);

				AreaItemsCollection collection = null;

				//get collection based on the drop area
				if (pivotPartType == PivotPartType.DeleteArea)
				{
					IAreaItemViewModel areaItemModel = data as IAreaItemViewModel;
					if (areaItemModel != null)
					{
						collection = this.DataSource.GetItemsCollectionFromItem(areaItemModel);
					}
				}
				else
				{
					collection = this.DataSource.GetItemCollection(pivotPartType);
				}


				if (collection == null)
					return;

				this.DataSource.ModifyCollections(modifyCollInfo, collection);
			}
		}

		void IPivotDragDrop.RaisePivotItemDragEnd(DragDropEventArgs dragDropEventArgs, PivotPartType pivotPartType, object data)
		{
			PivotItemDragDropEventArgs args = new PivotItemDragDropEventArgs(dragDropEventArgs, pivotPartType, data);
			OnPivotItemDragEnd(args);
		}


		#endregion IPivotDragDrop Members


		#region SelectCell

		/// <summary>
		/// Determines wheather the row selection has to be performed and selects the row.
		/// </summary>
		/// <param name="cell">Related cell</param>
		/// <param name="action">Triggering action</param>
		protected internal virtual bool SelectCell(PivotCell cell, PivotInvokeAction action)
		{
			return SelectCell(cell, action, false);
		}

		/// <summary>
		/// Determines wheather the row selection has to be performed and selects the row.
		/// </summary>
		/// <param name="cell">Related cell</param>
		/// <param name="action">Triggering action</param>
		/// <param name="ignoreShiftKey">When set to true the action won't considered the fact the the shift button is pressed.</param>
		protected internal virtual bool SelectCell(PivotCell cell, PivotInvokeAction action, bool ignoreShiftKey)
		{
			if (this.IsColumnResizing)
				return false;

			int startIndex;
			int stopIndex;
			PivotCellCollection rowCell;
			int rowCIndex;
			int minCIndex;
			int maxCIndex;
			PivotDataRow rowCursor;
			bool result = false;

			if (cell != null)
			{
				PivotSelectionType sel = this.SelectionSettings.CellSelection;
				// A snapshot of the selection before the change, used afterwards to decide whether
				// SelectedCellsCollectionChanged has to be raised.
				PivotSelectedCellsCollection initialSelection = new PivotSelectedCellsCollection();
				initialSelection.InternalAddRangeSilently(this.SelectionSettings.SelectedCells);

				if (action != PivotInvokeAction.Code && cell.Row.AllowSelection)
				{
					if (this.SelectionSettings.CellSelectionAction == PivotSelectAction.SelectRow)
					{
						// attempt to select the row that contains the cell when the cell is clicked
						result = SelectRow(cell.Row as PivotDataRow, action, 1);
					}
				}

				bool shift = false;
				bool ctrl = false;

				if (!ignoreShiftKey)
				{
					// A MouseMove action counts as Shift held so drag-selection always extends a
					// range rather than replacing the selection.
					shift = ((Keyboard.Modifiers & ModifierKeys.Shift) == ModifierKeys.Shift) || action == PivotInvokeAction.MouseMove;
					ctrl = ((Keyboard.Modifiers & ModifierKeys.Control) == ModifierKeys.Control);
				}

				// With multiple selection, Shift or Ctrl on a row that does not allow selection
				// leaves the current selection unchanged.
				if (!cell.Row.AllowSelection && sel == PivotSelectionType.Multiple && (shift || ctrl))
					return false;

				// When a click is set to select the whole row, the row result is returned here and
				// cell selection is skipped for user actions. Code calls still select the cell.
				if (action != PivotInvokeAction.Code && this.SelectionSettings.CellSelectionAction == PivotSelectAction.SelectRow)
				{
					return result;
				}

				if (ctrl == false && shift == false)
				{
					this.SelectionSettings.SelectedRows.Clear();
					this.SelectionSettings.SelectedColumns.Clear();
				}

				if (sel == PivotSelectionType.None && action == PivotInvokeAction.Code)
				{
					// Allow selection from code by forcing a sel mode of single.
					sel = PivotSelectionType.Single;
				}

				if (sel != PivotSelectionType.None)
				{
					PivotSelectedCellsCollection list = this.SelectionSettings.SelectedCells;

					if (sel == PivotSelectionType.Single)
					{
						list.InternalResetItemsSilently();

						if (cell.Row.AllowSelection)
							list.SelectItem(cell, false);
					}
					else if (shift && sel == PivotSelectionType.Multiple)
					{
						if (list.Count > 0)
						{
							// The range origin is the pivot item, or the most recently added cell
							// when there is none.
							PivotCell pivotItem = list.PivotItem ?? list[list.Count - 1];
							rowCell = pivotItem.Row.VisibleCells;
							int pCIndex = rowCell.IndexOf(pivotItem);
							int rIndex = this.DataRows.IndexOf(pivotItem.DataRow);
							int cIndex = this.DataRows.IndexOf(cell.DataRow);

							// Cells added by the previous Shift range are removed first, so a new
							// Shift-click replaces that range instead of adding to it.
							if (list.PivotItem != null)
							{
								// Remove the last shift selected items from the collection... These items will be added back using the
								// current pivot item as the point of orgin.
								for (int i = list.ShiftSelectedItems.Count - 1; i >= 0; i--)
								{
									int unselectIndex = list.IndexOf(list.ShiftSelectedItems[i]);
									list.InternalRemoveItemSilently(unselectIndex);
								}
							}

							// If the origin is not among its row's visible cells, only the clicked
							// cell is added.
							if (pCIndex != -1)
							{
								if (rIndex <= cIndex)
								{
									startIndex = pCIndex;
									rowCell = cell.Row.VisibleCells;
									stopIndex = rowCell.IndexOf(cell);

									for (int i = rIndex; i <= cIndex; i++)
									{
										PivotDataRow row = this.DataRows[i];
										if (row != null)
										{
											rowCell = row.VisibleCells;

											// Rows may have fewer visible cells than the origin or
											// target column index, so both ends are clamped to the
											// last cell of each row.
											int count = rowCell.Count - 1;
											if (startIndex > count)
												rowCIndex = count;
											else
												rowCIndex = startIndex;

											if (stopIndex > count)
												minCIndex = count;
											else
												minCIndex = stopIndex;

											if (startIndex < stopIndex)
											{
												for (int minIndex = rowCIndex; minIndex <= minCIndex; minIndex++)
												{
													PivotCell minCell = rowCell[minIndex];
													if (minCell != null && minCell.Row.AllowSelection)
													{
														list.SelectItem(minCell, true);
													}
												}
											}
											else
											{
												for (int maxIndex = rowCIndex; maxIndex >= minCIndex; maxIndex--)
												{
													PivotCell maxCell = rowCell[maxIndex];
													if (maxCell != null && maxCell.Row.AllowSelection)
													{
														list.SelectItem(maxCell, true);
													}
												}
											}
										}
									}
								}
								else
								{
									startIndex = pCIndex;
									rowCell = cell.Row.VisibleCells;
									stopIndex = rowCell.IndexOf(cell);
									for (int i = rIndex; i >= cIndex; i--)
									{
										rowCursor = this.DataRows[i];
										if (rowCursor != null)
										{
											rowCell = rowCursor.VisibleCells;

											int count = rowCell.Count - 1;
											if (startIndex > count)
												rowCIndex = count;
											else
												rowCIndex = startIndex;

											if (stopIndex > count)
												maxCIndex = count;
											else
												maxCIndex = stopIndex;

											if (startIndex < stopIndex)
											{
												for (int minIndex = rowCIndex; minIndex <= maxCIndex; minIndex++)
												{
													PivotCell minCell = rowCell[minIndex];
													if (minCell != null && minCell.Row.AllowSelection)
														list.SelectItem(minCell, true);
												}
											}
											else
											{
												for (int maxIndex = rowCIndex; maxIndex >= maxCIndex; maxIndex--)
												{
													PivotCell maxCell = rowCell[maxIndex];
													if (maxCell != null && maxCell.Row.AllowSelection)
														list.SelectItem(maxCell, true);
												}
											}
										}
									}
								}
							}
							else
							{
								if (cell.Row.AllowSelection)
									list.SelectItem(cell, true);
							}
						}
						else
						{
							if (cell.Row.AllowSelection)
								list.SelectItem(cell, true);
						}
					}
					else if (ctrl)
					{
						// Ctrl toggles membership only on an actual click; keyboard or drag
						// actions with Ctrl held leave the selection unchanged.
						if (action == PivotInvokeAction.Click)
						{
							if (list.Contains(cell))
							{
								int activeIndex = list.IndexOf(cell);
								list.InternalRemoveItemSilently(activeIndex);
								result = true;
							}
							else if (cell.Row.AllowSelection)
							{
								list.SelectItem(cell, false);
							}
						}
					}
					else
					{
						list.InternalResetItemsSilently();

						if (cell.Row.AllowSelection)
							list.SelectItem(cell, false);
					}

					OnSelectedCellsCollectionChanged(initialSelection, this.SelectionSettings.SelectedCells);

					this.InvalidateScrollPanel();
				}
			}

			return result;
		}

		#endregion SelectCell

		#region SelectColumn

		/// <summary>
		/// Determines wheather the column selection has to be performed and selects the coulmn.
		/// </summary>
		/// <param name="dataColumn">Related column</param>
		/// <param name="action">Triggering action</param>
		/// <param name="columnSpan">Colspan attribute of the related column</param>
		protected internal virtual bool SelectColumn(PivotDataColumn dataColumn, PivotInvokeAction action, int columnSpan)
		{
			if (this.IsColumnResizing)
				return false;

			bool result = false;
			if (dataColumn != null)
			{
				PivotSelectionType sel = this.SelectionSettings.ColumnSelection;
				PivotSelectedColumnsCollection initialSelection = new PivotSelectedColumnsCollection();
				initialSelection.InternalAddRangeSilently(this.SelectionSettings.SelectedColumns);

				bool shift = ((Keyboard.Modifiers & ModifierKeys.Shift) == ModifierKeys.Shift) || action == PivotInvokeAction.MouseMove;
				bool ctrl = ((Keyboard.Modifiers & ModifierKeys.Control) == ModifierKeys.Control);

				if (!ctrl && !shift)
				{
					this.SelectionSettings.SelectedCells.Clear();
					this.SelectionSettings.SelectedRows.Clear();
				}

				if (sel == PivotSelectionType.None && action == PivotInvokeAction.Code)
				{
					// Allow selection from code by forcing a sel mode of single.
					sel = PivotSelectionType.Single;
				}

				if (sel != PivotSelectionType.None)
				{
					PivotSelectedColumnsCollection list = this.SelectionSettings.SelectedColumns;

					if (sel == PivotSelectionType.Single)
					{
						list.InternalResetItemsSilently();
						this.SelectRangeColumn(dataColumn, columnSpan, ref list, false);
					}
					else if (shift)
					{
						if (list.Count > 0)
						{
							this.SelectShiftColumns(list, dataColumn, columnSpan);
						}						
						else
						{
							this.SelectRangeColumn(dataColumn, columnSpan, ref list, true);
						}
					}
					else if (ctrl)
					{
						if (action == PivotInvokeAction.Click)
						{
							int index = this.DataColumns.IndexOf(dataColumn);
							// A spanning header toggles each covered column on its own, so a span
							// of 3 starting at index 5 flips columns 5, 6 and 7.
							for (int i = 0; i < columnSpan; i++)
							{
								if (this.DataColumns[index + i].IsSelected)
								{
									int activeIndex = list.IndexOf(this.DataColumns[index + i]);
									list.InternalRemoveItemSilently(activeIndex);
								}
								else
								{
									list.SelectItem(this.DataColumns[index + i], false);
								}
							}
							result = true;
						}
					}
					else
					{
						list.InternalResetItemsSilently();
						this.SelectRangeColumn(dataColumn, columnSpan, ref list, false);
					}

					this.OnSelectedColumnsCollectionChanged(initialSelection, this.SelectionSettings.SelectedColumns);

					this.InvalidateScrollPanel();
				}
			}

			return result;
		}

		#endregion SelectColumn

		#region SelectRow

		/// <summary>
		/// Determines wheather the row selection has to be performed and selects the row.
		/// </summary>
		/// <param name="row">Related <see cref="PivotDataRow"/></param>
		/// <param name="action">Triggering action</param>
		/// <param name="span">Rowspan attribute of the related row</param>
		protected internal virtual bool SelectRow(PivotDataRow row, PivotInvokeAction action, int span)
		{
			if (this.IsColumnResizing)
				return false;

			bool result = false;
			if (row != null)
			{
				PivotSelectionType sel = this.SelectionSettings.RowSelection;
				PivotSelectedRowsCollection initialSelection = new PivotSelectedRowsCollection();
				initialSelection.InternalAddRangeSilently(this.SelectionSettings.SelectedRows);

				bool shift = ((Keyboard.Modifiers & ModifierKeys.Shift) == ModifierKeys.Shift) || action == PivotInvokeAction.MouseMove;
				bool ctrl = ((Keyboard.Modifiers & ModifierKeys.Control) == ModifierKeys.Control);

				if (!ctrl && !shift)
				{
					this.SelectionSettings.SelectedCells.Clear();
					this.SelectionSettings.SelectedColumns.Clear();
				}

				if (!row.AllowSelection && (shift || ctrl))
					return false;

				if (sel == PivotSelectionType.None && action == PivotInvokeAction.Code)
				{
					// Allow selection from code by forcing a sel mode of single.
					sel = PivotSelectionType.Single;
				}

				if (sel != PivotSelectionType.None)
				{
					PivotSelectedRowsCollection list = this.SelectionSettings.SelectedRows;

					if (sel == PivotSelectionType.Single)
					{
						list.InternalResetItemsSilently();

						if (row.AllowSelection)
							this.SelectRangeRow(row, span, ref list, false);
					}
					else if (shift)
					{
						if (list.Count > 0)
						{
							this.SelectShiftRows(list, row, span);
						}
						else
						{
							if (row.AllowSelection)
								this.SelectRangeRow(row, span, ref list, true);
						}
					}
					else if (ctrl)
					{
						if (action == PivotInvokeAction.Click)
						{
							int index = this.DataRows.IndexOf(row);
							for (int i = 0; i < span; i++)
							{
								if (this.DataRows[index + i].IsSelected)
								{
									int activeIndex = list.IndexOf(this.DataRows[index + i]);
									list.InternalRemoveItemSilently(activeIndex);
								}
								else
								{
									list.SelectItem(this.DataRows[index + i], false);
								}
							}
							result = true;
						}
					}
					else
					{
						list.InternalResetItemsSilently();

						if (row.AllowSelection)
							this.SelectRangeRow(row, span, ref list, false);
					}

					this.OnSelectedRowsCollectionChanged(initialSelection, this.SelectionSettings.SelectedRows);

					this.InvalidateScrollPanel();
				}
			}

			return result;
		}

		#endregion SelectRow

		#region SelectedCellsCollectionChanged

		/// <summary>
		/// Event raised when the selection collection is changed within the XamPivotGrid.
		/// </summary>
		public event EventHandler<PivotSelectionCollectionChangedEventArgs<PivotSelectedCellsCollection>> SelectedCellsCollectionChanged;

		#region OnSelectedCellsCollectionChanged

		/// <summary>
		/// Raises the <see cref="SelectedCellsCollectionChanged"/> event. Called before the SelectedCellsCollectionChanged event occurs.
		/// </summary>
		protected internal virtual void OnSelectedCellsCollectionChanged(PivotSelectedCellsCollection previouslySelectedCells, PivotSelectedCellsCollection newSelectedCells)
		{
			if (this.SelectedCellsCollectionChanged != null)
			{
				bool hasChanges = false;

				if (previouslySelectedCells.Count != newSelectedCells.Count)
				{
					hasChanges = true;
				}
				else
				{
					// Equal counts with no missing item mean the same set, so the event is raised
					// only when membership actually changed.
					bool hasAMissingCell = previouslySelectedCells.Any(cell => !newSelectedCells.Contains(cell));
					if (hasAMissingCell)
					{
						hasChanges = true;
					}
				}

				if (hasChanges)
				{
					this.SelectedCellsCollectionChanged(this, new PivotSelectionCollectionChangedEventArgs<PivotSelectedCellsCollection>() 
					{ 
						NewSelectedItems = newSelectedCells, 
						PreviouslySelectedItems = previouslySelectedCells,						
					});
				}
			}
		}

		#endregion OnSelectedCellsCollectionChanged

		#endregion SelectedCellsCollectionChanged

		#region  SelectedRowsCollectionChanged

		/// <summary>
		/// Event raised when the selection collection is changed within the XamPivotGrid.
		/// </summary>
		public event EventHandler<PivotSelectionCollectionChangedEventArgs<PivotSelectedRowsCollection>> SelectedRowsCollectionChanged;

		#region OnSelectedRowsCollectionChanged

		/// <summary>
		/// Raises the <see cref="SelectedRowsCollectionChanged"/> event.
		/// </summary>
		protected internal virtual void OnSelectedRowsCollectionChanged(PivotSelectedRowsCollection previouslySelectedRows, PivotSelectedRowsCollection newSelectedRows)
		{
			if (this.SelectedRowsCollectionChanged != null)
			{
				bool hasChanges = false;

				if (previouslySelectedRows.Count != newSelectedRows.Count)
				{
					hasChanges = true;
				}
				else
				{
					bool hasMissingRow = previouslySelectedRows.Any(row => !newSelectedRows.Contains(row));
					if (hasMissingRow)
					{
						hasChanges = true;
					}
				}

				if (hasChanges)
				{
					this.SelectedRowsCollectionChanged(this, new PivotSelectionCollectionChangedEventArgs<PivotSelectedRowsCollection>()
					{
						NewSelectedItems = newSelectedRows,
						PreviouslySelectedItems = previouslySelectedRows
					});
				}
			}
		}

		#endregion OnSelectedRowsCollectionChanged

		#endregion SelectedRowsCollectionChanged

		#region  SelectedColumnsCollectionChanged

		/// <summary>
		/// Event raised when the selection collection is changed within the XamPivotGrid.
		/// </summary>
		public event EventHandler<PivotSelectionCollectionChangedEventArgs<PivotSelectedColumnsCollection>> SelectedColumnsCollectionChanged;

		#region OnSelectedColumnsCollectionChanged

		/// <summary>
		/// Raises the <see cref="SelectedColumnsCollectionChanged"/> event.
		/// </summary>
		protected internal virtual void OnSelectedColumnsCollectionChanged(PivotSelectedColumnsCollection previouslySelectedColumns, PivotSelectedColumnsCollection newSelectedColumns)
		{
			if (this.SelectedColumnsCollectionChanged != null)
			{
				bool hasChangesInSelection = false;

				if (previouslySelectedColumns.Count != newSelectedColumns.Count)
				{
					hasChangesInSelection = true;
				}
				else
				{
					bool hasMissingColumn = previouslySelectedColumns.Any(dataColumn => !newSelectedColumns.Contains(dataColumn));
					hasChangesInSelection = hasMissingColumn;
				}

				if (hasChangesInSelection)
				{
					this.SelectedColumnsCollectionChanged(this, new PivotSelectionCollectionChangedEventArgs<PivotSelectedColumnsCollection>()
					{
						NewSelectedItems = newSelectedColumns,
						PreviouslySelectedItems = previouslySelectedColumns
					});
				}
			}
		}

		#endregion OnSelectedColumnsCollectionChanged

		#endregion SelectedColumnsCollectionChanged

		#region SetActiveCell

		/// <summary>
		/// Sets the currently active cell.
		/// </summary>
		/// <param name="cell">The cell to be set as active.</param>
		/// <param name="alignment"><see cref="PivotCellAlignment"/> of where the cell will be aligned. This is applicable to bringing an cell into view.</param>
		/// <param name="action">The action that triggered this method call.</param>
		/// <param name="allowSelection">If the cell will be selected after setting the active cell.</param>
		/// <param name="setFocus">If the method will set focus to the active cell.</param>
		/// <param name="scrollIntoView">If the method will bring the cell into view.</param>
		protected internal virtual void SetActiveCell(PivotCell cell, PivotCellAlignment alignment, PivotInvokeAction action, bool allowSelection, bool setFocus, bool scrollIntoView)
		{
			this.SetActiveCell(cell, alignment, action, allowSelection, setFocus, scrollIntoView, false);
		}

		/// <summary>
		/// Sets the currently active cell.
		/// </summary>
		/// <param name="cell">The cell to be set as active.</param>
		/// <param name="alignment"><see cref="PivotCellAlignment"/> of where the cell will be aligned. This is applicable to bringing an cell into view.</param>
		/// <param name="action">The action that triggered this method call.</param>
		/// <param name="allowSelection">If the cell will be selected after setting the active cell.</param>
		/// <param name="setFocus">If the method will set focus to the active cell.</param>
		/// <param name="scrollIntoView">If the method will bring the cell into view.</param>
		/// <param name="ignoreShiftKey">When set to true, cell selection won't take into account if the shift key is pressed.</param>
		protected internal virtual void SetActiveCell(PivotCell cell, PivotCellAlignment alignment, PivotInvokeAction action, bool allowSelection, bool setFocus, bool scrollIntoView, bool ignoreShiftKey)
		{
			// Nothing to do when there is no active cell and none is requested.
			if (this.ActiveCell == null && cell == null) return;

			#region Setting Focus

			// Re-activating the same cell only restores focus: no selection, events or scrolling.
			// Focus is moved only if it is not already inside the cell's control; the cell's
			// content control is preferred when it can be hit.
			if (this.ActiveCell == cell)
			{
				bool hasFocus = false;
				if (cell.Control != null)
				{
					DependencyObject context = FocusManager.GetFocusedElement(this) as DependencyObject;
					if (context != null)
					{
						while (!hasFocus && context != null)
						{
							if (context == cell.Control)
							{
								hasFocus = true;
							}
							else
							{
								// GetParent can throw for non-visual elements such as content
								// elements; in that case the walk ends as if no focus was found.
								try
								{
									context = VisualTreeHelper.GetParent(context);
								}
								catch
								{
									context = null;
								}
							}
						}
					}

					if (!hasFocus)
					{
						Control content = cell.Control.Content as Control;
						if (content != null && content.IsHitTestVisible)
						{
							hasFocus = content.Focus();
						}
					}

					if (!hasFocus)
					{
						cell.Control.Focus();
					}
				}

				return;
			}

			#endregion // Setting Focus

			PivotCell newActiveCell = cell;

			if (newActiveCell == null)
				cell = null;

			// Selection comes before the ActiveCellChanging event, so the selection still changes
			// even if a handler cancels the activation.
			if (action != PivotInvokeAction.Code && allowSelection)
			{
				this.SelectCell(newActiveCell, action, ignoreShiftKey);
			}

			PivotActiveCellChangingEventArgs args = new PivotActiveCellChangingEventArgs() { NewActiveCell = cell, PreviousActiveCell = this.ActiveCell };
			this.OnActiveCellChanging(args);
			if (args.Cancel)
				return;

			PivotCellBase activeCell = this._activeCell;
			this._activeCell = cell;

			// Update the previous active cell's row states AND the active cell row's states
			#region Reset Previous

			if (activeCell != null)
			{
				PivotRowBase activeCellRow = null;
				if (cell != null)
				{
					activeCellRow = cell.Row;
				}

				activeCell.EnsureCurrentState();

				// The previous row is marked inactive only when the new cell is in a different
				// row, so moving within a row does not toggle the row state.
				if (activeCell.Row != activeCellRow)
					activeCell.Row.IsActive = false;
			}

			#endregion Reset Previous

			if (cell != null)
			{
				if (activeCell == null || activeCell.Row != cell.Row)
				{
					cell.Row.IsActive = true;
				}
				cell.EnsureCurrentState();

				#region Setting Focus

				if (setFocus && cell.Control != null)
				{
					bool hasFocus = false;

					DependencyObject context = FocusManager.GetFocusedElement(this) as DependencyObject;
					if (context != null)
					{
						while (!hasFocus && context != null)
						{
							if (context == cell.Control)
							{
								hasFocus = true;
							}
							else
							{
								try
								{
									context = VisualTreeHelper.GetParent(context);
								}
								catch (Exception)
								{
									context = null;
								}
							}
						}
					}

					if (!hasFocus)
					{
						Control content = cell.Control.Content as Control;
						if (content != null && content.IsHitTestVisible)
						{
							hasFocus = content.Focus();
						}
					}

					if (!hasFocus)
					{
						cell.Control.Focus();
					}
				}

				#endregion // Setting Focus

				if (scrollIntoView)
				{
					this.ScrollCellIntoView(cell, alignment);
				}
			}

			this.OnActiveCellChanged();
		}

		#endregion SetActiveCell

		#region OnPivotItemDragStart
		/// <summary>
		/// Raised when the an item in the PivotGridFieldsDropArea is being dragged.
		/// </summary>
		/// <param name="args"><see cref="PivotItemDragDropStartEventArgs"/></param>
		/// <returns><b>true</b> if the drag is allowed to proceed, <b>false</b> if it is cancelled.</returns>
		protected virtual bool OnPivotItemDragStart(PivotItemDragDropStartEventArgs args)
		{
			if (PivotItemDragStart != null)
			{
				PivotItemDragStart(this, args);
				// cancel status is stored in args
				return !args.Cancel;
			}
			return true;
		}

		#endregion OnPivotItemDragStart

		#region OnPivotItemDragEnter
		/// <summary>
		/// Raised when the an item has entered a PivotGridFieldsDropArea drag area.
		/// </summary>
		/// <param name="args"><see cref="PivotItemDragDropEventArgs"/></param>
		protected virtual void OnPivotItemDragEnter(PivotItemDragDropEventArgs args)
		{
			if (PivotItemDragEnter != null)
				PivotItemDragEnter(this, args);
		}
		#endregion OnPivotItemDragEnter

		#region OnPivotItemDragLeave
		/// <summary>
		/// Raised when the an item has left a PivotGridFieldsDropArea drag area.
		/// </summary>
		/// <param name="args"><see cref="PivotItemDragDropEventArgs"/></param>
		protected virtual void OnPivotItemDragLeave(PivotItemDragDropEventArgs args)
		{
			if (PivotItemDragLeave != null)
				PivotItemDragLeave(this, args);
		}
		#endregion OnPivotItemDragLeave

		#region OnPivotItemDrop
		/// <summary>
		/// Raised when the an item in the PivotGridFieldsDropArea has been dragged and dropped within another PivotGridFieldsDropArea drag area.
		/// </summary>
		/// <param name="args"><see cref="PivotItemDragDropEventArgs"/></param>
		protected virtual void OnPivotItemDrop(PivotItemDragDropEventArgs args)
		{
			if (PivotItemDrop != null)
				PivotItemDrop(this, args);
		}
		#endregion OnPivotItemDrop

		#region OnPivotItemDragEnd

		/// <summary>
		/// Raised when the drag event has ended.
		/// </summary>
		/// <param name="args"><see cref="PivotItemDragDropEventArgs"/></param>
		protected virtual void OnPivotItemDragEnd(PivotItemDragDropEventArgs args)
		{
			if (PivotItemDragEnd != null)
				PivotItemDragEnd(this, args);
		}

		#endregion OnPivotItemDragEnd

		#endregion Internal Methods

		#region Private Methods

		#region HasToStartTimer

		private bool HasToStartTimer(PivotScrollPanel panel)
		{
			// Column drags may continue over the column headers or the data cells, row drags over
			// the row headers or the data cells, and cell drags only over the data cells. Anywhere
			// else starts the auto-scroll timer.
			if (this._dragSelectType == PivotDragSelectType.Column && !(panel is PivotColumnsPanel) && !(panel is PivotDataRowsPanel))
				return true;
			if (this._dragSelectType == PivotDragSelectType.Row && !(panel is PivotRowsPanel) && !(panel is PivotDataRowsPanel))
				return true;
			if (this._dragSelectType == PivotDragSelectType.Cell && !(panel is PivotDataRowsPanel))
				return true;

			return false;
		}

		#endregion HasToStartTimer

		#region InitializeDropArea

		private void InitializeDropArea(PivotGridFieldsDropAreaControl dropAreaControl, HeaderAreaSettings settings)
		{
			if (dropAreaControl != null)
			{
				dropAreaControl.PivotViewModel = this; //set the parent

				Binding binding = new Binding("EmptyHeaderAreaContent") { Mode = BindingMode.TwoWay, Source = settings };
				dropAreaControl.SetBinding(FieldsDropAreaControl.EmptyContentProperty, binding);

				if (settings.HeaderAreaStyle != null)
				{
					dropAreaControl.Style = settings.HeaderAreaStyle;
				}

				// The drop area keeps listening to the settings object; with no unsubscribe here,
				// each template application adds another handler.
				settings.PropertyChanged += new PropertyChangedEventHandler(dropAreaControl.DropAreaSettings_PropertyChanged);
			}
		}

		#endregion InitializeDropArea

		#region InitializeHeaderDropArea
		/// <summary>
		/// Initializes PropertyPath that will set IsDropTarget property to the DropTarget object.
		/// </summary>
		/// <param name="headerPanel"><see cref="PivotScrollPanel"/> that has DropTarget attached</param>
		/// <param name="pivotPartType"><see cref="PivotPartType"/> represents the drop area control.</param>
		internal void InitializeHeaderDropArea(PivotScrollPanel headerPanel, PivotPartType pivotPartType)
		{
			// Header panels accept drops only while the matching data source collection is
			// editable; the binding path goes through DataSource, so it updates when the source
			// changes.
			DropTarget targetRows = DragDropManager.GetDropTarget(headerPanel);
			if (targetRows == null)
				return;

			string binding = null;
			switch (pivotPartType)
			{
				case PivotPartType.Rows:
					binding = "DataSource.Rows.IsEditable";
					break;
				case PivotPartType.Columns:
					binding = "DataSource.Columns.IsEditable";
					break;
				case PivotPartType.Measures:
					binding = "DataSource.Measures.IsEditable";
					break;
			}
			if (binding == null)
				return;

			Binding b = new Binding(binding);
			b.Source = this;
			BindingOperations.SetBinding(targetRows, DropTarget.IsDropTargetProperty, b);
		}
		#endregion InitializeHeaderDropArea

		#region GetCellFromPoint

		private PivotCellBaseControl GetCellFromPoint(Point mousePoint)
		{
			HitTestResult result = VisualTreeHelper.HitTest(this.GridPanel, mousePoint);
			if (result != null)
			{
				DependencyObject obj = result.VisualHit;

				while (obj != null)
				{
					PivotCellBaseControl panel = obj as PivotCellBaseControl;
					if (panel != null)
					{
						return panel;
					}

					obj = VisualTreeHelper.GetParent(obj);
				}
			}

			return null;
		}

		#endregion GetCellFromPoint

		#region GetScrollPaneFromPoint

		private PivotScrollPanel GetScrollPaneFromPoint(Point mousePoint)
		{
			HitTestResult result = VisualTreeHelper.HitTest(this.GridPanel, mousePoint);
			if (result != null)
			{
				DependencyObject obj = result.VisualHit;

				// Precedence is (obj != null && !(obj is PivotScrollPanel)) || obj is
				// PivotCellsPanel, so the walk also climbs past a PivotCellsPanel even though it
				// is a scroll panel, returning the first enclosing scroll panel that is not a
				// cells panel. A null obj stops the loop because null is never a PivotCellsPanel.
				while (obj != null && !(obj is PivotScrollPanel) || obj is PivotCellsPanel)
				{
					obj = VisualTreeHelper.GetParent(obj);
				}

				return obj as PivotScrollPanel;
			}

			return null;
		}

		private static PivotScrollPanel GetScrollPanelFromSource(DependencyObject obj)
		{
			// Same walk as GetScrollPaneFromPoint, starting from an element instead of a hit-test
			// result.
			while (obj != null && !(obj is PivotScrollPanel) || obj is PivotCellsPanel)
			{
				obj = VisualTreeHelper.GetParent(obj);
			}

			return obj as PivotScrollPanel;
		}

		#endregion GetScrollPaneFromPoint

		#region VerticalScrollbar_Scroll

		private void VerticalScrollbar_Scroll(object sender, ScrollEventArgs e)
		{
			if (this.GridPanel != null)
			{
				this.GridPanel.InvalidateMeasure();
			}
		}

		#endregion VerticalScrollbar_Scroll

		#region HorizontalScrollbar_Scroll

		private void HorizontalScrollbar_Scroll(object sender, ScrollEventArgs e)
		{
			if (this.GridPanel != null)
			{
				this.GridPanel.InvalidateMeasure();
			}
		}

		#endregion HorizontalScrollbar_Scroll

		#region PivotGrid_MouseLeftButtonUp

		private void PivotGrid_MouseLeftButtonUp(object sender, MouseButtonEventArgs e)
		{
			this._dragSelectType = PivotDragSelectType.None;
			this.ReleaseMouseCapture();
			this._isDragging = false;
			this._isMouseCaptured = false;

			if (this._selectRowsCellsTimer != null)
			{
				this._selectRowsCellsTimer.Stop();
			}

			if (this._mouseDownCell != null)
			{
				Point clickPointCellPanel = e.GetPosition(this.GridPanel);
				PivotCellBaseControl panel = GetCellFromPoint(clickPointCellPanel);

				if (panel != null && panel.Cell == this._mouseDownCell)
				{
					this._mouseDownCell.OnCellClick();
				}
				this._mouseDownCell = null;
			}
		}

		#endregion PivotGrid_MouseLeftButtonUp

		#region PivotGrid_MouseLeftButtonDown
		private void PivotGrid_MouseLeftButtonDown(object sender, MouseButtonEventArgs e)
		{
			// If committing a pending edit returns true, the press is consumed by the edit and not
			// handled as a selection or click.
			if (PivotCellEditController.ProcessUserEdit(this, false))
			{
				return;
			}
			e.Handled = true;
			PivotCellEditController.ChangeEditCell(null);
			bool doubleClick = false;

			long currentTimeStamp = DateTime.Now.Ticks;

			_initialDraggingPosition = e.GetPosition(this);
			Point clickPoint = e.GetPosition(this.GridPanel);
			PivotCellBaseControl przPanel = this.GetCellFromPoint(clickPoint);

			if (przPanel != null && przPanel.Cell != null)
			{
				long clickDelta = currentTimeStamp - this._doubleClickTimeStamp;

				// In order for a double-click to be sent, we test to see if the last mouse-click occurred within 0.4
				// seconds of this one. If so, and we get a valid instance at the same point, we raise a double-click event

				if (clickDelta <= 4000000 && przPanel.Cell == this._doubleClickCell)
				{
					doubleClick = true;
				}

				// The timestamp is updated on every press over a cell, so a third quick press
				// measures from the second press, not the first.
				this._doubleClickTimeStamp = DateTime.Now.Ticks;

				PivotGridCellBase cell = przPanel.Cell;

				if (doubleClick)
				{
					if (cell != null)
					{
						przPanel.Cell.OnCellDoubleClick();
					}

					// Clearing both cells after a double-click means the mouse-up raises no click,
					// and a following press cannot pair with this one into another double-click.
					this._doubleClickCell = this._mouseDownCell = null;

					return;
				}
				else if (cell != null && !IsColumnResizing)
				{
					this._dragSelectType = przPanel.Cell.OnCellMouseDown(e);
					if (this._dragSelectType != PivotDragSelectType.None)
					{
						_isMouseCaptured = this.CaptureMouse();
					}
					this._doubleClickCell = this._mouseDownCell = przPanel.Cell;

					return;
				}
				else if (cell != null && IsColumnResizing)
				{
					// While a column is being resized, only the double-click candidate is
					// recorded. _mouseDownCell is left unset, so the release does not raise a cell
					// click.
					this._doubleClickCell = przPanel.Cell;

					return;
				}
			}

			this._doubleClickCell = this._mouseDownCell = null;
		}
		#endregion PivotGrid_MouseLeftButtonDown

		#region PivotGrid_KeyDown
		private void PivotGrid_KeyDown(object sender, KeyEventArgs e)
		{
			if (e.Handled)
				return;

			if (this.ActiveCell != null)
			{
				if (e.Key == Key.Enter)
				{
					PivotCell cell = this.ActiveCell;
					if (PivotCellEditController.ShouldGoInEditMode(cell))
					{
						PivotCellEditController.ChangeEditCell(cell);

						return;
					}
				}

				e.Handled = this.ActiveCell.HandleKeyDown(e.Key, 0);
			}

			if (!e.Handled)
			{
				switch (e.Key)
				{
					case Key.PageUp:
						if (GridLayout != null && GridLayout.QueringRowsCount > 0)
						{
							// PageUp/PageDown keep the current column index and move by the number
							// of rows shown minus one. For example, from row 30 with 10 rows
							// shown, PageUp lands on row 21; the result is clamped to the first or
							// last row.
							int startCellIndex = (ActiveCell != null) ? ((PivotDataRow)ActiveCell.Row).Cells.IndexOf(ActiveCell) : GridLayout.VisibleColumnStartIndex;
							int startIndex = ((ActiveCell != null) ? DataRows.IndexOf((PivotDataRow)ActiveCell.Row) : GridLayout.VisibleRowStartIndex) - this.GridLayout.QueringRowsCount + 1;
							if (startIndex < 0)
								startIndex = 0;
							PivotDataRow pivotRow = DataRows[startIndex];
							if (pivotRow != null && pivotRow.Cells.Count > 0)
							{
								this.SetActiveCell(pivotRow.Cells[startCellIndex], PivotCellAlignment.Top, PivotInvokeAction.Keyboard, true, true, true);
							}
						}
						break;
					case Key.PageDown:
						if (GridLayout != null && GridLayout.QueringRowsCount > 0)
						{
							int startCellIndex = (ActiveCell != null) ? ((PivotDataRow)ActiveCell.Row).Cells.IndexOf(ActiveCell) : GridLayout.VisibleColumnStartIndex;
							int startIndex = ((ActiveCell != null) ? DataRows.IndexOf((PivotDataRow)ActiveCell.Row) : GridLayout.VisibleRowStartIndex) + this.GridLayout.QueringRowsCount - 1;
							if (startIndex >= DataRows.Count)
								startIndex = DataRows.Count - 1;
							PivotDataRow pivotRow = DataRows[startIndex];
							if (pivotRow != null && pivotRow.Cells.Count > 0)
							{
								this.SetActiveCell(pivotRow.Cells[startCellIndex], PivotCellAlignment.Bottom, PivotInvokeAction.Keyboard, true, true, true);
							}
						}
						break;
				}
			}
		}

		#endregion PivotGrid_KeyDown

		#region SelectRowsCellsTimer_Tick

		private void SelectRowsCellsTimer_Tick(object sender, EventArgs e)
		{
			Rect parrentRect = Rect.Empty;
			Panel panel;

			switch (_dragSelectType)
			{
				case PivotDragSelectType.Column:
					panel = this.GridLayout.View.ColumnsHeaderPanel;
					break;
				case PivotDragSelectType.Row:
					panel = this.GridLayout.View.RowsHeaderPanel;
					break;
				case PivotDragSelectType.Cell:
					panel = this.GridLayout.View.DataRowsPanel;
					break;
				default:
					return;
			}
			try
			{
				// The panel rectangle is converted to root-visual coordinates so it matches
				// _mousePosition, which is taken relative to the root with GetPosition(null).
				Point rootPosition = panel.TransformToVisual(PlatformProxy.GetRootVisual(panel)).Transform(new Point());
				Geometry geo = LayoutInformation.GetLayoutClip(panel);
				parrentRect = (geo == null) ? LayoutInformation.GetLayoutSlot(panel) : geo.Bounds;
				parrentRect.X = rootPosition.X;
				parrentRect.Y = rootPosition.Y;
			}
			catch (ArgumentException)
			{

			}

			if (parrentRect.IsEmpty)
			{
				_selectRowsCellsTimer.Stop();
				return;
			}

			double top = parrentRect.Y;
			double bottom = parrentRect.Bottom;
			double left = parrentRect.X;
			double right = parrentRect.Right;

			double currentY = _mousePosition.Y;

			// The pointer is clamped to just inside the panel (right-1, bottom-1) so the hit test
			// below always lands on a cell at the panel's edge.
			if (currentY < top)
			{
				currentY = top;
			}
			else if (currentY >= bottom)
			{
				currentY = bottom - 1;
			}

			double currentX = _mousePosition.X;

			if (currentX < left)
			{
				currentX = left;
			}
			else if (currentX >= right)
			{
				currentX = right - 1;
			}

			// Row drags never scroll horizontally, because a row spans every column.
			if (this._dragSelectType == PivotDragSelectType.Cell || this._dragSelectType == PivotDragSelectType.Column)
			{
				if (this._horizontalScrollbar != null)
				{
					// Scrolling moves one unit per tick in the direction the pointer has left the
					// panel. Selection then extends to the edge cell reached by the clamped point.
					if (_mousePosition.X < left)
					{
						double value = this._horizontalScrollbar.Value;
						this._horizontalScrollbar.Value = value - 1;
					}
					else if (_mousePosition.X > right)
					{
						double value = this._horizontalScrollbar.Value;
						this._horizontalScrollbar.Value = value + 1;
					}
				}
			}

			if (this._verticalScrollbar != null)
			{
				if (_mousePosition.Y < top)
				{
					double value = this._verticalScrollbar.Value;
					this._verticalScrollbar.Value = value - 1;
				}
				else if (_mousePosition.Y > bottom)
				{
					double value = this._verticalScrollbar.Value;
					this._verticalScrollbar.Value = value + 1;
				}
			}

			PivotCellBaseControl panelCell = null;
			Point testPoint = new Point(currentX, currentY);
			testPoint = PlatformProxy.GetRootVisual(panel).TranslatePoint(testPoint, panel);
			HitTestResult result = VisualTreeHelper.HitTest(panel, testPoint);
			if (result != null)
			{
				DependencyObject obj = result.VisualHit;

				while (obj != null)
				{
					panelCell = obj as PivotCellBaseControl;
					if (panelCell != null)
					{
						break;
					}

					obj = VisualTreeHelper.GetParent(obj);
				}
			}

			if (panelCell != null && panelCell.Cell != null)
			{
				if (this._dragSelectType == PivotDragSelectType.Cell)
				{
					this.SelectCell(panelCell.Cell as PivotCell, PivotInvokeAction.MouseMove);
				}
				else if (this._dragSelectType == PivotDragSelectType.Row)
				{
					// Row and column drags select one item per tick (span 1) with MouseMove, which
					// SelectRow/SelectColumn treat as Shift held, so the range grows from the
					// pivot item.
					this.SelectRow(((PivotCellBase)panelCell.Cell).Row as PivotDataRow, PivotInvokeAction.MouseMove, 1);
				}
				else
				{
					this.SelectColumn(((PivotCellBase)panelCell.Cell).Column as PivotDataColumn, PivotInvokeAction.MouseMove, 1);
				}
			}
		}

		#endregion SelectRowsCellsTimer_Tick

		#region SelectShiftRows

		private void SelectShiftRows(PivotSelectedRowsCollection selectedRows, PivotDataRow row, int span)
		{
			// Same origin rule as cell Shift-selection: the pivot item, else the most recently
			// selected row.
			PivotDataRow pivotItem = (PivotDataRow)(selectedRows.PivotItem ?? selectedRows[selectedRows.Count - 1]);
			int startIndex = this.DataRows.IndexOf(pivotItem);
			int stopIndex = this.DataRows.IndexOf(row);

			if (selectedRows.PivotItem != null)
			{
				// Remove the last shift selected items from the collection... These items will be added back using the
				// current pivot item as the point of orgin.
				for (int i = selectedRows.ShiftSelectedItems.Count - 1; i >= 0; i--)
				{
					PivotDataRow entryToRemove = selectedRows.ShiftSelectedItems[i];

					int unselectIndex = selectedRows.IndexOf(entryToRemove);
					selectedRows.InternalRemoveItemSilently(unselectIndex);

					// While removing the previous Shift range, the start is widened to the far end
					// of that range in the current direction, so the rows it covered stay in the
					// new range.
					if (stopIndex > startIndex)
					{
						if (entryToRemove.Index < startIndex)
							startIndex = entryToRemove.Index;
					}
					else if (stopIndex < startIndex)
					{
						if (entryToRemove.Index > startIndex)
							startIndex = entryToRemove.Index;
					}
				}
			}

			if (startIndex < stopIndex)
			{
				// Moving forward, the range extends to the last row covered by the span. For
				// example, start 2, stop 5 and span 2 select rows 2 to 6.
				stopIndex = stopIndex + span - 1;

				for (int index = startIndex; index <= stopIndex; index++)
				{
					PivotDataRow r = this.DataRows[index];

					if (r != null && r.AllowSelection)
					{
						selectedRows.SelectItem(r, true);
					}
				}
			}
			else
			{
				// When the target is the origin itself, a span is selected backwards from its last
				// row, and only if the whole span fits inside DataRows.
				if (startIndex == stopIndex && startIndex + span <= this.DataRows.Count)
				{
					startIndex = startIndex + span - 1;
				}

				for (int index = startIndex; index >= stopIndex; index--)
				{
					PivotDataRow drow = this.DataRows[index];
					if (drow != null && drow.AllowSelection)
					{
						selectedRows.SelectItem(drow, true);
					}
				}
			}
		}

		#endregion SelectShiftRows

		#region SelectShiftColumns

		private void SelectShiftColumns(PivotSelectedColumnsCollection selectedColumns, PivotDataColumn column, int span)
		{
			PivotDataColumn pivotItem = (PivotDataColumn)(selectedColumns.PivotItem ?? selectedColumns[selectedColumns.Count - 1]);
			int startIndex = this.DataColumns.IndexOf(pivotItem);
			int stopIndex = this.DataColumns.IndexOf(column);

			if (selectedColumns.PivotItem != null)
			{
				// Remove the last shift selected items from the collection... These items will be added back using the
				// current pivot item as the point of orgin.
				for (int i = selectedColumns.ShiftSelectedItems.Count - 1; i >= 0; i--)
				{
					PivotDataColumn entryToRemove = selectedColumns.ShiftSelectedItems[i];

					int unselectIndex = selectedColumns.IndexOf(entryToRemove);
					selectedColumns.InternalRemoveItemSilently(unselectIndex);

					if (stopIndex > startIndex)
					{
						if (entryToRemove.Index < startIndex)
							startIndex = entryToRemove.Index;
					}
					else if (stopIndex < startIndex)
					{
						if (entryToRemove.Index > startIndex)
							startIndex = entryToRemove.Index;
					}
				}
			}

			if (startIndex < stopIndex)
			{
				stopIndex = stopIndex + span - 1;

				for (int index = startIndex; index <= stopIndex; index++)
				{
					PivotDataColumn r = this.DataColumns[index];

					if (r != null)
					{
						selectedColumns.SelectItem(r, true);
					}
				}
			}
			else
			{
				if (startIndex == stopIndex && startIndex + span <= this.DataColumns.Count)
				{
					startIndex = startIndex + span - 1;
				}

				for (int index = startIndex; index >= stopIndex; index--)
				{
					PivotDataColumn drow = this.DataColumns[index];
					if (drow != null)
					{
						selectedColumns.SelectItem(drow, true);
					}
				}
			}
		}

		#endregion SelectShiftColumns

		#region SelectRangeRow

		private void SelectRangeRow(PivotDataRow row, int span, ref PivotSelectedRowsCollection selectedRows, bool shiftKey)
		{
			// Multi-row spans are always added in Shift mode so the rows count as one range. A
			// single row keeps the caller's Shift state.
			bool flag = span > 1 ? true : shiftKey;
			int startIndex = this.GridLayout.Rows.IndexOf(row);
			// Selects the rows from startIndex to startIndex+span-1. For example, index 4 with
			// span 3 selects rows 4, 5 and 6. The caller must make sure the span stays within
			// GridLayout.Rows.
			int stopIndex = startIndex + span;
			startIndex++;
			selectedRows.SelectItem(row, flag);

			for (; startIndex < stopIndex; startIndex++)
			{
				PivotDataRow nextRow = this.GridLayout.Rows[startIndex];
				selectedRows.SelectItem(nextRow, flag);
			}
		}

		#endregion SelectRangeRow

		#region SelectRangeColumn

		private void SelectRangeColumn(PivotDataColumn dataColumn, int span, ref PivotSelectedColumnsCollection selectedColumns, bool shiftKey)
		{
			bool flag = span > 1 ? true : shiftKey;
			int startIndex = this.GridLayout.Columns.IndexOf(dataColumn);
			int stopIndex = startIndex + span;
			startIndex++;
			selectedColumns.SelectItem(dataColumn, flag);

			for (; startIndex < stopIndex; startIndex++)
			{
				PivotDataColumn nextColumn = this.GridLayout.Columns[startIndex];
				selectedColumns.SelectItem(nextColumn, flag);
			}
		}

		#endregion SelectRangeColumn

		#region XamPivotGrid_LayoutUpdated

		private void XamPivotGrid_LayoutUpdated(object sender, EventArgs e)
		{
			if (!this._isTemplateApplied)
			{
				this.ApplyTemplate();
			}

			// Runs only once: the handler removes itself, then forces the template if it is
			// missing and starts loading the schema.
			this.LayoutUpdated -= new EventHandler(this.XamPivotGrid_LayoutUpdated);
			this._layoutUpdated = true;

			if (this.DataSource != null)
			{
				this.DataSource.LoadSchemaAsync();
			}
		}

		#endregion XamPivotGrid_LayoutUpdated

		#region ActiveCellChanging

		/// <summary>
		/// Raised before a change of the active cell is attempted.
		/// </summary>
		public event EventHandler<PivotActiveCellChangingEventArgs> ActiveCellChanging;

		#region OnActiveCellChanging

		/// <summary>
		/// Raised before a change of the active cell is attempted.
		/// </summary>
		protected internal virtual void OnActiveCellChanging(PivotActiveCellChangingEventArgs e)
		{
			if (this.ActiveCellChanging != null)
			{
				this.ActiveCellChanging(this, e);
			}
		}

		#endregion OnActiveCellChanging

		#endregion ActiveCellChanging

		#region ActiveCellChanged

		/// <summary>
		/// Raised after the active cell has been changed.
		/// </summary>
		public event EventHandler<EventArgs> ActiveCellChanged;

		#region OnActiveCellChanged

		/// <summary>
		/// Raised after the active cell has been changed.
		/// </summary>
		protected internal virtual void OnActiveCellChanged()
		{
			if (this.ActiveCellChanged != null)
			{
				this.ActiveCellChanged(this, EventArgs.Empty);
			}
		}

		#endregion OnActiveCellChanged

		#endregion ActiveCellChanged

		#region AxisExpansionChanging

		/// <summary>
		/// Raised when an expansion event has been requested.
		/// </summary>
		public event EventHandler<PivotCancellableAxisEventArgs> AxisExpansionChanging;

		#region OnAxisExpansionChanging

		/// <summary>
		/// Raised when an expansion event has been requested.
		/// </summary>
		protected internal virtual bool OnAxisExpansionChanging(PivotHeaderCell cell)
		{
			if (this.AxisExpansionChanging != null)
			{
				PivotCancellableAxisEventArgs args = new PivotCancellableAxisEventArgs() { HeaderCell = cell };
				this.AxisExpansionChanging(this, args);
				return args.Cancel;
			}

			return false;
		}

		#endregion OnAxisExpansionChanging

		#endregion AxisExpansionChanging

		#region AxisExpansionChanged

		/// <summary>
		/// Raised after the header cell has been expanded or collapsed.
		/// </summary>
		public event EventHandler<PivotAxisExpansionChangedEventArgs> AxisExpansionChanged;

		#region OnAxisExpansionChanged

		/// <summary>
		/// Raised after the header cell has been expanded or collapsed.
		/// </summary>
		protected internal virtual void OnAxisExpansionChanged(PivotHeaderCell cell)
		{
			if (this.AxisExpansionChanged != null)
			{
				this.AxisExpansionChanged(this, new PivotAxisExpansionChangedEventArgs() { HeaderCell = cell });
			}
		}

		#endregion OnAxisExpansionChanged

		#endregion AxisExpansionChanged

		#region CellControlAttached

		/// <summary>
		/// Raised when a control has been attached a cell.
		/// </summary>
		public event EventHandler<PivotCellControlAttachedEventArgs> CellControlAttached;

		#region OnCellControlAttached

		/// <summary>
		/// Raised when a control has been attached to a cell.
		/// </summary>
		protected internal virtual bool OnCellControlAttached(PivotCell cell)
		{
			if (this.CellControlAttached != null)
			{
				PivotCellControlAttachedEventArgs args = new PivotCellControlAttachedEventArgs() { Cell = cell };
				this.CellControlAttached(this, args);
				return args.IsDirty;
			}

			return false;
		}

		#endregion OnCellControlAttached

		#endregion CellControlAttached

		#region CellClicked

		/// <summary>
		/// Raised when a cell has been clicked with the left mouse button.
		/// </summary>
		public event EventHandler<PivotCellClickedEventArgs> CellClicked;

		#region OnCellClicked

		/// <summary>
		/// Raised when a cell has been clicked with the left mouse button.
		/// </summary>
		protected internal virtual void OnCellClicked(PivotCell cell)
		{
			if (this.CellClicked != null)
			{
				this.CellClicked(this, new PivotCellClickedEventArgs() { Cell = cell });
			}
		}

		#endregion OnCellClicked

		#endregion CellClicked

		#region CellDoubleClicked

		/// <summary>
		/// Raised when a cell has been double-clicked with the left mouse button.
		/// </summary>
		public event EventHandler<PivotCellClickedEventArgs> CellDoubleClicked;

		#region OnCellDoubleClicked

		/// <summary>
		/// Raised when a cell has been double-clicked with the left mouse button.
		/// </summary>
		protected internal virtual void OnCellDoubleClicked(PivotCell cell)
		{
			if (this.CellDoubleClicked != null)
			{
				this.CellDoubleClicked(this, new PivotCellClickedEventArgs() { Cell = cell });
			}
		}

		#endregion OnCellDoubleClicked

		#endregion CellDoubleClicked

		#region ColumnSorting

		/// <summary>
		/// Raised before a column has been sorted.
		/// </summary>
		public event EventHandler<PivotSortingCancellableEventArgs> ColumnSorting;

		#region OnColumnSorting

		/// <summary>
		/// Raised before a column has been sorted.
		/// </summary>
		protected internal virtual bool OnColumnSorting(PivotDataColumn sortedColumn, PivotSortDirection sortDirection)
		{
			if (this.ColumnSorting != null)
			{
				PivotSortingCancellableEventArgs args = new PivotSortingCancellableEventArgs() { Column = sortedColumn, NewSortDirection = sortDirection, PreviousSortDirection = sortedColumn.IsSorted };
				this.ColumnSorting(this, args);
				return args.Cancel;
			}

			return false;
		}

		#endregion OnColumnSorting

		#endregion ColumnSorting

		#region ColumnSorted

		/// <summary>
		/// Raised after a column has been sorted.
		/// </summary>
		public event EventHandler<PivotSortedColumnEventArgs> ColumnSorted;

		#region OnColumnSorted

		/// <summary>
		/// Raised after a column has been sorted.
		/// </summary>
		protected internal virtual void OnColumnSorted(PivotDataColumn sortedColumn, PivotSortDirection sortDirection)
		{
			if (this.ColumnSorted != null)
			{
				this.ColumnSorted(this, new PivotSortedColumnEventArgs() { Column = sortedColumn, PreviousSortDirection = sortDirection });
			}
		}

		#endregion OnColumnSorted

		#endregion ColumnSorted

		#region ColumnResizing

		/// <summary>
		/// Raised when the column is about to be resized.
		/// </summary>
		public event EventHandler<PivotCancellableColumnResizingEventArgs> ColumnResizing;

		#region OnColumnResizing

		/// <summary>
		/// Raised when the column is about to be resized.
		/// </summary>
		protected internal virtual bool OnColumnResizing(Collection<PivotColumnBase> columns, double newWidth)
		{
			if (this.ColumnResizing != null)
			{
				PivotCancellableColumnResizingEventArgs args = new PivotCancellableColumnResizingEventArgs() { Columns = columns, Width = newWidth };
				this.ColumnResizing(this, args);
				return args.Cancel;
			}

			return false;
		}

		#endregion OnColumnResizing

		#endregion ColumnResizing

		#region ColumnResized

		/// <summary>
		/// Raised when the column has been resized.
		/// </summary>
		public event EventHandler<PivotColumnResizedEventArgs> ColumnResized;

		#region OnColumnResized

		/// <summary>
		/// Raised when the column has been resized.
		/// </summary>
		protected internal virtual void OnColumnResized(Collection<PivotColumnBase> columns)
		{
			if (this.ColumnResized != null)
			{
				List<PivotColumnBase> columnList = new List<PivotColumnBase>(columns);
				this.ColumnResized(this, new PivotColumnResizedEventArgs() { Columns = new ReadOnlyCollection<PivotColumnBase>(columnList) });
			}
		}

		#endregion OnColumnResized

		#endregion ColumnResized

		#region HeaderCellClicked

		/// <summary>
		/// Raised when a header cell has been clicked.
		/// </summary>
		public event EventHandler<PivotHeaderCellClickedEventArgs> HeaderCellClicked;

		#region OnHeaderCellClicked

		/// <summary>
		/// Raised when a header cell has been clicked.
		/// </summary>
		protected internal virtual void OnHeaderCellClicked(PivotHeaderCell cell)
		{
			if (this.HeaderCellClicked != null)
			{
				this.HeaderCellClicked(this, new PivotHeaderCellClickedEventArgs() { Cell = cell });
			}
		}

		#endregion OnHeaderCellClicked

		#endregion HeaderCellClicked

		#region AxisHeaderSortChanging

		/// <summary>
		/// Raised before the sort order of a header for expandable row is chagned.
		/// </summary>
		public event EventHandler<PivotCancellableAxisEventArgs> AxisHeaderSortChanging;

		#region OnAxisHeaderSortChanging

		/// <summary>
		/// Raised before the sort order of a header for expandable row is chagned.
		/// </summary>
		protected internal virtual bool OnAxisHeaderSortChanging(PivotHeaderCell cell)
		{
			if (this.AxisHeaderSortChanging != null)
			{
				PivotCancellableAxisEventArgs args = new PivotCancellableAxisEventArgs() { HeaderCell = cell };
				this.AxisHeaderSortChanging(this, args);
				return args.Cancel;
			}

			return false;
		}

		#endregion OnAxisHeaderSortChanging

		#endregion AxisHeaderSortChanging

		#region AxisHeaderSrotChanged

		/// <summary>
		/// Raised after the header cell hiararchy sort is changed.
		/// </summary>
		public event EventHandler<PivotAxisHeaderSortChangedEventArgs> AxisHeaderSrotChanged;

		#region OnAxisHeaderSrotChanged

		/// <summary>
		/// Raised after the header cell hiararchy sort is changed.
		/// </summary>
		protected internal virtual void OnAxisHeaderSrotChanged(PivotHeaderCell cell)
		{
			if (this.AxisHeaderSrotChanged != null)
			{
				this.AxisHeaderSrotChanged(this, new PivotAxisHeaderSortChangedEventArgs() { HeaderCell = cell });
			}
		}

		#endregion OnAxisHeaderSrotChanged

		#endregion AxisHeaderSrotChanged

		#region ColumnVisibilityChanging

		/// <summary>
		/// Raised before a column is hidden or shown.
		/// </summary>
		public event EventHandler<PivotCancellableColumnEventArgs> ColumnVisibilityChanging;

		#region OnColumnVisibilityChanging

		/// <summary>
		/// Raised before a column is hidden or shown.
		/// </summary>
		protected internal virtual bool OnColumnVisibilityChanging(PivotDataColumn column)
		{
			if (this.ColumnVisibilityChanging != null)
			{
				PivotCancellableColumnEventArgs args = new PivotCancellableColumnEventArgs() { Column = column };
				this.ColumnVisibilityChanging(this, args);
				return args.Cancel;
			}

			return false;
		}

		#endregion OnColumnVisibilityChanging

		#endregion ColumnVisibilityChanging

		#region ColumnVisibilityChanged

		/// <summary>
		/// Raised after the column has been hidden or shown.
		/// </summary>
		public event EventHandler<PivotColumnEventArgs> ColumnVisibilityChanged;

		#region OnColumnVisibilityChanged

		/// <summary>
		/// Raised after the column has been hidden or shown.
		/// </summary>
		protected internal virtual void OnColumnVisibilityChanged(PivotDataColumn column)
		{
			if (this.ColumnVisibilityChanged != null)
			{
				PivotColumnEventArgs args = new PivotColumnEventArgs() { Column = column };
				ColumnVisibilityChanged(this, args);
			}
		}

		#endregion OnColumnVisibilityChanged

		#endregion ColumnVisibilityChanged

		#region RowVisibilityChanging

		/// <summary>
		/// Raised before a row is hidden or shown.
		/// </summary>
		public event EventHandler<PivotCancellableRowEventArgs> RowVisibilityChanging;

		#region OnRowVisibilityChanging

		/// <summary>
		/// Raised before a row is hidden or shown.
		/// </summary>
		protected internal virtual bool OnRowVisibilityChanging(PivotDataRow row)
		{
			if (this.RowVisibilityChanging != null)
			{
				PivotCancellableRowEventArgs args = new PivotCancellableRowEventArgs() { Row = row };
				this.RowVisibilityChanging(this, args);
				return args.Cancel;
			}

			return false;
		}

		#endregion OnRowVisibilityChanging

		#endregion RowVisibilityChanging

		#region RowVisibilityChanged

		/// <summary>
		/// Raised after a row has been hidden or shown.
		/// </summary>
		public event EventHandler<PivotRowEventArgs> RowVisibilityChanged;

		#region OnRowVisibilityChanged

		/// <summary>
		/// Raised after a row has been hidden or shown.
		/// </summary>
		protected internal virtual void OnRowVisibilityChanged(PivotDataRow row)
		{
			if (this.RowVisibilityChanged != null)
			{
				PivotRowEventArgs args = new PivotRowEventArgs() { Row = row };
				RowVisibilityChanged(this, args);
			}
		}

		#endregion OnRowVisibilityChanged

		#endregion RowVisibilityChanged

		#region LayoutLoaded

		/// <summary>
		/// Raised after the layout has been loaded. This usually happens after setting DataSource.
		/// </summary>
		public event EventHandler<EventArgs> LayoutLoaded;

		#region OnLayoutLoaded

		/// <summary>
		/// Raised after the layout has been loaded. This usually happens after setting DataSource.
		/// </summary>
		protected internal virtual void OnLayoutLoaded()
		{
			if (this.LayoutLoaded != null)
			{
				this.LayoutLoaded(this, new EventArgs());
			}
		}

		#endregion OnLayoutLoaded

		#endregion LayoutLoaded

		#region PivotItemDragStart

		/// <summary>
		/// Fired when an item in the PivotGridFieldsDropArea is being dragged.
		/// </summary>
		public event EventHandler<PivotItemDragDropStartEventArgs> PivotItemDragStart;

		#endregion PivotItemDragStart

		#region PivotItemDragEnter

		/// <summary>
		/// Fired when PivotGrid item has entered a PivotGridFieldsDropArea drag area.
		/// </summary>
		public event EventHandler<PivotItemDragDropEventArgs> PivotItemDragEnter;

		#endregion PivotItemDragEnter

		#region PivotItemDragLeave

		/// <summary>
		/// Fired when PivotGrid item has left a PivotGridFieldsDropArea drag area.
		/// </summary>
		public event EventHandler<PivotItemDragDropEventArgs> PivotItemDragLeave;

		#endregion PivotItemDragLeave

		#region PivotItemDrop

		/// <summary>
		/// Fired when an item in the PivotGridFieldsDropArea has been dragged and dropped within another PivotGridFieldsDropArea drag area.
		/// </summary>
		public event EventHandler<PivotItemDragDropEventArgs> PivotItemDrop;

		#endregion PivotItemDrop

		#region PivotItemDragEnd

		/// <summary>
		/// Fired when the drag has ended
		/// </summary>
		public event EventHandler<PivotItemDragDropEventArgs> PivotItemDragEnd;

		#endregion PivotItemDragEnd

		#region Dispose

		/// <summary>
		/// Performs the underling dispose logic.
		/// </summary>
		/// <param name="disposing">Indicates whether the method call comes from a Dispose method (its value is true) or from a finalizer (its value is false).</param>
		protected virtual void Dispose(bool disposing)
		{
			if (this._selectionSettings != null)
			{
				this._selectionSettings.Dispose();
			}

			// Handlers are removed only when a result is loaded.
			if (DataSource != null && DataSource.Result != null)
			{
				DataSource.ResultChanged -= new EventHandler<ResultChangedEventArgs>(DataSourceResultChanged);
				DataSource.Columns.CollectionChanged -= new NotifyCollectionChangedEventHandler(AreaItem_CollectionChanged);
				DataSource.Rows.CollectionChanged -= new NotifyCollectionChangedEventHandler(AreaItem_CollectionChanged);
				DataSource.Measures.CollectionChanged -= new NotifyCollectionChangedEventHandler(AreaItem_CollectionChanged);
			}
		}

		/// <summary>
		/// Releases all resources used by this instance of the XamPivotGrid.
		/// </summary>
		public void Dispose()
		{
			this.Dispose(true);
			// This object will be cleaned up by the Dispose method.
			GC.SuppressFinalize(this);
		}

		#endregion //Dispose

		#region IPivotScrollInfo Members

		ScrollBar IPivotScrollInfo.VerticalScrollBar
		{
			get { return this.VerticalScrollBar; }
		}

		ScrollBar IPivotScrollInfo.HorizontalScrollBar
		{
			get { return this.HorizontalScrollBar; }
		}

		#endregion

		#region INotifyPropertyChanged Members

		/// <summary>
		/// Event raised when a property has been successfully changed.
		/// </summary>
		public event PropertyChangedEventHandler PropertyChanged;

		/// <summary>
		/// Raises the PropertyChanged event with the specified name.
		/// </summary>
		protected virtual void OnPropertyChanged(string name)
		{
			if (this.PropertyChanged != null)
			{
				this.PropertyChanged(this, new System.ComponentModel.PropertyChangedEventArgs(name));
			}
		}

		#endregion

		#region Command Support

		/// <summary>
		/// Returns the parameter to use when executing the command contained 
		/// in the specified command source.
		/// </summary>
		protected virtual object GetParameter(CommandSource source)
		{
			if (source.Command is NeedChangeSourceCommand ||
				source.Command is RefreshGridCommand ||
				source.Command is LoadCubesCommand ||
				source.Command is PivotGridCommand ||
				source.Command is PivotChangedCommand ||
				source.Command is RefreshGridImmediatelyCommand)
			{
				return this.DataSource;
			}

			return null;
		}

		/// <summary>
		/// Called to determine whether the specified command is supported 
		/// by the specified object.
		/// </summary>
		protected virtual bool SupportsCommand(ICommand command)
		{
			return command is NeedChangeSourceCommand ||
				command is RefreshGridCommand ||
				command is LoadCubesCommand ||
				command is PivotGridCommand ||
				command is PivotChangedCommand ||
				command is RefreshGridImmediatelyCommand;
		}

		bool ICommandTarget.SupportsCommand(ICommand command)
		{
			return SupportsCommand(command);
		}
		object ICommandTarget.GetParameter(CommandSource source)
		{
			return GetParameter(source);
		}

		#endregion // Command Support

		#endregion Private Methods
		#region IPivotStringSetting Members

		private PivotStringSettings _setting;
		/// <summary>
		/// The Settings for the Strings used by the XamPivotGrid.
		/// </summary>
		public PivotStringSettings StringSetting
		{
			get { return _setting; }

			set { _setting = value; }
		}

		#endregion

		#region Editing

		#region CellEnterEdit

		/// <summary>
		/// Raised when a cell is about to enter edit mode.
		/// </summary>
		public event EventHandler<PivotCellEnterEditEventArgs> CellEnterEdit;

		#region OnCellEnterEdit

		/// <summary>
		/// Raised when a cell is about to enter edit mode.
		/// </summary>
		protected internal virtual void OnCellEnterEdit(PivotCellEnterEditEventArgs args)
		{
			if (this.CellEnterEdit != null)
			{
				this.CellEnterEdit(this, args);
			}
		}
		#endregion //OnCellEnterEdit

		#endregion //CellEnterEdit

		#region CellEdited

		/// <summary>
		/// Raised after a cell has been edited.
		/// </summary>
		public event EventHandler<PivotCellEditedEventArgs> CellEdited;

		#region OnCellEdited

		/// <summary>
		/// Raised after a cell has been edited.
		/// </summary>
		protected internal virtual void OnCellEdited(PivotCellEditedEventArgs args)
		{
			if (this.CellEdited != null)
			{
				this.CellEdited(this, args);
			}
		}
		#endregion //OnCellEdited

		#endregion //CellEdited

		#region CellEditing

		/// <summary>
		/// Raised when a value edit is performed to cell that is in edit mode.
		/// </summary>
		public event EventHandler<PivotCellEditingEventArgs> CellEditing;

		#region OnCellEditing

		/// <summary>
		/// Raised when a value edit is performed to cell that is in edit mode.
		/// </summary>
		protected internal virtual bool OnCellEditing(PivotCellEditingEventArgs args)
		{
			if (this.CellEditing != null)
			{
				this.CellEditing(this, args);

				return args.Cancel;
			}

			return false;
		}
		#endregion //OnCellEditing

		#endregion //CellEditing

		#endregion Editing

		/// <summary>
		/// Registers resources that are used by the XamPivotGrid
		/// </summary>
		/// <param name="name">The key used for lookup up the resources in the global dictionary.</param>
		/// <param name="assembly">The assembly where the resources are located.</param>
		public static void RegisterResources(string name, Assembly assembly)
		{
			global::SR.AddResource(name, assembly);
		}

		/// <summary>
		/// Removes the key under which the XamPivotGrid resources are stored from the global resouce dictionary.
		/// </summary>
		/// <param name="name">The key to remove.</param>
		public static void UnregisterResources(string name)
		{
			global::SR.RemoveResource(name);
		}
	}
}
