/*
 * Sets row style defaults: zero margins and padding, a hidden border of zero thickness, palette
 * index 4 for both border and background, and Stack set to true. ColumnStyle derives from this
 * class, so this constructor runs first and ColumnStyle's constructor then replaces the border
 * style, back colour and other values.
 */
namespace Tortenix.Xperios.ClientServices.TortenixImpressions
{
    public class RowStyle : IRowStyle
    {        
        public int Margin1 { get; set; }
        public int Margin2 { get; set; }
        public int Margin3 { get; set; }
        public int Margin4 { get; set; }
        public int Padding1 { get; set; }
        public int Padding2 { get; set; }
        public int Padding3 { get; set; }
        public int Padding4 { get; set; }      
        public BorderStyleEnum BorderStyle { get; set; }
        public int BorderThickness { get; set; }
        public int BorderColour { get; set; }
        public int BackColour { get; set; }
        public bool Stack { get; set; }

        public RowStyle()
        {
            Margin1 = 0;
            Margin2 = 0;
            Margin3 = 0;
            Margin4 = 0;
            Padding1 = 0;
            Padding2 = 0;
            Padding3 = 0;
            Padding4 = 0;
            BorderStyle = BorderStyleEnum.Hidden;
            BorderColour = 4;
            BackColour = 4;
            BorderThickness = 0;
            Stack = true;
        }
    }
}
