/*
 * Contract for a pivot view model: an OLAP view model as the data source, plus a switch for
 * advanced filtering.
 */
using Infragistics.Olap;
using Infragistics.Olap.Data;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Media.Animation;

namespace Infragistics.Controls.Grids
{
    public interface IPivotViewModel
    {
        IOlapViewModel DataSource { get; set; }

        bool EnableAdvancedFiltering { get; set; }
    }
}
