using System;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Media;
using System.Linq;
using Infragistics.Olap;

namespace Infragistics.Controls.Grids
{
    /// <summary>
    /// Represents a view strategy, that specifies how the grid's header panels are arranged and how the data area is cached.
    /// </summary>
    public class View
    {
        internal const int AxisChooserDimension = 3;
        internal RectangleGeometry _clipRg;
        internal bool _isMeasureValid;
        private PivotDataRowsPanel _dataCellsPanel;
        private PivotRowsPanel _rowsPanel;
        private PivotColumnsPanel _columnsPanel;
        private HiddenAxisChooser _columnChooser;
        private HiddenAxisChooser _rowChooser;

        /// <summary>
        /// Initializes a new instance of the <see cref="View"/> class.
        /// </summary>
        public View()
        {
            _clipRg = new RectangleGeometry();
        }

        /// <summary>
        /// Gets the <see cref="PivotDataRowsPanel"/> that this <see cref="View"/> uses to cache data rows.
        /// </summary>
        public PivotDataRowsPanel DataRowsPanel
        {
            get
            {
                return this._dataCellsPanel;
            }
            internal set
            {
                this._dataCellsPanel = value;
                if (value != null)
                {
                    this._dataCellsPanel.Grid = this.Grid; 
                }                
            }
        }

        /// <summary>
        /// Gets the <see cref="PivotRowsPanel"/> that this <see cref="View"/> uses to cache row headers
        /// </summary>
        public PivotRowsPanel RowsHeaderPanel
        {
            get
            {
               return this._rowsPanel;
            }
            internal set
            {
                if (_rowsPanel != value)
                {
                    if (_rowsPanel != null)
                    {
                        _rowsPanel.ScrollValueChanged -= this.HeaderPanelScrollValueChanged;
                    }

                    this._rowsPanel = value;

                    if (_rowsPanel != null)
                    {
                        _rowsPanel.Grid = this.Grid;
                        _rowsPanel.ScrollValueChanged += this.HeaderPanelScrollValueChanged;
                    }
                }
            }
        }

        /// <summary>
        /// Gets the <see cref="PivotColumnsPanel"/> that this <see cref="View"/> uses to cache column headers.
        /// </summary>
        public PivotColumnsPanel ColumnsHeaderPanel
        {
            get
            {
                return this._columnsPanel;
            }
            internal set
            {
                if (_columnsPanel != value)
                {
                    if (_columnsPanel != null)
                    {
                        _columnsPanel.ScrollValueChanged -= this.HeaderPanelScrollValueChanged;
                    }

                    this._columnsPanel = value;

                    if (_columnsPanel != null)
                    {
                        _columnsPanel.Grid = this.Grid;
                        _columnsPanel.ScrollValueChanged += this.HeaderPanelScrollValueChanged;
                    }
                }
                
            }
        }
        
        /// <summary>
        /// Gets the <see cref="HiddenAxisChooser"/>, which shows hidden columns.
        /// </summary>
        public HiddenAxisChooser ColumnChooser
        {
            get 
            { 
                return _columnChooser; 
            }

            internal set
            {
                if (_columnChooser != value)
                {
                    _columnChooser = value;
                    if (_columnChooser != null)
                    {
                        _columnChooser.ItemsSource = this.GridLayout.HiddenColumns;
                        _columnChooser.SelectionChanged += (sender, args) =>
                            {
                                if (_columnChooser.SelectedValue != null)
                                {
                                    ((PivotDataColumn)_columnChooser.SelectedValue).IsVisible = true;
                                    _columnChooser.IsDropDownOpen = false;
                                }
                            };
                    }
                }
            }
        }

        /// <summary>
        /// Gets the <see cref="HiddenAxisChooser"/>, which shows hidden rows.
        /// </summary>
        public HiddenAxisChooser RowChooser
        {
            get 
            { 
                return _rowChooser; 
            }
            internal set
            {
                if (_rowChooser != value)
                {
                    _rowChooser = value;
                    if (_rowChooser != null)
                    {
                        _rowChooser.ItemsSource = this.GridLayout.HiddenRows;
                        _rowChooser.SelectionChanged += (sender, args) =>
                            {
                                if (_rowChooser.SelectedValue != null)
                                {
                                    ((PivotDataRow)_rowChooser.SelectedValue).IsVisible = true;
                                    _rowChooser.IsDropDownOpen = false;
                                }
                            };
                    }
                }
            }
        }

        /// <summary>
        /// Gets the <see cref="Panel"/>
        /// </summary>
        public Panel FieldChooserPanel
        {
            get;
            internal set;
        }
       
        /// <summary>
        /// Gets the container for the view items.
        /// </summary>
        public PivotGridPanel Panel 
        { 
            get;
            internal set;
        }
        
        /// <summary>
        /// Gets the <see cref="XamPivotGrid"/> to which this view belongs.
        /// </summary>
        public XamPivotGrid Grid 
        { 
            get; 
            internal set; 
        }

        /// <summary>
        /// Gets the <see cref="PivotGridLayout"/> configuration plugged to the <see cref="Grid"/> that owns this view.
        /// </summary>
        public PivotGridLayout GridLayout 
        { 
            get 
            {
                return Grid.GridLayout;
            }
        }


        internal protected virtual Size Arrange(Size finalSize)
        {
            this._clipRg.Rect = new Rect(0, 0, finalSize.Width, finalSize.Height);
            this.Panel.Clip = this._clipRg;
            this.Panel.UpdateScrollInfo();
            
            return new Size(0, 0);
        }

        internal protected virtual Size Measure(Size availableSize)
        {
            foreach (FrameworkElement child in this.Panel.Children.Cast<FrameworkElement>().Where(PivotGridPanel.GetIsTopLeftCornerControl))
            {
                this.Panel.TopLeftCornerControl = child;
                break;
            }

            foreach (PivotHeaderRow column in this.ColumnsHeaderPanel.PrivateRows)
            {
                column.HeightInternal = 0;
            }

            return new Size(0, 0);
        }

        #region Methods

        /// <summary>
        /// Prepares view for first render.
        /// </summary>
        public virtual void InitView()
        {
            this.ColumnChooser = this.GridLayout.ColumnChooser;
            this.RowChooser = this.GridLayout.RowChooser;            
            this.RowsHeaderPanel = this.GridLayout.RowsHeaderPanel;
            this.ColumnsHeaderPanel = this.GridLayout.ColumnsHeaderPanel;
            this.FieldChooserPanel = this.GridLayout.FieldChooserPanel;
            this.DataRowsPanel = this.GridLayout.DataRowsPanel;
            
            FrameworkElement topLeftCornerControl = null;
            foreach (FrameworkElement child in this.Panel.Children.Cast<FrameworkElement>().Where(PivotGridPanel.GetIsTopLeftCornerControl))
            {
                topLeftCornerControl = child;
                break;
            }

            Panel.Children.Clear();
            Panel.Children.Add(ColumnChooser);
            Panel.Children.Add(RowChooser);

            if (topLeftCornerControl != null)
            {
                Panel.Children.Add(topLeftCornerControl);
            }
        }

        #endregion Methods

        internal void HeaderPanelScrollValueChanged(object sender, EventArgs e)
        {
            this._isMeasureValid = false;
        }

        internal double GetTopLeftCornerControlHeight()
        {
            if (Panel.TopLeftCornerControl != null)
            {
                return Panel.TopLeftCornerControl.DesiredSize.Height;
            }

            return 0;
        }

        #region Methods for overriding behavior

        /// <summary>
        /// Gets the type of element that is used for recycling in the <see cref="DataRowsPanel"/>
        /// </summary>
        /// <returns>The type of element that is used for recycling in the <see cref="DataRowsPanel"/></returns>
        protected internal virtual Type DataRowRecyclingElementType()
        {
            return typeof(PivotDataCellsPanel);
        }

        /// <summary>
        /// Creates instance of element that is used for recycling in the <see cref="DataRowsPanel"/>
        /// </summary>
        /// <returns>Instance of element that is used for recycling in the <see cref="DataRowsPanel"/></returns>
        protected internal virtual PivotCellsPanel DataRowCreateInstanceOfRecyclingElement()
        {
            return new PivotDataCellsPanel();
        }

        /// <summary>
        /// Creates a cell that is to be hosted in the row header area.
        /// </summary>
        /// <returns>A <see cref="PivotHeaderCell"/> that is to be hosted in the row header area.</returns>
        protected internal virtual PivotHeaderCell CreateRowHeaderCell()
        {
            return new PivotRowHeaderCell();
        }

        /// <summary>
        /// Creates a cell that is the be hosted in the column header area.
        /// </summary>
        /// <returns>A <see cref="PivotHeaderCell"/> that is to be hosted in the column header area.</returns>
        protected internal virtual PivotHeaderCell CreateColumnHeaderCell()
        {
            return new PivotColumnHeaderCell();
        }

        /// <summary>
        /// Estimates the width of the column that hosts the <see cref="RowsHeaderPanel"/> and <see cref="RowsHeaderPanel"/>. The <paramref name="avaiableWidth"/> defines the width to use.
        /// </summary>
        /// <param name="avaiableWidth">Available width, which by default is used for <see cref="ColumnsHeaderPanel"/> and <see cref="RowsDataAreaPanel"/> in the <see cref="GridView"/> and <see cref="DataRowsPanel"/> in the <see cref="RowsView"/>.</param>
        protected virtual void EstimateSharedColumnWidth(double avaiableWidth)
        {

        }

        #endregion Methods for overriding behavior
    }
}
