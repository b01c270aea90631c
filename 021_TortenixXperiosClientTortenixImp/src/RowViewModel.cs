/*
 * Models one row of an impression: it holds the row's columns, turns its style into palette colour
 * names and comma-joined spacing strings, and places itself vertically below earlier rows. The
 * colour getters and ResolvedTop read through the impression given to the constructor, which must
 * be non-null before they are used. Column widths are integers that AddColumnViewModel splits and
 * EvenColumnWidths redistributes.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Text.Json;

namespace Tortenix.Xperios.Client.TortenixImpressions
{
    public class RowViewModel : ElementViewModel, IRowViewModel, IElementViewModel
    {
        /// <summary>
        /// A fresh RowStyle is made here, so ResolvedRowStyle falls back to the impression's
        /// RowStyle only after RowStyle is set to null; every Resolved getter reads through that
        /// choice.
        /// </summary>
        public RowViewModel(IImpressionViewModel impressionViewModel)
        {
            ImpressionViewModel = impressionViewModel;
            Columns = new List<IColumnViewModel>();
            RowStyle = new RowStyle();
        }

        public IRowStyle RowStyle { get; set; }
        public List<IColumnViewModel> Columns { get; set; }

        public IImpressionViewModel ImpressionViewModel { get; set; }
        

        public override IImpressionViewModel ParentImpressionViewModel
        {
            get
            {
                return ImpressionViewModel;
            }
        }
        

        public IRowStyle ResolvedRowStyle
        {
            get
            {
                if (RowStyle == null)
                {
                    return ImpressionViewModel.RowStyle;
                }
                return RowStyle;
            }
        }

        public string ResolvedBorderColour 
        {  
            get
            {
                // Indices 1 to 5 select the palette's Colour1 to Colour5; any other value, 0
                // included, gives "Transparent", so BorderColour 3 returns Colour3.
                switch (ResolvedRowStyle.BorderColour)
                {
                    case 1:
                        return ImpressionViewModel.PalleteViewModel.Colour1;
                    case 2:
                        return ImpressionViewModel.PalleteViewModel.Colour2;
                    case 3:
                        return ImpressionViewModel.PalleteViewModel.Colour3;
                    case 4:
                        return ImpressionViewModel.PalleteViewModel.Colour4;
                    case 5:
                        return ImpressionViewModel.PalleteViewModel.Colour5;
                    default:
                        return "Transparent";
                }
            }
        }

        public string ResolvedBackColour 
        {  
            get
            {
                // Same index-to-palette mapping, applied to the back colour.
                switch (ResolvedRowStyle.BackColour)
                {
                    case 1:
                        return ImpressionViewModel.PalleteViewModel.Colour1;
                    case 2:
                        return ImpressionViewModel.PalleteViewModel.Colour2;
                    case 3:
                        return ImpressionViewModel.PalleteViewModel.Colour3;
                    case 4:
                        return ImpressionViewModel.PalleteViewModel.Colour4;
                    case 5:
                        return ImpressionViewModel.PalleteViewModel.Colour5;
                    default:
                        return "Transparent";
                }
            }
        }

        public string ResolvedMargin 
        {
            get
            {
                // Comma-joins the four values without units, e.g. 5,0,5,0.
                return $"{ResolvedRowStyle.Margin1},{ResolvedRowStyle.Margin2},{ResolvedRowStyle.Margin3},{ResolvedRowStyle.Margin4}";                    
            }
        }

        public string ResolvedPadding
        {
            get
            {
                return $"{ResolvedRowStyle.Padding1},{ResolvedRowStyle.Padding2},{ResolvedRowStyle.Padding3},{ResolvedRowStyle.Padding4}";
            }
        }

        public int ResolvedBorderThickness
        {
            get
            {
                return ResolvedRowStyle.BorderThickness;
            }
        }

        /// <summary>
        /// Total width that EvenColumnWidths shares out among the columns.
        /// </summary>
        public int Width
        {
            get { return 798; }
        }

        public string ResolvedStack
        {
            get
            {
                if (ResolvedRowStyle.Stack)
                {
                    return "stack";
                }
                return "";
            }
        }

        public override ContentTypeEnum ContentType
        {
            get { return ContentTypeEnum.Row; }
        }

        public override bool isContentType
        {
            get { return false; }
        }

        public override double ResolvedTop
        {
            get
            {
                // Adds up the ActualHeight of the rows before this one in the impression's Rows,
                // matched by reference: heights 120 and 80 above give 200. A row not in the list
                // gets the total of all rows.
                double result = 0;
                foreach (IRowViewModel i in ParentImpressionViewModel.Rows)
                {
                    if(ReferenceEquals(i, this)) { break; }
                    result += i.ActualHeight;
                }
                return result;
            }
        }

        public override double ResolvedLeft
        {
            get
            {
                return 0;
            }
        }

        public ColumnViewModel AddColumnViewModel()
        {
            ColumnViewModel newColumn = new ColumnViewModel(this);
            // Only the last column is split, so existing widths add up as before: first column
            // 800, then 400 and 400, then 400, 200 and 200. Integer division leaves an odd unit
            // with the old column, so 401 becomes 201 and 200.
            if (Columns.Count > 0)
            {
                IColumnViewModel lastColumn = Columns.LastOrDefault();
                newColumn.Width = lastColumn.Width / 2;

                lastColumn.Width = lastColumn.Width - newColumn.Width;
            }
            else
            {
                newColumn.Width = 800;
            }
            Columns.Add(newColumn);
            return newColumn;
        }

        public void EvenColumnWidths()
        {
            // Every column but the last gets Width / count rounded down, and the last takes the
            // remainder, so the widths sum to 798: with 5 columns that is four of 159 and one of
            // 162. No columns means no loop and no division.
            int counter = 0;
            int tally = 0;
            foreach (IColumnViewModel i in Columns)
            {
                counter++;
                if (counter == Columns.Count)
                {
                    i.Width = Width - tally;
                }
                else
                {
                    i.Width = Width / Columns.Count;
                    tally += i.Width;
                }
            }
        }
    }
}
