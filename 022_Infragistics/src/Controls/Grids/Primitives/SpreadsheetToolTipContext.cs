using System;
using Infragistics.Controls.Grids.Core;
using System.ComponentModel;

namespace Infragistics.Controls.Grids.Primitives
{
    /// <summary>
    /// Provides the tooltip and other information necessary to display a tooltip for an element in Excel file data displayed in the XamSpreadsheet
    /// </summary>
    public class SpreadsheetToolTipContext : System.Runtime.CompilerServices.IWidgetExternalObject
    {
        #region Constructor
        /// <summary>
        /// Initializes a new instance of the <see cref="SpreadsheetToolTipContext"/> class.
        /// </summary>
        public SpreadsheetToolTipContext() : this(new Core.SpreadsheetToolTipContext()) { }

        /// <summary>
        /// The wrapper and the core object point at each other so either can be reached from the
        /// other.
        /// </summary>
        internal SpreadsheetToolTipContext(Core.SpreadsheetToolTipContext impl)
        {
            _implementation = impl;
            _implementation.ExternalObject = this;

            INotifyPropertyChanged notifier = _implementation as INotifyPropertyChanged;
            if (notifier != null)
                notifier.PropertyChanged += new PropertyChangedEventHandler(OnImplementation_PropertyChangedImpl);
        }

        #region Implementation

        internal Core.SpreadsheetToolTipContext Implementation
        {
            get { return _implementation; }
        }
        #endregion //Implementation

        #endregion //Constructor

        #region Base class overrides

        object System.Runtime.CompilerServices.IWidgetExternalObject.InternalObject { get { return this.Implementation; } }
        #endregion //Base class overrides	
        
        #region Public Properties

        #region Title

        /// <summary>
        /// Gets the title for the tooltip object.
        /// </summary>
        public string Title
        {
            get { return this.Implementation.Title; }
        }
        #endregion //Title

        #region ToolTip

        /// <summary>
        /// Returns the string that should be displayed for use in the tooltip
        /// </summary>
        public object ToolTip
        {
            get { return this.Implementation.ToolTip; }
        }
        #endregion //ToolTip

        #region ToolTipType

        /// <summary>
        /// Returns the type of tooltip object that should be displayed.
        /// </summary>
        public SpreadsheetToolTipType ToolTipType
        {
            // A direct cast between the core and public enum types, so their members must stay in
            // step.
            get { return (SpreadsheetToolTipType)this.Implementation.ToolTipType; }
        }
        #endregion //ToolTipType

        #endregion //Public Properties

        #region Methods

        #region Private

        #region OnImplementation_PropertyChangedImpl
        private void OnImplementation_PropertyChangedImpl(object sender, PropertyChangedEventArgs e)
        {
            // A change raised by an assignment made through SetInnerProperty is not forwarded,
            // which stops the setter's own change from coming back as a notification.
            if (e.PropertyName == _innerPropertyBeingSet)
            {
                // this is handled via the method called below
                return;
            }

            OnImplementation_PropertyChanged(e.PropertyName);
        }
        #endregion //OnImplementation_PropertyChangedImpl        
        #endregion //Private

        #region Internal

        internal virtual void OnImplementation_PropertyChanged(string propertyName) { }

        internal static void SetInnerProperty<T>(T d, object newValue, Action<T, object> setter, string propertyName) where T : SpreadsheetToolTipContext
        {
            // The previous name is saved and restored in finally, so nested calls and a throwing
            // setter both leave the guard as it was.
            var origValue = d._innerPropertyBeingSet;
            d._innerPropertyBeingSet = propertyName;
            try {

            setter(d, newValue);

            } finally { d._innerPropertyBeingSet = origValue; }
        }
        #endregion //Internal 

        #endregion //Methods

        #region Member Variables
        internal readonly Core.SpreadsheetToolTipContext _implementation;

        protected string _innerPropertyBeingSet;
        #endregion //Member Variables
    }
}
