/*
 * Root of a design: it holds the row list and the impression-wide default styles that elements
 * fall back to when their own style is null, as RowViewModel and TextAreaViewModel do. Colour
 * indices on those styles are looked up in PalleteViewModel, and the order of Rows sets each row's
 * vertical position.
 */
using System;
using System.Collections.Generic;

namespace Tortenix.Xperios.Client.TortenixImpressions
{
    public interface IImpressionViewModel
    {
        TemplateTypeEnum TemplateType { get; set; }
        Guid PalatteID { get; set; }
        int BackColour { get; set; }
        IRowStyle RowStyle { get; set; }
        IColumnStyle ColumnStyle { get; set; }
        IImageStyle ImageStyle { get; set; }
        ITextAreaStyle HeaderTextStyle { get; set; }
        ITextAreaStyle TitleTextStyle { get; set; }
        ITextAreaStyle BodyTextStyle { get; set; }
        ITextAreaStyle FooterTextStyle { get; set; }

        IButtonStyle ButtonStyle { get; set; }

        List<IRowViewModel> Rows { get; set; }

            
        IPaletteViewModel PalleteViewModel { get; }
        string ResolvedBackColour { get; }
            
        
            
        IElementViewModel SelectedElement { get; set; }
        IElementViewModel ClickedElement { get; set; }        
    }
}
