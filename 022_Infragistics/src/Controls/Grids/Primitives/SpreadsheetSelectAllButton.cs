using Infragistics.Controls.Grids.Primitives;

namespace Infragistics.Controls.Grids.Primitives
{
    /// <summary>
    /// A control used to represent the element that is toggles between select-all or not in the corner of a worksheet.
    /// </summary>
    public class SpreadsheetSelectAllButton : System.Windows.Controls.Control
    {
        #region Constructor
        /// <summary>
        /// Initializes a new <see cref="SpreadsheetSelectAllButton"/>
        /// </summary>
        public SpreadsheetSelectAllButton()
        {
            _cursorHelper = new Infragistics.Controls.Primitives.CustomCursorHelper(this, true);
            // The select mode cursor is shown over the corner button.
            SpreadsheetCursorManager.InitializeCursorHelper(Core.SpreadsheetCursor.SelectMode, _cursorHelper); 
        }

        static SpreadsheetSelectAllButton()
        {
            System.Windows.FrameworkElement.DefaultStyleKeyProperty.OverrideMetadata(typeof(SpreadsheetSelectAllButton), new System.Windows.FrameworkPropertyMetadata(typeof(SpreadsheetSelectAllButton)));
            System.Windows.FrameworkElement.FocusVisualStyleProperty.OverrideMetadata(typeof(SpreadsheetSelectAllButton), new System.Windows.FrameworkPropertyMetadata(Core.SpreadsheetUtilities.CreateEmptyStyle()));            
        }
        #endregion //Constructor

        #region Base class overrides

        #region OnMouseDown
        /// <summary>
        /// Invoked when an unhandled <see cref="M:System.Windows.UIElement.MouseDown"/> attached event reaches an element in its route that is derived from this class. Implement this method to add class handling for this event.
        /// </summary>
        /// <param name="e">The <see cref="T:System.Windows.Input.MouseButtonEventArgs"/> that contains the event data. The event data reports that the mouse button was pressed.</param>
        protected override void OnMouseDown(System.Windows.Input.MouseButtonEventArgs e)
        {
            XamSpreadsheet spreadsheet = PresentationUtilities.GetVisualAncestor<XamSpreadsheet>(this, null, null);

            if (null != spreadsheet 
                && spreadsheet.Implementation.OnMouseDownSelectAllButton(new Infragistics.Controls.Core.MouseProxy(this, e), this))
            {
                e.Handled = true;
            }

            base.OnMouseDown(e);
        }
        #endregion //OnMouseDown	
        #endregion //Base class overrides	

        #region Properties

        #region AreAllRowsAndColumnsSelected

        private static readonly System.Windows.DependencyPropertyKey AreAllRowsAndColumnsSelectedPropertyKey =
            Infragistics.DependencyPropertyUtilities.RegisterReadOnly("AreAllRowsAndColumnsSelected", typeof(bool), typeof(SpreadsheetSelectAllButton), Infragistics.KnownBoxes.FalseBox,
            null);

        /// <summary>
        /// Identifies the <see cref="AreAllRowsAndColumnsSelected"/> dependency property.
        /// </summary>
        public static readonly System.Windows.DependencyProperty AreAllRowsAndColumnsSelectedProperty = AreAllRowsAndColumnsSelectedPropertyKey.DependencyProperty;

        /// <summary>
        /// Gets a value indicating if the all the cells are selected. This property is read-only.
        /// </summary>
        /// <seealso cref="AreAllRowsAndColumnsSelectedProperty"/>
        [System.ComponentModel.Browsable(false)]
        public bool AreAllRowsAndColumnsSelected
        {
            get
            {
                return (bool)this.GetValue(SpreadsheetSelectAllButton.AreAllRowsAndColumnsSelectedProperty);
            }
            // Internal setter: the spreadsheet updates this flag so the template can show the
            // all-selected look.
            internal set
            {
                this.SetValue(SpreadsheetSelectAllButton.AreAllRowsAndColumnsSelectedPropertyKey, value);
            }
        }
        #endregion //AreAllRowsAndColumnsSelected

        #endregion Properties

        #region Fields

        private Infragistics.Controls.Primitives.CustomCursorHelper _cursorHelper;
        #endregion Fields
    }
}
