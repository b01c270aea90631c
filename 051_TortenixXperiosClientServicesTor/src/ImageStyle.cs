/*
 * Sets image style defaults: a hidden border of thickness 1, border palette index 4 and margins of
 * 10. The thickness still counts in ImageViewModel's width arithmetic even though the border is
 * hidden.
 */
namespace Tortenix.Xperios.ClientServices.TortenixImpressions
{
    public class ImageStyle : IImageStyle
    {
        public BorderStyleEnum BorderStyle { get; set; }
        public int BorderColour { get; set; }
        public int BorderThickness { get; set; }
        public int Margin1 { get; set; }
        public int Margin2 { get; set; }
        public int Margin3 { get; set; }
        public int Margin4 { get; set; }

        public ImageStyle()
        {
            BorderStyle = BorderStyleEnum.Hidden;
            BorderColour = 4;
            BorderThickness = 1;
            Margin1 = 10;
            Margin2 = 10;
            Margin3 = 10;
            Margin4 = 10;
        }
    }
}
