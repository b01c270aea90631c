using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Windows;
using System.Windows.Media;
using Infragistics.Olap.Data;

namespace Infragistics.Controls.Charts
{
	/// <summary>
	/// A class that serves as the data context for the <see cref="OlapPieChartLegend"/> instances.
	/// </summary>
	public class OlapPieChartLegendItemData : INotifyPropertyChanged
	{
		#region Member Variables
		private bool _isExpanded;
		private bool _isLoaded;
		private OlapPieChartLegend _legend;
		private List<OlapPieChartLegendItemData> _items;
		#endregion // Member Variables

		#region Constructor
		/// <summary>
		/// Initializes an instance of this class
		/// </summary>
		public OlapPieChartLegendItemData()
		{
			this.Items = new List<OlapPieChartLegendItemData>();
			// Tuple is still null here, so the setter does nothing. The false value comes from the
			// field default.
			this.IsExpanded = false;
			this.IsEnabled = false;
			this.Fill = new SolidColorBrush(Colors.Black);
		} 
		#endregion // Constructor

		#region Public Properties

		/// <summary>
		/// Gets or sets a value indicating whether this instance is expanded.
		/// </summary>
		/// <value><c>true</c> if this instance is expanded; otherwise, <c>false</c>.</value>
		public bool IsExpanded
		{
			get
			{
				return _isExpanded;
			}
			set
			{
				// A change is stored only when a tuple exists. Without one, the new value is
				// dropped and the getter keeps returning the old value. Each stored change toggles
				// the member through Legend, so Legend must be set first. No PropertyChanged is
				// raised for IsExpanded.
				if (_isExpanded != value && null != Tuple)
				{
					_isExpanded = value;
					Legend.SwitchAxisMember(Tuple.Members[0]);
				}
			}
		}

		/// <summary>
		/// Gets or sets a value indicating whether this instance is enabled.
		/// </summary>
		/// <value><c>true</c> if this instance is enabled; otherwise, <c>false</c>.</value>
		public bool IsEnabled
		{
			get;
			set;
		}

		/// <summary>
		/// Gets or sets a value indicating whether this instance is loaded.
		/// </summary>
		/// <value><c>true</c> if this instance is loaded; otherwise, <c>false</c>.</value>
		public bool IsLoaded
		{
			get
			{
				return _isLoaded;
			}
			set
			{
				_isLoaded = value;
			}
		}

		/// <summary>
		/// Gets a value indicating whether this instance has children.
		/// </summary>
		/// <value><c>true</c> if this instance has children; otherwise, <c>false</c>.</value>
		public bool HasChildren
		{
			get
			{
				// Until the children are loaded, the item reports children so that the tree shows
				// an expander. After loading, the result follows the actual Items count.
				if (!this.IsLoaded)
				{
					return true;
				}
				return null != Items && Items.Count > 0;
			}
		}

		/// <summary>
		/// Gets or sets the tuple.
		/// </summary>
		/// <value>The tuple.</value>
		internal ITuple Tuple
		{
			get;
			set;
		}

		/// <summary>
		/// Gets or sets the legend.
		/// </summary>
		/// <value>The legend.</value>
		internal OlapPieChartLegend Legend
		{
			get
			{
				return _legend;
			}
			set
			{
				_legend = value;
				// Only Legend and Items raise PropertyChanged. Later changes to Name, Fill,
				// IsEnabled or IsLoaded are not seen by existing bindings.
				if (PropertyChanged != null)
				{
					PropertyChanged(this, new PropertyChangedEventArgs("Legend"));
				}
			}
		}

		/// <summary>
		/// Gets or sets the name.
		/// </summary>
		/// <value>The name.</value>
		public string Name
		{
			get;
			set;
		}

		/// <summary>
		/// Gets or sets the fill.
		/// </summary>
		/// <value>The fill.</value>
		public Brush Fill
		{
			get;
			set;
		}

		/// <summary>
		/// Gets or sets the items.
		/// </summary>
		/// <value>The items.</value>
		public List<OlapPieChartLegendItemData> Items
		{
			get
			{
				return _items;
			}
			set
			{
				// Replacing the list raises Items, but changing the existing list in place raises
				// nothing.
				_items = value;
				if (PropertyChanged != null)
				{
					PropertyChanged(this, new PropertyChangedEventArgs("Items"));
				}
			}
		}
		#endregion // Public Properties

		#region Public Events

		/// <summary>
		/// Occurs when PropertyChanged.
		/// </summary>
		public event PropertyChangedEventHandler PropertyChanged;
		#endregion // Public Events
	}
}
