using System;
using System.Collections;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Controls.Primitives;
using Infragistics.Olap.Data;

namespace Infragistics.Controls.Charts
{
	/// <summary>
	/// A class derived from <see cref="System.Windows.Controls.Control"/> that serves as a user interface element inside an <see cref="OlapPieChartItemsPanel"/> instance.
	/// </summary>
	public class OlapPieChartItem : Control
	{
		#region Private Members

		/// <summary>
		/// These names must match the x:Name of parts in the control template. If a part is
		/// missing, GetTemplateChild returns null and that part's behavior is skipped.
		/// </summary>
		private const string PieChartName = "PieChart";
		private const string ExpandButtonName = "ExpandButton";
		private const string CollapseButtonName = "CollapseButton";

		#endregion // Private Members

		#region Dependency Properties

		/// <summary>
		/// Identifies the <see cref="Title"/> dependency property
		/// </summary>
		public static readonly DependencyProperty TitleProperty =
			DependencyProperty.Register("Title",
				typeof(string), typeof(OlapPieChartItem),
				new PropertyMetadata(null));


		/// <summary>
		/// Identifies the <see cref="FullTitle"/> dependency property
		/// </summary>
		public static readonly DependencyProperty FullTitleProperty =
			DependencyProperty.Register("FullTitle",
				typeof(string), typeof(OlapPieChartItem),
				null);

		/// <summary>
		/// Identifies the <see cref="ItemsSource"/> dependency property
		/// </summary>
		public static readonly DependencyProperty ItemsSourceProperty =
			DependencyProperty.Register("ItemsSource",
				typeof(IEnumerable), typeof(OlapPieChartItem),
				new PropertyMetadata(null));


		/// <summary>
		/// Identifies the <see cref="Brushes"/> dependency property
		/// </summary>
		public static readonly DependencyProperty BrushesProperty =
			DependencyProperty.Register("Brushes",
				typeof(BrushCollection), typeof(OlapPieChartItem),
				new PropertyMetadata(null));
		#endregion // Dependency Properties

		#region Constructor

		/// <summary>
		/// Initializes a new instance of the <see cref="OlapPieChartItem"/> class.
		/// </summary>
		public OlapPieChartItem()
		{
			// Makes WPF look up the theme style keyed to this type, so the template parts and
			// visual states come from that style.
			this.DefaultStyleKey = typeof(OlapPieChartItem);
		}
		#endregion Constructor

		#region Public Properties

		/// <summary>
		/// Gets or sets the title.
		/// </summary>
		/// <value>The title.</value>
		public string Title
		{
			get
			{
				return (string)GetValue(TitleProperty);
			}

			set
			{
				SetValue(TitleProperty, value);
			}
		}

		/// <summary>
		/// Gets or sets the full title of the item.
		/// </summary>
		/// <value>The full title of the item.</value>
		public string FullTitle
		{
			get
			{
				return (string)GetValue(FullTitleProperty);
			}

			set
			{
				SetValue(FullTitleProperty, value);
			}
		}

		/// <summary>
		/// Gets or sets the items source.
		/// </summary>
		/// <value>The items source.</value>
		public IEnumerable ItemsSource
		{
			get
			{
				return (IEnumerable)GetValue(ItemsSourceProperty);
			}

			set
			{
				SetValue(ItemsSourceProperty, value);
			}
		}

		/// <summary>
		/// Gets or sets the brushes.
		/// </summary>
		/// <value>The brushes.</value>
		public BrushCollection Brushes
		{
			get
			{
				return (BrushCollection)GetValue(BrushesProperty);
			}

			set
			{
				SetValue(BrushesProperty, value);
			}
		}

		#endregion // Public Properties

		#region Private Properties

		private ButtonBase ExpandButton { get; set; }
		private ButtonBase CollapseButton { get; set; }
		#endregion // Private Properties

		#region Internal Properties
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
		/// Gets or sets the pie chart.
		/// </summary>
		/// <value>The pie chart.</value>
		internal XamPieChart PieChart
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
			// OnApplyTemplate can run more than once. Handlers are removed from the previous
			// template's parts before the new parts are fetched, so an old part never keeps
			// calling into this item.
			if (null != PieChart)
			{
				PieChart.SliceClick -= new SliceClickEventHandler(PieChart_SliceClick);
			}
			PieChart = GetTemplateChild(PieChartName) as XamPieChart;
			if (null != PieChart)
			{
				PieChart.SliceClick += new SliceClickEventHandler(PieChart_SliceClick);
			}
			if (null != ExpandButton)
			{
				ExpandButton.Click -= new RoutedEventHandler(this.ExpandButton_Click);
			}
			ExpandButton = GetTemplateChild(ExpandButtonName) as ButtonBase;
			if (null != ExpandButton)
			{
				ExpandButton.Click += new RoutedEventHandler(this.ExpandButton_Click);
			}
			if (null != CollapseButton)
			{
				CollapseButton.Click -= new RoutedEventHandler(this.CollapseButton_Click);
			}
			CollapseButton = GetTemplateChild(CollapseButtonName) as ButtonBase;
			if (null != CollapseButton)
			{
				CollapseButton.Click += new RoutedEventHandler(this.CollapseButton_Click);
			}
			// The state is picked from the first tuple member only: children show the expand
			// button, and a parent shows the collapse button. Tuple is read only here, so it must
			// be set before the template is applied for the buttons to match it.
			if (null != Tuple)
			{
				if (Tuple.Members[0].HasChildren && null != Tuple.Members[0].ParentMember)
				{
					GoToState("ExpansionsVisible", false);
				}
				else if (Tuple.Members[0].HasChildren)
				{
					GoToState("ExpandOnlyVisible", false);
				}
				else if (null != Tuple.Members[0].ParentMember)
				{
					GoToState("CollapseOnlyVisible", false);
				}
				else
				{
					GoToState("ExpansionsHidden", false);
				}
			}
			else
			{
				GoToState("ExpansionsHidden", false);
			}
		} 
		#endregion // OnApplyTemplate

		/// <summary>
		/// Handles the Click event of the ExpandButton control.
		/// </summary>
		/// <param name="sender">The source of the event.</param>
		/// <param name="e">The <see cref="System.Windows.RoutedEventArgs"/> instance containing the event data.</param>
		private void ExpandButton_Click(object sender, RoutedEventArgs e)
		{
			// Expand switches this item's own member. OlapPieChart must be set before either
			// button is clicked, because it is dereferenced without a check.
			if (null != Tuple && OlapPieChart.DataSource != null)
			{
				OlapPieChart.DataSource.SwitchAxisMember(Tuple.Members[0]);
			}
		}

		/// <summary>
		/// Handles the Click event of the CollapseButton control.
		/// </summary>
		/// <param name="sender">The source of the event.</param>
		/// <param name="e">The <see cref="System.Windows.RoutedEventArgs"/> instance containing the event data.</param>
		private void CollapseButton_Click(object sender, RoutedEventArgs e)
		{
			if (null != Tuple && this.OlapPieChart.DataSource != null)
			{
				IResult dataSource = OlapPieChart.DataSource.Result;
				IMember currentMember = Tuple.Members[0];
				IMember parentMember = null;
				Infragistics.Olap.Data.Base.TupleResolver tupleResolver;
				// Any axis source other than Column falls back to the row axis resolver.
				if (OlapPieChart.OlapAxisSource == OlapAxisSource.Column)
				{
					tupleResolver = dataSource.ColumnAxis.TupleResolver;
				}
				else
				{
					tupleResolver = dataSource.RowAxis.TupleResolver;
				}
				// Pending positions are registered first so that parent resolution sees every
				// position on the axis.
				if (tupleResolver.HasUnregisterdPositions)
				{
					tupleResolver.CompleteRegisterPositions();
				}
				parentMember = tupleResolver.ResolveParentTupleMember(currentMember);
				// A member with no resolvable parent, such as a top-level member, leaves the data
				// source unchanged.
				if (null != parentMember)
				{
					this.OlapPieChart.DataSource.SwitchAxisMember(parentMember);
				}
			}
		}

		/// <summary>
		/// Handles the SliceClick event of the PieChart control.
		/// </summary>
		/// <param name="sender">The source of the event.</param>
		/// <param name="e">The <see cref="SliceClickEventArgs"/> instance containing the event data.</param>
		private void PieChart_SliceClick(object sender, SliceClickEventArgs e)
		{
			// Only slices whose data context is OlapPieChartItemData drill down; any other data
			// context is ignored. The clicked slice's own first member is switched.
			var item = e.DataContext as OlapPieChartItemData;
			if (null != item)
			{
				OlapPieChart.DataSource.SwitchAxisMember(item.Tuple.Members[0]);
			}
		}

		/// <summary>
		/// Navigates the control to the new 
		/// <see cref="T:System.Windows.VisualState"/>.
		/// </summary>
		/// <param name="stateName">Name of the state.</param>
		/// <param name="useTransitions">if set to <c>true</c> [use transitions].</param>
		protected virtual void GoToState(string stateName, bool useTransitions)
		{
			// Virtual so that a derived item can intercept or remap the state names chosen in
			// OnApplyTemplate.
			VisualStateManager.GoToState(this, stateName, useTransitions);
		}

		#endregion // Public Methods

		#endregion // Methods
	}
}
