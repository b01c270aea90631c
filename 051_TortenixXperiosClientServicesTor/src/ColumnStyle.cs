/*
 * Sets column style defaults on top of the row style: every margin and padding is zero, the border
 * is solid with zero thickness, the border palette index is 4, the background index is 1 and the
 * layout is top.
 */
namespace Tortenix.Xperios.ClientServices.TortenixImpressions
{
    public class ColumnStyle : RowStyle, IColumnStyle, IRowStyle
    {
        public LayoutEnum Layout { get; set; }

        public ColumnStyle()
        {
            Layout = LayoutEnum.Top;
            Margin1 = 0;
            Margin2 = 0;
            Margin3 = 0;
            Margin4 = 0;
            Padding1 = 0;
            Padding2 = 0;
            Padding3 = 0;
            Padding4 = 0;
            BorderStyle = BorderStyleEnum.Solid;
            BorderColour = 4;
            BackColour = 1;
            BorderThickness = 0;
        }
    }
}
