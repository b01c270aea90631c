/*
 * Backs a top-or-bottom filter dialog for one column, which is either a worksheet column addressed
 * by relative index or a table column. Both constructors capture the column's current filter and
 * then call CalculateInitialValues. That method splits a TopOrBottomFilter's type into separate
 * top/bottom and items/percent flags, or falls back to the top 10 items when the column has
 * another kind of filter or none. ApplyFilters recombines the dialog's two choices into a filter
 * type and writes it to the table column when one was given, and otherwise to the worksheet's
 * filter settings. Two static helpers build the combo box items whose bool values feed those
 * choices.
 */
namespace Infragistics.Controls.Grids.Core.Dialogs
{
    internal class TopOrBottomDialogViewModel
    {
        #region Constructors

        /// <summary>
        /// The same index reads the existing filter here and, in ApplyFilters, receives the new
        /// one; worksheetTableColumn stays null on this path, which sends ApplyFilters to the
        /// worksheet branch.
        /// </summary>
        internal TopOrBottomDialogViewModel(Infragistics.Documents.Excel.Worksheet worksheet, int relativeColumnIndex)
        {
            this.worksheet = worksheet;
            this.relativeColumnIndex = relativeColumnIndex;
            this.filter = worksheet.FilterSettings.GetFilter(relativeColumnIndex);

            this.CalculateInitialValues();
        }

        /// <summary>
        /// relativeColumnIndex stays 0 on this path and is never read, because worksheetTableColumn
        /// is non-null.
        /// </summary>
        internal TopOrBottomDialogViewModel(Infragistics.Documents.Excel.WorksheetTableColumn worksheetTableColumn)
        {
            this.worksheetTableColumn = worksheetTableColumn;

            this.worksheet = this.worksheetTableColumn.Table.Worksheet;
            this.filter = worksheetTableColumn.Filter;

            this.CalculateInitialValues();
        }

        private void CalculateInitialValues()
        {
            // retrieve the filter and set default values
            Infragistics.Documents.Excel.Filtering.TopOrBottomFilter topOrBottomFilter = this.filter as Infragistics.Documents.Excel.Filtering.TopOrBottomFilter;
            // A null filter or a filter of any other kind falls through to the defaults: TopValues
            // with the value 10.
            if (null != topOrBottomFilter)
            {
                this.initialTopOrBottomFilterType = topOrBottomFilter.Type;
                this.initialValue = topOrBottomFilter.Value;
            }
            else
            {
                this.initialTopOrBottomFilterType = Infragistics.Documents.Excel.Filtering.TopOrBottomFilterType.TopValues;
                this.initialValue = 10;
            }

            // Neither switch has a default branch, so only the four listed types set the flags;
            // for example, BottomPercentage gives initialIsTop false here and initialIsPercent
            // true below.
            switch (this.initialTopOrBottomFilterType)
            {
                case Infragistics.Documents.Excel.Filtering.TopOrBottomFilterType.BottomValues:
                case Infragistics.Documents.Excel.Filtering.TopOrBottomFilterType.BottomPercentage:
                    this.initialIsTop = false;
                    break;
                case Infragistics.Documents.Excel.Filtering.TopOrBottomFilterType.TopValues:
                case Infragistics.Documents.Excel.Filtering.TopOrBottomFilterType.TopPercentage:
                    this.initialIsTop = true;
                    break;
            }

            switch (this.initialTopOrBottomFilterType)
            {
                case Infragistics.Documents.Excel.Filtering.TopOrBottomFilterType.BottomValues:
                case Infragistics.Documents.Excel.Filtering.TopOrBottomFilterType.TopValues:
                    this.initialIsPercent = false;
                    break;
                case Infragistics.Documents.Excel.Filtering.TopOrBottomFilterType.BottomPercentage:
                case Infragistics.Documents.Excel.Filtering.TopOrBottomFilterType.TopPercentage:
                    this.initialIsPercent = true;
                    break;
            }
        }

        /// <summary>
        /// Inverse of the two switches above; for example, isTop false with isPercent true gives
        /// BottomPercentage.
        /// </summary>
        private static Infragistics.Documents.Excel.Filtering.TopOrBottomFilterType GetTopOrBottomFilterType(bool isTop, bool isPercent)
        {
            if (isTop)
            {
                if (isPercent)
                {
                    return Infragistics.Documents.Excel.Filtering.TopOrBottomFilterType.TopPercentage;
                }
                else
                {
                    return Infragistics.Documents.Excel.Filtering.TopOrBottomFilterType.TopValues;
                }
            }
            else
            {
                if (isPercent)
                {
                    return Infragistics.Documents.Excel.Filtering.TopOrBottomFilterType.BottomPercentage;
                }
                else
                {
                    return Infragistics.Documents.Excel.Filtering.TopOrBottomFilterType.BottomValues;
                }
            }
        }
        #endregion //Constructors

        #region Properties

        public Infragistics.Documents.Excel.Filtering.TopOrBottomFilterType InitialTopOrBottomFilterType
        {
            get { return this.initialTopOrBottomFilterType; }
        }
        public int InitialValue
        {
            get { return this.initialValue; }
        }

        public bool InitialIsTop
        {
            get { return this.initialIsTop; }
        }
        public bool InitialIsPercent
        {
            get { return this.initialIsPercent; }
        }
        #endregion //Properties

        #region Methods

        #region ApplyFilters

        /// <summary>
        /// Overload for dialog controls that hold the two choices as bools, such as the values of
        /// the combo box items built below.
        /// </summary>
        public void ApplyFilters(bool isTop, bool isPercent, int value)
        {
            Infragistics.Documents.Excel.Filtering.TopOrBottomFilterType topOrBottomFilterType = TopOrBottomDialogViewModel.GetTopOrBottomFilterType(isTop, isPercent);
            this.ApplyFilters(topOrBottomFilterType, value);
        }
        public void ApplyFilters(Infragistics.Documents.Excel.Filtering.TopOrBottomFilterType topOrBottomFilterType, int value)
        {
            // Only the second constructor sets a table column, so whether it is present decides
            // where the filter is written.
            if (null != this.worksheetTableColumn)
            {
                this.worksheetTableColumn.ApplyTopOrBottomFilter(topOrBottomFilterType, value);
            }
            else
            {
                // Reuses the relative index captured by the constructor; value is passed through
                // without any range check here.
                this.worksheet.FilterSettings.ApplyTopOrBottomFilter(this.relativeColumnIndex, topOrBottomFilterType, value);
            }
        }
        #endregion ApplyFilters

        #region GetTopOrBottomOperatorsList

        internal static System.Collections.Generic.List<ComboBoxListItem> GetTopOrBottomOperatorsList(Spreadsheet spreadsheet)
        {
            System.Collections.Generic.List<ComboBoxListItem> list = new System.Collections.Generic.List<ComboBoxListItem>();
            // The bool item values match ApplyFilters' isTop argument: true means Top, false means
            // Bottom.
            list.Add(new ComboBoxListItem(true, spreadsheet.GetResourceString("ExcelTopOrBottomFilterDirection_Top_DisplayText")));
            list.Add(new ComboBoxListItem(false, spreadsheet.GetResourceString("ExcelTopOrBottomFilterDirection_Bottom_DisplayText")));
            return list;
        }
        #endregion //GetTopOrBottomOperatorsList

        #region GetTopOrBottomTypesList

        internal static System.Collections.Generic.List<ComboBoxListItem> GetTopOrBottomTypesList(Spreadsheet spreadsheet)
        {
            System.Collections.Generic.List<ComboBoxListItem> list = new System.Collections.Generic.List<ComboBoxListItem>();
            // Here false means items and true means percent, which matches ApplyFilters' isPercent
            // argument.
            list.Add(new ComboBoxListItem(false, spreadsheet.GetResourceString("ExcelTopOrBottomFilterTypes_Items_DisplayText")));
            list.Add(new ComboBoxListItem(true, spreadsheet.GetResourceString("ExcelTopOrBottomFilterTypes_Percent_DisplayText")));
            return list;
        }
        #endregion //GetTopOrBottomTypesList

        #endregion //Methods

        #region Member_Variables

        /// <summary>
        /// Only CalculateInitialValues reads this field, and ApplyFilters does not update it, so
        /// the Initial* properties describe the filter as it was at construction.
        /// </summary>
        private Infragistics.Documents.Excel.Filtering.Filter filter;
        Infragistics.Documents.Excel.Filtering.TopOrBottomFilterType initialTopOrBottomFilterType;
        bool initialIsTop;
        bool initialIsPercent;
        int initialValue;
        private Infragistics.Documents.Excel.Worksheet worksheet;
        private int relativeColumnIndex;
        private Infragistics.Documents.Excel.WorksheetTableColumn worksheetTableColumn;

        #endregion Member_Variables
    }

}
