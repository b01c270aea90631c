using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Diagnostics;
using System.Runtime.CompilerServices;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Data;
using System.Windows.Input;
using System.Windows.Markup;
using Infragistics.Collections;

namespace Infragistics.Controls.Menus
{
	/// <summary>
	/// A specialized <see cref="RadialMenuItemBase"/> that is capable of containing child items, allowing for nested submenus.
	/// </summary>
	[TemplatePart(Name = RadialMenuItem.PartContent, Type = typeof(ContentPresenter))]
	[ContentProperty("Items")]
	[DebuggerDisplay("{GetType().Name,nq}: Header={Header,nq}")]	
	public class RadialMenuItem : RadialMenuItemBase, ICommandSource, ILogicalTreeNode, IItemContainerPanelChanged
	{
		#region Constructor
		static RadialMenuItem()
		{
			// This lets the default style keyed on RadialMenuItem apply to this class.
			FrameworkElement.DefaultStyleKeyProperty.OverrideMetadata(typeof(RadialMenuItem), new FrameworkPropertyMetadata(typeof(RadialMenuItem)));
		}

		/// <summary>
		/// This holds the logical children added through ILogicalTreeNode, and it is what
		/// LogicalChildren enumerates.
		/// </summary>
		private List<object> _extraLogicalChildren = new List<object>();

		/// <summary>
		/// Initializes a new <see cref="RadialMenuItem"/>.
		/// </summary>
		public RadialMenuItem()
		{
			// Property changes on the items collection are watched so that a change in Count
			// reaches OuterRingButtonType.
			_items = new ObservableItemCollection(this);
			((INotifyPropertyChanged)_items).PropertyChanged += OnItemsPropertyChanged;
			// The menu and template are passed as delegates, so they are read each time a
			// container is made rather than fixed at construction.
			_itemGenerator = new PanelItemContainerGenerator<RadialMenuItemBase>(new RadialMenuItemGenerator(() => this.Menu, () => this.ItemContainerTemplate, CreateItemContainer, OnContainerAdded, OnContainerRemoved));
			// An item that displays a custom drop-down gets no source items, so no containers are
			// generated from Items.
			if (!this.DisplaysCustomDropDown)
			{
				this._itemGenerator.SourceItems = this._items;
			}
		}
		#endregion //Constructor

		#region DependencyProperties

		#region AutoUpdateRecentItem

		/// <summary>
		/// Identifies the <see cref="AutoUpdateRecentItem"/> dependency property 
		/// </summary>
		public static readonly DependencyProperty AutoUpdateRecentItemProperty = DependencyProperty.Register("AutoUpdateRecentItem",
			typeof(bool), typeof(RadialMenuItem), new PropertyMetadata((bool)true, (d, e) => { (d as RadialMenuItem).OnPropertyChangedImpl("AutoUpdateRecentItem", e.OldValue, e.NewValue); }));

		#region AutoUpdateRecentItem

		#region Member Variables

		internal const string AutoUpdateRecentItemPropertyName = "AutoUpdateRecentItem";

		#endregion //Member Variables

		#region AutoUpdateRecentItem

		/// <summary>
		/// Gets/sets whether the <see cref="RadialMenuItemBase.ParentItem"/> <see cref="RecentItem"/> automatically updates when a child is clicked.
		/// </summary>
		public bool AutoUpdateRecentItem
		{
			get { return (bool)base.GetValue(AutoUpdateRecentItemProperty); }
			set { base.SetValue(AutoUpdateRecentItemProperty, value); }
		}
		#endregion //AutoUpdateRecentItem

		#endregion //AutoUpdateRecentItem

		#endregion //Member Variables


		#region ChildItemPlacement

		/// <summary>
		/// Identifies the <see cref="ChildItemPlacement"/> dependency property 
		/// </summary>
		public static readonly DependencyProperty ChildItemPlacementProperty = DependencyProperty.Register("ChildItemPlacement",
			typeof(RadialMenuChildItemPlacement), typeof(RadialMenuItem), new PropertyMetadata((RadialMenuChildItemPlacement)RadialMenuChildItemPlacement.AsChildren, (d, e) => { (d as RadialMenuItem).OnPropertyChangedImpl("ChildItemPlacement", e.OldValue, e.NewValue); }));

		#region ChildItemPlacement

		#region Member Variables

		internal const string ChildItemPlacementPropertyName = "ChildItemPlacement";

		#endregion //Member Variables

		#region ChildItemPlacement

		/// <summary>
		/// Gets/sets where the child <see cref="RadialMenuItem"/> collection will appear when active for this item.
		/// </summary>
		[WidgetDefaultStringAttribute("asChildren")]
		public RadialMenuChildItemPlacement ChildItemPlacement
		{
			get { return (RadialMenuChildItemPlacement)base.GetValue(ChildItemPlacementProperty); }
			set { base.SetValue(ChildItemPlacementProperty, value); }
		}
		#endregion //ChildItemPlacement

		#endregion //ChildItemPlacement

		#endregion //Member Variables


		#region CheckBehavior

		/// <summary>
		/// Identifies the <see cref="CheckBehavior"/> dependency property 
		/// </summary>
		public static readonly DependencyProperty CheckBehaviorProperty = DependencyProperty.Register("CheckBehavior",
			typeof(RadialMenuCheckBehavior), typeof(RadialMenuItem), new PropertyMetadata((RadialMenuCheckBehavior)RadialMenuCheckBehavior.None, (d, e) => { (d as RadialMenuItem).OnPropertyChangedImpl("CheckBehavior", e.OldValue, e.NewValue); }));

		#region CheckBehavior

		#region Member Variables

		internal const string CheckBehaviorPropertyName = "CheckBehavior";

		#endregion //Member Variables

		#region CheckBehavior

		/// <summary>
		/// Gets/sets whether this item should act like a toggle button or a checkbox.
		/// </summary>
		[WidgetDefaultStringAttribute("none")]
		public RadialMenuCheckBehavior CheckBehavior
		{
			get { return (RadialMenuCheckBehavior)base.GetValue(CheckBehaviorProperty); }
			set { base.SetValue(CheckBehaviorProperty, value); }
		}
		#endregion //CheckBehavior

		#endregion //CheckBehavior

		#endregion //Member Variables


		#region IsChecked

		/// <summary>
		/// Identifies the <see cref="IsChecked"/> dependency property 
		/// </summary>
		public static readonly DependencyProperty IsCheckedProperty = DependencyProperty.Register("IsChecked",
			typeof(bool), typeof(RadialMenuItem), new PropertyMetadata((bool)false, (d, e) => { (d as RadialMenuItem).OnPropertyChangedImpl("IsChecked", e.OldValue, e.NewValue); }));

		#region IsChecked

		#region Member Variables

		internal const string IsCheckedPropertyName = "IsChecked";

		#endregion //Member Variables

		#region IsChecked

		/// <summary>
		/// Gets/sets whether the item is in a checked state. Only valid if the <see cref="CheckBehavior"/> is not <b>None</b>.
		/// </summary>
		[WidgetDefaultBooleanAttribute(false)]
		public bool IsChecked
		{
			get { return (bool)base.GetValue(IsCheckedProperty); }
			set { base.SetValue(IsCheckedProperty, value); }
		}
		#endregion //IsChecked

		#endregion //IsChecked

		#endregion //Member Variables


		#region GroupName

		/// <summary>
		/// Identifies the <see cref="GroupName"/> dependency property 
		/// </summary>
		public static readonly DependencyProperty GroupNameProperty = DependencyProperty.Register("GroupName",
			typeof(string), typeof(RadialMenuItem), new PropertyMetadata((string)null, (d, e) => { (d as RadialMenuItem).OnPropertyChangedImpl("GroupName", e.OldValue, e.NewValue); }));

		#region GroupName

		#region Member Variables

		internal const string GroupNamePropertyName = "GroupName";

		#endregion //Member Variables

		#region GroupName

		/// <summary>
		/// Gets/sets the name of the group for the menu item.
		/// </summary>
		public string GroupName
		{
			get { return (string)base.GetValue(GroupNameProperty); }
			set { base.SetValue(GroupNameProperty, value); }
		}
		#endregion //GroupName

		#endregion //GroupName

		#endregion //Member Variables


		#region Header

		/// <summary>
		/// Identifies the <see cref="Header"/> dependency property 
		/// </summary>
		public static readonly DependencyProperty HeaderProperty = DependencyProperty.Register("Header",
			typeof(object), typeof(RadialMenuItem), new PropertyMetadata((object)null, (d, e) => { (d as RadialMenuItem).OnPropertyChangedImpl("Header", e.OldValue, e.NewValue); }));

		#region Header

		#region Member Variables

		internal const string HeaderPropertyName = "Header";

		#endregion //Member Variables

		#region Header

		/// <summary>
		/// Gets/sets the content of the menu item.
		/// </summary>
		public object Header
		{
			get { return base.GetValue(HeaderProperty); }
			set { base.SetValue(HeaderProperty, value); }
		}
		#endregion //Header

		#endregion //Header

		#endregion //Member Variables


		#region IconOverlay

		/// <summary>
		/// Identifies the <see cref="IconOverlay"/> dependency property 
		/// </summary>
		public static readonly DependencyProperty IconOverlayProperty = DependencyProperty.Register("IconOverlay",
			typeof(DataTemplate), typeof(RadialMenuItem), new PropertyMetadata((DataTemplate)null, (d, e) => { (d as RadialMenuItem).OnPropertyChangedImpl("IconOverlay", e.OldValue, e.NewValue); }));

		#region IconOverlay

		#region Member Variables

		internal const string IconOverlayPropertyName = "IconOverlay";

		#endregion //Member Variables

		#region IconOverlay

		/// <summary>
		/// Gets/sets the data template to be used for the icon overlay.
		/// </summary>
		[SuppressWidgetMemberAttribute]
		public DataTemplate IconOverlay
		{
			get { return (DataTemplate)base.GetValue(IconOverlayProperty); }
			set { base.SetValue(IconOverlayProperty, value); }
		}
		#endregion //IconOverlay

		#endregion //IconOverlay

		#endregion //Member Variables


		#region IconOverlayValue

		/// <summary>
		/// Identifies the <see cref="IconOverlayValue"/> dependency property 
		/// </summary>
		public static readonly DependencyProperty IconOverlayValueProperty = DependencyProperty.Register("IconOverlayValue",
			typeof(object), typeof(RadialMenuItem), new PropertyMetadata((object)null, (d, e) => { (d as RadialMenuItem).OnPropertyChangedImpl("IconOverlayValue", e.OldValue, e.NewValue); }));

		#region IconOverlayValue

		#region Member Variables

		internal const string IconOverlayValuePropertyName = "IconOverlayValue";

		#endregion //Member Variables

		#region IconOverlayValue

		/// <summary>
		/// Gets/sets the data context for the <see cref="IconOverlay"/>
		/// </summary>
		[SuppressWidgetMemberAttribute]
		public object IconOverlayValue
		{
			get { return base.GetValue(IconOverlayValueProperty); }
			set { base.SetValue(IconOverlayValueProperty, value); }
		}

		/// <summary>
		/// SetCurrentValue keeps any binding or local value on IconOverlayValue in place.
		/// </summary>
		internal void SetIconOverlayValue(object value)
		{
			this.SetCurrentValue(IconOverlayValueProperty, value); 
		}
		#endregion //IconOverlayValue

		#endregion //IconOverlayValue

		#endregion //Member Variables


		#region KeyTip

		/// <summary>
		/// Identifies the <see cref="KeyTip"/> dependency property 
		/// </summary>
		public static readonly DependencyProperty KeyTipProperty = DependencyProperty.Register("KeyTip",
			typeof(string), typeof(RadialMenuItem), new PropertyMetadata((string)null, (d, e) => { (d as RadialMenuItem).OnPropertyChangedImpl("KeyTip", e.OldValue, e.NewValue); }));

		#region KeyTip

		#region Member Variables

		internal const string KeyTipPropertyName = "KeyTip";

		#endregion //Member Variables

		#region KeyTip

		/// <summary>
		/// Gets/sets the keytip to be displayed for the menu item.
		/// </summary>
		[SuppressWidgetMemberAttribute]
		public string KeyTip
		{
			get { return (string)base.GetValue(KeyTipProperty); }
			set { base.SetValue(KeyTipProperty, value); }
		}
		#endregion //KeyTip

		#endregion //KeyTip

		#endregion //Member Variables



		#region RecentItem

		/// <summary>
		/// Identifies the <see cref="RecentItem"/> dependency property 
		/// </summary>
		public static readonly DependencyProperty RecentItemProperty = DependencyProperty.Register("RecentItem",
			typeof(object), typeof(RadialMenuItem), new PropertyMetadata((object)null, (d, e) => { (d as RadialMenuItem).OnPropertyChangedImpl("RecentItem", e.OldValue, e.NewValue); }));

		#region RecentItem

		#region Member Variables

		internal const string RecentItemPropertyName = "RecentItem";

		#endregion //Member Variables

		#region RecentItem

		/// <summary>
		/// Gets/sets the last clicked child item.
		/// </summary>
		[SuppressWidgetMemberAttribute]
		public object RecentItem
		{
			get { return base.GetValue(RecentItemProperty); }
			set { base.SetValue(RecentItemProperty, value); }
		}
		#endregion //RecentItem

		#endregion //RecentItem

		#endregion //Member Variables

		#region RecentItemContainer

		#region Member Variables

		internal const string RecentItemContainerPropertyName = "RecentItemContainer";

		private static readonly DependencyPropertyKey RecentItemContainerPropertyKey =
			        DependencyPropertyUtilities.RegisterReadOnly(
						RecentItemContainerPropertyName, typeof(RadialMenuItemBase), typeof(RadialMenuItem),
						(object)null, OnRecentItemContainerChanged);

		/// <summary>
		/// Identifies the <see cref="RecentItemContainer"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty RecentItemContainerProperty = RecentItemContainerPropertyKey.DependencyProperty;

		#endregion //Member Variables

		#region RecentItemContainer

		private static void OnRecentItemContainerChanged(DependencyObject d, DependencyPropertyChangedEventArgs e)
		{
			RadialMenuItem item = (RadialMenuItem)d;
			item.OnPropertyChangedImpl("RecentItemContainer", e.OldValue, e.NewValue);
		}
		/// <summary>
		/// Gets the container generated for the <see cref="RecentItem"/>.
		/// </summary>
		public RadialMenuItemBase RecentItemContainer
		{
			get { return (RadialMenuItemBase)base.GetValue(RecentItemContainerProperty); }
			internal set { base.SetValue(RadialMenuItem.RecentItemContainerPropertyKey, value); }
		}

		#endregion //RecentItemContainer

		#endregion //Member Variables


		#endregion //DependencyProperties

		#region Member Variables

		internal const string PartContent = "Content";

		private WeakEventHandler<RadialMenuItem, ICommand, EventArgs> _weakCanExecuteChanged;
		private EventHandler _menuCanExecuteHandler;
		private ObservableItemCollection _items;
		private PanelItemContainerGenerator<RadialMenuItemBase> _itemGenerator;
		/// <summary>
		/// The cache has three states. True or false is the last CanExecute result. Null means it
		/// must be re-queried on the next measure pass.
		/// </summary>
		private bool? _canExecute = true;

		#endregion //Member Variables

		#region Properties

		#region Public Properties

		#region CalculateChildAngleAdjustment
		/// <summary>
		/// Rotates the child ring so that the recent child sits in line with this item. The result
		/// is this item's arc centre minus the recent child's arc centre. For example, if this item
		/// spans 90 to 120 degrees (centre 105) and the recent child spans 0 to 45 (centre 22.5),
		/// the children are shifted by 82.5 degrees. If there is no recent item, or it has no
		/// position, the base adjustment is used.
		/// </summary>
		internal override double CalculateChildAngleAdjustment(RadialMenuItemPosition itemPosition, IList<RadialMenuItemPosition> childPositions)
		{
			object recentItem = RecentItem;
			if (recentItem != null)
			{
				foreach (RadialMenuItemPosition position in childPositions)
				{
					RadialMenuItemBase container = position.Item;
					// The position list can hold containers that belong to other parents, so only
					// this item's own children are matched against RecentItem.
					if (container.ParentItem == this)
					{
						if (this.GetItemFromContainer(container) == recentItem)
						{
							double targetAngleCenter = position.StartAngle + (position.EndAngle - position.StartAngle) / 2d;
							double actualAngleCenter = itemPosition.StartAngle + (itemPosition.EndAngle - itemPosition.StartAngle) / 2d;
							return actualAngleCenter - targetAngleCenter;
						}
					}
				}
			}
			return base.CalculateChildAngleAdjustment(itemPosition, childPositions);
		}
		#endregion //CalculateChildAngleAdjustment

		#region DisplayAsChecked
		internal override bool DisplayAsChecked
		{
			get
			{
				return this.IsChecked;
			}
		}
		#endregion //DisplayAsChecked

		#region GetContainerForItem
		/// <summary>
		/// If the item is not a direct child, every container at this level is created and each
		/// child's subtree is searched in turn, depth first, stopping at the first match. A lookup
		/// can therefore generate containers for submenus that were never opened.
		/// </summary>
		internal override RadialMenuItemBase GetContainerForItem(object dataItem)
		{
			RadialMenuItemBase container = base.GetContainerForItem(dataItem);

			if (null == container)
			{
				this._itemGenerator.CreateAllContainers();
				foreach (object item in this.Items)
				{
					RadialMenuItemBase itemContainer = this._itemGenerator.GetCreatedContainer(item);

					if (null != itemContainer)
						container = itemContainer.GetContainerForItem(dataItem);					

					if (null != container)
						break;
				}
			}

			return container;
		}
		#endregion //GetContainerForItem

		#region ItemContainers
		internal override IEnumerable<RadialMenuItemBase> ItemContainers
		{
			get
			{
				return this._itemGenerator.Containers;
			}
		}
		#endregion //ItemContainers

		#region OnClick
		/// <summary>
		/// The order matters. The check state changes first, so handlers of Checked, Unchecked and
		/// Click already see the new IsChecked. Next the parent's RecentItem is updated. Then the
		/// Click event is raised, then the command runs, and the base click handling comes last.
		/// </summary>
		internal override void OnClick()
		{
			RadialMenuCheckBehavior checkBehavior = this.CheckBehavior;
			if (checkBehavior != RadialMenuCheckBehavior.None)
			{
				// CheckBox and Toggle flip on every click. A RadioButton that is already checked
				// stays checked, so only another item in its group can clear it.
				bool newValue = !this.IsChecked;

				// Only for radio buttons should unchecking do nothing.
				if (newValue || checkBehavior != RadialMenuCheckBehavior.RadioButton)
					this.SetIsChecked(newValue);
			}

			RadialMenuItem parentMenuItem = this.ParentItem as RadialMenuItem;
			if (parentMenuItem != null && parentMenuItem.AutoUpdateRecentItem == true)
			{
				object recentItem = parentMenuItem.GetItemFromContainer(this);
				// SetCurrentValue changes the effective value without replacing a local value or
				// binding on the parent's RecentItem.
				parentMenuItem.SetCurrentValue(RadialMenuItem.RecentItemProperty, recentItem);
			}

			this.OnClick(EventArgs.Empty);
			this.ExecuteCommand();
			base.OnClick();
		}
		#endregion //OnClick

		#region OnPropertyChanged
		/// <summary>
		/// Called after a property has changed to an arbitrary value.
		/// </summary>
		/// <param name="propertyName">The name of the property that changed.</param>
		/// <param name="oldValue">The old value of the property.</param>
		/// <param name="newValue">The new value of the property.</param>
		protected override void OnPropertyChanged(string propertyName, object oldValue, object newValue)
		{
			switch (propertyName)
			{
				// Other items in the group are unchecked before Checked is raised, so handlers see
				// at most one checked item in the group. DisplayAsChecked mirrors IsChecked, so
				// the same change is also reported under that name.
				case IsCheckedPropertyName:
					if ((bool)newValue)
					{
						this.UncheckRadioButtons();
						this.OnChecked(EventArgs.Empty);
					}
					else
					{
						this.OnUnchecked(EventArgs.Empty);
					}
					this.OnPropertyChanged(DisplayAsCheckedPropertyName, oldValue, newValue);
					break;
				case RecentItemPropertyName:
					// This is null while the container for the new item has not been generated
					// yet. OnContainerAdded fills it in once the container exists.
					this.RecentItemContainer = this.GetCreatedContainer(newValue);
					break;
				case RadialMenuItem.ItemContainerTemplatePropertyName:
					// Containers are only rebuilt when a panel is attached. Without a panel, the
					// new template is picked up whenever containers are created later.
					if (null != this._itemGenerator.Panel)
					{
						this._itemGenerator.RemoveCreatedContainers();
						this._itemGenerator.CreateAllContainers();
					}
					break;
			}

			base.OnPropertyChanged(propertyName, oldValue, newValue);
		}
		#endregion //OnPropertyChanged

		#region OuterRingButtonType
		/// <summary>
		/// A plain click button becomes a navigate button only when the item has at least one child
		/// and its resolved placement is AsChildren.
		/// </summary>
		internal override OuterRingButtonType OuterRingButtonType
		{
			get
			{
				OuterRingButtonType type = base.OuterRingButtonType;
				if (type == OuterRingButtonType.Click)
				{
					if (this.Items.Count > 0)
					{
						if (this.ChildItemPlacementResolved == RadialMenuChildItemPlacement.AsChildren)
							type = OuterRingButtonType.NavigateToChildren;
					}
				}

				return type;
			}
		}
		#endregion //OuterRingButtonType

		#region SetMenu
		/// <summary>
		/// The menu is passed down to every generated child container, and from there on to their
		/// own children, so the whole subtree refers to the same menu.
		/// </summary>
		internal override void SetMenu(XamRadialMenu menu)
		{
			base.SetMenu(menu);

			foreach (RadialMenuItemBase childItem in this.ItemContainers)
			{
				if (childItem != null)
					childItem.SetMenu(menu);
			}
		}
		#endregion //SetMenu

		#region ToolTipResolved
		internal override object ToolTipResolved
		{
			get
			{
				object result = base.ToolTipResolved;
				if (result != null)
					return result;

				object header = this.Header;
				// A UIElement header is not reused as the tooltip, since a WPF element can have
				// only one parent and it is already shown as the header.
				if (header != null && header is UIElement == false)
					return header;

				return null;
			}
		}
		#endregion //ToolTipResolved

		#endregion //Public Properties

		#region Internal Properties

		#region ChildItemPlacementResolved
		internal virtual RadialMenuChildItemPlacement ChildItemPlacementResolved
		{
			get
			{
				// A custom drop-down always places its children as children, whatever
				// ChildItemPlacement is set to.
				if (this.DisplaysCustomDropDown)
					return RadialMenuChildItemPlacement.AsChildren;

				return this.ChildItemPlacement;
			}
		}
		#endregion //ChildItemPlacementResolved

		#endregion //Internal Properties

		#region Private Properties

		#region IsEnabledCore
		/// <summary>
		/// Gets a value that becomes the return value of <see cref="UIElement.IsEnabled"/> if it is coerced to a different value.
		/// </summary>
		protected override bool IsEnabledCore
		{
			// While the cache is null (not yet re-queried), the item is treated as enabled. Only
			// an explicit false from CanExecute disables it.
			get { return (base.IsEnabledCore && this._canExecute != false); }
		}
		#endregion //IsEnabledCore

		#region LogicalChildren
		/// <summary>
		/// Gets an enumerator that can iterate through the logical children of the element.
		/// </summary>
		protected override IEnumerator LogicalChildren
		{
			// Only children added through ILogicalTreeNode are reported. The Items collection
			// itself is not enumerated here.
			get
			{
				// return the list enumerator
				return _extraLogicalChildren.GetEnumerator();
			}
		}
		#endregion //LogicalChildren

		#endregion //Private Properties

		#endregion //Properties

		#region Methods

		#region CreateItemContainer
		internal virtual RadialMenuItemBase CreateItemContainer()
		{
			return new RadialMenuItem();
		}
		#endregion //CreateItemContainer

		#region GetCreatedContainer
		/// <summary>
		/// Returns null when no container has been generated for the item yet.
		/// </summary>
		internal RadialMenuItemBase GetCreatedContainer(object dataItem)
		{
			return this._itemGenerator.GetCreatedContainer(dataItem);
		}
		#endregion //GetCreatedContainer

		#region GetItemFromContainer
		internal object GetItemFromContainer(RadialMenuItemBase item)
		{
			return this._itemGenerator.ItemFromContainer(item);
		}
		#endregion //GetItemFromContainer

		#region OnItemsPropertyChanged
		private void OnItemsPropertyChanged(object sender, PropertyChangedEventArgs e)
		{
			// OuterRingButtonType depends on Items.Count, so a change in the count must invalidate
			// the cached button type.
			if (e.PropertyName == "Count")
			{
				// any time the collection changes we need to dirty the cached outer ring button type
				this.OnPropertyChanged(OuterRingButtonTypePropertyName, null, null);
			}
		}
		#endregion //OnItemsPropertyChanged

		#region SetIsChecked
		/// <summary>
		/// SetCurrentValue is used so that a binding on IsChecked survives clicks and group
		/// unchecking.
		/// </summary>
		private void SetIsChecked(bool isChecked)
		{
			this.SetCurrentValue(RadialMenuItem.IsCheckedProperty, isChecked); 
		}
		#endregion //SetIsChecked

		#region UncheckRadioButtons
		/// <summary>
		/// Clears the other checked items in the same group as this item. Siblings are the parent's
		/// containers, or the menu's root items if this item is one of them. An item with neither
		/// has no siblings and nothing is cleared. Only RadioButton and Toggle items take part;
		/// CheckBox items are never cleared here.
		/// </summary>
		private void UncheckRadioButtons()
		{
			IEnumerable<RadialMenuItemBase> items = null;
			if (this.ParentItem != null)
			{
				items = this.ParentItem.ItemContainers;
			}
			else if (this.Menu != null)
			{
				IList<RadialMenuItemBase> rootItems = this.Menu.View.RootItems;
				if (rootItems != null && rootItems.Contains(this))
				{
					items = rootItems;
				}
			}

			if (items != null)
			{
				switch (this.CheckBehavior)
				{
					case RadialMenuCheckBehavior.RadioButton:
					case RadialMenuCheckBehavior.Toggle:
						// A null GroupName counts as an empty name, so all items without a group
						// form one shared group.
						string groupName = this.GroupName ?? "";

						// Matches are collected first and unchecked afterwards. Each uncheck
						// raises change callbacks and Unchecked events, and these must not run
						// while the sibling sequence is being enumerated.
						List<RadialMenuItem> toUncheck = new List<RadialMenuItem>();
						foreach (RadialMenuItemBase item in items)
						{
							// We can't guarantee we are getting the RadialMenuItem when we access the Items here.
							RadialMenuItem radialItem = item as RadialMenuItem;
							if (radialItem != null && radialItem != this && radialItem.IsChecked == true)
							{
								string itemGroupName = radialItem.GroupName ?? "";

								if (groupName == itemGroupName)
									toUncheck.Add(radialItem);
							}
						}

						foreach (RadialMenuItem radialItem in toUncheck)
						{
							radialItem.SetIsChecked(false);
						}
						break;
				}
			}
		}
		#endregion //UncheckRadioButtons

		#endregion //Methods

		#region Events

		#region Checked Event

		/// <summary>
		/// Raised after the <see cref="IsChecked"/> is set to true.
		/// </summary>
		public event EventHandler Checked;

		/// <summary>
		/// Raises the <see cref="Checked"/> event.
		/// </summary>
		/// <param name="e">Event arguments.</param>
		protected virtual void OnChecked(EventArgs e)
		{
			EventHandler eh = Checked;

			if (eh != null)
				eh(this, e);
		}

		#endregion //Checked Event

		#region Click Event

		/// <summary>
		/// Raised when the item is clicked.
		/// </summary>
		public event EventHandler Click;

		/// <summary>
		/// Raises the <see cref="Click"/> event.
		/// </summary>
		/// <param name="e">Event arguments.</param>
		protected virtual void OnClick(EventArgs e)
		{
			EventHandler eh = Click;

			if (eh != null)
				eh(this, e);
		}

		#endregion //Click Event

		#region Unchecked Event

		/// <summary>
		/// Raised after the <see cref="IsChecked"/> is set to false.
		/// </summary>
		public event EventHandler Unchecked;

		/// <summary>
		/// Raises the <see cref="Unchecked"/> event.
		/// </summary>
		/// <param name="e">Event arguments.</param>
		protected virtual void OnUnchecked(EventArgs e)
		{
			EventHandler eh = Unchecked;

			if (eh != null)
				eh(this, e);
		}

		#endregion //Unchecked Event

		#endregion //Events

		#region Superclass Overrides

		#region MeasureOverride
		/// <summary>
		/// Implements the base measure of the element.
		/// </summary>
		/// <param name="constraint">The available size.</param>
		/// <returns>The desired size.</returns>
		protected override Size MeasureOverride(Size constraint)
		{
			// CanExecute is evaluated lazily here. DirtyCanExecute only sets the cache to null and
			// invalidates measure, so several CanExecuteChanged notifications between layout
			// passes lead to a single query.
			if (this._canExecute == null)
				this.VerifyCanExecute();

			return base.MeasureOverride(constraint);
		}
		#endregion //MeasureOverride

		#region OnApplyTemplate
		/// <summary>
		/// Called after the template has been applied.
		/// </summary>
		public override void OnApplyTemplate()
		{
			// The literal part name here is the same as PartContent.
			ContentPresenter presenter = this.GetTemplateChild("Content") as ContentPresenter;
			// The presenter is bound to the header properties only when neither Content nor
			// ContentTemplate has a local value. Values set by the template are left untouched.
			if (presenter != null &&
				presenter.ReadLocalValue(ContentPresenter.ContentProperty) == DependencyProperty.UnsetValue &&
				presenter.ReadLocalValue(ContentPresenter.ContentTemplateProperty) == DependencyProperty.UnsetValue)
			{
				// Only initialize the ContentPresenter if it has not been explicitly set to something other than null.
				presenter.SetBinding(ContentPresenter.ContentProperty, new Binding() { Path = new PropertyPath(HeaderPropertyName), Source = this });
				presenter.SetBinding(ContentPresenter.ContentTemplateProperty, new Binding() { Path = new PropertyPath(HeaderTemplatePropertyName), Source = this });
				presenter.SetBinding(ContentPresenter.ContentTemplateSelectorProperty, new Binding() { Path = new PropertyPath(HeaderTemplateSelectorPropertyName), Source = this });
				presenter.SetBinding(ContentPresenter.ContentStringFormatProperty, new Binding() { Path = new PropertyPath(HeaderStringFormatPropertyName), Source = this });
			}

			base.OnApplyTemplate();
		}
		#endregion //OnApplyTemplate

		#endregion //Superclass Overrides

		#region Command Sourcing

		#region Public Properties

		#region Command

		#region CommandProperty

		/// <summary>
		/// Identifies the <see cref="Command"/> dependency property
		/// </summary>
		public static readonly DependencyProperty CommandProperty = DependencyProperty.Register("Command",
			typeof(ICommand), typeof(RadialMenuItem), new PropertyMetadata((ICommand)null, (d, e) => { (d as RadialMenuItem).OnCommandChanged(e.OldValue as ICommand, e.NewValue as ICommand); }));

		internal const string CommandPropertyName = "Command";
		#endregion //CommandProperty

		#region Command

		/// <summary>
		/// Returns/sets the command to execute when clicked. 
		/// </summary>
		public ICommand Command
		{
			get { return (ICommand)base.GetValue(CommandProperty); }
			set { base.SetValue(CommandProperty, value); }
		} 
		#endregion //Command

		#region OnCommandChanged

		/// <summary>
		/// The old subscription is detached before a new one is made, so a replaced command no
		/// longer reaches this item. The handler holds the item weakly, so a long-lived command
		/// does not keep the item alive.
		/// </summary>
		private void OnCommandChanged(ICommand oldCommand, ICommand newCommand)
		{
			if (this._weakCanExecuteChanged != null)
			{
				this._weakCanExecuteChanged.Detach();
				this._menuCanExecuteHandler = null;
				this._weakCanExecuteChanged = null;
			}

			if (newCommand != null)
			{
				// The detach callback unsubscribes from the command and clears the stored handler
				// on the item, if the item still exists.
				this._weakCanExecuteChanged = new WeakEventHandler<RadialMenuItem, ICommand, EventArgs>(
					this,
					newCommand, (m, o, e) => { m.DirtyCanExecute(); },
					(w, c) => { c.CanExecuteChanged -= w.OnEvent; if (w.Instance != null) { w.Instance._menuCanExecuteHandler = null; } });

				this._menuCanExecuteHandler = this._weakCanExecuteChanged.OnEvent;

				newCommand.CanExecuteChanged += this._menuCanExecuteHandler;
			}

			// The cache is marked dirty even when the new command is null. The next measure then
			// resets it to true and IsEnabled is coerced again.
			this.DirtyCanExecute();

			this.OnPropertyChanged(CommandPropertyName, oldCommand, newCommand);
		}
		#endregion //OnCommandChanged

		#endregion //Command

		#region CommandParameter

		#region CommandParameterProperty

		/// <summary>
		/// Identifies the <see cref="CommandParameter"/> dependency property
		/// </summary>
		public static readonly DependencyProperty CommandParameterProperty = DependencyProperty.Register("CommandParameter",
			typeof(object), typeof(RadialMenuItem), new PropertyMetadata((object)null, OnCommandParameterChanged));

		internal const string CommandParameterPropertyName = "CommandParameter";
		#endregion //CommandParameterProperty

		#region CommandParameter

		/// <summary>
		/// Gets/sets the command parameter.
		/// </summary>
		public object CommandParameter
		{
			get { return base.GetValue(CommandParameterProperty); }
			set { base.SetValue(CommandParameterProperty, value); }
		}
		#endregion //CommandParameter

		#region OnCommandParameterChanged

		/// <summary>
		/// A parameter change can change the CanExecute result, but only when there is a command to
		/// ask.
		/// </summary>
		private static void OnCommandParameterChanged(DependencyObject d, DependencyPropertyChangedEventArgs e)
		{
			RadialMenuItem item = (RadialMenuItem)d;
			if (item.Command != null)
				item.DirtyCanExecute();

			item.OnPropertyChangedImpl(CommandParameterPropertyName, e.OldValue, e.NewValue);
		}
		#endregion //OnCommandParameterChanged

		#endregion //CommandParameter

		#region CommandTarget

		#region CommandTargetProperty

		/// <summary>
		/// Identifies the <see cref="CommandTarget"/> dependency property
		/// </summary>
		public static readonly DependencyProperty CommandTargetProperty = DependencyProperty.Register("CommandTarget",
			typeof(IInputElement), typeof(RadialMenuItem), new PropertyMetadata((IInputElement)null, OnCommandTargetChanged));

		internal const string CommandTargetPropertyName = "CommandTarget";
		#endregion //CommandTargetProperty

		#region CommandTarget

		/// <summary>
		/// Gets/sets the command target for the command.
		/// </summary>
		public IInputElement CommandTarget
		{
			get { return (IInputElement)base.GetValue(CommandTargetProperty); }
			set { base.SetValue(CommandTargetProperty, value); }
		}
		#endregion //CommandTarget

		#region OnCommandTargetChanged

		/// <summary>
		/// A target change matters only to routed commands, but the cache is dirtied whenever any
		/// command is set.
		/// </summary>
		private static void OnCommandTargetChanged(DependencyObject d, DependencyPropertyChangedEventArgs e)
		{
			RadialMenuItem item = (RadialMenuItem)d;
			if (item.Command != null)
				item.DirtyCanExecute();

			item.OnPropertyChangedImpl(CommandTargetPropertyName, e.OldValue, e.NewValue);
		}
		#endregion //OnCommandTargetChanged

		#endregion //CommandTarget

		#region HeaderStringFormat

		#region HeaderStringFormatProperty

		/// <summary>
		/// Identifies the <see cref="HeaderStringFormat"/> dependency property
		/// </summary>
		public static readonly DependencyProperty HeaderStringFormatProperty = DependencyProperty.Register("HeaderStringFormat",
			typeof(string), typeof(RadialMenuItem), new PropertyMetadata((string)null, (d, e) => { (d as RadialMenuItem).OnPropertyChangedImpl("HeaderStringFormat", e.OldValue, e.NewValue); }));

		internal const string HeaderStringFormatPropertyName = "HeaderStringFormat";
		#endregion //HeaderStringFormatProperty

		#region HeaderStringFormat

		/// <summary>
		/// Gets/sets the string format to apply to the header when displaying it.
		/// </summary>
		/// <seealso cref="HeaderTemplate"/>
		/// <seealso cref="Header"/>
		public string HeaderStringFormat
		{
			get { return (string)base.GetValue(HeaderStringFormatProperty); }
			set { base.SetValue(HeaderStringFormatProperty, value); }
		}
		#endregion //HeaderStringFormat

		#endregion //HeaderStringFormat

		#region HeaderTemplate

		#region HeaderTemplateProperty

		/// <summary>
		/// Identifies the <see cref="HeaderTemplate"/> dependency property
		/// </summary>
		public static readonly DependencyProperty HeaderTemplateProperty = DependencyProperty.Register("HeaderTemplate",
			typeof(DataTemplate), typeof(RadialMenuItem), new PropertyMetadata((DataTemplate)null, (d, e) => { (d as RadialMenuItem).OnPropertyChangedImpl("HeaderTemplate", e.OldValue, e.NewValue); }));

		internal const string HeaderTemplatePropertyName = "HeaderTemplate";
		#endregion //HeaderTemplateProperty

		#region HeaderTemplate

		/// <summary>
		/// Returns/sets the data template to use for displaying the <see cref="Header"/>.
		/// </summary>
		/// <remarks>
		/// <p class="note">The HeaderTemplate provides greater flexibility over <see cref="HeaderStringFormat"/> for formatting the Header.
		/// Use it when the header is a complex object and you want to extract the property to be displayed for the header, or to
		/// construct a more complicated visual.
		/// </p>
		/// </remarks>
		/// <seealso cref="Header"/>
		/// <seealso cref="HeaderTemplateSelector"/>
		/// <seealso cref="HeaderStringFormat"/>
		public DataTemplate HeaderTemplate
		{
			get { return (DataTemplate)base.GetValue(HeaderTemplateProperty); }
			set { base.SetValue(HeaderTemplateProperty, value); }
		}
		#endregion //HeaderTemplate

		#endregion //HeaderTemplate

		#region HeaderTemplateSelector

		#region HeaderTemplateSelectorProperty

		/// <summary>
		/// Identifies the <see cref="HeaderTemplateSelector"/> dependency property
		/// </summary>
		public static readonly DependencyProperty HeaderTemplateSelectorProperty = DependencyProperty.Register("HeaderTemplateSelector",
			typeof(DataTemplateSelector), typeof(RadialMenuItem), new PropertyMetadata((DataTemplateSelector)null, (d, e) => { (d as RadialMenuItem).OnPropertyChangedImpl("HeaderTemplateSelector", e.OldValue, e.NewValue); }));

		internal const string HeaderTemplateSelectorPropertyName = "HeaderTemplateSelector";
		#endregion //HeaderTemplateSelectorProperty

		#region HeaderTemplateSelector

		/// <summary>
		/// Returns/sets the DataTemplateSelector to use for displaying the <see cref="Header"/>.
		/// </summary>
		/// <seealso cref="Header"/>
		/// <seealso cref="HeaderTemplate"/>
		public DataTemplateSelector HeaderTemplateSelector
		{
			get { return (DataTemplateSelector)base.GetValue(HeaderTemplateSelectorProperty); }
			set { base.SetValue(HeaderTemplateSelectorProperty, value); }
		}
		#endregion //HeaderTemplateSelector

		#endregion //HeaderTemplateSelector

		#region Icon

		#region IconProperty

		/// <summary>
		/// Identifies the <see cref="Icon"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty IconProperty = DependencyProperty.Register("Icon",
			typeof(object), typeof(RadialMenuItem), new PropertyMetadata((object)null, (d, e) => { (d as RadialMenuItem).OnPropertyChangedImpl("Icon", e.OldValue, e.NewValue); }));

		internal const string IconPropertyName = "Icon";
		#endregion //IconProperty

		#region Icon

		/// <summary>
		/// Gets/sets the content to display as the item's icon.
		/// </summary>
		public object Icon
		{
			get { return base.GetValue(IconProperty); }
			set { base.SetValue(IconProperty, value); }
		}
		#endregion //Icon

		#endregion //Icon

		#region ItemContainerTemplate

		#region ItemContainerTemplateProperty

		/// <summary>
		/// Identifies the <see cref="ItemContainerTemplate"/> dependency property
		/// </summary>
		public static readonly DependencyProperty ItemContainerTemplateProperty = DependencyProperty.Register("ItemContainerTemplate",
			typeof(DataTemplate), typeof(RadialMenuItem), new PropertyMetadata((DataTemplate)null, (d, e) => { (d as RadialMenuItem).OnPropertyChangedImpl("ItemContainerTemplate", e.OldValue, e.NewValue); }));

		internal const string ItemContainerTemplatePropertyName = "ItemContainerTemplate";
		#endregion //ItemContainerTemplateProperty

		#region ItemContainerTemplate

		/// <summary>
		/// Gets/sets the template used to generate containers when ItemsSource are set
		/// </summary>
		public DataTemplate ItemContainerTemplate
		{
			get { return (DataTemplate)base.GetValue(ItemContainerTemplateProperty); }
			set
			{
				base.SetValue(ItemContainerTemplateProperty, value);
			}
		}
		#endregion //ItemContainerTemplate

		#endregion //ItemContainerTemplate

		#region Items

		/// <summary>
		/// Gets the collection of items in the menu.
		/// </summary>
		public IList Items
		{
			get { return this._items; }
		}
		#endregion //Items

		#region ItemsSource

		#region ItemsSourceProperty

		/// <summary>
		/// Identifies the <see cref="ItemsSource"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty ItemsSourceProperty = DependencyProperty.Register("ItemsSource",
			typeof(IEnumerable), typeof(RadialMenuItem), new PropertyMetadata((IEnumerable)null, (d, e) =>
				{
					RadialMenuItem item = (RadialMenuItem)d;
					// The items collection follows ItemsSource, so Items reflects the bound data.
					item._items.ItemsSource = e.NewValue as IEnumerable;
					item.OnPropertyChangedImpl("ItemsSource", e.OldValue, e.NewValue);
				}));

		internal const string ItemsSourcePropertyName = "ItemsSource";
		#endregion //ItemsSourceProperty

		#region ItemsSource

		/// <summary>
		/// Gets/sets the data source used to populate the items.
		/// </summary>
		public IEnumerable ItemsSource
		{
			get { return (IEnumerable)base.GetValue(ItemsSourceProperty); }
			set { base.SetValue(ItemsSourceProperty, value); }
		}
		#endregion //ItemsSource

		#endregion //ItemsSource

		#endregion //Public Properties

		#region Internal Properties

		#region ItemPanel
		/// <summary>
		/// Gets the panel containing the item containers.
		/// </summary>
		internal Panel ItemPanel
		{
			get { return this._itemGenerator.Panel; }
			set { this._itemGenerator.Panel = value; }
		}
		#endregion //ItemPanel

		#endregion //Internal Properties

		#region Public Methods

		#region ContainerFromItem
		/// <summary>
		/// Returns the container generated for the specified data item.
		/// </summary>
		/// <param name="item">The <see cref="Items"/> or a data item.</param>
		/// <returns>The <see cref="RadialMenuItem"/> used to represent the specifed data item or <b>null</b> if one does not exist at the current time.</returns>
		public DependencyObject ContainerFromItem(object item)
		{
			// Returns only a container that has already been created; it never triggers
			// generation.
			return this._itemGenerator.GetCreatedContainer(item);
		}
		#endregion //ContainerFromItem

		#endregion //Public Methods

		#region Private Methods

		#region DirtyCanExecute
		private void DirtyCanExecute()
		{
			this._canExecute = null;
			this.InvalidateMeasure();
		}
		#endregion //DirtyCanExecute

		#region ExecuteCommand
		/// <summary>
		/// CanExecute is checked again at click time, because the cached value may be stale. If it
		/// returns false the click still raises Click, but the command does not run.
		/// </summary>
		internal void ExecuteCommand()
		{
			ICommand cmd = this.Command;
			if (cmd != null)
			{
				object parameter = this.CommandParameter;

				RoutedCommand routed = cmd as RoutedCommand;
				if (routed != null)
				{
					IInputElement target = this.CommandTarget ?? this;
					if (routed.CanExecute(parameter, target))
						routed.Execute(parameter, target);
				}
				else if (cmd.CanExecute(parameter))
					cmd.Execute(parameter);
			}
		}
		#endregion //ExecuteCommand

		#region OnContainerAdded
		/// <summary>
		/// The container is given its parent and menu before it is used. If the item is the current
		/// RecentItem, RecentItemContainer is set here, which covers a RecentItem assigned before
		/// its container existed.
		/// </summary>
		private void OnContainerAdded(object item, RadialMenuItemBase container)
		{
			if (Object.Equals(this.RecentItem, item))
				this.RecentItemContainer = container;

			container.ParentItem = this;
			container.SetMenu(this.Menu);
		}
		#endregion //OnContainerAdded

		#region OnContainerRemoved
		/// <summary>
		/// The removed container is cut loose from this item and the menu. RecentItemContainer is
		/// cleared if it pointed at the removed item, even though RecentItem keeps its value.
		/// </summary>
		private void OnContainerRemoved(object item, RadialMenuItemBase container)
		{
			if (Object.Equals(this.RecentItem, item))
				this.RecentItemContainer = null;

			container.ParentItem = null;
			container.SetMenu(null);
		}
		#endregion //OnContainerRemoved

		#region VerifyCanExecute
		/// <summary>
		/// With no command the item is always executable. A routed command is queried against
		/// CommandTarget, or this item when no target is set, matching ExecuteCommand.
		/// </summary>
		private void VerifyCanExecute()
		{
			ICommand cmd = this.Command;
			if (cmd == null)
				this._canExecute = true;
			else if (cmd is RoutedCommand)
				this._canExecute = (cmd as RoutedCommand).CanExecute(this.CommandParameter, this.CommandTarget ?? this);
			else
				this._canExecute = cmd.CanExecute(this.CommandParameter);

			// this does any necessary cleanup and updates the IsEnabled property.
			this.CoerceValue(UIElement.IsEnabledProperty);
		}
		#endregion //VerifyCanExecute

		#endregion //Private Methods

		#endregion //Command Sourcing

		#region ICommandSource Members

		ICommand ICommandSource.Command
		{
			get { return this.Command; }
		}

		object ICommandSource.CommandParameter
		{
			get { return this.CommandParameter; }
		}

		IInputElement ICommandSource.CommandTarget
		{
			get { return this.CommandTarget; }
		}

		#endregion //ICommandSource Members

		#region ILogicalTreeNode Members

		/// <summary>
		/// The private list and the base logical tree are kept in step, so that LogicalChildren
		/// reports exactly what was added.
		/// </summary>
		void Infragistics.Collections.ILogicalTreeNode.AddLogicalChild(object child)
		{
			this._extraLogicalChildren.Add(child);
			base.AddLogicalChild(child);
		}

		void Infragistics.Collections.ILogicalTreeNode.RemoveLogicalChild(object child)
		{
			this._extraLogicalChildren.Remove(child);
			base.RemoveLogicalChild(child);
		}

		#endregion //ILogicalTreeNode Members

		/// <summary>
		/// When the panel changes, it is handed to the generator, which builds containers into it.
		/// </summary>
		void IItemContainerPanelChanged.OnPanelChanged(Panel panel)
		{
			this.ItemPanel = panel;
		}
	}
}
