using System.Collections.Generic;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Documents;
using System.Windows.Ink;
using System.Windows.Media.Animation;
using Infragistics.Controls.Menus;
using Infragistics.Olap.Data;

namespace Infragistics.Controls.Charts
{
	/// <summary>
	/// A user interface element for automatically generating a legend for the an <see cref="OlapPieChartItemsPanel"/>.
	/// </summary>
	public class OlapPieChartLegend : Control
	{
		#region Private Members

		/// <summary>
		/// Must match the x:Name of the XamDataTree in the control template.
		/// </summary>
		private const string LegendTreeName = "LegendTree";
		private List<OlapPieChartLegendItemData> _items;

		#endregion // Private Members

		#region Constructor

		/// <summary>
		/// Initializes a new instance of the <see cref="OlapPieChartLegend"/> class.
		/// </summary>
		public OlapPieChartLegend()
		{
			this.DefaultStyleKey = typeof(OlapPieChartLegend);
		}
		#endregion Constructor

		#region Internal Properties

		/// <summary>
		/// Gets or sets the legend tree.
		/// </summary>
		/// <value>The legend tree.</value>
		private XamDataTree LegendTree
		{
			get;
			set;
		}

		/// <summary>
		/// Gets or sets the olap pie chart.
		/// </summary>
		/// <value>The olap pie chart.</value>
		internal XamOlapPieChart OlapPieChart
		{
			get;
			set;
		}

		/// <summary>
		/// Gets or sets the items.
		/// </summary>
		/// <value>The items.</value>
		internal List<OlapPieChartLegendItemData> Items
		{
			get
			{
				return _items;
			}
			// The tree is rebound only when the whole list is replaced. Adding to or removing from
			// the existing List raises no change, so the tree does not update.
			set
			{
				_items = value;
				this.Init();
			}
		}

		/// <summary>
		/// The initializing flag prevents certain events from being handled during initialization.
		/// </summary>
		/// <value><c>true</c> if initializing; otherwise, <c>false</c>.</value>
		internal bool Initializing
		{
			get;
			set;
		}
		#endregion // Internal Properties

		#region Methods

		#region Public Methods

		#region OnApplyTemplate

		/// <summary>
		/// When overridden in a derived class, is invoked whenever application code or internal processes (such as a rebuilding layout pass) call <see cref="M:System.Windows.Controls.Control.ApplyTemplate"/>. In simplest terms, this means the method is called just before a UI element displays in an application. For more information, see Remarks.
		/// </summary>
		public override void OnApplyTemplate()
		{
			base.OnApplyTemplate();
			this.LegendTree = GetTemplateChild(LegendTreeName) as XamDataTree;
			// Init runs both here and in the Items setter, so Items reach the tree whether they
			// are set before or after the template is applied.
			this.Init();
		} 
		#endregion // OnApplyTemplate

		#endregion // Public Methods

		#region Private Methods

		/// <summary>
		/// Initializes this instance.
		/// </summary>
		private void Init()
		{
			if (null == this.LegendTree)
			{
				return;
			}
			this.LegendTree.ItemsSource = this.Items;
		}
		#endregion // Private Methods

		#region Internal Methods
		/// <summary>
		/// Switches the axis member.
		/// </summary>
		/// <param name="member">The member.</param>
		internal void SwitchAxisMember(IMember member)
		{
			// While Initializing is true, IsExpanded changes made while the legend items are built
			// do not switch the data source. A legend not yet attached to a chart ignores the
			// request.
			if (this.Initializing || this.OlapPieChart == null)
			{
				return;
			}
			this.OlapPieChart.DataSource.SwitchAxisMember(member);
		}
		#endregion // Internal Methods

		#endregion // Methods
	}
}
