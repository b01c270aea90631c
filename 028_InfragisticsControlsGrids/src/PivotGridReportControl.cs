/*
 * Lays out a pivot grid's cells as printable report pages for the report engine's embedded
 * paginator contract. BeginPagination builds report rows and columns from the grid layout's header
 * panels, creates and measures a report cell control for every header and data cell, then groups
 * rows and columns into page rows and page columns by the available size and crosses them into
 * pages. Each page is drawn by clearing the one template grid and refilling it with that page's
 * definitions and cells. Spans that cross a page edge are trimmed, and the rest is handed to the
 * next page. The template grid and the available size come from OnApplyTemplate and
 * MeasureOverride, so pagination works with whatever those last supplied.
 */
using System;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Controls.Primitives;
using System.Windows.Documents;
using Infragistics.Windows.Reporting;
using System.Windows.Media;

namespace Infragistics.Controls.Grids
{
    /// <summary>
    /// Report control for a <see cref="XamPivotGrid"/>.
    /// </summary>
    public sealed class PivotGridReportControl : Control, IEmbeddedVisualPaginator
    {
        #region Constants
        private const int DropAreaRowsCount = 3;
        #endregion Constants

        /// <summary>
        /// Identifies the <see cref="ColumnFieldsPanel"/> DependencyProperty.
        /// </summary>
        public static readonly DependencyProperty ColumnFieldsPanelProperty =
            DependencyProperty.Register("ColumnFieldsPanel", typeof(ItemsPanelTemplate), typeof(PivotGridReportControl), null);

        /// <summary>
        /// Identifies the <see cref="RowFieldsPanel"/> DependencyProperty.
        /// </summary>
        public static readonly DependencyProperty RowFieldsPanelProperty =
            DependencyProperty.Register("RowFieldsPanel", typeof(ItemsPanelTemplate), typeof(PivotGridReportControl), null);

        /// <summary>
        /// Identifies the <see cref="FilterFieldsPanel"/> DependencyProperty.
        /// </summary>
        public static readonly DependencyProperty FilterFieldsPanelProperty =
            DependencyProperty.Register("FilterFieldsPanel", typeof(ItemsPanelTemplate), typeof(PivotGridReportControl), null);

        /// <summary>
        /// Identifies the <see cref="MeasureFieldsPanel"/> DependencyProperty.
        /// </summary>
        public static readonly DependencyProperty MeasureFieldsPanelProperty =
            DependencyProperty.Register("MeasureFieldsPanel", typeof(ItemsPanelTemplate), typeof(PivotGridReportControl), null);

        /// <summary>
        /// Identifies the <see cref="FiltersIconGeometry"/> DependencyProperty.
        /// </summary>
        public static readonly DependencyProperty FiltersIconGeometryProperty =
            DependencyProperty.Register("FiltersIconGeometry", typeof(Geometry), typeof(PivotGridReportControl), null);

        /// <summary>
        /// Identifies the <see cref="MeasuresIconGeometry"/> DependencyProperty.
        /// </summary>
        public static readonly DependencyProperty MeasuresIconGeometryProperty =
            DependencyProperty.Register("MeasuresIconGeometry", typeof(Geometry), typeof(PivotGridReportControl), null);

        /// <summary>
        /// Identifies the <see cref="RowsIconGeometry"/> DependencyProperty.
        /// </summary>
        public static readonly DependencyProperty RowsIconGeometryProperty =
            DependencyProperty.Register("RowsIconGeometry", typeof(Geometry), typeof(PivotGridReportControl), null);

        /// <summary>
        /// Identifies the <see cref="ColumnsIconGeometry"/> DependencyProperty.
        /// </summary>
        public static readonly DependencyProperty ColumnsIconGeometryProperty =
            DependencyProperty.Register("ColumnsIconGeometry", typeof(Geometry), typeof(PivotGridReportControl), null);

        /// <summary>
        /// Identifies the <see cref="TitleTemplate"/> DependencyProperty.
        /// </summary>
        public static readonly DependencyProperty TitleTemplateProperty =
            DependencyProperty.Register("TitleTemplate", typeof(DataTemplate), typeof(PivotGridReportControl), null);

        /// <summary>
        /// Points the default style key at this type so the control takes its own default template,
        /// which supplies the ReportGrid part read in OnApplyTemplate.
        /// </summary>
        static PivotGridReportControl()
        {
            DefaultStyleKeyProperty.OverrideMetadata(
                typeof(PivotGridReportControl), 
                new FrameworkPropertyMetadata(typeof(PivotGridReportControl)));
        }

        #region Private Members
        /// <summary>
        /// Infinite in both directions so each cell control measured with it reports its natural,
        /// unconstrained size.
        /// </summary>
        private readonly Size _cellMeasureSize = new Size(Double.PositiveInfinity, Double.PositiveInfinity);
        private bool _printRowHeaders;
        private bool _printColumnHeaders;
        private bool _repeatRowHeaders;
        private bool _repeatColumnHeaders;
        /// <summary>
        /// Index into Pages of the page currently laid out in the template grid; MoveToNextPage
        /// advances it and leaves it equal to _pagesCount once pages run out.
        /// </summary>
        private int _currentPageIndex;
        /// <summary>
        /// Page rows times page columns, set by CreatePages; ResetReportPanel starts it at 1.
        /// </summary>
        private int _pagesCount;
        private int _rowPagesCount = 1;
        private int _columnPagesCount = 1;
        /// <summary>
        /// Factor applied to the whole panel in horizontal Scale mode and to heights when splitting
        /// rows into pages; stays 1 in other modes.
        /// </summary>
        private double _scale = 1;
        private readonly List<PivotReportPage> _reportPages;
        /// <summary>
        /// Last constraint given to MeasureOverride; rows and columns are fitted into this page
        /// area.
        /// </summary>
        private Size _availableSize;
        /// <summary>
        /// Settings of the report the section belongs to, or defaults when pagination starts with
        /// no section; only its horizontal pagination mode is read here.
        /// </summary>
        private ReportSettings _reportSettings;
        #endregion //Private Members

        #region Constructors
        /// <summary>
        /// Takes the grid's layout as the source of all rows, columns and cells. A null settings
        /// argument is replaced with default settings, so later reads of PivotReportSettings never
        /// meet null.
        /// </summary>
        internal PivotGridReportControl(XamPivotGrid pivotGrid, PivotReportSettings reportOptions)
        {
            // The report is only rendered, so it is kept out of hit testing.
            this.IsHitTestVisible = false;
            _reportPages = new List<PivotReportPage>();
            this.Pages = new ReadOnlyCollection<PivotReportPage>(_reportPages);
            this.GridLayout = pivotGrid.GridLayout;
            if (reportOptions == null) reportOptions = new PivotReportSettings();
            this.PivotReportSettings = reportOptions;
        }
        #endregion //Constructors

        #region IEmbeddedVisualPaginator
        /// <summary>
        /// Builds the whole pagination in one pass. Rows and columns come first because they set
        /// RowHeaderColumnsCount and ColumnHeaderRowsCount, which the cell steps use as position
        /// offsets. Cells are created and measured before InitializeReport groups rows and columns
        /// into pages, and the first page is then laid out so the engine can render it at once.
        /// </summary>
        void IEmbeddedVisualPaginator.BeginPagination(ReportSection section)
        {
            _reportSettings = section != null ? section.Report.ReportSettings : new ReportSettings();
            // Returns indexes, page counts and header counts to their starting values before
            // anything is rebuilt.
            this.ResetReportPanel();

            // Header flags are copied into fields because the page-building steps can switch the
            // repeat flags off when headers don't fit on one page.
            _printColumnHeaders = this.PivotReportSettings.ColumnHeaderCellSettings.PrintHeaders;
            _repeatColumnHeaders = this.PivotReportSettings.ColumnHeaderCellSettings.RepeatHeaders;

            _printRowHeaders = this.PivotReportSettings.RowHeaderCellSettings.PrintHeaders;
            _repeatRowHeaders = this.PivotReportSettings.RowHeaderCellSettings.RepeatHeaders;

            this.PrepareReportRows();
            this.PrepareReportColumns();

            this.PrepareRowHeaderCells();
            this.PrepareColumnHeaderCells();
            this.PrepareDataCells();

            this.InitializeReport();

            this.PrepareNextPage();
        }

        /// <summary>
        /// The data context of the current page is its PivotReportPage object.
        /// </summary>
        object IEmbeddedVisualPaginator.CurrentPageDataContext
        {
            get { return this.Pages[_currentPageIndex]; }
        }

        PagePosition IEmbeddedVisualPaginator.CurrentPagePosition
        {
            // With a single page, index 0 is also the last index, so that page reports LastPage;
            // middle pages report a default PagePosition.
            get
            {
                if (_currentPageIndex == _pagesCount - 1) return PagePosition.LastPage;
                if (_currentPageIndex == 0) return PagePosition.FirstPage;

                return new PagePosition();
            }
        }

        void IEmbeddedVisualPaginator.EndPagination()
        {
        }

        /// <summary>
        /// Exact rather than estimated, since every page is built during BeginPagination.
        /// </summary>
        int IEmbeddedVisualPaginator.EstimatedPageCount
        {
            get { return _pagesCount; }
        }

        /// <summary>
        /// Pages in the same page row share a logical page number, and LogicalPagePartNumber tells
        /// them apart by page column.
        /// </summary>
        int IEmbeddedVisualPaginator.LogicalPageNumber
        {
            get
            {
                return this.Pages[_currentPageIndex].PageRow.Index;
            }
        }

        int IEmbeddedVisualPaginator.LogicalPagePartNumber
        {
            get
            {
                return this.Pages[_currentPageIndex].PageColumn.Index;
            }
        }

        /// <summary>
        /// Advances to the next page and, if one exists, rebuilds the grid for it and forces a
        /// synchronous layout so it is ready to render when true is returned. Past the last page
        /// nothing is rebuilt and false is returned.
        /// </summary>
        bool IEmbeddedVisualPaginator.MoveToNextPage()
        {
            _currentPageIndex++;

            if (_currentPageIndex < _pagesCount)
            {
                this.PrepareNextPage();
                this.InvalidateMeasure();
                this.UpdateLayout();
            }

            return _currentPageIndex < _pagesCount;
        }

        bool IEmbeddedVisualPaginator.MoveToPosition(PagePosition pagePosition)
        {
            return true;
        }
        #endregion IEmbeddedVisualPaginator

        /// <summary>
        /// Layout of the source grid; header panels, rows, cells and the data source are all read
        /// through it.
        /// </summary>
        internal PivotGridLayout GridLayout { get; private set; }

        /// <summary>
        /// Number of row header columns, counted only when row headers are printed and zero
        /// otherwise; report column indexes of data and column header cells are shifted by it.
        /// </summary>
        public int RowHeaderColumnsCount { get; private set; }

        /// <summary>
        /// Number of column header rows, counted only when column headers are printed and zero
        /// otherwise; report row indexes of data and row header cells are shifted by it.
        /// </summary>
        public int ColumnHeaderRowsCount { get; private set; }

        #region Properties

        #region Public Properties

        /// <summary>
        /// Gets and sets the <see cref="ColumnFieldsPanel"/>.
        /// </summary>
        public ItemsPanelTemplate ColumnFieldsPanel
        {
            get { return (ItemsPanelTemplate)GetValue(ColumnFieldsPanelProperty); }
            set { SetValue(ColumnFieldsPanelProperty, value); }
        }

        /// <summary>
        /// Gets and sets the <see cref="RowFieldsPanel"/>.
        /// </summary>
        public ItemsPanelTemplate RowFieldsPanel
        {
            get { return (ItemsPanelTemplate)GetValue(RowFieldsPanelProperty); }
            set { SetValue(RowFieldsPanelProperty, value); }
        }

        /// <summary>
        /// Gets and sets the <see cref="FilterFieldsPanel"/>.
        /// </summary>
        public ItemsPanelTemplate FilterFieldsPanel
        {
            get { return (ItemsPanelTemplate)GetValue(FilterFieldsPanelProperty); }
            set { SetValue(FilterFieldsPanelProperty, value); }
        }

        /// <summary>
        /// Gets and sets the <see cref="MeasureFieldsPanel"/>.
        /// </summary>
        public ItemsPanelTemplate MeasureFieldsPanel
        {
            get { return (ItemsPanelTemplate)GetValue(MeasureFieldsPanelProperty); }
            set { SetValue(MeasureFieldsPanelProperty, value); }
        }

        /// <summary>
        /// Gets and sets the <see cref="FiltersIconGeometry"/>.
        /// </summary>
        public Geometry FiltersIconGeometry
        {
            get { return (Geometry)GetValue(FiltersIconGeometryProperty); }
            set { SetValue(FiltersIconGeometryProperty, value); }
        }

        /// <summary>
        /// Gets and sets the <see cref="MeasuresIconGeometry"/>.
        /// </summary>
        public Geometry MeasuresIconGeometry
        {
            get { return (Geometry)GetValue(MeasuresIconGeometryProperty); }
            set { SetValue(MeasuresIconGeometryProperty, value); }
        }

        /// <summary>
        /// Gets and sets the <see cref="RowsIconGeometry"/>.
        /// </summary>
        public Geometry RowsIconGeometry
        {
            get { return (Geometry)GetValue(RowsIconGeometryProperty); }
            set { SetValue(RowsIconGeometryProperty, value); }
        }

        /// <summary>
        /// Gets and sets the <see cref="ColumnsIconGeometry"/>.
        /// </summary>
        public Geometry ColumnsIconGeometry
        {
            get { return (Geometry)GetValue(ColumnsIconGeometryProperty); }
            set { SetValue(ColumnsIconGeometryProperty, value); }
        }

        /// <summary>
        /// Gets and sets the <see cref="TitleTemplate"/>.
        /// </summary>
        public DataTemplate TitleTemplate
        {
            get { return (DataTemplate)GetValue(TitleTemplateProperty); }
            set { SetValue(TitleTemplateProperty, value); }
        }

        #endregion //Public Properties

        #region Report Settings
        /// <summary>
        /// Settings for header cells, data cells, field lists and title; not null after
        /// construction.
        /// </summary>
        public PivotReportSettings PivotReportSettings { get; private set; }

        #endregion //Report Settings      

        #endregion //Properties

        #region Template Parts
        /// <summary>
        /// Template grid named ReportGrid; every page is drawn into this one grid by replacing its
        /// content.
        /// </summary>
        private Grid _reportPanel;
        /// <summary>
        /// Builds the top area with field lists and title; created while page rows are built and
        /// reused by PrepareNextPage.
        /// </summary>
        private ReportDropAreasLayout _dropAreasLayout;
        #endregion //Template Parts

        #region Methods

        #region Public Methods
        public override void OnApplyTemplate()
        {
            base.OnApplyTemplate();
            // The as cast leaves the field null when the template has no Grid of that name; the
            // cell preparation steps then do nothing.
            _reportPanel = GetTemplateChild("ReportGrid") as Grid;
        }
        #endregion //Public Methods

        #region Protected Methods
        /// <summary>
        /// Records the constraint as the page size used for pagination and sizes the control to
        /// what the template grid wants.
        /// </summary>
        protected override Size MeasureOverride(Size constraint)
        {
            _availableSize = constraint;
            _reportPanel.Measure(constraint);
            return _reportPanel.DesiredSize;
        }
        #endregion //Protected Methods

        #region Private Methods

        #region InitializeReport

        /// <summary>
        /// Restores counters for a new pagination: one page, one page row and one page column, and
        /// no header rows or columns until the prepare steps count them.
        /// </summary>
        private void ResetReportPanel()
        {
            _currentPageIndex = 0;
            _pagesCount = 1;
            _rowPagesCount = 1;
            _columnPagesCount = 1;
            RowHeaderColumnsCount = 0;
            ColumnHeaderRowsCount = 0;
        }

        /// <summary>
        /// Detaches every child and row and column definition, so the definition objects and cell
        /// controls reused across pages can be added to the grid again.
        /// </summary>
        private void PreparePagePanel()
        {
            _reportPanel.Children.Clear();
            _reportPanel.RowDefinitions.Clear();
            _reportPanel.ColumnDefinitions.Clear();
        }
        #endregion //InitializeReport

        #region PrepareNextPage

        /// <summary>
        /// Lays out the page at _currentPageIndex: rows and columns first, then the cells placed on
        /// them, then the top area on pages of the first page row.
        /// </summary>
        private void PrepareNextPage()
        {
            this.PreparePagePanel();
            var page = this.Pages[_currentPageIndex];

            this.PrepareNextPageRows(page.PageRow);
            this.PrepareNextPageColumns(page.PageColumn);

            this.PrepareNextPageCells();

            // Only pages in the first page row reserve the top area, and only when field lists or
            // a title are to be printed.
            if (page.PageRow.Index == 0)
            {
                if (this.PivotReportSettings.PrintReportFields || this.PivotReportSettings.ReportTitle != null)
                {
                    _reportPanel.RowDefinitions.Insert(0, _topRow);

                    foreach (UIElement uiElement in _reportPanel.Children)
                    {
                        // Each child moves down one row after the insert; without this every cell
                        // would sit one row above its own row definition.
                        Grid.SetRow(uiElement, Grid.GetRow(uiElement) + 1);
                    }

                    // The panel is shown once, on the first page column; other pages in this page
                    // row keep the same empty top row of equal height.
                    if (page.PageColumn.Index == 0)
                    {
                        var dropAreasPanel = _dropAreasLayout.GetPanel();
                        Grid.SetColumnSpan(dropAreasPanel, page.PageColumn.ColumnsCount);

                        if (page.PageColumn.HeaderColumnsWidth > 0)
                        {
                            // The +1 counts the inserted top row, so the panel covers it and every
                            // column header row of the page.
                            Grid.SetRowSpan(dropAreasPanel, page.PageRow.HeaderRows.Count + 1);
                        }

                        _reportPanel.Children.Add(dropAreasPanel);
                    }
                }
            }
        }

        /// <summary>
        /// Adds the page column's header columns and then its data columns, so a cell's grid column
        /// is its header position, or the header count plus its data position. A trailing star
        /// column takes any width left over.
        /// </summary>
        private void PrepareNextPageColumns(PivotReportPageColumn pageColumn)
        {
            for (int i = 0; i < pageColumn.HeaderColumns.Count; i++)
            {
                var columnDefinition = pageColumn.HeaderColumns[i].ColumnDefinition;
                _reportPanel.ColumnDefinitions.Add(columnDefinition);
            }

            for (int i = 0; i < pageColumn.DataColumns.Count; i++)
            {
                var columnDefinition = pageColumn.DataColumns[i].ColumnDefinition;
                _reportPanel.ColumnDefinitions.Add(columnDefinition);
            }

            _reportPanel.ColumnDefinitions.Add(new ColumnDefinition
                {
                    Width = new GridLength(1, GridUnitType.Star),
                });

        }

        /// <summary>
        /// Adds header rows and then data rows, so a cell's grid row is its header position, or the
        /// header count plus its data position. A trailing star row takes any height left over.
        /// </summary>
        private void PrepareNextPageRows(PivotReportPageRow pageRow)
        {
            for (int i = 0; i < pageRow.HeaderRows.Count; i++)
            {
                var rowDefinition = pageRow.HeaderRows[i].RowDefinition;
                _reportPanel.RowDefinitions.Add(rowDefinition);
            }

            for (int i = 0; i < pageRow.DataRows.Count; i++)
            {
                var rowDefinition = pageRow.DataRows[i].RowDefinition;
                _reportPanel.RowDefinitions.Add(rowDefinition);
            }

            _reportPanel.RowDefinitions.Add(new RowDefinition
            {
                Height = new GridLength(1, GridUnitType.Star),
            });
        }

        /// <summary>
        /// Adds the lines produced for this page's header and data row and column counts as
        /// children of the grid.
        /// </summary>
        private void DrawClosingCellLines(PivotReportPage page)
        {
            var lines = new HeaderClosingLinesBehavior(page.HeaderRowsCount, page.PageRow.DataRows.Count, page.HeaderColumnsCount, page.PageColumn.DataColumns.Count).GetClosingLines();

            foreach (var line in lines)
            {
                _reportPanel.Children.Add(line);
            }
        }

        /// <summary>
        /// Places every cell of the current page. It first finds the first data row and data column
        /// on a later page and, when headers don't repeat, the first header row and header column
        /// on a later page. A cell whose span runs past this page is added to that target's Cells,
        /// so the next page finds it at its first position and draws the remainder.
        /// </summary>
        private void PrepareNextPageCells()
        {
            var page = _reportPages[_currentPageIndex];
            var pageColumn = page.PageColumn;
            var pageRow = page.PageRow;

            PivotReportRow nextReportRow = null;
            // Later page rows without data rows are skipped, such as rows holding only header rows
            // that spilled over.
            for (int i = pageRow.Index + 1; i < _pageRows.Count; i++)
            {
                var row = _pageRows[i];
                if (row.DataRows.Count > 0)
                {
                    nextReportRow = row.DataRows[0];
                    break;
                }
            }

            PivotReportRow nextReportColumnHeaderRow = null;
            // Header rows spill onto later pages only when they are not repeated; with repeating,
            // each page row gets its own copy of them.
            if (!_repeatColumnHeaders)
            {
                for (int i = pageRow.Index + 1; i < _pageRows.Count; i++)
                {
                    var row = _pageRows[i];
                    if (row.HeaderRows.Count > 0)
                    {
                        nextReportColumnHeaderRow = row.HeaderRows[0];
                        break;
                    }
                }
            }

            PivotReportColumn nextReportColumn = null;
            for (int i = pageColumn.Index + 1; i < _pageColumns.Count; i++)
            {
                var column = _pageColumns[i];
                if (column.DataColumns.Count > 0)
                {
                    nextReportColumn = column.DataColumns[0];
                    break;
                }
            }

            PivotReportColumn nextReportRowHeaderColumn = null;
            if (!_repeatRowHeaders)
            {
                for (int i = pageColumn.Index + 1; i < _pageColumns.Count; i++)
                {
                    var column = _pageColumns[i];
                    if (column.HeaderColumns.Count > 0)
                    {
                        nextReportRowHeaderColumn = column.HeaderColumns[0];
                        break;
                    }
                }
            }

            // Column header cells: the grid row is the header row position and the grid column
            // follows the page's row header columns.
            for (int i = 0; i < page.HeaderRowsCount; i++)
            {
                var reportRow = pageRow.HeaderRows[i];
                var pivotRow = pageRow.HeaderRows[i].PivotRow;

                for (int j = 0; j < pageColumn.DataColumns.Count; j++)
                {
                    var reportColumn = pageColumn.DataColumns[j];

                    // A cell is looked up in the column's Cells and then in the row's Cells,
                    // because a cell carried over from an earlier page was added to only one of
                    // them; a position with no cell in either is skipped.
                    var cellControl = (PivotReportColumnHeaderCellControl)reportColumn.Cells[pivotRow];
                    if (cellControl == null) cellControl = (PivotReportColumnHeaderCellControl)reportRow.Cells[reportColumn.PivotColumn];
                    if (cellControl == null) continue;

                    // The same control can be placed on more than one page, so
                    // ResetRenderParameters runs before its position and span are set.
                    cellControl.ResetRenderParameters();
                    Grid.SetRow(cellControl, i);

                    var columnIndex = j + page.HeaderColumnsCount;
                    Grid.SetColumn(cellControl, columnIndex);

                    bool addToNextPage;
                    // Trims the column span to the data columns left on this page;
                    // RowHeaderColumnsCount is the report offset because the cell's ColumnIndex
                    // counts the row header columns as well.
                    this.CalculateCellSpan(this.RowHeaderColumnsCount, page.HeaderColumnsCount, pageColumn.TotalDataColumnsCount, pageColumn.DataColumns.Count, j,
                        () => { return cellControl.ColumnIndex; }, 
                        () =>  cellControl.ColumnSpan, 
                        (int span) => Grid.SetColumnSpan(cellControl, span),
                        out addToNextPage);


                    if (addToNextPage && nextReportColumn != null)
                    {
                        nextReportColumn.Cells.Add(cellControl);
                    }

                    // Row span is checked against all rows of the page; offsets are zero because
                    // column header rows start at report row 0.
                    this.CalculateCellSpan(0, 0, pageRow.TotalHeaderRowsCount, page.RowsCount, i,
                        () => { return cellControl.RowIndex; },
                        () => cellControl.RowSpan,
                        (int span) => Grid.SetRowSpan(cellControl, span),
                        out addToNextPage);

                    if (addToNextPage && nextReportColumnHeaderRow != null)
                    {
                        nextReportColumnHeaderRow.Cells.Add(cellControl);
                    }

                    _reportPanel.Children.Add(cellControl);
                    cellControl.Cell.EnsureCurrentState();

                    // Report settings are applied after the cell is in the grid and its state is
                    // current.
                    this.ApplyReportSettings(cellControl);
                }
            }

            // Below the header rows, each data row gets its row header cells and then its data
            // cells.
            for (int i = 0; i < pageRow.DataRows.Count; i++)
            {
                var reportRow = pageRow.DataRows[i];

                for (int j = 0; j < page.HeaderColumnsCount; j++)
                {
                    var reportColumn = pageColumn.HeaderColumns[j];
                    var pivotColumn = reportColumn.PivotColumn;

                    // Same two-sided lookup as for column headers, so cells carried over from the
                    // page above are found.
                    var cellControl = (PivotReportRowHeaderCellControl)reportRow.Cells[pivotColumn];
                    if (cellControl == null) cellControl = (PivotReportRowHeaderCellControl)reportColumn.Cells[reportRow.PivotRow];
                    if (cellControl == null) continue;

                    cellControl.ResetRenderParameters();
                    Grid.SetColumn(cellControl, j);

                    var rowIndex = i + page.HeaderRowsCount;
                    Grid.SetRow(cellControl, rowIndex);

                    bool addToNextPage;
                    // Trims the row span to the data rows left on this page; ColumnHeaderRowsCount
                    // is the report offset because the cell's RowIndex counts the column header
                    // rows.
                    this.CalculateCellSpan(this.ColumnHeaderRowsCount, page.HeaderRowsCount, pageRow.TotalDataRowsCount, pageRow.DataRows.Count, i,
                        () => { return cellControl.RowIndex; },
                        () => cellControl.RowSpan,
                        (int span) => Grid.SetRowSpan(cellControl, span),
                        out addToNextPage);

                    // Records whether the cell's last row is on this page; in compact layout
                    // ApplyReportSettings shows content only then.
                    cellControl.IsCellEndRendered = !addToNextPage;
                    if (addToNextPage && nextReportRow != null)
                    {
                        nextReportRow.Cells.Add(cellControl);
                    }

                    // Column span is checked against the page's columns; offsets are zero because
                    // row header columns start at report column 0.
                    this.CalculateCellSpan(0, 0, pageColumn.TotalHeaderColumnsCount, pageColumn.ColumnsCount, j,
                        () => { return cellControl.ColumnIndex; },
                        () => cellControl.ColumnSpan,
                        (int span) => Grid.SetColumnSpan(cellControl, span),
                        out addToNextPage);

                    if (addToNextPage && nextReportRowHeaderColumn != null)
                    {
                        nextReportRowHeaderColumn.Cells.Add(cellControl);
                    }

                    _reportPanel.Children.Add(cellControl);
                    cellControl.Cell.EnsureCurrentState();

                    this.ApplyReportSettings(cellControl);
                }

                // Data cells span one row and one column, so they are placed without span checks
                // or carry-over.
                for (int j = 0; j < pageColumn.DataColumns.Count; j++)
                {
                    var reportColumn = pageColumn.DataColumns[j];
                    var pivotColumn = reportColumn.PivotColumn;

                    var cellControl = (PivotReportDataCellControl)reportRow.Cells[pivotColumn];
                    if (cellControl != null)
                    {
                        cellControl.ResetRenderParameters();
                        Grid.SetRow(cellControl, i + page.HeaderRowsCount);
                        Grid.SetColumn(cellControl, j + page.HeaderColumnsCount);
                        _reportPanel.Children.Add(cellControl);
                        cellControl.Cell.EnsureCurrentState();
                    }
                }
            }

            this.DrawClosingCellLines(page);
        }

        /// <summary>
        /// Clips a span longer than one at the page edge. position is how many span items lie on
        /// earlier pages, remainingSpan what is still to draw and remainingItems how many items
        /// this page has from the cell onward; the smaller is set, and addToNextPage is true when
        /// clipped. Example: ColumnIndex 5 with 2 row header columns gives element 3; with 4 data
        /// columns on earlier pages and j 0, position is 1, so span 4 leaves 3; with 2 columns left
        /// the span becomes 2 and the cell moves on.
        /// </summary>
        private void CalculateCellSpan(int reportHeaderItemsOffset, int pageHeaderItemsOffset, int renderedItemsCount, int pageItemsCount, int currentIndex,
            Func<int> getIndex, Func<int> getSpan, Action<int> setSpan, out bool addToNextPage)
        {
            addToNextPage = false;

            var controlSpan = getSpan();
            if (controlSpan > 1)
            {
                var cellOffset = currentIndex + pageHeaderItemsOffset - pageHeaderItemsOffset;
                var elementIndex = getIndex() - reportHeaderItemsOffset;

                // Turns the count of items on earlier pages into the report index of the item at
                // this cell's position.
                renderedItemsCount = renderedItemsCount + currentIndex;
                var position = renderedItemsCount - elementIndex;
                var remainingItems = pageItemsCount - cellOffset;
                var remainingSpan = controlSpan - position;

                if (remainingSpan > remainingItems)
                {
                    setSpan(remainingItems);
                    addToNextPage = true;
                }
                else
                {
                    setSpan(remainingSpan);
                }
            }
        }
        #endregion //PrepareNextPage

        #region InitializeReport
        /// <summary>
        /// Page columns are built first because the top area measured while building page rows
        /// reads the first page column; pages need both lists.
        /// </summary>
        private void InitializeReport()
        {
            this.CreatePageColumns();
            this.CreatePageRows();
            this.CreatePages();
        }

        /// <summary>
        /// Read-only view over _reportPages, filled by CreatePages in row-major order.
        /// </summary>
        public ReadOnlyCollection<PivotReportPage> Pages { get; private set; }

        /// <summary>
        /// Measures the top area above the first page row and returns its height, or 0 when neither
        /// field lists nor a title are printed. It builds the field list panels and title, places
        /// them over the first page column in the template grid, measures the grid at the available
        /// size and stores the height in _topRow.
        /// </summary>
        private double PrepareHeaderReportPageRow()
        {
            if (!this.PivotReportSettings.PrintReportFields && this.PivotReportSettings.ReportTitle == null)
            {
                return 0;
            }

            var height = 0.0;

            // Height of the column header rows, handed to the layout of the field panels.
            for (int i = 0; i < this.ColumnHeaderRowsCount; i++)
            {
                height += _reportRows[_pivotRows[i]].Height;
            }

            int itemsInHeaderRowPanel = ColumnHeaderRowsCount;

            double columnsPanelHeight = 0;
            double rowsPanelHeight = 0;
            double measuresPanelHeight = 0;
            double filtersPanelHeight = 0;

            var pageColumn = this._pageColumns[0];
            // The first page column's definitions are added so the panel's column span refers to
            // real columns during the measure below; they are cleared when the first page is laid
            // out.
            PrepareNextPageColumns(pageColumn);
            
            this._dropAreasLayout = new ReportDropAreasLayout(pageColumn.HeaderColumnsWidth, pageColumn.DataColumnsWidth, height);

            // Each field list comes from its template and is filled only when the template root is
            // a Panel holding the named inner panel; an icon goes first, then one item per caption
            // from the grid's data source.
            var filtersPanel = this.FilterFieldsPanel.LoadContent() as Panel;

            if (filtersPanel != null)
            {
                var panel = filtersPanel.FindName("FiltersPanel") as Panel;
                if (panel != null)
                {
                    this._dropAreasLayout.AddFiltersPanel(filtersPanel, panel);

                    PivotReportFieldIconControl iconPlaceholder = new PivotReportFieldIconControl();
                    iconPlaceholder.IconGeometry = this.FiltersIconGeometry;

                    panel.Children.Add(iconPlaceholder);

                    for (int i = 0; i < this.GridLayout.Grid.DataSource.Filters.Count; i++)
                    {
                        var filter = this.GridLayout.Grid.DataSource.Filters[i];

                        panel.Children.Add(new PivotReportHierarchyFieldItemControl { Content = filter.Caption });
                    }
                }
            }

            var measuresPanel = MeasureFieldsPanel.LoadContent() as Panel;
            
            if (measuresPanel != null)
            {
                var panel = measuresPanel.FindName("MeasuresPanel") as Panel;
                if (panel != null)
                {
                    this._dropAreasLayout.AddMeasuresPanel(measuresPanel, panel);

                    PivotReportFieldIconControl iconPlaceholder = new PivotReportFieldIconControl();
                    iconPlaceholder.IconGeometry = this.MeasuresIconGeometry;


                    panel.Children.Add(iconPlaceholder);

                    for (int i = 0; i < this.GridLayout.Grid.DataSource.Measures.Count; i++)
                    {
                        var measure = this.GridLayout.Grid.DataSource.Measures[i];

                        panel.Children.Add(new PivotReportMeasureFieldItemControl { Content = measure.Caption });
                    }
                }
            }

            var rowsPanel = RowFieldsPanel.LoadContent() as Panel;
            
            if (rowsPanel != null)
            {
                var panel = rowsPanel.FindName("RowsPanel") as Panel;
                if (panel != null)
                {
                    this._dropAreasLayout.AddRowsPanel(rowsPanel, panel);

                    PivotReportFieldIconControl iconPlaceholder = new PivotReportFieldIconControl();
                    iconPlaceholder.IconGeometry = this.RowsIconGeometry;


                    panel.Children.Add(iconPlaceholder);

                    for (int i = 0; i < this.GridLayout.Grid.DataSource.Rows.Count; i++)
                    {
                        var row = this.GridLayout.Grid.DataSource.Rows[i];

                        panel.Children.Add(new PivotReportHierarchyFieldItemControl { Content = row.Caption });
                    }
                }
            }

            var columnsPanel = ColumnFieldsPanel.LoadContent() as Panel;
            if (columnsPanel != null)
            {
                var panel = columnsPanel.FindName("ColumnsPanel") as Panel;
                if (panel != null)
                {
                    this._dropAreasLayout.AddColumnsPanel(columnsPanel, panel);

                    PivotReportFieldIconControl iconPlaceholder = new PivotReportFieldIconControl();
                    iconPlaceholder.IconGeometry = this.ColumnsIconGeometry;

                    panel.Children.Add(iconPlaceholder);

                    for (int i = 0; i < this.GridLayout.Grid.DataSource.Columns.Count; i++)
                    {
                        var column = this.GridLayout.Grid.DataSource.Columns[i];

                        panel.Children.Add(new PivotReportHierarchyFieldItemControl { Content = column.Caption });
                    }
                }
            }

            double titleHeight = 0;

            // A title is added only when both the title and a template for it are set.
            if (this.PivotReportSettings.ReportTitle != null && this.TitleTemplate != null)
            {
                var titleControl = new ContentControl();
                titleControl.Content = this.PivotReportSettings.ReportTitle;
                titleControl.ContentTemplate = this.TitleTemplate;
                this._dropAreasLayout.AddTitlePanel(titleControl);

            }

            var panelWithAreas = this._dropAreasLayout.GetPanel();

            Grid.SetColumnSpan(panelWithAreas, pageColumn.ColumnsCount);
            if (pageColumn.HeaderColumnsWidth > 0)
            {
                Grid.SetRowSpan(panelWithAreas, itemsInHeaderRowPanel + 1);
            }

            _reportPanel.Children.Add(panelWithAreas);
            // Measuring the grid at the page size gives each panel the DesiredSize read below.
            _reportPanel.Measure(_availableSize);

            if (this._dropAreasLayout.FiltersPanel != null)
            {
                filtersPanelHeight = this._dropAreasLayout.FiltersPanel.DesiredSize.Height;
            }

            if (this._dropAreasLayout.ColumnsPanel != null)
            {
                columnsPanelHeight = this._dropAreasLayout.ColumnsPanel.DesiredSize.Height;
            }

            if (this._dropAreasLayout.MeasuresPanel != null)
            {
                measuresPanelHeight = this._dropAreasLayout.MeasuresPanel.DesiredSize.Height;
            }

            if (this._dropAreasLayout.RowsPanel != null)
            {
                rowsPanelHeight = this._dropAreasLayout.RowsPanel.DesiredSize.Height;
            }

            if (this._dropAreasLayout.TitlePanel != null)
            {
                titleHeight = this._dropAreasLayout.TitlePanel.DesiredSize.Height;
            }

            // Only the taller of the measures and columns panels counts, plus the filters height;
            // e.g. measures 30, columns 40 and filters 25 give 65.
            var reportFieldsHeight = Math.Max(measuresPanelHeight, columnsPanelHeight) + filtersPanelHeight;

            // The rows panel height is added only when the column header height or the header
            // columns width is zero; e.g. 65 becomes 95 with a 30 high rows panel, and a 20 high
            // title then gives 115.
            if (height == 0 || pageColumn.HeaderColumnsWidth == 0)
            {
                reportFieldsHeight += rowsPanelHeight;
            }

            reportFieldsHeight += titleHeight;

            // Fixed-height row reused by PrepareNextPage for every page in the first page row.
            _topRow = new RowDefinition { Height = new GridLength(reportFieldsHeight) };

            return reportFieldsHeight;
        }

        /// <summary>
        /// Splits columns into page columns by width: row header columns first when printed, then
        /// data columns. Only Mosaic mode starts new page columns, so in other modes there is a
        /// single page column.
        /// </summary>
        private void CreatePageColumns()
        {
            var availableWidth = _availableSize.Width;

            var initialPageColumn = new PivotReportPageColumn(0, 0, 0);
            _pageColumns.Add(initialPageColumn);

            if (_printRowHeaders)
            {
                this.AddHeaderColumnsForPageColumn(ref initialPageColumn);
            }

            this.AddDataColumnForPageColumn(ref initialPageColumn);

            // Scales the single page column to the page width; e.g. 1000 wide on an 800 page gives
            // 0.8, which also shrinks row heights during vertical splitting.
            if (_reportSettings.HorizontalPaginationMode == HorizontalPaginationMode.Scale)
            {
                var totalWidth = _pageColumns[0].Width;
                
                _scale = availableWidth / totalWidth;

                _reportPanel.LayoutTransform = new ScaleTransform(_scale, _scale);
            }

            // The ref calls leave the last page column in initialPageColumn, so its Index plus one
            // is the page column count.
            _columnPagesCount = initialPageColumn.Index + 1;
        }

        /// <summary>
        /// Walks data columns in report order, starting a new page column in Mosaic mode when the
        /// next column would overflow the page width. The new page column records how many data
        /// columns came before it and gets the row header columns again when they are printed and
        /// repeated.
        /// </summary>
        private void AddDataColumnForPageColumn(ref PivotReportPageColumn pageColumn)
        {                         
            var pageColumns = _pageColumns;
            var availableWidth = _availableSize.Width;

            for (int i = this.RowHeaderColumnsCount; i < _columnDefinitions.Count; i++)
            {
                var reportColumn = _reportColumns[_pivotColumns[i]];

                var columnWidth = reportColumn.Width;

                if (_reportSettings.HorizontalPaginationMode == HorizontalPaginationMode.Mosaic)
                {
                    if ((pageColumn.Width + columnWidth) > availableWidth)
                    {
                        var index = pageColumn.TotalDataColumnsCount + pageColumn.DataColumns.Count;
                        pageColumn = new PivotReportPageColumn(pageColumn.Index + 1, index, 0);

                        pageColumns.Add(pageColumn);

                        if (_printRowHeaders && _repeatRowHeaders)
                        {
                            this.AddHeaderColumnsForPageColumn(ref pageColumn);
                        }
                    }
                }

                pageColumn.AddDataColumn(reportColumn);
            }
        }

        /// <summary>
        /// Adds row header columns to the given page column. If in Mosaic mode they overflow the
        /// page, the rest continue on a new page column and repeating is turned off, so
        /// AddDataColumnForPageColumn won't copy them onto later page columns.
        /// </summary>
        private void AddHeaderColumnsForPageColumn(ref PivotReportPageColumn pageColumn)
        {
            var pageColumns = _pageColumns;
            var availableWidth = _availableSize.Width;

            for (int i = 0; i < this.RowHeaderColumnsCount; i++)
            {
                var reportColumn = _reportColumns[_pivotColumns[i]];

                var columnWidth = reportColumn.Width;

                if (_reportSettings.HorizontalPaginationMode == HorizontalPaginationMode.Mosaic)
                {
                    if ((pageColumn.Width + columnWidth) > availableWidth)
                    {
                        _repeatRowHeaders = false;

                        var index = pageColumn.TotalDataColumnsCount + pageColumn.DataColumns.Count;
                        var headerIndex = pageColumn.TotalHeaderColumnsCount + pageColumn.HeaderColumns.Count;
                        pageColumn = new PivotReportPageColumn(pageColumn.Index + 1, index, headerIndex);

                        pageColumns.Add(pageColumn);
                    }
                }

                pageColumn.AddHeaderColumn(reportColumn);
            }
        }

        /// <summary>
        /// Splits rows into page rows by height: the first page row carries the top area height,
        /// then column header rows when printed, then data rows. The ref calls leave the last page
        /// row in initialPageRow, so its Index plus one is the page row count.
        /// </summary>
        private void CreatePageRows()
        {
            // Reads the first page column, so this must follow CreatePageColumns.
            var height = this.PrepareHeaderReportPageRow();

            PivotReportPageRow initialPageRow = new HeaderReportPageRow(0, 0, 0, height);
            _pageRows.Add(initialPageRow);

            if (_printColumnHeaders)
            {
                this.AddHeaderRowsForPageRow(ref initialPageRow);
            }

            this.AddDataRowForPageRow(ref initialPageRow);

            _rowPagesCount = initialPageRow.Index + 1;
        }

        /// <summary>
        /// Starts a new page row whenever the next row would push the scaled page height past the
        /// available height, in every pagination mode. Example: with scale 0.8 a page 900 high
        /// counts as 720 and a 25 row as 20; against 730 available that makes 740, so the row opens
        /// a new page row, which gets header rows again when printed and repeated.
        /// </summary>
        private void AddDataRowForPageRow(ref PivotReportPageRow pageRow)
        {
            var pageRows = _pageRows;
            var availableHeight = _availableSize.Height;

            for (int i = this.ColumnHeaderRowsCount; i < _rowDefinitions.Count; i++)
            {
                var reportRow = _reportRows[_pivotRows[i]];

                var rowHeight = reportRow.Height * _scale;
                
                if ((pageRow.Height * _scale + rowHeight) > availableHeight)
                {
                    var index = pageRow.TotalDataRowsCount + pageRow.DataRows.Count;
                    pageRow = new PivotReportPageRow(pageRow.Index + 1, index, 0);

                    pageRows.Add(pageRow);

                    if (_printColumnHeaders && _repeatColumnHeaders)
                    {
                        this.AddHeaderRowsForPageRow(ref pageRow);
                    }
                }
                pageRow.AddDataRow(reportRow);
            }
        }

        /// <summary>
        /// Adds column header rows to the page row. When the mode is Mosaic and a header row
        /// overflows the height, the rest continue on a new page row and repeating is turned off,
        /// so later page rows get no copy of them.
        /// </summary>
        private void AddHeaderRowsForPageRow(ref PivotReportPageRow pageRow)
        {
            var pageRows = _pageRows;
            var availableHeight = _availableSize.Height;

            for (int i = 0; i < ColumnHeaderRowsCount; i++)
            {
                var reportRow = _reportRows[_pivotRows[i]];

                var rowHeight = reportRow.Height;
                if (_reportSettings.HorizontalPaginationMode == HorizontalPaginationMode.Mosaic)
                {
                    if ((pageRow.Height + rowHeight) > availableHeight)
                    {
                        _repeatColumnHeaders = false;

                        var index = pageRow.TotalDataRowsCount + pageRow.DataRows.Count;
                        var headerIndex = pageRow.TotalHeaderRowsCount + pageRow.HeaderRows.Count;
                        pageRow = new PivotReportPageRow(pageRow.Index + 1, index, headerIndex);

                        pageRows.Add(pageRow);
                    }
                }

                pageRow.AddHeaderRow(reportRow);
            }
        }

        /// <summary>
        /// Crosses page rows with page columns in row-major order: with 3 page columns, page 5 uses
        /// page column 2 of page row 1.
        /// </summary>
        private void CreatePages()
        {
            var pageColumns = _pageColumns;
            var pageRows = _pageRows;

            _pagesCount = _rowPagesCount * _columnPagesCount;

            for (int i = 0; i < _pagesCount; i++)
            {
                var columnIndex = i % _columnPagesCount;
                var rowIndex = i / _columnPagesCount;

                var pageColumn = pageColumns[columnIndex];
                var pageRow = pageRows[rowIndex];

                var page = new PivotReportPage(i, pageRow, pageColumn);
                _reportPages.Add(page);
            }
        }

        /// <summary>
        /// Creates and measures a control for each data cell at its grid position shifted past the
        /// header rows and columns; e.g. data column 0 with 2 row header columns becomes report
        /// column 2.
        /// </summary>
        private void PrepareDataCells()
        {
            if (_reportPanel != null)
            {
                var dataRows = this.GridLayout.Rows;

                for (int i = 0; i < dataRows.Count; i++)
                {
                    var pivotRow = dataRows[i];

                    for (int j = 0; j < pivotRow.Cells.Count; j++)
                    {
                        var pivotCell = pivotRow.Cells[j];

                        var columnIndex = pivotCell.Column.Index + this.RowHeaderColumnsCount;
                        var rowIndex = pivotCell.Row.Index + this.ColumnHeaderRowsCount;

                        var cellControl = this.CreateCellControl(pivotCell);
                        cellControl.SetInitialRenderParameters(rowIndex, 1, columnIndex, 1);
                    }
                }
            }
        }

        /// <summary>
        /// Applies the configured data cell style only when one is set; otherwise the cell's style
        /// is left as it is.
        /// </summary>
        private void ApplyDataCellStyle(PivotReportDataCellControl reportDataCellControl)
        {
            if (this.PivotReportSettings.DataCellSettings.CellStyle != null)
            {
                reportDataCellControl.Cell.Style = this.PivotReportSettings.DataCellSettings.CellStyle;
            }
        }


        /// <summary>
        /// Creates a control for each row header cell when row headers are printed, spanning the
        /// larger of the cell's real and layout row spans.
        /// </summary>
        private void PrepareRowHeaderCells()
        {
            if (_reportPanel != null)
            {
                var rowHeaderCells = this.GridLayout.RowHeaderCells;

                for (int i = 0; i < rowHeaderCells.Count; i++)
                {
                    PivotRowHeaderCell pivotCell = (PivotRowHeaderCell)rowHeaderCells[i];

                    var reportRowIndex = pivotCell.Row.Index;
                    // In compact layout with parents not placed first, a cell whose layout row
                    // differs from its real row is moved up by the rows its children take; e.g.
                    // real row 10 with children spanning 2 and 3 starts at row 5.
                    if (this.GridLayout.Grid.AllowCompactLayout && !this.GridLayout.Grid.ParentInFrontForRows && reportRowIndex != pivotCell.RealRow.Index)
                    {
                        var span = this.CalculateChildrenSpan(pivotCell);
                        reportRowIndex = pivotCell.RealRow.Index - span;
                    }

                    var rowIndex = this.ColumnHeaderRowsCount + reportRowIndex;

                    if (_printRowHeaders == false) continue;

                    var cellControl = this.CreateCellControl(pivotCell);
                    this.ApplyHeaderCellStyle(cellControl);
                    cellControl.SetInitialRenderParameters(rowIndex, Math.Max(pivotCell.RealRowSpan, pivotCell.RowSpan), pivotCell.Column.Index, pivotCell.ColumnSpan);
                }
            }
        }

        /// <summary>
        /// Sums the spans of a cell's children, counting each member unique name once; a later
        /// child of the same member replaces an earlier one.
        /// </summary>
        private int CalculateChildrenSpan(PivotRowHeaderCell rowCell)
        {
            IDictionary<string, int> spansByMemberDictionary = new Dictionary<string, int>();
            foreach (PivotRowHeaderCell child in rowCell.Children)
            {
                spansByMemberDictionary[child.Member.UniqueName] = Math.Max(child.RealRowSpan, child.RowSpan);
            }

            return spansByMemberDictionary.Values.Sum();
        }

        /// <summary>
        /// Applies the configured row header style only when one is set.
        /// </summary>
        private void ApplyHeaderCellStyle(PivotReportRowHeaderCellControl reportHeaderCellControl)
        {
            if (this.PivotReportSettings.RowHeaderCellSettings.CellStyle != null)
            {
                reportHeaderCellControl.Cell.Style = this.PivotReportSettings.RowHeaderCellSettings.CellStyle;
            }
        }
               
        
        /// <summary>
        /// Creates a control for each column header cell when column headers are printed. The row
        /// index is used as is, since column header rows come first in report rows, while the real
        /// column is shifted past the row header columns and spans the real column span.
        /// </summary>
        private void PrepareColumnHeaderCells()
        {           
            if (_reportPanel != null)
            {
                var rowIndex = 0;
                var headerColumnCells = this.GridLayout.ColumnHeaderCells;

                for (int i = 0; i < headerColumnCells.Count; i++)
                {
                    PivotColumnHeaderCell pivotCell = (PivotColumnHeaderCell)headerColumnCells[i];

                    var realColumnIndex = pivotCell.RealColumn.Index;

                    var columnIndex = realColumnIndex + this.RowHeaderColumnsCount;

                    rowIndex = Math.Max(realColumnIndex, rowIndex);

                    if (_printColumnHeaders == false) continue;

                    var cellControl = this.CreateCellControl(pivotCell);
                    this.ApplyHeaderCellStyle(cellControl);
                    cellControl.SetInitialRenderParameters(pivotCell.Row.Index, pivotCell.RowSpan, columnIndex, pivotCell.RealColumnSpan);
                }
            }
        }

        /// <summary>
        /// Applies the configured column header style only when one is set.
        /// </summary>
        private void ApplyHeaderCellStyle(PivotReportColumnHeaderCellControl reportHeaderCellControl)
        {
            if (this.PivotReportSettings.ColumnHeaderCellSettings.CellStyle != null)
            {
                reportHeaderCellControl.Cell.Style = this.PivotReportSettings.ColumnHeaderCellSettings.CellStyle;
            }
        }

        #endregion //InitializeReport

        #region PrepareReportCells
        /// <summary>
        /// Fills the ordered column list: row header columns first when printed, then the columns
        /// of the column header panel, so the first RowHeaderColumnsCount entries are header
        /// columns.
        /// </summary>
        private void PrepareReportColumns()
        {
            _columnDefinitions = new List<ColumnDefinition>();
            _reportColumns = new Dictionary<PivotColumnBase, PivotReportColumn>();
            _pivotColumns = new List<PivotColumnBase>();

            if (_printRowHeaders)
            {
                this.PrepareRowHeaderColumns();
            }

            this.PrepareColumnHeaderColumns();
        }

        /// <summary>
        /// Fills the ordered row list: column header rows first when printed, then the rows of the
        /// row header panel, so the first ColumnHeaderRowsCount entries are header rows.
        /// </summary>
        private void PrepareReportRows()
        {
            _rowDefinitions = new List<RowDefinition>();
            _reportRows = new Dictionary<PivotRowBase, PivotReportRow>();
            _pivotRows = new List<PivotRowBase>();

            if (_printColumnHeaders)
            {
                this.PrepareColumnHeaderRows();
            }

            this.PrepareRowHeaderRows();
        }

        /// <summary>
        /// Report row for each pivot row, created on first use; it carries the row's definition,
        /// height and cells.
        /// </summary>
        private Dictionary<PivotRowBase, PivotReportRow> _reportRows;
        /// <summary>
        /// Pivot rows in report order; an entry's position is its report row position, which the
        /// page-row builders walk.
        /// </summary>
        private List<PivotRowBase> _pivotRows;

        private Dictionary<PivotColumnBase, PivotReportColumn> _reportColumns;
        private List<PivotColumnBase> _pivotColumns;

        /// <summary>
        /// Definitions in the same order; their counts mark the end of the range the page builders
        /// walk.
        /// </summary>
        private List<RowDefinition> _rowDefinitions;
        private List<ColumnDefinition> _columnDefinitions;
        
        /// <summary>
        /// Page columns and page rows built by InitializeReport; CreatePages indexes both by page
        /// position.
        /// </summary>
        private List<PivotReportPageColumn> _pageColumns = new List<PivotReportPageColumn>();
        private List<PivotReportPageRow> _pageRows = new List<PivotReportPageRow>();

        /// <summary>
        /// Fixed-height row for the top area, set by PrepareHeaderReportPageRow.
        /// </summary>
        private RowDefinition _topRow;

        /// <summary>
        /// Sets ColumnHeaderRowsCount from the column header panel and registers its rows first in
        /// report order.
        /// </summary>
        private void PrepareColumnHeaderRows()
        {
            var panelRows = GridLayout.ColumnsHeaderPanel.Rows;

            ColumnHeaderRowsCount = panelRows.Count;

            for (int i = 0; i < ColumnHeaderRowsCount; i++)
            {
                var reportRow = this.EnsureReportRowForPivotRow(panelRows[i]);
                _rowDefinitions.Add(reportRow.RowDefinition);
                _pivotRows.Add(panelRows[i]);
            }

        }
        /// <summary>
        /// Appends the rows of the row header panel after any column header rows; these are the
        /// data rows.
        /// </summary>
        private void PrepareRowHeaderRows()
        {
            var panelRows = GridLayout.RowsHeaderPanel.Rows;

            for (int i = 0; i < panelRows.Count; i++)
            {
                var reportRow = this.EnsureReportRowForPivotRow(panelRows[i]);
                _rowDefinitions.Add(reportRow.RowDefinition);
                _pivotRows.Add(panelRows[i]);
            }
        }

        /// <summary>
        /// Appends the column header panel's columns after any row header columns; these are the
        /// data columns.
        /// </summary>
        private void PrepareColumnHeaderColumns()
        {
            var headerPanelColumns = GridLayout.ColumnsHeaderPanel.Columns;

            for (int i = 0; i < headerPanelColumns.Count; i++)
            {
                var reportColumn = this.EnsureReportColumnForPivotColumn(headerPanelColumns[i]);
                _columnDefinitions.Add(reportColumn.ColumnDefinition);
                _pivotColumns.Add(headerPanelColumns[i]);
            }
        }

        /// <summary>
        /// Sets RowHeaderColumnsCount and registers the row header panel's columns first in report
        /// order.
        /// </summary>
        private void PrepareRowHeaderColumns()
        {
            var headerPanelColumns = GridLayout.RowsHeaderPanel.Columns;
            this.RowHeaderColumnsCount = headerPanelColumns.Count;

            for (int i = 0; i < RowHeaderColumnsCount; i++)
            {
                var reportColumn = this.EnsureReportColumnForPivotColumn(headerPanelColumns[i]);
                _columnDefinitions.Add(reportColumn.ColumnDefinition);
                _pivotColumns.Add(headerPanelColumns[i]);
            }
        }

        /// <summary>
        /// Creates the control for a column header cell, measures it at natural size and registers
        /// it with its row and real column, so page layout can find it from either side.
        /// </summary>
        private PivotReportColumnHeaderCellControl CreateCellControl(PivotColumnHeaderCell pivotCell)
        {
            var reportRow = this.EnsureReportRowForPivotRow(pivotCell.Row);
            var reportColumn = this.EnsureReportColumnForPivotColumn(pivotCell.RealColumn);

            var cellControl = (PivotReportColumnHeaderCellControl)PivotReportColumnHeaderCell.Create(pivotCell, this.PivotReportSettings.ColumnHeaderCellSettings).Control;
            cellControl.Measure(_cellMeasureSize);

            reportRow.Cells.Add(cellControl);
            reportColumn.Cells.Add(cellControl);

            return cellControl;
        }

        /// <summary>
        /// Same as for column headers, registered with the cell's layout column.
        /// </summary>
        private PivotReportRowHeaderCellControl CreateCellControl(PivotRowHeaderCell pivotCell)
        {
            var reportRow = this.EnsureReportRowForPivotRow(pivotCell.Row);
            var reportColumn = this.EnsureReportColumnForPivotColumn(pivotCell.Column);

            var cellControl = (PivotReportRowHeaderCellControl)PivotReportRowHeaderCell.Create(pivotCell, this.PivotReportSettings.RowHeaderCellSettings).Control;
            cellControl.Measure(_cellMeasureSize);

            reportRow.Cells.Add(cellControl);
            reportColumn.Cells.Add(cellControl);

            return cellControl;
        }

        /// <summary>
        /// Expansion indicators follow the settings; in compact layout content shows only on the
        /// page where the cell's span ends.
        /// </summary>
        private void ApplyReportSettings(PivotReportRowHeaderCellControl reportRowHeaderCellControl)
        {
            var reportRowHeaderCell = (PivotReportRowHeaderCell)reportRowHeaderCellControl.Cell;

            reportRowHeaderCell.IsReportToggleVisible = this.PivotReportSettings.RowHeaderCellSettings.PrintExpansionIndicators;
            reportRowHeaderCell.IsReportCellContentVisible = !this.GridLayout.Grid.AllowCompactLayout || reportRowHeaderCellControl.IsCellEndRendered;
        }

        /// <summary>
        /// Column header content is always shown; expansion indicators follow the settings.
        /// </summary>
        private void ApplyReportSettings(PivotReportColumnHeaderCellControl reportColumnHeaderCellControl)
        {
            var reportColumnHeaderCell = (PivotReportColumnHeaderCell)reportColumnHeaderCellControl.Cell;

            reportColumnHeaderCell.IsReportToggleVisible = this.PivotReportSettings.ColumnHeaderCellSettings.PrintExpansionIndicators;
            reportColumnHeaderCell.IsReportCellContentVisible = true;
        }

        /// <summary>
        /// Data cells get the data style before measuring, so the measured size reflects it.
        /// </summary>
        private PivotReportDataCellControl CreateCellControl(PivotCell pivotCell)
        {
            var reportRow = this.EnsureReportRowForPivotRow(pivotCell.Row);
            var reportColumn = this.EnsureReportColumnForPivotColumn(pivotCell.Column);

            var cellControl = (PivotReportDataCellControl)PivotReportDataCell.Create(pivotCell, this.PivotReportSettings.DataCellSettings).Control;
            this.ApplyDataCellStyle(cellControl);
            cellControl.Measure(_cellMeasureSize);

            reportRow.Cells.Add(cellControl);
            reportColumn.Cells.Add(cellControl);

            return cellControl;
        }

        /// <summary>
        /// Returns the report row for a pivot row, creating one on first request with the next
        /// index in creation order, so each pivot row maps to exactly one report row.
        /// </summary>
        private PivotReportRow EnsureReportRowForPivotRow(PivotRowBase pivotRow)
        {
            PivotReportRow reportRow;
            if (!_reportRows.TryGetValue(pivotRow, out reportRow))
            {
                reportRow = new PivotReportRow(pivotRow, _reportRows.Count);
                _reportRows.Add(pivotRow, reportRow);
            }

            return reportRow;
        }

        /// <summary>
        /// Returns the report column for a pivot column, creating one on first request with the
        /// next index in creation order, so each pivot column maps to exactly one report column.
        /// </summary>
        private PivotReportColumn EnsureReportColumnForPivotColumn(PivotColumnBase pivotColumn)
        {
            PivotReportColumn reportColumn;
            if (!_reportColumns.TryGetValue(pivotColumn, out reportColumn))
            {
                reportColumn = new PivotReportColumn(pivotColumn, _reportColumns.Count);
                _reportColumns.Add(pivotColumn, reportColumn);
            }

            return reportColumn;
        }
        #endregion //PrepareReportCells 
        
        #endregion //Private Methods

        #endregion Methods
    }
}
