/*
 * Holds one named palette: an ID, a name and five colour strings set by the constructor.
 * ImpressionViewModel finds the palette in Palettes.List by ID, and elements then pick Colour1 to
 * Colour5 through style indexes 1 to 5.
 */
using Tortenix.Xperios.Client.TortenixImpressions;

namespace Tortenix.Xperios.Client.TortenixImpressions
{
    public class PaletteViewModel : IPaletteViewModel
    {
        public PaletteViewModel(Guid PaletteID, string PaletteName, string Colour1, string Colour2, string Colour3, string Colour4, string Colour5)
        {
            this.PaletteID = PaletteID;
            this.PaletteName = PaletteName;
            this.Colour1 = Colour1;
            this.Colour2 = Colour2;
            this.Colour3 = Colour3;
            this.Colour4 = Colour4;
            this.Colour5 = Colour5;
        }
        #region Properties
        public Guid PaletteID { get; set; }
        public string PaletteName { get; set; }
        public string Colour1 { get; set; }
        public string Colour2 { get; set; }
        public string Colour3 { get; set; }
        public string Colour4 { get; set; }
        public string Colour5 { get; set; }
        #endregion
    }
}
