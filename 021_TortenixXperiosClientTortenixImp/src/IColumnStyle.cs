/*
 * Row style settings plus a vertical layout choice for a column.
 */
using System.Text.Json;
using Tortenix.Xperios.Client;


namespace Tortenix.Xperios.Client.TortenixImpressions
{
    public interface IColumnStyle : IRowStyle
    {
        LayoutEnum Layout { get; set; }
    }
}
