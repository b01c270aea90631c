/*
 * Holds a whole impression: the template type, palette choice, background colour index, the
 * default styles that rows, columns and content fall back to, and the ordered list of rows. It
 * also tracks which element is selected, moving the selection up from content to column to row on
 * repeated clicks of the same item, and tells the UI when selection state changes. CreateHTML
 * walks the rows, then each row's columns, then each column's content, and concatenates one HTML
 * page with inline styles taken from each element's resolved values. Palette colours are looked up
 * through PalatteID in Palettes.List on every access.
 */
using Tortenix.Xperios.Client.TortenixImpressions;
using System.ComponentModel;
using System.Drawing;
using System.Web;
using ColumnStyle = Tortenix.Xperios.Client.TortenixImpressions.ColumnStyle;

namespace Tortenix.Xperios.Client.TortenixImpressions
{
    public class ImpressionViewModel : IImpressionViewModel, INotifyPropertyChanged
    {
        #region Constructor
        /// <summary>
        /// Starts with a background index of 5, fresh default styles and no rows, and picks the
        /// palette named Default; First throws InvalidOperationException if Palettes.List has no
        /// palette with that name.
        /// </summary>
        public ImpressionViewModel()
        {
            TemplateType = TemplateTypeEnum.NewsLetter;

            BackColour = 5;
            RowStyle = new RowStyle();
            ColumnStyle = new ColumnStyle();
            ImageStyle = new ImageStyle();
            HeaderTextStyle = new TextAreaStyle();
            TitleTextStyle = new TextAreaStyle();
            BodyTextStyle = new TextAreaStyle();
            FooterTextStyle = new TextAreaStyle();
            ButtonStyle = new ButtonStyle();

            Rows = new List<IRowViewModel>();
            PalatteID = Palettes.List.Where(x => x.PaletteName == "Default").First().PaletteID;
        }
        #endregion

        #region Properties
        public TemplateTypeEnum TemplateType { get; set; }
        public Guid PalatteID { get; set; }
        /// <summary>
        /// A palette index from 1 to 5; any other value renders as Transparent.
        /// </summary>
        public int BackColour { get; set; }
        public IRowStyle RowStyle { get; set; }
        public IColumnStyle ColumnStyle { get; set; }
        public IImageStyle ImageStyle { get; set; }
        public ITextAreaStyle HeaderTextStyle { get; set; }
        public ITextAreaStyle TitleTextStyle { get; set; }
        public ITextAreaStyle BodyTextStyle { get; set; }
        public ITextAreaStyle FooterTextStyle { get; set; }
        public IButtonStyle ButtonStyle { get; set; }
        public List<IRowViewModel> Rows { get; set; }
        #endregion

        #region Reference Properties
        public IPaletteViewModel PalleteViewModel
        {
            get
            {
                // Looked up again on each read, so a change to PalatteID takes effect at once;
                // First throws InvalidOperationException when no palette has that ID.
                return Palettes.List.Where(x => x.PaletteID == PalatteID).First();
            }
        }
        #endregion

        #region Resolved Properties
        public string ResolvedBackColour
        {
            get
            {
                switch (BackColour)
                {
                    case 1:
                        return PalleteViewModel.Colour1;
                    case 2:
                        return PalleteViewModel.Colour2;
                    case 3:
                        return PalleteViewModel.Colour3;
                    case 4:
                        return PalleteViewModel.Colour4;
                    case 5:
                        return PalleteViewModel.Colour5;
                    default:
                        return "Transparent";
                }
            }
        }
        #endregion

        #region UI Properties
        private IElementViewModel selectedElement;
        public IElementViewModel SelectedElement
        {
            get
            {
                return selectedElement;
            }
            set
            {
                // ChangePropertyValue is called without a property name, so the SelectedElement
                // notification is raised here, once for each real change.
                if (ChangePropertyValue(ref selectedElement, value))
                    RaisePropertyChanged(nameof(SelectedElement));
            }
        }
        /// <summary>
        /// The item passed to the last ItemSelected call. It can differ from SelectedElement after
        /// the selection climbs to a parent, and it is what lets a repeated click be recognised.
        /// </summary>
        public IElementViewModel ClickedElement { get; set; }
        /// <summary>
        /// Computed from SelectedElement, so it raises no change event of its own; ItemSelected and
        /// ItemCleared raise it by hand.
        /// </summary>
        public bool ElementIsSelected
        {
            get
            {
                if (SelectedElement != null)
                {
                    return SelectedElement.IsSelected;
                }

                return false;
            }
        }
        #endregion

        #region UI Methods
        /// <summary>
        /// Called with the element the user clicked. If nothing is currently selected, the clicked
        /// item becomes the selection. If something is selected and the click repeats the last
        /// clicked item, the selection climbs one level: content goes to its parent column, a
        /// column goes to its parent row, and any other element goes back to the clicked item. A
        /// click on a different item simply selects it. For example, clicking an image three times
        /// selects the image, then its column, then that column's row.
        /// </summary>
        public void ItemSelected(IElementViewModel ItemDataContext)
        {

            if (SelectedElement != null && SelectedElement.IsSelected)
            {
                // Clears the previous selection before choosing the next one, so the old element
                // does not stay marked.
                SelectedElement.IsSelected = false;

                if (ItemDataContext == ClickedElement)
                {
                    if (SelectedElement.isContentType)
                    {
                        SelectedElement = ((IContentViewModel)SelectedElement).ParentColumnViewModel;
                    }
                    else if ((SelectedElement.ContentType == ContentTypeEnum.Column))
                    {
                        SelectedElement = ((IColumnViewModel)SelectedElement).ParentRowViewModel;
                    }
                    else
                    {
                        SelectedElement = ItemDataContext;
                    }

                }
                else
                {
                    SelectedElement = ItemDataContext;
                }

            }
            else
            {
                SelectedElement = ItemDataContext;
            }

            // The new selection is marked and the clicked item recorded only after the choice is
            // made, so the next call can compare against this click.
            SelectedElement.IsSelected = true;
            ClickedElement = ItemDataContext;
            PropertyChanged?.Invoke(this, new(nameof(ElementIsSelected)));
        }


        public void ItemCleared()
        {
            // Acts only when a selection is showing. SelectedElement keeps pointing at the old
            // element, but with IsSelected false and ClickedElement null, the next ItemSelected
            // treats any click as a fresh selection.
            if (SelectedElement != null && SelectedElement.IsSelected)
            {
                SelectedElement.IsSelected = false;
                ClickedElement = null;
                PropertyChanged?.Invoke(this, new(nameof(ElementIsSelected)));
            }
        }
        #endregion

        #region Methods
        /// <summary>
        /// Builds the page as one string by appending. The style block defines two classes, both
        /// active only on screens up to 768px wide: stack, which turns a row's flex direction to
        /// column, and sm-w-100, which forces full width. Rows take their class from ResolvedStack.
        /// </summary>
        public string CreateHTML()
        {
            string newHtml = "<!DOCTYPE><HTML><BODY style=\"background-color:" + ResolvedBackColour + "\">";
            newHtml += "<style>@media only screen and (max-width: 768px) {.stack {flex-direction: column} .sm-w-100 {width: 100%!important; overflow: hidden;}} </style>";

            foreach (IRowViewModel rowViewModel in Rows)
            {

                string rowBackgroundColour = rowViewModel.ResolvedBackColour;
                string rowBorderColour = rowViewModel.ResolvedBorderColour;
                string rowMargin = rowViewModel.ResolvedMargin;
                string rowPadding = rowViewModel.ResolvedPadding;
                int rowBorderThickness = rowViewModel.ResolvedBorderThickness;


                int rowMargin1 = rowViewModel.ResolvedRowStyle.Margin1;
                int rowMargin2 = rowViewModel.ResolvedRowStyle.Margin2;
                int rowMargin3 = rowViewModel.ResolvedRowStyle.Margin3;
                int rowMargin4 = rowViewModel.ResolvedRowStyle.Margin4;

                int rowPadding1 = rowViewModel.ResolvedRowStyle.Padding1;
                int rowPadding2 = rowViewModel.ResolvedRowStyle.Padding2;
                int rowPadding3 = rowViewModel.ResolvedRowStyle.Padding3;
                int rowPadding4 = rowViewModel.ResolvedRowStyle.Padding4;

                string stack = rowViewModel.ResolvedStack;


                // Row margins and paddings go into CSS longhand with Margin1 as left, Margin2 as
                // top, Margin3 as right and Margin4 as bottom; columns and images use the same
                // order.
                newHtml = newHtml + $"<div class=\"{stack}\" style=\"background-color: {rowBackgroundColour}; display: flex; border: {rowBorderThickness}px solid {rowBorderColour}; " +
                    $"margin-left: {rowMargin1}; margin-top: {rowMargin2}; margin-right:{rowMargin3}; margin-bottom: {rowMargin4}; " +
                    $"padding-left: {rowPadding1}; padding-top: {rowPadding2}; padding-right: {rowPadding3}; padding-bottom: {rowPadding4};\">";

                // The typed foreach casts every entry, so each column in Rows must be a
                // ColumnViewModel or the loop throws InvalidCastException; the same holds below
                // for content items and ContentViewModel.
                foreach (ColumnViewModel columnViewModel in rowViewModel.Columns)
                {
                    // Widths are written in vw from WidthPercentage, so a column 400 wide takes
                    // 50vw of the viewport.
                    decimal colWidth = columnViewModel.WidthPercentage;

                    LayoutEnum layout = columnViewModel.ResolvedLayout;
                    string layoutCss = "";

                    // Bottom aligns children with flex-end and Middle with center; any other
                    // layout adds nothing and keeps the browser default.
                    if (layout == LayoutEnum.Bottom)
                    {
                        layoutCss = "align-items: flex-end;";
                    }
                    if (layout == LayoutEnum.Middle)
                    {
                        layoutCss = "align-items: center;";
                    }


                    string colBorderColour = columnViewModel.ResolvedBorderColour;
                    int colBorderThickness = columnViewModel.ResolvedBorderThickness;
                    string columnBackgroundColour = columnViewModel.ResolvedBackColour;
                    int colMargin1 = columnViewModel.ResolvedColumnStyle.Margin1;
                    int colMargin2 = columnViewModel.ResolvedColumnStyle.Margin2;
                    int colMargin3 = columnViewModel.ResolvedColumnStyle.Margin3;
                    int colMargin4 = columnViewModel.ResolvedColumnStyle.Margin4;

                    int colPadding1 = columnViewModel.ResolvedColumnStyle.Padding1;
                    int colPadding2 = columnViewModel.ResolvedColumnStyle.Padding2;
                    int colPadding3 = columnViewModel.ResolvedColumnStyle.Padding3;
                    int colPadding4 = columnViewModel.ResolvedColumnStyle.Padding4;


                    newHtml = newHtml + $"<div class=\"sm-w-100\" style=\"display: flex; flex-direction: column; background-color: {columnBackgroundColour}; width: {colWidth}vw; " +
                        $"border: {colBorderThickness}px solid {colBorderColour}; margin-left: {colMargin1}; margin-top: {colMargin2}; margin-right:{colMargin3}; " +
                        $"margin-bottom: {colMargin4}; padding-left: {colPadding1}; padding-top: {colPadding2}; padding-right: {colPadding3}; padding-bottom: {colPadding4}; {layoutCss}\">";

                    foreach (ContentViewModel contentViewModel in columnViewModel.ContentList)
                    {
                        // Matching is on the exact runtime type, so a subclass of these three view
                        // models, or any other content type, adds no markup.
                        if (contentViewModel.GetType() == typeof(TextAreaViewModel))
                        {
                            TextAreaViewModel textControlViewModel = (TextAreaViewModel)contentViewModel;

                            string fontFamily = textControlViewModel.ResolvedFontFamily;
                            int fontSize = textControlViewModel.ResolvedFontSize;
                            string backgroundColour = textControlViewModel.ResolvedBackgroundColour;
                            string foregroundColour = textControlViewModel.ResolvedForegroundColour;
                            bool bold = textControlViewModel.ResolvedBold;
                            bool italic = textControlViewModel.ResolvedItalic;
                            bool strikeout = textControlViewModel.ResolvedStrikeout;
                            bool underline = textControlViewModel.ResolvedUnderline;

                            string cssBold = bold == true ? "font-weight: 700;" : "";
                            string cssItalic = italic == true ? "font-style: italic;" : "";
                            string cssStrikeout = strikeout == true ? "text-decoration: line-through;" : "";
                            // Strikeout and underline both write text-decoration, so when both are
                            // set, the later underline declaration is the one the browser applies.
                            string cssUnderline = underline == true ? "text-decoration: underline;" : "";

                            // User text is HTML-encoded so that markup characters in it appear as
                            // text instead of being parsed.
                            newHtml = newHtml + $"<div style=\"color: {foregroundColour}; font-family: {fontFamily}; font-size: {fontSize}; " +
                                $"background-color: {backgroundColour}; {cssBold} {cssItalic} {cssStrikeout} {cssUnderline}\">{HttpUtility.HtmlEncode(textControlViewModel.Text)}</div>";
                        }
                        else if (contentViewModel.GetType() == typeof(ImageViewModel))
                        {
                            ImageViewModel imageViewModel = (ImageViewModel)contentViewModel;
                            string sourceURL = imageViewModel.SourceURL;

                            decimal imageWidth = imageViewModel.WidthPercentage;

                            int imageMargin1 = imageViewModel.ResolvedImageStyle.Margin1;
                            int imageMargin2 = imageViewModel.ResolvedImageStyle.Margin2;
                            int imageMargin3 = imageViewModel.ResolvedImageStyle.Margin3;
                            int imageMargin4 = imageViewModel.ResolvedImageStyle.Margin4;

                            string imageBorderColour = imageViewModel.ResolvedBorderColour;
                            int imageBorderThickness = imageViewModel.ResolvedImageStyle.BorderThickness;

                            // The image URL is attribute-encoded because it sits inside a quoted
                            // src attribute.
                            newHtml = newHtml + $"<div style=\"margin-left: {imageMargin1}; margin-top: {imageMargin2}; " +
                                $"margin-right: {imageMargin3}; margin-bottom: {imageMargin4};\">" +
                                $"<img class=\"sm-w-100\" style=\"width: {imageWidth}vw; border: {imageBorderThickness}px solid {imageBorderColour}\" src=\"{HttpUtility.HtmlAttributeEncode(sourceURL)}\" /></div>";
                        }
                        else if (contentViewModel.GetType() == typeof(ButtonViewModel))
                        {
                            ButtonViewModel buttonViewModel = (ButtonViewModel)contentViewModel;

                            string destinationURL = buttonViewModel.DestinationURL;

                            string buttonBackgroundColour = buttonViewModel.ResolvedBackgroundColour;
                            string buttonBorderColour = buttonViewModel.ResolvedBorderColour;
                            int buttonBorderThickness = buttonViewModel.ResolvedBorderThickness;
                            int buttonBorderRoundness = buttonViewModel.ResolvedRoundness;


                            // The shorthand margin and padding take top, right, bottom, left, so
                            // Margin2, Margin3, Margin4 and Margin1 are passed in that order to
                            // keep Margin1 as the left side, as in the longhand rows above.
                            int buttonMargin1 = buttonViewModel.ResolvedButtonStyle.Margin2;
                            int buttonMargin2 = buttonViewModel.ResolvedButtonStyle.Margin3;
                            int buttonMargin3 = buttonViewModel.ResolvedButtonStyle.Margin4;
                            int buttonMargin4 = buttonViewModel.ResolvedButtonStyle.Margin1;

                            int buttonPadding1 = buttonViewModel.ResolvedButtonStyle.Padding2;
                            int buttonPadding2 = buttonViewModel.ResolvedButtonStyle.Padding3;
                            int buttonPadding3 = buttonViewModel.ResolvedButtonStyle.Padding4;
                            int buttonPadding4 = buttonViewModel.ResolvedButtonStyle.Padding1;

                            string buttonBorderStyle = buttonViewModel.ResolvedBorderStyle;

                            string buttonLine1FontFamily = buttonViewModel.ResolvedButtonLine1Style.FontFamily;
                            string buttonLine2FontFamily = buttonViewModel.ResolvedButtonLine2Style.FontFamily;

                            int buttonLine1FontSize = buttonViewModel.ResolvedButtonLine1Style.FontSize;
                            int buttonLine2FontSize = buttonViewModel.ResolvedButtonLine2Style.FontSize;

                            string buttonLine1FontColour = buttonViewModel.ResolvedLine1Colour;
                            string buttonLine2FontColour = buttonViewModel.ResolvedLine2Colour;


                            // The destination is JavaScript-string-encoded first and then
                            // attribute-encoded. The browser decodes the attribute before it runs
                            // the script, so this order leaves a valid quoted string literal
                            // inside onclick.
                            newHtml = newHtml + $"<div><button onclick=\"location.href = '{HttpUtility.HtmlAttributeEncode(HttpUtility.JavaScriptStringEncode(destinationURL))}'; \" " +
                                $"style=\"background-color: {buttonBackgroundColour}; border: {buttonBorderThickness}px {buttonBorderStyle} {buttonBorderColour}; border-radius: {buttonBorderRoundness}px;" +
                                $"margin: {buttonMargin1} {buttonMargin2} {buttonMargin3} {buttonMargin4}; " +
                                $"padding: {buttonPadding1} {buttonPadding2} {buttonPadding3} {buttonPadding4}; overflow: hidden; text-overflow: ellipsis; cursor: pointer \" />" +
                                $"<div style=\"font-family: {buttonLine1FontFamily}; font-size: {buttonLine1FontSize}; color: {buttonLine1FontColour} \">{HttpUtility.HtmlEncode(buttonViewModel.ButtonLine1)}</div>" +
                                $"<div style=\"font-family: {buttonLine2FontFamily}; font-size: {buttonLine2FontSize}; color: {buttonLine2FontColour}\">{HttpUtility.HtmlEncode(buttonViewModel.ButtonLine2)}</div>" +
                                "</button></div>";
                        }
                    }

                    // Closes the column div opened above; the row div is closed after all its
                    // columns.
                    newHtml = newHtml + "</div>";
                }

                newHtml = newHtml + "</div>";
            }


            newHtml = newHtml += "</BODY></HTML>";
            return newHtml;
        }
        #endregion

        #region Events
        public event PropertyChangedEventHandler? PropertyChanged;
        #endregion

        #region Handling
        /// <summary>
        /// Same rule as the element base: a null store, or a value unequal by Equals, is stored and
        /// reported as a change, and the event is raised here only when a name is passed.
        /// </summary>
        public virtual bool ChangePropertyValue<T>(ref T LocalStore, T Value, string PropertyName = "")
        {
            T NewValue = Value;

            if (LocalStore == null || !Equals(LocalStore, NewValue))
            {
                LocalStore = NewValue;

                if (PropertyName != "")
                    RaisePropertyChanged(PropertyName);

                return true;
            }

            return false;
        }

        public void RaisePropertyChanged(string PropertyName)
        {
            if (PropertyChanged != null)
            {
                PropertyChanged(this, new PropertyChangedEventArgs(PropertyName));
            }
        }

        #endregion



    }
}
