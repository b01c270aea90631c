/*
 * Named set of five colour strings; style colour indices 1 to 5 select Colour1 to Colour5 in the
 * row and text area view models.
 */
using System;
using System.Text.Json;

namespace Tortenix.Xperios.Client.TortenixImpressions
{
    public interface IPaletteViewModel
    {
        Guid PaletteID { get; set; }
        string PaletteName { get; set; }
        string Colour1 { get; set; }
        string Colour2 { get; set; }
        string Colour3 { get; set; }
        string Colour4 { get; set; }
        string Colour5 { get;set; }
    }
}
