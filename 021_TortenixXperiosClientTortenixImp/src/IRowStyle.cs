/*
 * Row appearance settings: four margins, four paddings, border style and thickness, and a stack
 * flag. BorderColour and BackColour are indices, where RowViewModel maps 1 to 5 to palette colours
 * and any other value to "Transparent".
 */
using System.Text.Json;
using System.Collections.Generic;

namespace Tortenix.Xperios.Client.TortenixImpressions
{
    public interface IRowStyle 
    {
        int Margin1 {  get; set; }
        int Margin2 {  get; set; }
        int Margin3 {  get; set; }
        int Margin4 {  get; set; }
        int Padding1 {  get; set; }
        int Padding2 {  get; set; }
        int Padding3 {  get; set; }
        int Padding4 {  get; set; }
        int BorderThickness {  get; set; }
        int BorderColour {  get; set; }
        int BackColour {  get; set; }
        bool Stack {  get; set; }
        BorderStyleEnum BorderStyle {  get; set; }
    }
}
