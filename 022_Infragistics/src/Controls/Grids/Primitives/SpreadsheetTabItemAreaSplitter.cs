namespace Infragistics.Controls.Grids.Primitives
{
    /// <summary>
    /// An element used to adjust the relative size of the tabs and scrollbar within the <see cref="SpreadsheetTabItemArea"/>
    /// </summary>
    public class SpreadsheetTabItemAreaSplitter : System.Windows.Controls.Control
    {
        #region Constructor
        /// <summary>
        /// Initializes a new <see cref="SpreadsheetTabItemAreaSplitter"/>
        /// </summary>
        public SpreadsheetTabItemAreaSplitter()
        {
            // The cursor helper shows the tab split cursor over the splitter.
            _cursorHelper = new Infragistics.Controls.Primitives.CustomCursorHelper(this, true);
            SpreadsheetCursorManager.InitializeCursorHelper(Core.SpreadsheetCursor.TabItemSplit, _cursorHelper);
        }

        static SpreadsheetTabItemAreaSplitter()
        {
            System.Windows.FrameworkElement.DefaultStyleKeyProperty.OverrideMetadata(typeof(SpreadsheetTabItemAreaSplitter), new System.Windows.FrameworkPropertyMetadata(typeof(SpreadsheetTabItemAreaSplitter)));
            System.Windows.FrameworkElement.FocusVisualStyleProperty.OverrideMetadata(typeof(SpreadsheetTabItemAreaSplitter), new System.Windows.FrameworkPropertyMetadata(Core.SpreadsheetUtilities.CreateEmptyStyle()));            
        }
        #endregion //Constructor

        #region Base class overrides

        #region OnMouseDown

        /// <summary>
        /// Invoked when an unhandled <see cref="M:System.Windows.UIElement.MouseDown"/> attached event reaches an element in its route that is derived from this class. Implement this method to add class handling for this event.
        /// </summary>
        /// <param name="e">Event data for the event.</param>
        protected override void OnMouseDown(System.Windows.Input.MouseButtonEventArgs e)
        {
            XamSpreadsheet spreadsheet = PresentationUtilities.GetVisualAncestor<XamSpreadsheet>(this, null, null);

            // can't drag the splitter while in edit mode
            if (null != spreadsheet && !spreadsheet.Implementation.IsInEditModeResolved)
            {
                // only do it on the left mouse button
                if (e.ChangedButton == System.Windows.Input.MouseButton.Left)
                {
                    SpreadsheetLayoutPanel layoutPanel = PresentationUtilities.GetVisualAncestor<SpreadsheetLayoutPanel>(this, null, null);

                    //Focus different element to raise LostFocus on possible opened TextBox.

                    if (null != layoutPanel)
                    {
                        // Moving focus to the spreadsheet first makes any open TextBox lose focus
                        // and finish its edit before the drag starts.
                        System.Windows.DependencyObject elementWithFocus = PresentationUtilities.GetElementWithKeyboardFocus();
                        if (null != elementWithFocus
                            && elementWithFocus != spreadsheet
                            && !PresentationUtilities.IsAncestorOf(this, elementWithFocus))
                        {
                            XamSpreadsheet.FocusSpreadsheet(spreadsheet);
                        }

                        // The drag takes the point in both the splitter's and the layout panel's
                        // coordinates; the event is handled only when the drag starts.
                        if (layoutPanel.LayoutManager.StartTabAreaSplitterDrag(e.GetPosition(this), e.GetPosition(layoutPanel)))
                        {
                            e.Handled = true;
                        }
                    }
                }
            }

            base.OnMouseDown(e);
        }
        #endregion //OnMouseDown	

        #endregion //Base class overrides

        #region Fields

        private Infragistics.Controls.Primitives.CustomCursorHelper _cursorHelper;

        #endregion Fields
    }
}
