using System.Collections.Generic;
using System.Windows.Controls;
using System.Windows;

namespace Infragistics.Controls.Charts
{
    /// <summary>
    /// Represents an <see cref="OlapLabel"/> that is generated for a <see cref="Olap.Data.ITuple"/> of an <see cref="OlapAxis"/>
    /// </summary>
    public class OlapLabelInfo
    {
        #region Constructor

        /// <summary>
        /// Creates a new <see cref="OlapLabelInfo"/> instance
        /// </summary>
        public OlapLabelInfo()
            : base()
        {
            // Starts with an empty list, so Lables is never null for a freshly created instance.
            this.Lables = new List<OlapLabel>();
        }
        #endregion Constructor

        #region Properties

        /// <summary>
        /// Gets or sets the <see cref="OlapLabel"/> objects for this <see cref="OlapLabelInfo"/>
        /// </summary>
        public List<OlapLabel> Lables { get; set; }

        /// <summary>
        /// Gets or sets the index of the <see cref="Olap.Data.ITuple"/> that originally represented this <see cref="OlapLabelInfo"/>
        /// </summary>
        public int OriginalTupleIndex { get; set; }

        #endregion Properties
 
    }
}
