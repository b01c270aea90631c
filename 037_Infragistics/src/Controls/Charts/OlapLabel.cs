using System.Linq;
using System.Windows;

namespace Infragistics.Controls.Charts
{
    /// <summary>
    /// Represents a visual element that visualizes a hierarchy from an <see cref="OlapAxis"/>
    /// </summary>
    public class OlapLabel : DependencyObjectNotifier
    {
        #region Members
        /// <summary>
        /// One-shot flag set by SetIsExpandedSilent. The IsExpanded change callback clears it on
        /// the next change, so it suppresses exactly one notification.
        /// </summary>
        private bool _ignorePropertyChange;
        private bool _isToggleVisible;
        private Olap.Data.IMember _member;        
        #endregion Members

        #region Constructor
        /// <summary>
        /// Creates a new <see cref="OlapLabel"/> instance
        /// </summary>
        public OlapLabel()
        {

        }
        #endregion Constructor

        #region Properties
 
        /// <summary>
        /// Gets the parent <see cref="OlapLabel"/>
        /// </summary>
        public OlapLabel ParentLabel { get; set; }

        /// <summary>
        /// Gets the <see cref="Olap.Data.IMember"/> for this <see cref="OlapLabel"/>
        /// </summary>
        public Olap.Data.IMember Member
        {
            get { return _member; }
            set
            {
                // Raises Member only on an actual reference change, so setting the same member
                // again notifies nothing.
                if (_member != value)
                {
                    _member = value;
                    OnPropertyChanged("Member");
                }
            }
        }

        /// <summary>
        /// Gets or sets the whether the <see cref="OlapLabel"/> is expanded
        /// </summary>
        public bool IsExpanded
        {
            get { return (bool)GetValue(IsExpandedProperty); }
            set { SetValue(IsExpandedProperty, value); }
        }

        /// <summary>
        /// A change made by user code asks the axis data source to switch this member. A silent
        /// change only resets the flag. When Axis is null, no request is sent.
        /// </summary>
        private static void IsExpandedChanged(DependencyObject obj, DependencyPropertyChangedEventArgs e)
        {
            OlapLabel label = obj as OlapLabel;
            if (label._ignorePropertyChange)
            {
                label._ignorePropertyChange = false;
                return;
            }
            if (label.Axis != null)
            {
                label.Axis.DataSource.SwitchAxisMember(label.Member);
            }
        }

        /// <summary>
        /// The equality check is required because WPF does not raise the change callback when the
        /// value is unchanged. Without it the flag would stay set and swallow the next real expand
        /// or collapse.
        /// </summary>
        internal void SetIsExpandedSilent(bool value)
        {
            if (IsExpanded != value)
            {
                _ignorePropertyChange = true;

                IsExpanded = value;
            }
        }

        /// <summary>
        /// Gets or sets whether the <see cref="OlapLabel"/> its toggle button is visible
        /// </summary>
        public bool IsToggleVisible
        {
            get { return _isToggleVisible; }
            set
            {
                if (_isToggleVisible != value)
                {
                    _isToggleVisible = value;
                    OnPropertyChanged("IsToggleVisible");
                }
            }
        }

        #endregion Properties

        #region Internal Properties
        internal OlapAxis Axis { get; set; }

        /// <summary>
        /// Gets or set the index of the column the <see cref="OlapLabel"/> is added to.
        /// </summary>
        internal int ColumnIndex { get; set; }

        /// <summary>
        /// Gets or set the index of the row the <see cref="OlapLabel"/> is added to.
        /// </summary>
        internal int RowIndex { get; set; }

        /// <summary>
        /// Gets/sets the number of columns spanned by the label
        /// </summary>
        internal int ColumnSpan { get; set; }

        /// <summary>
        /// Gets/sets the number of rows spanned by the label
        /// </summary>
        internal int RowSpan { get; set; }
        #endregion Internal Properties

        #region Public Methods

        /// <summary>
        /// Returns a string representation of the <see cref="OlapLabel"/> object
        /// </summary>
        /// <returns></returns>
        public override string ToString()
        {
            // A label without a member falls back to the type name instead of a caption.
            if (Member == null)
            {
                return base.ToString();
            }
            return Member.Caption;
        }
        #endregion Public Methods

        #region Dependency Properties

        /// <summary>
        /// Identifies the <see cref="IsExpanded"/> dependency property.
        /// </summary>
        public static readonly DependencyProperty IsExpandedProperty = DependencyProperty.Register("IsExpanded", typeof(bool), typeof(OlapLabel),
            new PropertyMetadata(new PropertyChangedCallback(IsExpandedChanged)));
 

        #endregion Dependency Properties
  
    }
}
