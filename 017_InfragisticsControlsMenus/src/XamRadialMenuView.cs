/*
 * Connects a XamRadialMenu to the WPF elements that draw it and to the input that drives it. The
 * constructor adds a hidden measuring text block and a center-button presenter to the menu's
 * panels. It starts the item container generator and forwards keyboard, focus and mouse events to
 * the menu's handlers, with mouse capture tracked by a small set of closures. The menu then calls
 * back here to create, show and remove paths and labels in its layered panels, and to place the
 * center content. It also shows tool tips and the custom drop-down through InfoTipHelper, and
 * shows key tips in popups. Redraws use a flag that ScheduleArrange sets and ArrangeComplete
 * clears, and the view keeps the last visible item positions for lookup.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Controls.Primitives;
using System.Windows.Input;
using System.Windows.Media;
using System.Windows.Shapes;
using Infragistics.Controls.Primitives;
using Infragistics.Windows;


namespace Infragistics.Controls.Menus
{
	class XamRadialMenuView
    {
		#region Constructor
		/// <summary>
		/// The menu's MeasurePanel, ItemPanel and CenterButtonPanel must already exist, because
		/// children are added to them directly. Every event handler is attached once here for the
		/// life of the view.
		/// </summary>
		public XamRadialMenuView(XamRadialMenu menu)
		{
			this.Menu = menu;

			// The measuring text block is placed in MeasurePanel so that it is part of the menu's
			// tree whenever GetItemMeasureTextBlock hands it out for sizing.
			this._measureTextBlock = new TextBlock();
			menu.MeasurePanel.Children.Add(this._measureTextBlock);

			// The lambdas read this.Menu and its ItemContainerTemplate when they are called, so
			// the generator always sees current values. New containers are RadialMenuItem
			// instances; one callback attaches a container to the menu with SetMenu and the other
			// detaches it with SetMenu(null).
			_itemGenerator = new PanelItemContainerGenerator<RadialMenuItemBase>(new RadialMenuItemGenerator(() => { return this.Menu; }, () => { return this.Menu.ItemContainerTemplate; }, () => { return new RadialMenuItem(); }, (i, c) => { c.SetMenu(this.Menu); }, (i, c) => { c.SetMenu(null); }));
			_itemGenerator.SourceItems = menu.Items;
			_itemGenerator.Panel = menu.ItemPanel;
			this._visibleItemPositions = new Dictionary<RadialMenuItemBase, RadialMenuItemPosition>();
			// The template only presents the content, aligned by the control's content alignment,
			// and has no border or background of its own.
			string s = @"
				<ControlTemplate TargetType=""ContentControl""
					xmlns=""http://schemas.microsoft.com/winfx/2006/xaml/presentation""
					xmlns:x=""http://schemas.microsoft.com/winfx/2006/xaml"">
					<ContentPresenter 
						HorizontalAlignment=""{TemplateBinding HorizontalContentAlignment}"" 
						VerticalAlignment=""{TemplateBinding VerticalContentAlignment}"" />
				</ControlTemplate>";
            // The TranslateTransform created here is the one PositionCenterContent moves; the
            // presenter stretches to fill its panel.
            this._centerButtonPresenter = new ContentControl() 
			{
				RenderTransform = new TranslateTransform(),
				HorizontalAlignment = HorizontalAlignment.Stretch,
				VerticalAlignment = VerticalAlignment.Stretch,
				HorizontalContentAlignment = HorizontalAlignment.Center,
				VerticalContentAlignment = VerticalAlignment.Center,
				Template = (ControlTemplate)PresentationUtilities.LoadXaml(s)
			};            
			// The center content can't take focus or be tabbed to, so keyboard focus stays on the
			// menu itself; IsFocused depends on that equality.
			Infragistics.Controls.Primitives.XamlHelper.SetFocusable(this._centerButtonPresenter, false);
            this._centerButtonPresenter.IsTabStop = false;
			// A z-index of 1000 places the content above the InnerRing path (900) and level with
			// InnerRingFocus (1000), which are created in the same panel.
			Panel.SetZIndex(this._centerButtonPresenter, 1000);
			// Width, height and content are set before the presenter joins the panel.
			this.InitializeCenterButton();
			menu.CenterButtonPanel.Children.Add(this._centerButtonPresenter);

			// The root visual is found on Loaded so that Alt and Escape key-ups anywhere in the
			// window reach OnRootVisualKeyUp.
			menu.Loaded += delegate(object o, RoutedEventArgs e)
				{
					this.RootVisual = PresentationUtilities.GetRootVisual(Menu) as UIElement;
				};
			// Clearing RootVisual on Unloaded removes the root KeyUp subscription. Any open key
			// tips and tool tip are closed along with it.
			menu.Unloaded += delegate(object o, RoutedEventArgs e)
				{
					this.RootVisual = null;
					this.HideKeyTips();
					this.HideToolTip();
				};
			menu.GotKeyboardFocus += delegate(object o, KeyboardFocusChangedEventArgs e)
			{
				this.Menu.OnGotFocus();
			};
			menu.LostKeyboardFocus += delegate(object o, KeyboardFocusChangedEventArgs e)
			{
				this.Menu.OnLostFocus();
			};
			// Typed text goes to OnKeyPress and is marked handled so it does not bubble past the
			// menu.
			menu.TextInput += delegate(object o, TextCompositionEventArgs e)
				{
				this.Menu.OnKeyPress(e.Text);
				e.Handled = true;
			};
			// Navigation keys are only swallowed on KeyDown, so the host doesn't act on them (for
			// example Tab moving focus). The menu does the real handling on KeyUp.
			menu.KeyDown += delegate(object o, KeyEventArgs e)
				{
				if (PresentationUtilities.GetKey(e) == Key.Left ||
					PresentationUtilities.GetKey(e) == Key.Right ||
					PresentationUtilities.GetKey(e) == Key.Tab ||
					PresentationUtilities.GetKey(e) == Key.Up ||
					PresentationUtilities.GetKey(e) == Key.Down ||
					PresentationUtilities.GetKey(e) == Key.Enter ||
					PresentationUtilities.GetKey(e) == Key.Space ||
					PresentationUtilities.GetKey(e) == Key.Escape)
				{
					e.Handled = true;
				}
			};
			menu.KeyUp += delegate(object o, KeyEventArgs e)
			{
				// Whether the key-up counts as handled is decided by the menu's OnKeyUp result.
				e.Handled = this.Menu.OnKeyUp(PresentationUtilities.GetKey(e), PresentationUtilities.GetCurrentModifierKeys());
			};


            // All mouse positions are given relative to ItemPathPanel, the coordinate space the
            // menu uses for hit testing wedges.
            menu.MouseEnter += (o, e) => { this.Menu.OnMouseEnter(e.GetPosition(this.Menu.ItemPathPanel)); };            
            MouseEventHandler leaveHandler = (o, e) => { this.Menu.OnMouseLeave(); };
			menu.MouseLeave += leaveHandler;
            MouseEventHandler moveHandler = (o, e) => { this.Menu.OnMouseMove(e.GetPosition(this.Menu.ItemPathPanel)); };
			menu.MouseMove += moveHandler;

			// These three locals are shared by the closures below. The two actions are declared as
			// null first so the handlers can refer to each other, and all of them are assigned
			// before the constructor returns.
			bool isMouseCaptured = false;
			Action onCaptureStart = null;
			Action onCaptureEnd = null;            

			// If a capture is still active, it is ended first so the capture-time handlers are not
			// attached twice. The mouse-up and lost-capture handlers are hooked and the menu is
			// told about the press only when CaptureMouse succeeds; the press is marked handled
			// either way.
			menu.MouseDown += (o, e) =>
			{
				if (isMouseCaptured)
				{
					onCaptureEnd();
					this.Menu.ReleaseMouseCapture();
				}
				if (this.Menu.CaptureMouse())
				{
					isMouseCaptured = true;
					onCaptureStart();
					this.Menu.OnMouseDown(e.GetPosition(this.Menu.ItemPathPanel), this);
				}
				e.Handled = true;
			};
			// A capture lost without a mouse-up, for example to another window, is reported as a
			// cancel.
			MouseEventHandler lostCaptureHandler = (o, e) => { onCaptureEnd(); this.Menu.OnCancelMouseCapture(e.GetPosition(Menu.ItemPathPanel), this); };            
			MouseButtonEventHandler mouseUpHandler = (o, e) =>
			{
				XamRadialMenu menu1 = this.Menu;
				// onCaptureEnd runs before ReleaseMouseCapture, which removes lostCaptureHandler
				// first. Releasing capture here is therefore not reported as a cancel.
				onCaptureEnd();
				// Move and leave forwarding is paused around the release, so any MouseMove or
				// MouseLeave raised while capture ends is not passed on. Both are attached again
				// before OnMouseUp runs.
				menu1.MouseLeave -= leaveHandler;
				menu1.MouseMove -= moveHandler;
				menu1.ReleaseMouseCapture();
				menu1.MouseMove += moveHandler;
				menu1.MouseLeave += leaveHandler;        
				menu1.OnMouseUp(e.GetPosition(this.Menu.ItemPathPanel), this);                
				e.Handled = true;
			};
			// Removing a handler that is not attached has no effect, so this can run more than
			// once without harm.
			onCaptureEnd = () =>
			{
				XamRadialMenu menu2 = this.Menu;
				isMouseCaptured = false;
				menu2.LostMouseCapture -= lostCaptureHandler;
				menu.MouseUp -= mouseUpHandler;

			};
			onCaptureStart = () =>
			{
				UIElement u = this.Menu;
				u.MouseUp += mouseUpHandler;
				u.LostMouseCapture += lostCaptureHandler;
			};
		}
		#endregion //Constructor

		#region Current State
		#region Menu
		protected XamRadialMenu Menu
		{
			get; set;
		}
		#region RootVisual
		/// <summary>
		/// The root visual is held only through a weak reference, so this view does not keep it
		/// alive.
		/// </summary>
		private WeakReference _rootVisual;
		private UIElement RootVisual
		{
            get
            {
                return CoreUtilities.GetWeakReferenceTargetSafe(this._rootVisual) as UIElement;
            }

			// Assigning the same element does nothing. A change moves the KeyUp subscription from
			// the old root to the new one, and null just unsubscribes.
			set
			{
				UIElement oldValue = this.RootVisual;
				if (value != oldValue)
				{
					if (oldValue != null)
					{
						// unsubscribe
						oldValue.KeyUp -= this.OnRootVisualKeyUp;
					}
					this._rootVisual = value != null ? new WeakReference(value) : null;
					if (value != null)
					{ 
						// subscribe
						value.KeyUp += this.OnRootVisualKeyUp;
					}
				}
			}
		}
		#endregion //RootVisual
		#endregion //Menu
		#region View
		#endregion //View
		#endregion //Current State

		#region Methods
		#region Public
		/// <summary>
		/// Collapsed rather than Hidden, so an inactive path takes no layout space.
		/// </summary>
		public void PathDeactivate(System.Windows.Shapes.Path p)
		{
			p.Visibility = Visibility.Collapsed;
		}
		public void PathActivate(System.Windows.Shapes.Path p)
		{
			p.Visibility = Visibility.Visible;
		}
		/// <summary>
		/// Custom paths go into CustomItemPathPanel with no explicit z-index, unlike the wedge and
		/// menu parts.
		/// </summary>
		public System.Windows.Shapes.Path CustomPathCreate()
		{
			System.Windows.Shapes.Path p = new System.Windows.Shapes.Path();		
			Menu.CustomItemPathPanel.Children.Add(p);
			return p;
		}
		/// <summary>
		/// The path is removed from whichever Panel is its visual parent; if it has no Panel
		/// parent, nothing happens.
		/// </summary>
		public void CustomPathDestroy(System.Windows.Shapes.Path p)
		{
			Panel c = VisualTreeHelper.GetParent(p) as Panel;
			if (c != null)
				c.Children.Remove(p);
		}

		/// <summary>
		/// Wedge parts are layered in ItemPathPanel in this order: OuterRing 200, OuterRingArrow
		/// 300, ToolArea 500, ColorWellPreview 600, ToolCheckmark 700, ToolHighlight 800. Any part
		/// not listed gets 0, so a highlight draws over its checkmark and both draw over the tool
		/// area.
		/// </summary>
		public System.Windows.Shapes.Path PathCreate(RadialMenuWedgePart part)
		{
			System.Windows.Shapes.Path p = new System.Windows.Shapes.Path();
			int z = 0;
			switch (part)
			{
				case RadialMenuWedgePart.OuterRing:
					z = 200;
					break;
				case RadialMenuWedgePart.OuterRingArrow:
					z = 300;
					break;

				case RadialMenuWedgePart.ToolArea:
					z = 500;
					break;
				case RadialMenuWedgePart.ColorWellPreview:
					z = 600;
					break;

				case RadialMenuWedgePart.ToolCheckmark:
					z = 700;
					break;
				case RadialMenuWedgePart.ToolHighlight:
					z = 800;
					break;
			}
			Panel.SetZIndex(p, z);
			Menu.ItemPathPanel.Children.Add(p);
			return p;
		}
		/// <summary>
		/// The path is detached from its visual parent panel, whatever panel that is.
		/// </summary>
		public void PathDestroy(RadialMenuWedgePart part, System.Windows.Shapes.Path p)
		{
			Panel c = VisualTreeHelper.GetParent(p) as Panel;
			if (c != null)
				c.Children.Remove(p);
		}
		/// <summary>
		/// Menu parts go to OuterPathPanel by default: Menu at 0 and OuterRing at 100. InnerRing
		/// (900) and InnerRingFocus (1000) move to CenterButtonPanel beside the center content, and
		/// unlisted parts stay in OuterPathPanel at 0.
		/// </summary>
		public System.Windows.Shapes.Path PathCreate(RadialMenuPart part)
		{
			System.Windows.Shapes.Path p = new System.Windows.Shapes.Path();
			Panel parent = Menu.OuterPathPanel;
			int z = 0;
			switch (part)
			{
				case RadialMenuPart.Menu: z = 0; break;
				case RadialMenuPart.OuterRing: z = 100; break;
				case RadialMenuPart.InnerRing: z = 900; parent = Menu.CenterButtonPanel; break;
				case RadialMenuPart.InnerRingFocus: z = 1000; parent = Menu.CenterButtonPanel; break;
			}
			Panel.SetZIndex(p, z);
			parent.Children.Add(p);
			return p;
		}
		public void PathDestroy(RadialMenuPart part, System.Windows.Shapes.Path p)
		{
			Panel c = VisualTreeHelper.GetParent(p) as Panel;
			if (c != null)
				c.Children.Remove(p);
		}
		public void LabelDeactivate(System.Windows.Controls.TextBlock t)
		{
			t.Visibility = Visibility.Collapsed;

		}

		public void LabelActivate(System.Windows.Controls.TextBlock t)
		{
			t.Visibility = Visibility.Visible;
		}
		/// <summary>
		/// Labels share CustomItemPathPanel with custom paths and are removed the same way, through
		/// their visual parent.
		/// </summary>
		public System.Windows.Controls.TextBlock LabelCreate()
		{
			TextBlock t = new TextBlock();			
			Menu.CustomItemPathPanel.Children.Add(t);
			return t;
		}
		public void LabelDestroy(TextBlock t)
		{
			Panel c = VisualTreeHelper.GetParent(t) as Panel;
			if (c != null)
				c.Children.Remove(t);
		}
		#endregion //Public

		#region Internal
		#region General Methods 
		#region OnVisibleItemPositionsChanged
		/// <summary>
		/// The lookup is rebuilt from scratch each time. If an item appears twice, its later
		/// position wins, and an empty list leaves every lookup returning null.
		/// </summary>
		internal void OnVisibleItemPositionsChanged(List<RadialMenuItemPosition> visibleItems)
		{
			this._visibleItemPositions.Clear();
			foreach (RadialMenuItemPosition p in visibleItems)
			{
				this._visibleItemPositions[p.Item] = p;
			}
		}
		#endregion //OnVisibleItemPositionsChanged

		#region OnLevelCountChanged
		internal void OnLevelCountChanged()
		{
			this.InitializeCenterButton();
		}
		#endregion //OnLevelCountChanged

		#region CenterButton
		private ContentControl _centerButtonPresenter;
		/// <summary>
		/// At the root (LevelCount 0 or 1), the presenter shows CenterButtonContent with no
		/// template. At deeper levels (for example LevelCount 2), it clears the content and shows
		/// CenterButtonBackTemplate. Each branch clears the property the other one sets.
		/// </summary>
		private void InitializeCenterButton()
		{
			this._centerButtonPresenter.Width = Menu.CenterButtonContentWidth;
			this._centerButtonPresenter.Height = Menu.CenterButtonContentHeight;
			if (Menu.LevelCount < 2)
			{
				this._centerButtonPresenter.ContentTemplate = null;
				this._centerButtonPresenter.Content = Menu.CenterButtonContent;
			}
			else
			{
				this._centerButtonPresenter.Content = null;
				this._centerButtonPresenter.ContentTemplate = Menu.CenterButtonBackTemplate;
			}
		}

		/// <summary>
		/// Content in the center button that uses Foreground takes the inner ring's stroke brush,
		/// so the two match.
		/// </summary>
		internal void OnCenterRingBrushesUpdated()
		{
			this._centerButtonPresenter.Foreground = this.Menu.CurrentFrame.InnerRing.Stroke;
		}

		/// <summary>
		/// Measuring against infinite space returns the presenter's natural size. Because Width and
		/// Height come from the menu, those values normally determine the result.
		/// </summary>
		internal Size GetCenterButtonSize()
		{
			this._centerButtonPresenter.Measure(new Size(Double.PositiveInfinity, Double.PositiveInfinity));
			return this._centerButtonPresenter.DesiredSize;
		}

		/// <summary>
		/// This uses the DesiredSize from the last measure, so it should follow GetCenterButtonSize
		/// or a layout pass. Example: center (100,100) and content 40x30 give X = 80 and Y = 85. A
		/// frozen transform can't be changed, so it is replaced with a new one.
		/// </summary>
		internal void PositionCenterContent(Point center)
		{
			Size contentSize = _centerButtonPresenter.DesiredSize;
			TranslateTransform transform = this._centerButtonPresenter.RenderTransform as TranslateTransform;
			if (transform.IsFrozen)
			{
				this._centerButtonPresenter.RenderTransform = transform = new TranslateTransform();
			}
			transform.X = center.X - contentSize.Width / 2;
			transform.Y = center.Y - contentSize.Height / 2;
		}
		#endregion //CenterButton

		#region RootItems
		internal IList<RadialMenuItemBase> RootItems
		{
			get { return this._itemGenerator.Containers; }
		}

		internal RadialMenuItemBase ContainerFromItem(object item)
		{
			return this._itemGenerator.GetCreatedContainer(item);
		}
		#endregion //RootItems

		#region OnMenuPropertyChanged
		/// <summary>
		/// A new ItemContainerTemplate regenerates all containers, but only once the generator has
		/// a panel to put them in.
		/// </summary>
		internal void OnMenuPropertyChanged(string propertyName, object oldValue, object newValue)
		{
			if (propertyName == "CenterButtonBackTemplate" || propertyName == "CenterButtonContentHeight"||
				propertyName == "CenterButtonContentWidth" || propertyName == "CenterButtonContent")
			{
				InitializeCenterButton();
			}
			else if (propertyName == "ItemContainerTemplate")
			{
				if (this._itemGenerator.Panel != null)
				{
					this._itemGenerator.RemoveCreatedContainers();
					this._itemGenerator.CreateAllContainers();
				}
			}
		}
		#endregion //OnMenuPropertyChanged

		#endregion //General Methods

		#region Rendering
		#region OnInit
		public void OnInit()
		{
			// A transparent fill gives the focus ring a non-null fill, which in WPF makes its
			// interior hit-testable while drawing nothing.
			this.Menu.CurrentFrame.InnerRingFocus.Fill = new SolidColorBrush() { Color = Colors.Transparent };		
		}
		#endregion //OnInit

		#region ArrangeComplete
		public void ArrangeComplete()
		{
			// Clears the flag that ScheduleArrange set, after the layout pass has used it.
			this._shouldUpdateView = false;		
		}
		#endregion //ArrangeComplete

		#region ScheduleArrange
		/// <summary>
		/// The flag is set before the measure of all four layers is invalidated, so the next layout
		/// pass sees ShouldUpdateRender as true.
		/// </summary>
		public void ScheduleArrange()
		{
			this._shouldUpdateView = true;
			// Invalidating the layout to force a new arrange
			this.Menu.OuterPathPanel.InvalidateMeasure();
			this.Menu.ItemPathPanel.InvalidateMeasure();
			this.Menu.ItemPanel.InvalidateMeasure();
			this.Menu.CenterButtonPanel.InvalidateMeasure();
		}
		#endregion //ScheduleArrange

		#region ShouldUpdateRender
		public bool ShouldUpdateRender
		{
			get { return this._shouldUpdateView; }
		}
		#endregion //ShouldUpdateRender
		#endregion //Rendering
		#endregion //Internal

		#region Private
		#region Methods
		/// <summary>
		/// Returns null for any item not in the list last passed to OnVisibleItemPositionsChanged.
		/// </summary>
		internal RadialMenuItemPosition GetVisibleItemPosition(RadialMenuItemBase item)
		{
			RadialMenuItemPosition pos;
			if (!this._visibleItemPositions.TryGetValue(item, out pos))
				return null;
			return pos;
		}
		#endregion //Methods

		#region Data
		#region _visibleItemPositions
		private Dictionary<RadialMenuItemBase, RadialMenuItemPosition> _visibleItemPositions;
		#endregion //_visibleItemPositions
		#region _shouldUpdateView
		private bool _shouldUpdateView;
		#endregion //_shouldUpdateView
		#region _itemGenerator
		private PanelItemContainerGenerator<RadialMenuItemBase> _itemGenerator;
		#endregion //_itemGenerator
		#endregion //Data
		#endregion //Private
		#endregion //Methods

		#region ToolTip Helper
		private ContentPresenter _toolTipPresenter;
		private InfoTipHelper _toolTipHelper;

		/// <summary>
		/// If the item's tool tip is disabled, any tool tip already showing is hidden. The helper
		/// and presenter are created on first use and reused afterwards. The presenter is not
		/// hit-testable, so the tool tip never blocks the mouse.
		/// </summary>
		internal void ShowToolTip(RadialMenuItemBase item)
		{
			if (!item.IsToolTipEnabled)
			{
				this.HideToolTip();
				return;
			}
			if (this._toolTipHelper == null)
			{
				this._toolTipPresenter = new ContentPresenter() { IsHitTestVisible = false };
				this._toolTipHelper = new InfoTipHelper(this._toolTipPresenter, this.Menu, this.Menu.ItemPathPanel, Rect.Empty, new Point(), InfoTipPlacement.AboveExclusionAndLeftOfMouse);
				this._toolTipHelper.CustomCallback = GetToolTipRect;
				this._toolTipHelper.IsHitTestVisible = false;
			}

			this._toolTipPresenter.ContentTemplate = item.ToolTipTemplate;
			// The context carries both the item and its resolved tool tip, so the item's template
			// can bind to either. ExportVisualData reads this same object.
			this._toolTipPresenter.Content = new RadialMenuToolTipContext() { Item = item, ToolTip = item.ToolTipResolved };
			this._toolTipHelper.Show();
		}

		/// <summary>
		/// The area to avoid is the open menu's Viewport. When the menu is closed, it is the center
		/// button's rectangle around the frame center, enlarged by the outer ring thickness. Either
		/// area is then enlarged by a 6 margin.
		/// </summary>
		private Rect GetToolTipRect(Size contentSize, Rect proposedRect, InfoTipHelper helper)
		{
			const double MARGIN = 6;
			Rect size = new Rect(0, 0, contentSize.Width, contentSize.Height);
			LiteRect viewport;
			if (Menu.IsOpen)
				viewport = Menu.Viewport;
			else
			{
				Point center = this.Menu.CurrentFrame.Center;
				Size buttonSize = this.GetCenterButtonSize();
				viewport = new LiteRect(center.X - buttonSize.Width / 2, center.Y - buttonSize.Height / 2, buttonSize.Width, buttonSize.Height);
				viewport = ShapeUtilities.InflateSafe(viewport, Menu.OuterRingThickness, Menu.OuterRingThickness);
			}
			viewport = ShapeUtilities.InflateSafe(viewport, MARGIN, MARGIN);

			Rect screenBounds;
			try
			{
				// If the work area can't be found, the tool tip is placed at the local origin and
				// _lastToolTipRect keeps its old value.
				screenBounds = Utilities.GetWorkArea(this.Menu);
			}
			catch (InvalidOperationException)
			{
				// the screen rect can't be determined... just return something the user can see
				return size;
			}

			// Translate screen to local
			Point topLeft = Utilities.PointFromScreenSafe(this.Menu, screenBounds.TopLeft);
			// The screen corners are converted into menu-local coordinates so they can be compared
			// with the candidate rectangles.
			Point bottomRight = Utilities.PointFromScreenSafe(this.Menu, screenBounds.BottomRight);
			Rect transformedScreenBounds = Utilities.RectFromPoints(topLeft, bottomRight);

			// Five placements are tried in order: centered above, right, left, below and 16 left
			// of center, then inside the top edge. The first one fully inside the work area is
			// used, and if none fits, the last one is kept. Example: with an enlarged area of
			// (0,0,200,200) and an 80x20 tip, the first try is (60,-20); if that is off screen,
			// the next is (200,90).
			for (int i = 0; i < 5; i++)
			{
				switch (i)
				{
					case 0: proposedRect = new Rect(viewport.X + viewport.Width / 2 - size.Width / 2, viewport.Y - size.Height, size.Width, size.Height);
						break;
					case 1: proposedRect = new Rect(viewport.X + viewport.Width, viewport.Y + viewport.Height / 2 - size.Height / 2, size.Width, size.Height);
						break;
					case 2: proposedRect = new Rect(viewport.X - size.Width, viewport.Y + viewport.Height / 2 - size.Height / 2, size.Width, size.Height);
						break;
					case 3: proposedRect = new Rect(viewport.X + viewport.Width / 2 - 16 - size.Width, viewport.Y + viewport.Height, size.Width, size.Height);
						break;
					case 4: proposedRect = new Rect(viewport.X + viewport.Width / 2 - size.Width / 2, viewport.Y + MARGIN, size.Width, size.Height);
						break;
				}
				if (transformedScreenBounds.Contains(proposedRect))
					break;
			}

			// Kept so ExportVisualData can report where the tool tip was last placed.
			this._lastToolTipRect = proposedRect;
			return proposedRect;
		}

		private Rect _lastToolTipRect;

		/// <summary>
		/// Clearing Content also stops ExportVisualData from reporting a tool tip that is no longer
		/// shown.
		/// </summary>
		internal void HideToolTip()
		{
			if (this._toolTipHelper != null)
			{
				this._toolTipHelper.Hide();
				this._toolTipPresenter.Content = null;                
			}
		}
		#endregion //ToolTip Helper

		#region KeyTip Helper
		private List<Popup> _keyTipPopups = new List<Popup>();
		/// <summary>
		/// This is the element that had focus before Alt moved focus into the menu, held weakly and
		/// used at most once.
		/// </summary>
		private WeakReference _previousFocus;
		#region RestoreFocus
		/// <summary>
		/// The stored element is cleared before use, so focus is restored only once per Alt
		/// activation. A ContentElement is tried first and a UIElement after that. If the menu
		/// still has focus after both attempts, focus moves to the root visual so the menu gives it
		/// up.
		/// </summary>
		internal void RestoreFocus()
		{
            if (this.Menu.IsInDesignMode == true)
                return;

			var elementWithKeyboardFocus = CoreUtilities.GetWeakReferenceTargetSafe(this._previousFocus) as DependencyObject;
			this._previousFocus = null;
			var element = elementWithKeyboardFocus as ContentElement;
			if (element != null && element.Focus())
				return;

			if (elementWithKeyboardFocus is UIElement)
				PresentationUtilities.Focus(elementWithKeyboardFocus as UIElement);

			if (this.IsFocused)
			{
				UIElement rootVisual = PresentationUtilities.GetRootVisual(this.Menu) as UIElement;
				if (rootVisual != null)
					PresentationUtilities.Focus(rootVisual);
			}
		}
		#endregion //RestoreFocus

		#region IsAltKey
		internal bool IsAltKey(Key key)
		{
			return PresentationUtilities.IsAltKey(key);
		}
		#endregion //IsAltKey

		#region OnRootVisualKeyUp
		/// <summary>
		/// The root visual and the custom drop-down presenter both send their key-ups here. If Alt
		/// is pressed while the menu has focus, focus goes back to where it was. If the menu is not
		/// focused and may be visible, focus moves into the menu and key tips appear, unless focus
		/// is already on some XamRadialMenu. Escape while the menu is open acts like a
		/// center-button click.
		/// </summary>
		private void OnRootVisualKeyUp(object sender, KeyEventArgs e)
		{
			var key = PresentationUtilities.GetKey(e);
			if (this.IsAltKey(key))
			{
				if (this.IsFocused)
				{
					this.RestoreFocus();
					e.Handled = true;
				}
				else if (PresentationUtilities.MayBeVisible(this.Menu))
				{

					
					var oldFocus = PresentationUtilities.GetElementWithKeyboardFocus();
					if (oldFocus is XamRadialMenu)
						return;

					// The earlier focus is recorded only after the menu has actually taken focus.
					// If FocusInternal fails, nothing changes and the key is not handled.
					if (this.Menu.FocusInternal() && this.IsFocused)
					{
						this._previousFocus = oldFocus != null ? new WeakReference(oldFocus) : null;
						this.Menu.DisplayKeyTips();
						e.Handled = true;
					}
				}
			}
			else if (key == Key.Escape && this.Menu.IsOpen)
			{
				// when the ESCAPE key is pressed while the menu is open
				// then process the click of the center button
				this.Menu.ProcessCenterButtonClick();
				e.Handled = true;
			}			
		}
		#endregion //OnRootVisualKeyUp

		#region IsFocused
		/// <summary>
		/// True only when the menu element itself has keyboard focus, not one of its children.
		/// </summary>
		internal bool IsFocused
		{
			get { return PresentationUtilities.GetElementWithKeyboardFocus() == this.Menu; }
		}
		#endregion //IsFocused

		#region HideKeyTips
		/// <summary>
		/// Closes every key tip popup and drops them all, so the next ShowKeyTips builds new
		/// popups.
		/// </summary>
		internal void HideKeyTips()
		{
			foreach (var popup in this._keyTipPopups)
			{
				popup.IsOpen = false;
			}
			this._keyTipPopups.Clear();
		}
		#endregion //HideKeyTips

		#region ShowKeyTips
		/// <summary>
		/// Popups are reused by index and new ones are created only for extra tips. Surplus popups
		/// are closed and removed from the end. Example: with 5 existing popups and 3 tips, indexes
		/// 0 to 2 are reused, then 4 and 3 are removed.
		/// </summary>
		internal void ShowKeyTips(List<KeyTipInfo> keyTips)
		{
			var template = this.Menu.KeyTipTemplate;
			var oldCount = this._keyTipPopups.Count;
			var itemCount = keyTips.Count;

			// The transform stays null, so positions are used as offsets relative to
			// ItemPathPanel, the Relative placement target.
			var rootTransform = (GeneralTransform)null;
			
			for (int i = 0; i < itemCount; i++)
			{

				var keyTip = keyTips[i];

				Popup popup;
				ContentPresenter presenter;
				if (i >= oldCount)
				{
					popup = new Popup();
					popup.AllowsTransparency = true;
					popup.PlacementTarget = this.Menu.ItemPathPanel;
					popup.PopupAnimation = PopupAnimation.None;
					popup.Placement = PlacementMode.Relative;
					popup.StaysOpen = true;
					presenter = new ContentPresenter();
					popup.Child = presenter;
					this._keyTipPopups.Add(popup);
				}
				else
				{
					popup = this._keyTipPopups[i];
					presenter = popup.Child as ContentPresenter;
				}

				popup.Tag = keyTip;
				// The tag carries the popup, key tip and transform so that the SizeChanged handler
				// can place the popup again when its real size differs from the measured one.
				presenter.Tag = Tuple.Create(popup, keyTip, rootTransform);
				presenter.ContentTemplate = template;
				presenter.Content = keyTip.CalculatedKeyTip;
				// Measuring first gives the position calculator a size before the popup is ever
				// shown.
				presenter.Measure(new Size(Double.PositiveInfinity, Double.PositiveInfinity));                
				presenter.SizeChanged += this.OnKeyTipContentSizeChanged;

				this.InitializeKeyTipPopupPos(popup, presenter.DesiredSize, keyTip, rootTransform);

				popup.IsOpen = true;
			}

			for (int i = oldCount - 1; i >= itemCount; i--)
			{
				var presenter = (FrameworkElement)(this._keyTipPopups[i].Child as ContentPresenter);
				presenter.SizeChanged -= this.OnKeyTipContentSizeChanged;
				presenter.Tag = null;
				this._keyTipPopups[i].IsOpen = false;
				this._keyTipPopups.RemoveAt(i);
			}
		}

		private void InitializeKeyTipPopupPos(Popup p, Size contentSize, KeyTipInfo keyTip, GeneralTransform rootTransform)
		{
			// The key tip's own calculator turns the content size into an offset from
			// ItemPathPanel.
			var pos = keyTip.PositionCalculator(contentSize, keyTip);

			if (rootTransform != null)
				pos = rootTransform.Transform(pos);

			p.HorizontalOffset = pos.X;
			p.VerticalOffset = pos.Y;
		}

		private void OnKeyTipContentSizeChanged(object sender, SizeChangedEventArgs e)
		{
			var data = ((FrameworkElement)sender).Tag as Tuple<Popup, KeyTipInfo, GeneralTransform>;
			this.InitializeKeyTipPopupPos(data.Item1, e.NewSize, data.Item2, data.Item3);
		}
		#endregion //ShowKeyTips
		#region ExportVisualData
		/// <summary>
		/// Only open key tip popups are exported, each with its offsets and the presenter's actual
		/// size. The tool tip is reported from its current context and the last rectangle chosen by
		/// GetToolTipRect.
		/// </summary>
		internal void ExportVisualData(RadialMenuVisualData vd)
		{
			KeyTipVisualDataList keytips = vd.KeyTips = new KeyTipVisualDataList();

			if (_keyTipPopups.Count > 0)
			{
				foreach (Popup p in _keyTipPopups)
				{
					if (p.IsOpen)
					{
						KeyTipVisualData data = new KeyTipVisualData();
						KeyTipInfo info = (KeyTipInfo)p.Tag;
						ContentPresenter presenter = (ContentPresenter)p.Child;
						
						data.KeyTip = info.CalculatedKeyTip;

						Point pt = new Point(p.HorizontalOffset, p.VerticalOffset);
						data.RelativeLeft = pt.X;
						data.RelativeTop = pt.Y;
						data.Width = presenter.ActualWidth;
						data.Height = presenter.ActualHeight;               

						keytips.Add(data);
					}
				}
			}

			if (this._toolTipPresenter != null)
			{
				RadialMenuToolTipContext ctx = this._toolTipPresenter.Content as RadialMenuToolTipContext;
				if (ctx != null)
				{
					RadialMenuItemToolTipVisualData info = new RadialMenuItemToolTipVisualData();

					info.ItemName = ctx.Item.Name;                    
					info.ItemType = ctx.Item.GetType().Name;
					// A null tool tip is exported as empty text instead of null.
					info.ToolTipText = ctx.ToolTip != null ? ctx.ToolTip.ToString() : string.Empty;

					info.RelativeLeft = this._lastToolTipRect.Left;
					info.RelativeTop = this._lastToolTipRect.Top;
					info.Height = this._lastToolTipRect.Height;
					info.Width = this._lastToolTipRect.Width;

					vd.ItemToolTip = info;
				}
			}
		}
		#endregion //ExportVisualData
		#endregion //KeyTip Helper

		#region MeasureText
		internal Size MeasureText(TextBlock tb)
		{
			tb.Measure(new Size(Double.PositiveInfinity, Double.PositiveInfinity));
			return tb.DesiredSize;
		}
		#endregion //MeasureText
		#region DropDown Helpers
		InfoTipHelper _customPopupHelper = null;
		ContentControl _customPopupPresenter = null;

		/// <summary>
		/// The presenter and helper are created once and reused. Cycle navigation keeps Tab inside
		/// the drop-down, while the presenter itself takes no focus. Its key-ups go to
		/// OnRootVisualKeyUp, so Alt and Escape still work while it has focus.
		/// </summary>
		internal void ShowCustomDropDown(object customDropDownContent)
		{
			if (this._customPopupHelper == null)
			{
				this._customPopupPresenter = new ContentControl();                
				Infragistics.Controls.Primitives.XamlHelper.SetTabNavigation(this._customPopupPresenter, KeyboardNavigationMode.Cycle);
				Infragistics.Controls.Primitives.XamlHelper.SetFocusable(this._customPopupPresenter, false);
                this._customPopupPresenter.IsTabStop = false;
				this._customPopupPresenter.KeyUp += this.OnRootVisualKeyUp;

				this._customPopupHelper = new InfoTipHelper(this._customPopupPresenter, this.Menu, this.Menu.ItemPathPanel, Rect.Empty, new Point(), InfoTipPlacement.AboveExclusionAndLeftOfMouse);                
				// StaysOpen is false, so the drop-down can close by itself. Closed then tells the
				// menu, passing whatever content the presenter held at that moment.
				this._customPopupHelper.StaysOpen = false;
				this._customPopupHelper.CustomCallback = GetCustomPopupRect;

				this._customPopupHelper.Opened += (o, e) =>
					{
						// On opening, focus moves into the drop-down unless it already has focus
						// or the menu is in design mode.
						if (this._customPopupPresenter != null && !PresentationUtilities.HasFocus(this._customPopupPresenter) && Menu.IsInDesignMode == false)
						{
							PresentationUtilities.Focus(this._customPopupPresenter);
						}
					};
				this._customPopupHelper.Closed += (o, e) =>
					{
						this.Menu.OnCustomDropDownClosed(((ContentControl)_customPopupPresenter).Content);
					};            
			}

			this._customPopupPresenter.Content = customDropDownContent;            
			this._customPopupHelper.Show();
		}

		/// <summary>
		/// The drop-down is centered on the frame center. Example: center (150,150) and content
		/// 100x60 give (100,120,100,60).
		/// </summary>
		private Rect GetCustomPopupRect(Size contentSize, Rect proposedRect, InfoTipHelper helper)
		{
			Rect size = new Rect(0, 0, contentSize.Width, contentSize.Height);            
			Point center = this.Menu.CurrentFrame.Center;
			return new Rect(center.X - size.Width / 2, center.Y - size.Height / 2, size.Width, size.Height);           
		}
		#endregion //DropDown Helpers

		#region GetItemMeasureTextBlock
		private TextBlock _measureTextBlock;
		internal TextBlock GetItemMeasureTextBlock()
		{
			return _measureTextBlock;
		}
		#endregion //GetItemMeasureTextBlock

		#region HideCustomDropDown
		/// <summary>
		/// If focus is inside the drop-down, it goes back to the menu before the popup hides, so
		/// focus is not left on an element being removed.
		/// </summary>
		internal void HideCustomDropDown(object customDropDownContent)
		{
			if (this._customPopupHelper != null)
			{
				if (PresentationUtilities.HasFocus(this._customPopupPresenter))
					this.Menu.FocusInternal();

				this._customPopupHelper.Hide();
				this._customPopupPresenter.Content = null;
			}
		}
		#endregion //HideCustomDropDown

		#region OnBeforeOpen
		/// <summary>
		/// The method body is empty, so calling it has no effect.
		/// </summary>
		internal void OnBeforeOpen()
		{
			
		} 
		#endregion //OnBeforeOpen

		#region OnAfterClose
		internal void OnAfterClose()
		{
			
		}
		#endregion //OnAfterClose

		#region PixelScalingRatioChanged
		internal void PixelScalingRatioChanged()
		{
			
		} 
		#endregion //PixelScalingRatioChanged
	}
}
