/*
 * Vertical alignment choices, used as a column style's layout setting.
 */
namespace Tortenix.Xperios.Client.TortenixImpressions
{
    public enum  LayoutEnum
    {
        Top = 0,
        Middle = 1,
        Bottom = 2 
    }
}
