using System.Windows;
using System.Windows.Controls;

namespace Infragistics.Controls.Grids
{
    /// <summary>
    /// Base class for pivot row.
    /// </summary>
    public abstract class PivotRowBase : RecyclingContainer<PivotCellsPanel>
    {
        /// <summary>
        /// The automatic height, used while the user has not set one.
        /// </summary>
        private double _heightInternal;
        /// <summary>
        /// A value of -1 means no height has been set by the user.
        /// </summary>
        private double _height = -1;

        #region Public Properties

        /// <summary>
        /// Determines whether this header can be selected.
        /// </summary>
        public virtual bool AllowSelection
        {
            get { return false; }
        }

        #endregion

        #region Constructor

        /// <summary>
        /// A new row starts with its automatic height.
        /// </summary>
        protected internal PivotRowBase(PivotGridLayout gridLayout)
        {
            GridLayout = gridLayout;
            IsHeightSetFromUser = false;
        }

        #endregion

        /// <summary>
        /// Gets <see cref="PivotGridLayout"/> object.
        /// </summary>
        public PivotGridLayout GridLayout { get; private set; }

        /// <summary>
        /// Gets the control.
        /// </summary>
        /// <value>The control.</value>
        public PivotCellsPanel Control { get; protected set; }

        /// <summary>
        /// Returns or sets the height of the selected measure area row.
        /// </summary>
        public double Height
        {
            get
            {
                return HeightInternal;
            }
            set
            {
                // Negative heights are ignored. A value of zero is accepted.
                if (value < 0)
                    return;

                if (_height != value)
                {
                    // After the first user assignment, the automatic height no longer affects what
                    // Height returns.
                    IsHeightSetFromUser = true;
                    _height = value;
                    OnPropertyChanged("Height");
                    // The scroll panel is invalidated so the new height changes both the layout
                    // and the scroll range.
                    GridLayout.Grid.InvalidateScrollPanel();
                }
            }
        }

        /// <summary>
        /// Gets or sets a value indicating whether mouse is over this row.
        /// </summary>
        public bool IsMouseOver { get; protected internal set; }

        /// <summary>
        /// Gets or sets a value indicating whether this row is active.
        /// </summary>
        public bool IsActive { get; protected internal set; }

        #region InternalProperties

        internal virtual bool IsHeightSetFromUser { get; set; }

        /// <summary>
        /// Gets the internal height.
        /// </summary>
        /// <value>The height internal.</value>
        public virtual double HeightInternal
        {
            get
            {
                // A height set by the user always overrides the automatic height.
                if (IsHeightSetFromUser)
                    return _height;
                else
                    return _heightInternal;
            }
            set
            {
                // Setting the automatic height still raises a Height change, even while a user
                // height hides the new value.
                if (_heightInternal != value)
                {
                    _heightInternal = value;
                    OnPropertyChanged("Height");
                }
            }
        }

        internal int Index { get; set; }

        internal int VisibleIndex { get; set; }

        #endregion

        /// <summary>
        /// Gets the visible cells.
        /// </summary>
        /// <value>The visible cells.</value>
        protected internal virtual PivotCellCollection VisibleCells
        {
            get { return null; }
        }

        /// <summary>
        /// Gets the type of the resolve row hover.
        /// </summary>
        /// <value>The type of the resolve row hover.</value>
        protected internal virtual PivotRowHoverType ResolveRowHover
        {
            get { return PivotRowHoverType.None; }
        }

        protected override PivotCellsPanel CreateInstanceOfRecyclingElement()
        {
            return new PivotCellsPanel();
        }

        /// <summary>
        /// The panel is tied to this row whenever the recycling manager hands it out, including a
        /// reused panel.
        /// </summary>
        protected override void OnElementAttached(PivotCellsPanel element)
        {
            Control = element;
            Control.OnAttached(this);
        }

        /// <summary>
        /// The row's reference is dropped before the panel is told it was released, so the row
        /// never points at a recycled panel.
        /// </summary>
        protected override void OnElementReleased(PivotCellsPanel element)
        {
            if (element != null)
            {
                Control = null;
                element.OnReleased();
            }
        }


        /// <summary>
        /// Renders the specified available size.
        /// </summary>
        /// <param name="availableSize">Size of the available.</param>
        /// <param name="owner"></param>
        /// <returns></returns>
        internal virtual Size Render(Size availableSize, Panel owner)
        {
            // If the manager attaches nothing, the full available size is reported as the desired
            // size.
            if (Control == null)
            {
                RecyclingManager.Manager.AttachElement(this, owner);
            }

            if (Control != null)
            {
                (Control).InvalidateMeasure();
                Control.Measure(availableSize);
                return Control.DesiredSize;
            }
            return availableSize;
        }

        /// <summary>
        /// Releases the specified owner.
        /// </summary>
        /// <param name="owner">The owner.</param>
        /// <returns></returns>
        internal bool Release(Panel owner)
        {
            // Returns false when the manager did not take the element back.
            return RecyclingManager.Manager.ReleaseElement(this, owner);
        }
    }
}
