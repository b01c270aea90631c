/*
 * Supplies the spreadsheet's context menus and builds their items as XamMenuItem and
 * XamMenuSeparator controls. For a menu type that maps to a context menu area, the wrapper first
 * asks an optional inner provider. Otherwise it builds a new XamContextMenu tagged as dynamic,
 * with items from the builder. The builder keeps per-item data in Tag: a filter action string, a
 * submenu type, or a colour, fill or icon value. Before a filter menu is used,
 * InitializeFilterMenu must store its cell, because the click handlers find the cell by climbing
 * to the owning context menu and reading its TargetCell.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Media;
using Infragistics;
using Infragistics.Controls.Primitives;
using Infragistics.Controls.Menus;
using Infragistics.Controls.Grids.Primitives;
using System.ComponentModel;

namespace Infragistics.Controls.Grids
{
	internal class SpreadsheetContextMenuProviderWrapper : ResourceProviderWithOverrides<SpreadsheetMenuType>
	{
		#region Private Members

		/// <summary>
		/// Marks menus built by GetResource, so InitializeMenu refreshes only those and leaves
		/// menus from the inner provider as supplied.
		/// </summary>
		private static readonly object DynamicContextMenuTag = new object( );
		private readonly XamSpreadsheet _spreadsheet;
		private readonly SpreadsheetXamContextMenuBuilder _menuBuilder;

		/// <summary>
		/// Its resources take precedence. Change it only through InnerProvider, which keeps the
		/// change handler in step with this field.
		/// </summary>
		private SpreadsheetContextMenuProvider _innerProvider;
		private WeakPropertyChangedHandler<SpreadsheetContextMenuProviderWrapper> _innerProviderPropHandler;

		#endregion //Private Members
		
		#region Constructor
		internal SpreadsheetContextMenuProviderWrapper(XamSpreadsheet spreadsheet)
		{
			_spreadsheet = spreadsheet;
			_menuBuilder = new SpreadsheetXamContextMenuBuilder(spreadsheet);
		} 
		#endregion //Constructor

		#region Public Methods
 
		#region GetResource
		protected override object GetResource(SpreadsheetMenuType id)
		{
			object target = null;
			// The inner provider is asked only when the id's numeric value is also defined in
			// SpreadsheetContextMenuArea. Other menu types, and areas for which it returns null,
			// fall through to a built menu.
			if (this._innerProvider != null && Enum.IsDefined(typeof(SpreadsheetContextMenuArea), (int)id))
			{
				target = ((ResourceProvider)this._innerProvider)[id];
			}
			if (target != null)
				return target;

			// since there is no setting for this menu type in the supplied provider
			// create a dynamic menu. The dynamic menu's Tag will be the dynamic context menu tag.
			XamContextMenu menu = new XamContextMenu();
			// Each call builds a new menu, and nothing here caches it.
			menu.Tag = DynamicContextMenuTag;
			Control[] items;
			// AutoFilter is tested before the area check, so it always gets filter items.
			if (id == SpreadsheetMenuType.AutoFilter)
			{
				items = _menuBuilder.CreateFilterMenuItems();
			}
			else if (Enum.IsDefined(typeof(SpreadsheetContextMenuArea), (int)id))
			{
				items = this._menuBuilder.CreateMenuItems((Core.SpreadsheetContextMenuArea)id);
			}
			else
			{
				// Ids that are neither AutoFilter nor a context menu area get an empty menu, not
				// null.
				items = new Control[0];
			}

			foreach (Control _item in items)
			{
				menu.Items.Add(_item);
			}

			// If this is either of the sort/filter drop down menus, bind them to the 
			// the spreadsheet font and size
			if ( id == SpreadsheetMenuType.SortDropDown || id == SpreadsheetMenuType.FilterDropDown )
			{
				// One-way bindings let these two drop-downs follow later font changes on the
				// spreadsheet. Other dynamic menus keep their own font.
				menu.SetBinding(Control.FontFamilyProperty, Infragistics.Windows.Utilities.CreateBindingObject(Control.FontFamilyProperty, System.Windows.Data.BindingMode.OneWay, _spreadsheet));

				menu.SetBinding(Control.FontSizeProperty, Infragistics.Windows.Utilities.CreateBindingObject(Control.FontSizeProperty, System.Windows.Data.BindingMode.OneWay, _spreadsheet));
			}
			// Set after the items are added, so every dynamic menu gets black, normal-weight,
			// upright text.
			menu.Foreground = Brushes.Black;
			menu.FontWeight = FontWeights.Normal;
			menu.FontStyle = FontStyles.Normal;
			return menu;
		}
		#endregion //GetResource
		 
		#region IsResourceValid
		/// <summary>
		/// Null is accepted so that an id can have no override; any other resource must be a
		/// XamContextMenu.
		/// </summary>
		protected override bool IsResourceValid(SpreadsheetMenuType id, object resource)
		{
			return resource == null || resource is XamContextMenu;
		} 
		#endregion //IsResourceValid
 
		#endregion //Public Methods

		#region Protected Members

		#region OnPropertyChanged
		protected override void OnPropertyChanged(string propertyName)
		{
			base.OnPropertyChanged(propertyName);
		}
		#endregion //OnPropertyChanged
 
 
		#endregion //Protected Members
 
		#region Internal Members 

		#region InnerProvider

		internal SpreadsheetContextMenuProvider InnerProvider
		{
			get 
			{ 
				return this._innerProvider; 
			}
			set
			{
				// Assigning the provider already held does nothing and does not bump the resource
				// version.
				if ( value != this._innerProvider )
				{
					// The old provider's handler is detached before the field changes, so that
					// provider can no longer bump this wrapper's version.
					if (this._innerProviderPropHandler != null)
					{
						this._innerProviderPropHandler.Detach();
						this._innerProviderPropHandler = null;
					}

					this._innerProvider = value;

					if (value != null)
					{
						// The callback receives the wrapper as w instead of capturing this. A null
						// or empty property name is passed on as a change of all properties,
						// ResourceVersion bumps this wrapper's version, and other names are
						// ignored.
						this._innerProviderPropHandler = new WeakPropertyChangedHandler<SpreadsheetContextMenuProviderWrapper>(this, value,
							(w, sender, e) =>
							{
								if (string.IsNullOrEmpty(e.PropertyName))
								{
									w.OnPropertyChanged("");
									return;
								}

								switch (e.PropertyName)
								{
									case "ResourceVersion":
										{
											w.BumpResourceVersion();

											break;
										}
								}
							});
						((INotifyPropertyChanged)value).PropertyChanged += this._innerProviderPropHandler.OnEvent;
					}
					// Bumped on every real change, including setting null, so the resources
					// returned by GetResource are marked as changed.
					this.BumpResourceVersion();
				}
			}
		}
		#endregion //InnerProvider

		#region InitializeFilterMenu

		/// <summary>
		/// The cell is stored on the menu first, so the filter and colour click handlers can read
		/// it back later through GetContextMenu and TargetCell.
		/// </summary>
		internal void InitializeFilterMenu(XamContextMenu menu, Core.SpreadsheetCell cell)
		{
			// Items are taken as Control, so separators are included for the separator visibility
			// pass.
			var items = menu.Items.OfType<Control>();
			SpreadsheetXamContextMenuBuilder.SetTargetCell(menu, cell);
			this._menuBuilder.InitializeFilterItems(items, cell);
			// Runs after the items are initialized.
			this._menuBuilder.VerifyMenuSeparatorVisibility(items);
		}
		#endregion //InitializeFilterMenu

		#region InitializeMenu

		internal void InitializeMenu(XamContextMenu menu)
		{
			// A null menu, or one without the dynamic tag such as a menu from the inner provider,
			// is left unchanged.
			if (menu != null && menu.Tag == DynamicContextMenuTag)
			{
				var items = menu.Items.OfType<Control>();
				this._menuBuilder.InitializeItems(items);
				this._menuBuilder.VerifyMenuSeparatorVisibility(items);
			}
		}
		#endregion //InitializeMenu

		#endregion //Internal Members

	}

	/// <summary>
	/// Turns the base builder's item requests into XAML menu controls and answers its queries about
	/// them. AppendChild, ClearItems, SetItemCaption and GetIsChecked do nothing or return false
	/// for controls that are not XamMenuItem.
	/// </summary>
	internal class SpreadsheetXamContextMenuBuilder : Core.SpreadsheetMenuBuilder<Control>
	{
		/// <summary>
		/// Shared empty result for GetSubItems when the item is not a XamMenuItem.
		/// </summary>
		private static readonly Control[] EmptyItemArray = new Control[0];
		private readonly XamSpreadsheet _control;

		#region Constructor
		internal SpreadsheetXamContextMenuBuilder(
			XamSpreadsheet control)
			: base(control.Implementation)
		{
			this._control = control;
		}
		#endregion //Constructor

		#region Base Class Overrides

		#region AppendChild
		/// <summary>
		/// A parent that is not a XamMenuItem, such as a separator, silently receives no children.
		/// </summary>
		protected override void AppendChild(Control parent, Control child)
		{
			var item = parent as XamMenuItem;
			if (item != null)
				item.Items.Add(child);
		}
		#endregion //AppendChild

		#region ClearItems
		protected override void ClearItems(Control parent)
		{
			var item = parent as XamMenuItem;
			if (item != null)
				item.Items.Clear();
		}
		#endregion //ClearItems

		#region CreateCellColorMenuItem
		protected override Control CreateCellColorMenuItem(bool isFilter, bool isChecked, Infragistics.Documents.Excel.CellFill fill)
		{
			// The caption and swatch image both come from the fill, and the fill itself becomes
			// the item's Tag for the click handler.
			string caption = this.GetDefaultCaption(fill);
			ImageSource img = Core.SpreadsheetUtilities.CreateImageSource(this.Spreadsheet, fill);
			return CreateColorMenuItem(isFilter, isChecked, caption, img, fill);
		}
		#endregion //CreateCellColorMenuItem

		#region CreateCheckImage
		/// <summary>
		/// Draws a check mark as a polyline with a 1.5-unit pen. Its points lie within 16 units, so
		/// it fits the 16x16 icon that SetIsChecked makes. Each call builds a new image.
		/// </summary>
		private static ImageSource CreateCheckImage()
		{
			DrawingImage checkImage = new DrawingImage();

			GeometryDrawing drawing = new GeometryDrawing();

			PathGeometry checkMarkGeometry = new PathGeometry();
			checkMarkGeometry.Figures = PathFigureCollection.Parse("M4,7 L7,10.5 11,4");
			drawing.Geometry = checkMarkGeometry;

			Pen p = new Pen();
			p.Thickness = 1.5;
			// The pen's brush is bound through a Self relative source to TextBlock.Foreground, not
			// set to a fixed colour.
			System.Windows.Data.BindingOperations.SetBinding(p, Pen.BrushProperty, new System.Windows.Data.Binding()
			{
				RelativeSource = System.Windows.Data.RelativeSource.Self,
				Path = new PropertyPath(TextBlock.ForegroundProperty)
			});

			drawing.Pen = p;

			checkImage.Drawing = drawing;

			return checkImage;
		}
		#endregion //CreateCheckImage    
    
		#region CreateItem
		private XamMenuItem CreateItem(string caption, Core.SpreadsheetCommandType action)
		{
			var item = new XamMenuItem();
			item.Header = caption;

			// The Core command type is cast by numeric value to the public SpreadsheetCommandType,
			// and the command fires on the item's Click event.
			Commanding.SetCommand(item, new SpreadsheetCommandSource() { CommandType = (SpreadsheetCommandType)action, EventName = "Click" });

			string resourceKey = null;
			switch (action)
			{
				case Core.SpreadsheetCommandType.Accept:
				case Core.SpreadsheetCommandType.Cancel:
				case Core.SpreadsheetCommandType.New:
					// Only Accept, Cancel and New get an icon. The key is the enum name plus
					// "Image", so Accept gives "AcceptImage".
					resourceKey = action.ToString() + "Image";
					break;
			}

			if (!string.IsNullOrEmpty(resourceKey))
			{
				ContentPresenter cp = new ContentPresenter();
				// A resource reference rather than a one-time lookup, keyed under
				// SpreadsheetContextMenuProvider's type, so the template resolves from the
				// resources in scope for the presenter.
				cp.SetResourceReference(ContentPresenter.ContentTemplateProperty, new ComponentResourceKey(typeof(SpreadsheetContextMenuProvider), resourceKey));
				item.Icon = cp;
			}

			return item;
		} 
		#endregion //CreateItem

		#region CreateChildItem
		protected override Control CreateChildItem(Core.SpreadsheetCommandType action, Core.SpreadsheetContextMenuSubItem parent)
		{
			string caption = this.GetDefaultCaption(action, parent);
			return CreateItem(caption, action);
		}
		#endregion //CreateChildItem

		#region CreateColorMenuItem
		private XamMenuItem CreateColorMenuItem( bool isFilter, bool isChecked, string caption, ImageSource img, object colorValue )
		{
			var item = new XamMenuItem();
			item.Header = caption;

			// The header template lays out a swatch image, with a 5-unit right margin, followed by
			// the caption text.
			FrameworkElementFactory dockPanel = new FrameworkElementFactory(typeof(DockPanel));

			FrameworkElementFactory imageFactory = new FrameworkElementFactory(typeof(Image));
			imageFactory.SetValue(Image.SourceProperty, img);
			imageFactory.SetValue(Image.MarginProperty, new Thickness(0, 0, 5, 0));
			dockPanel.AppendChild(imageFactory);

			FrameworkElementFactory textBlockFactory = new FrameworkElementFactory(typeof(TextBlock));
			// A Binding with no path binds to the DataContext, which inside a header template is
			// the Header. So the caption set above is what appears as text.
			textBlockFactory.SetBinding(TextBlock.TextProperty, new System.Windows.Data.Binding());
			dockPanel.AppendChild(textBlockFactory);

			item.HeaderTemplate = new DataTemplate()
			{
				VisualTree = dockPanel
			};

			// When isChecked is true, this may also set a check-mark Icon.
			SetIsChecked(item, isChecked);
			// The colour, fill or icon value travels in Tag to the click handler, which passes it
			// to InvokeColorAction. isFilter chooses filter or sort handling.
			item.Tag = colorValue;
			if (isFilter)
				item.Click += OnFilterColorMenuItemClick;
			else
				item.Click += OnSortColorMenuItemClick;

			return item;
		} 
		#endregion //CreateColorMenuItem

		#region CreateFontColorMenuItem
		protected override Control CreateFontColorMenuItem(bool isFilter, bool isChecked, Infragistics.Documents.Excel.WorkbookColorInfo color)
		{
			string caption = this.GetDefaultCaption(color);
			// An automatic font colour has no swatch, so the template's Image has no source and
			// shows nothing.
			ImageSource img = color.IsAutomatic ? null : Core.SpreadsheetUtilities.CreateImageSource(this.Spreadsheet, color);
			return CreateColorMenuItem(isFilter, isChecked, caption, img, color);
		} 
		#endregion //CreateFontColorMenuItem

		#region CreateIconMenuItem
		protected override Control CreateIconMenuItem(bool isFilter, bool isChecked, Tuple<Infragistics.Documents.Excel.FormatConditionIconSet, int?> icon)
		{
			string caption = this.GetDefaultCaption(icon);
			ImageSource img = Core.SpreadsheetUtilities.CreateImageSource(this.Spreadsheet, Core.SpreadsheetUtilities.GetIcon(icon));
			return CreateColorMenuItem(isFilter, isChecked, caption, img, icon);
		} 
		#endregion //CreateIconMenuItem

		#region CreateItem
		protected override Control CreateItem(Core.SpreadsheetCommandType action)
		{
			// The caption is computed from the active cell at the time the item is built.
			return CreateItem(this.GetDefaultCaption(action, this.Spreadsheet.ActiveCell), action);
		} 
		#endregion //CreateItem

		#region CreateFilterItem
		protected override Control CreateFilterItem(string caption, string action)
		{
			var item = new XamMenuItem();
			item.Header = caption;
			// Tag holds the action string, which OnFilterMenuItemClick and GetCustomAction read
			// back.
			item.Tag = action;
			item.Click += OnFilterMenuItemClick;
			return item;
		} 
		#endregion //CreateFilterItem
    
		#region CreateSeparator
		protected override Control CreateSeparator()
		{
			return new XamMenuSeparator();
		} 
		#endregion //CreateSeparator

		#region CreateSubItem
		protected override Control CreateSubItem(Core.SpreadsheetContextMenuSubItem subItemType, Control[] childItems)
		{
			string caption = this.GetDefaultCaption(subItemType);
			var item = new XamMenuItem()
			{
				Header = caption,
			};

			// The tag lets GetSubItemType recognise this item as a submenu of the given type.
			item.Tag = subItemType;

			foreach (var c in childItems)
				item.Items.Add(c);

			return item;
		} 
		#endregion //CreateSubItem

		#region GetAction
		protected override Core.SpreadsheetCommandType? GetAction(Control item)
		{
			var commandSource = Commanding.GetCommand(item) as SpreadsheetCommandSource;
			// Items without a SpreadsheetCommandSource, such as filter, colour and submenu items
			// and separators, yield null. Otherwise the public command type is cast back to the
			// Core enum.
			return commandSource != null ? (Core.SpreadsheetCommandType?)(Core.SpreadsheetCommandType)commandSource.CommandType : null;
		} 
		#endregion //GetAction

		#region GetCustomAction
		protected override string GetCustomAction(Control item)
		{
			var menuItem = item as XamMenuItem;
			// Returns Tag only when it is a string, so colour items and submenus, whose tags are
			// other types, give null.
			return menuItem == null ? null : (menuItem.Tag as string) ;
		} 
		#endregion //GetCustomAction

		#region GetSubItemType
		protected override Core.SpreadsheetContextMenuSubItem? GetSubItemType(Control item)
		{
			return item.Tag is Core.SpreadsheetContextMenuSubItem ? (Core.SpreadsheetContextMenuSubItem)item.Tag : (Core.SpreadsheetContextMenuSubItem?)null;
		}
		#endregion //GetSubItemType

		#region GetIsChecked
		protected override bool GetIsChecked(Control item)
		{
			var menuItem = item as XamMenuItem;
			return menuItem != null && menuItem.IsChecked;
		} 
		#endregion //GetIsChecked
    
		#region GetIsEnabled
		protected override bool GetIsEnabled(Control item)
		{
			return item.IsEnabled;
		} 
		#endregion //GetIsEnabled
    
		#region GetIsVisible
		protected override bool GetIsVisible(Control item)
		{
			// Hidden items count as visible; only Collapsed gives false, matching SetIsVisible.
			return item.Visibility != Visibility.Collapsed;
		} 
		#endregion //GetIsVisible
    
		#region GetSubItems
		protected override IEnumerable<Control> GetSubItems(Control item)
		{
			var menu = item as XamMenuItem;
			if (menu != null)
				return menu.Items.OfType<XamMenuItem>();

			return EmptyItemArray;
		} 
		#endregion //GetSubItems

		#region IsSeparator
		protected override bool IsSeparator(Control item)
		{
			return item is XamMenuSeparator ;
		} 
		#endregion //IsSeparator

		#region SetIsChecked
		protected override void SetIsChecked(Control item, bool isChecked)
		{
			var menuItem = item as XamMenuItem;
			if ( menuItem != null )
            {
				menuItem.IsChecked = isChecked;

                // Checking adds a 16x16 check-mark image only when Icon is not already an Image.
                // Unchecking removes the icon only when it is that check-mark image, recognised by
                // its tag, so other Image icons survive.
                var img = menuItem.Icon as Image;
                if (isChecked)
                {
                    if (img == null)
                    {
                        img = new Image();
                        img.Tag = "<CHECKMARK>";
                        img.Width = 16;
                        img.Height = 16;
                        // Stretch.None draws the check mark at its own coordinates instead of
                        // scaling it to fill the image.
                        img.Stretch = Stretch.None;

                        img.Source = CreateCheckImage();
                        menuItem.Icon = img;
                    }
                }
                else
                {
                    if (img != null && "<CHECKMARK>".Equals( img.Tag) )
                    {
                        menuItem.Icon = null;
                    }
                }
            }
        } 
		#endregion //SetIsChecked
    
		#region SetIsEnabled
		protected override void SetIsEnabled(Control item, bool isEnabled)
		{
			item.IsEnabled = isEnabled;
		} 
		#endregion //SetIsEnabled
    
		#region SetIsVisible
		protected override void SetIsVisible(Control item, bool isVisible)
		{
			// false maps to Collapsed, so hidden items take no layout space.
			item.Visibility = isVisible ? Visibility.Visible : Visibility.Collapsed;
		} 
		#endregion //SetIsVisible

		#region SetItemCaption
		protected override void SetItemCaption(Control item, string newCaption)
		{
			var menuItem = item as XamMenuItem;
			if (menuItem != null)
				menuItem.Header = newCaption;
		}
		#endregion //SetItemCaption
    
		#endregion //Base Class Overrides

		#region GetTargetCell
		/// <summary>
		/// Returns null when no cell has been stored, which is the property's default.
		/// </summary>
		public static Core.SpreadsheetCell GetTargetCell(DependencyObject obj)
		{
			return (Core.SpreadsheetCell)obj.GetValue(TargetCellProperty);
		}
		#endregion //GetTargetCell    
    
		#region SetTargetCell
		public static void SetTargetCell(DependencyObject obj, Core.SpreadsheetCell value)
		{
			obj.SetValue(TargetCellProperty, value);
		}
		#endregion //SetTargetCell    
    
		#region Internal Members
 
		#region GetContextMenu

		private static XamContextMenu GetContextMenu(XamMenuItem mi)
		{
			// Climbs first through ParentXamMenuItem links, then through the logical Parent while
			// it is a XamMenuItem. It returns the top item's Parent if that is a XamContextMenu,
			// and null otherwise.
			XamMenuItem miTopRoot = mi;
			while (miTopRoot.ParentXamMenuItem != null)
				miTopRoot = miTopRoot.ParentXamMenuItem;
			while( miTopRoot.Parent is XamMenuItem )
				miTopRoot = (XamMenuItem)miTopRoot.Parent;

			return miTopRoot.Parent as XamContextMenu;
		}
		#endregion //GetContextMenu

		#endregion //Internal Members
    
		#region Private Members

		#region OnFilterMenuItemClick
		private void OnFilterMenuItemClick(object sender, EventArgs e)
		{
			XamMenuItem mi = (XamMenuItem)sender;
			// The cast relies on the sender coming from CreateFilterItem, whose Tag is a string.
			string action = (string)mi.Tag;


			XamContextMenu menu = GetContextMenu(mi);

			// When the owning menu is found, its TargetCell is used even if it was never set,
			// giving null. The active cell is used only when no context menu is found.
			Core.SpreadsheetCell cell = menu != null ? GetTargetCell(menu) : this.Spreadsheet.ActiveCell;

			InvokeFilterAction(action, cell);			
		}
		#endregion //OnFilterMenuItemClick

		#region OnFilterColorMenuItemClick
		private void OnFilterColorMenuItemClick(object sender, EventArgs e)
		{
			
			XamMenuItem mi = (XamMenuItem)sender;

			XamContextMenu menu = GetContextMenu(mi);

			Core.SpreadsheetCell cell = menu != null ? GetTargetCell(menu) : this.Spreadsheet.ActiveCell;

			// true selects filter handling for the colour value carried in Tag.
			InvokeColorAction(true, mi.Tag, cell);
		}
		#endregion //OnFilterColorMenuItemClick

		#region OnSortColorMenuItemClick
		private void OnSortColorMenuItemClick(object sender, EventArgs e)
		{
			XamMenuItem mi = (XamMenuItem)sender;


			XamContextMenu menu = GetContextMenu(mi);

			Core.SpreadsheetCell cell = menu != null ? GetTargetCell(menu) : this.Spreadsheet.ActiveCell;

			// false selects sort handling for the colour value carried in Tag.
			InvokeColorAction(false, mi.Tag, cell);
		}
		#endregion //OnSortColorMenuItemClick

		#endregion //Private Members
    
		#region Dependency Properties
			
			#region TargetCell

		/// <summary>
		/// Identifies the attachable TargetCell dependency property. Used to indicate the cell for which the command was invoked.
		/// </summary>
		public static readonly System.Windows.DependencyProperty TargetCellProperty = System.Windows.DependencyProperty.RegisterAttached("TargetCell", typeof(Core.SpreadsheetCell), typeof(SpreadsheetXamContextMenuBuilder), new PropertyMetadata(default( Core.SpreadsheetCell )));
			#endregion //TargetCell
		#endregion //Dependency Properties
    }
}
