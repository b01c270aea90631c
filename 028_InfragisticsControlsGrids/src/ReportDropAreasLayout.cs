/*
 * Arranges a report's drop areas in a Grid with two columns and four rows. Title and filters fill
 * rows 0 and 1 across both columns, measures and columns share row 2, and rows sit in row 3,
 * column 0. Each Add method wraps the given panel in a new Grid carrying its placement, and
 * GetPanel then builds a fresh layout grid and adds whichever wrappers exist.
 */
using System.Windows.Controls;
using System.Windows;

namespace Infragistics.Controls.Grids
{
    class ReportDropAreasLayout
    {
        /// <summary>
        /// Holds the last layout grid built. Its children are cleared before a new grid is made so
        /// the wrappers can be added to the new one, because a WPF element has only one parent.
        /// </summary>
        private Panel _panel;

        public ReportDropAreasLayout(double headerColumnsWidth, double dataColumnsWidth, double headerRowsHeight)
        {
            this.HeaderColumnsWidth = headerColumnsWidth;
            this.DataColumnsWidth = dataColumnsWidth;
            this.HeaderRowsHeight = headerRowsHeight;
        }

        public double HeaderColumnsWidth { get; private set; }

        public double DataColumnsWidth { get; private set; }

        public double HeaderRowsHeight { get; private set; }

        public Panel TitlePanel { get; protected set; }

        public Panel FiltersPanel { get; protected set; }

        public Panel ColumnsPanel { get; protected set; }

        public Panel RowsPanel { get; protected set; }

        public Panel MeasuresPanel { get; protected set; }


        public void AddTitlePanel(UIElement childItem)
        {
            Grid panel = new Grid();

            panel.Children.Add(childItem);

            // Spans both columns in row 0.
            Grid.SetColumnSpan(panel, 2);

            this.TitlePanel = panel;
        }

        public void AddRowsPanel(Panel rowsPanel, Panel itemsPanel)
        {
            itemsPanel.IsItemsHost = false;

            Grid panel = new Grid();
            panel.Children.Add(rowsPanel);
            Grid.SetRow(panel, 3);

            this.RowsPanel = panel;
        }

        public void AddMeasuresPanel(Panel measuresPanel, Panel itemsPanel)
        {
            itemsPanel.IsItemsHost = false;

            Grid panel = new Grid();
            panel.Children.Add(measuresPanel);
            Grid.SetRow(panel, 2);

            this.MeasuresPanel = panel;
        }

        public void AddFiltersPanel(Panel filtersPanel, Panel itemsPanel)
        {
            itemsPanel.IsItemsHost = false;

            Grid panel = new Grid();
            panel.Children.Add(filtersPanel);
            Grid.SetRow(panel, 1);
            Grid.SetColumnSpan(panel, 2);

            this.FiltersPanel = panel;
        }

        public void AddColumnsPanel(Panel columnsPanel, Panel itemsPanel)
        {
            itemsPanel.IsItemsHost = false;

            Grid panel = new Grid();
            panel.Children.Add(columnsPanel);
            Grid.SetColumn(panel, 1);
            Grid.SetRow(panel, 2);

            // Without a header row or header column, the columns area also takes row 3, the star
            // row. Example: a HeaderRowsHeight of 0 gives row 2, row span 2, column 1.
            if (this.HeaderRowsHeight == 0 || this.HeaderColumnsWidth == 0)
                Grid.SetRowSpan(panel, 2);

            this.ColumnsPanel = panel;
        }

        public Panel GetPanel()
        {
            // Each call returns a new Grid, while wrappers from earlier Add calls stay in effect.
            Panel panel = this.SetupLayoutPanel();

            if (TitlePanel != null)
                panel.Children.Add(TitlePanel);
            if (MeasuresPanel != null)
                panel.Children.Add(MeasuresPanel);
            if (RowsPanel != null)
                panel.Children.Add(RowsPanel);
            if (ColumnsPanel != null)
                panel.Children.Add(ColumnsPanel);
            if (FiltersPanel != null)
                panel.Children.Add(FiltersPanel);

            return panel;
        }

        private Panel SetupLayoutPanel()
        {
            Grid panel = new Grid();
            if (_panel != null)
            {
                _panel.Children.Clear();
            }

            _panel = panel;


            // Example: widths of 120 and 400 give fixed columns of 120 and 400 pixels; if either
            // width is 0, two star columns share the width equally.
            if (this.HeaderColumnsWidth > 0 && this.DataColumnsWidth > 0)
            {
                panel.ColumnDefinitions.Add(new ColumnDefinition() { Width = new GridLength(this.HeaderColumnsWidth) });
                panel.ColumnDefinitions.Add(new ColumnDefinition() { Width = new GridLength(this.DataColumnsWidth) });
            }
            else
            {
                panel.ColumnDefinitions.Add(new ColumnDefinition());
                panel.ColumnDefinitions.Add(new ColumnDefinition());
            }

            // Rows 0 to 2 size to their content, and row 3 takes the remaining height.
            panel.RowDefinitions.Add(new RowDefinition() { Height = GridLength.Auto });
            panel.RowDefinitions.Add(new RowDefinition() { Height = GridLength.Auto });
            panel.RowDefinitions.Add(new RowDefinition() { Height = GridLength.Auto });
            panel.RowDefinitions.Add(new RowDefinition());

            return panel;
        }


    }
}
