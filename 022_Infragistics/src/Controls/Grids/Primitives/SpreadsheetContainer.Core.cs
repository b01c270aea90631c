/*
 * Lays out and drives the sheet tab strip and supplies the two layer containers for scroll regions
 * and panes. The scroll region and pane panels only supply their interaction manager and touch
 * helper to the generic base container. The public tab panel passes measure, arrange, mouse input
 * and bring-into-view requests to a nested layout manager. That manager calls back into the panel
 * to add or remove tab visuals as children, capture the mouse, and start or end drag feedback with
 * a custom cursor and an optional drop indicator. The panel's InterTabSpacing and ReverseTabZIndex
 * values are pushed onto whichever tab manager is current, both when they change and when a tab
 * manager is assigned.
 */
using System;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Controls.Primitives;
using System.Windows.Input;
using Infragistics.Controls.Core;
using Infragistics.Controls.Primitives;
using Infragistics.Controls.Grids;
using Infragistics.Collections;
using Infragistics.Controls.Grids.Core;
using System.Collections.Generic;
using System.Windows.Media;

namespace Infragistics.Controls.Grids.Primitives
{
	/// <summary>
	/// Layer container for a scroll region; unlike the pane panel it creates and owns its own touch
	/// helper.
	/// </summary>
	internal class SpreadsheetScrollRegionPanel : SpreadsheetElementLayerContainer<SpreadsheetScrollRegion>
	{
		#region Overrides

		/// <summary>
		/// The base constructor stores the view before calling this, so this.View is already set
		/// here.
		/// </summary>
		internal override SpreadsheetInteractionManager<SpreadsheetScrollRegion> CreateInteractionManager()
		{
			return new SpreadsheetScrollRegionInteractionManager( this.View, this );
		}

		#endregion // Overrides

		#region Properties

		#region TouchHelper

		private ScrollInfoTouchHelper _scrollTouchHelper;

		/// <summary>
		/// Created on first access; the "as" casts give null for whichever region kind the view is
		/// not, so the helper receives only the row or column role that applies.
		/// </summary>
		internal override ScrollInfoTouchHelper TouchHelper
		{
			get 
			{
				if( _scrollTouchHelper == null )
					_scrollTouchHelper = new SpreadsheetTouchScrollHelper(this.View as SpreadsheetRowScrollRegion, this.View as SpreadsheetColumnScrollRegion);

				return _scrollTouchHelper; 
			}
		}

		#endregion // TouchHelper

		#endregion // Properties

		#region Constructor

		internal SpreadsheetScrollRegionPanel( SpreadsheetScrollRegion scrollRegion )
			: base( scrollRegion )
		{
		}

		#endregion // Constructor
	}

	/// <summary>
	/// Layer container for a pane; it has no touch helper of its own and reuses the one exposed by
	/// the pane it shows.
	/// </summary>
	internal class SpreadsheetPanePanel : SpreadsheetElementLayerContainer<SpreadsheetPane>
	{
		#region Overrides

		internal override SpreadsheetInteractionManager<SpreadsheetPane> CreateInteractionManager()
		{
			return new SpreadsheetPaneInteractionManager( this.View, this );
		}

		#endregion // Overrides

		#region Properties

		#region TouchHelper

		internal override ScrollInfoTouchHelper TouchHelper
		{
			get { return this.View.TouchHelper; }
		}

		#endregion // TouchHelper

		#endregion // Properties

		#region Constructor

		internal SpreadsheetPanePanel( SpreadsheetPane pane )
			: base( pane )
		{
		}

		#endregion // Constructor
	}

	/// <summary>
	/// Helper element used for displaying tab items.
	/// </summary>
	public class SpreadsheetTabItemPanel : Panel
	{
		#region Nested

		/// <summary>
		/// Adapts the platform-neutral tab layout logic to WPF: tab visuals are SpreadsheetTabItem
		/// children of the owning panel, and invalidation, mouse capture and drag notifications are
		/// sent back to that panel.
		/// </summary>
		private class WpfSpreadsheetTabItemLayoutManager : SpreadsheetTabItemLayoutManager<SpreadsheetTabItem>
		{
			#region Member Variables

			private readonly SpreadsheetTabItemPanel _panel;

			#endregion // Member Variables

			#region Constructor

			internal WpfSpreadsheetTabItemLayoutManager(SpreadsheetTabItemPanel panel)
			{
				_panel = panel;
			}

			#endregion // Constructor

			#region Methods

			#region CreateVisual

			/// <summary>
			/// New tabs take the panel's current resource provider here; later provider changes
			/// reach existing tabs through the panel's ResourceProvider setter.
			/// </summary>
			protected override SpreadsheetTabItem CreateVisual(SpreadsheetTabInfo tab)
			{
				SpreadsheetTabItem item = new SpreadsheetTabItem();
				item.Tab = tab;
				item.ResourceProvider = _panel.ResourceProvider;

				_panel.Children.Add(item);

				return item;
			}

			#endregion // CreateVisual

			#region RemoveVisual

			/// <summary>
			/// Removes the child first, then clears its provider and tab so the detached item holds
			/// no references to them.
			/// </summary>
			protected override void RemoveVisual(SpreadsheetTabItem visual)
			{
				_panel.Children.Remove(visual);
				visual.ResourceProvider = null;
				visual.Tab = null;
			}

			#endregion // RemoveVisual

			#region ArrangeVisual

			protected override void ArrangeVisual(SpreadsheetTabItem visual, Rect arrangeRect)
			{
				visual.Arrange(arrangeRect);
			}

			#endregion // ArrangeVisual

			#region VerifyItemDesiredSizes

			/// <summary>
			/// Measures each tab with unlimited space so DesiredSize is its natural size;
			/// GetDesiredItemWidth and GetDesiredItemHeight read DesiredSize and rely on this
			/// having run first.
			/// </summary>
			protected override void VerifyItemDesiredSizes()
			{
				foreach (SpreadsheetTabItem visual in this.TabVisuals)
				{
					visual.Measure(new Size(double.PositiveInfinity, double.PositiveInfinity));
				}
			}

			#endregion // VerifyItemDesiredSizes

			#region GetDesiredItemWidth

			protected override double GetDesiredItemWidth(SpreadsheetTabItem visual)
			{
				return visual.DesiredSize.Width;
			}

			#endregion // GetDesiredItemWidth

			#region GetDesiredItemHeight

			/// <summary>
			/// Uses the tallest tab, e.g. tabs 20, 22 and 18 high give 22; with no tabs the result
			/// is 0.
			/// </summary>
			protected override double GetDesiredItemHeight()
			{
				double height = 0;
				foreach (SpreadsheetTabItem item in this.TabVisuals)
				{
					height = Math.Max(height, item.DesiredSize.Height);
				}
				return height;
			}

			#endregion // GetDesiredItemHeight

			#region GetRelativePosition

			/// <summary>
			/// Converts a point given in the tab's own coordinates into the panel's coordinate
			/// space.
			/// </summary>
			protected override Point GetRelativePosition(SpreadsheetTabItem visual, double x, double y)
			{
				return visual.TransformToAncestor(_panel).Transform(new Point(x, y));
			}

			#endregion // GetRelativePosition

			#region GetTab

			protected override SpreadsheetTabInfo GetTab(SpreadsheetTabItem visual)
			{
				return visual.Tab;
			}

			#endregion // GetTab

			#region GetTabItemAreaWidth

			/// <summary>
			/// ActualWidth comes from the panel's last arrange pass, so it is 0 before the first
			/// layout.
			/// </summary>
			protected override double GetTabItemAreaWidth()
			{
				return _panel.ActualWidth;
			}

			#endregion // GetTabItemAreaWidth

			#region InvalidateArrange

			protected override void InvalidateArrange()
			{
				_panel.InvalidateArrange();
			}

			#endregion // InvalidateArrange

			#region InvalidateMeasure

			protected override void InvalidateMeasure()
			{
				_panel.InvalidateMeasure();
			}

			#endregion // InvalidateMeasure

			#region OnDragEnded

			protected override void OnDragEnded()
			{
				_panel.OnDragEnded();
			}

			#endregion // OnDragEnded

			#region OnDragStarted

			protected override void OnDragStarted()
			{
				_panel.OnDragStarted();
			}

			#endregion // OnDragStarted

			#region OnTabManagerChanged

			/// <summary>
			/// The old manager is reset to -1, the property's default, so it no longer keeps this
			/// panel's spacing; the new one receives the current value, and the panel is remeasured
			/// because tab widths depend on it.
			/// </summary>
			protected override void OnTabManagerChanged(SpreadsheetTabManager oldValue, SpreadsheetTabManager newValue)
			{
				if (oldValue != null)
				{
					oldValue.InterTabSpacing = -1;
				}

				if (newValue != null)
				{
					newValue.InterTabSpacing = _panel.InterTabSpacing;
				}

				_panel.InvalidateMeasure();
			}

			#endregion // OnTabManagerChanged

			#region PositionDropIndicator

			/// <summary>
			/// The indicator exists only while a drag is running and a drop indicator template was
			/// found when the drag started.
			/// </summary>
			protected override void PositionDropIndicator()
			{
				if (_panel._dragIndicator != null)
					_panel._dragIndicator.Show();
			}

			#endregion // PositionDropIndicator

			#region Spreadsheet

			/// <summary>
			/// Walks up the ancestors on every access to find the hosting XamSpreadsheet; gives
			/// null when the panel is not inside one.
			/// </summary>
			internal override Spreadsheet Spreadsheet
			{
				get
				{
					XamSpreadsheet control = Infragistics.Windows.Utilities.GetAncestorFromType(_panel, typeof(XamSpreadsheet), true) as XamSpreadsheet;

					if (control == null)
						return null;

					return control.Implementation;
				}
			}

			#endregion // Spreadsheet

			#region ReleaseMouseCapture

			protected override void ReleaseMouseCapture()
			{
				_panel.ReleaseMouseCapture();
			}

			#endregion // ReleaseMouseCapture

			#region CaptureMouse

			protected override bool CaptureMouse()
			{
				return _panel.CaptureMouse();
			}

			#endregion // CaptureMouse

			#region CaptureMouseForTab

			protected override bool CaptureMouseForTab(SpreadsheetTabItem tab)
			{
				return tab.CaptureMouse();
			}

			#endregion // CaptureMouseForTab

			#region ReleaseMouseCaptureForTab

			protected override void ReleaseMouseCaptureForTab(SpreadsheetTabItem tab)
			{
				tab.ReleaseMouseCapture();
			}

			#endregion // ReleaseMouseCaptureForTab

			#endregion // Methods
		}

		#endregion // Nested

		#region Member Variables

		private WpfSpreadsheetTabItemLayoutManager _layoutManager;
		private RectangleGeometry _clipGeometry;
		private SpreadsheetResourceProvider _resourceProvider;
		private CustomCursorHelper _cursorHelper;
		/// <summary>
		/// Non-null only between OnDragStarted and OnDragEnded, and only when the resource provider
		/// supplied an indicator template.
		/// </summary>
		private InfoTipHelper _dragIndicator;

		#endregion // Member Variables

		#region Constructor

		/// <summary>
		/// Creates a new <see cref="SpreadsheetTabItemPanel"/>
		/// </summary>
		public SpreadsheetTabItemPanel()
		{
			// The clip geometry assigned here is resized on every arrange, so tabs extending past
			// the panel bounds are not drawn outside it.
			_layoutManager = new WpfSpreadsheetTabItemLayoutManager(this);
			_clipGeometry = new RectangleGeometry();
			_cursorHelper = new CustomCursorHelper(this, false);
			this.Clip = _clipGeometry;


			this.RequestBringIntoView += new RequestBringIntoViewEventHandler(OnRequestBringIntoView);
		}

		#endregion // Constructor

		#region Base Class Overrides

		#region ArrangeOverride

		/// <summary>
		/// Positions child elements and determines a size for the element.
		/// </summary>
		/// <param name="finalSize">The final area within the parent that this object should use to arrange itself and its children.</param>
		/// <returns>The actual size that is used after the element is arranged in layout.</returns>
		protected override Size ArrangeOverride(Size finalSize)
		{
			// The layout manager positions the tabs, then the clip is set to the final size.
			_layoutManager.Arrange(finalSize.Width, finalSize.Height);

			_clipGeometry.Rect = new Rect(0d, 0d, finalSize.Width, finalSize.Height);
			return finalSize;
		}

		#endregion // ArrangeOverride

		#region MeasureOverride

		/// <summary>
		/// Measures the element.
		/// </summary>
		/// <param name="availableSize">The available size.</param>
		protected override Size MeasureOverride(Size availableSize)
		{
			// Only the width is clamped to the available space; e.g. a desired 500 with 300
			// available gives 300, while the height is returned unchanged even if larger.
			Size desiredSize = _layoutManager.Measure();

			if (desiredSize.Width > availableSize.Width)
				desiredSize.Width = availableSize.Width;

			return desiredSize;
		}

		#endregion // MeasureOverride

		#region OnLostMouseCapture

		/// <summary>
		/// Called when this element loses mouse capture
		/// </summary>
		protected override void OnLostMouseCapture(MouseEventArgs e)
		{
			base.OnLostMouseCapture(e);

			_layoutManager.OnLostMouseCapture();
		}

		#endregion // OnLostMouseCapture

		#region OnMouseDown

		/// <summary>
		/// Called when the mouse button is pressed over the element.
		/// </summary>
		/// <param name="e">Event data for the event.</param>
		protected override void OnMouseDown(MouseButtonEventArgs e)
		{
			// The layout manager sees the press before the base handler; unlike button-up and
			// move, its result does not mark the event handled.
			_layoutManager.OnMouseDown(new MouseProxy(this, e));
			base.OnMouseDown(e);
		}

		#endregion // OnMouseDown

		#region OnMouseLeftButtonUp

		/// <summary>
		/// Called when an unhandled MouseButtonEventArgs.LeftButtonUp attached event reaches an element in its route that is derived from this class.
		/// </summary>
		/// <param name="e">Event data for the event.</param>
		protected override void OnMouseLeftButtonUp(MouseButtonEventArgs e)
		{
			// A true result from the layout manager stops the button-up from being handled further
			// up the tree.
			if (_layoutManager.OnMouseLeftButtonUp(new MouseProxy(this, e)))
			{
				e.Handled = true;
			}

			base.OnMouseLeftButtonUp(e);
		}

		#endregion // OnMouseLeftButtonUp

		#region OnMouseMove

		/// <summary>
		/// Called when the mouse moves within the bounds of the element.
		/// </summary>
		/// <param name="e">Event data for the event.</param>
		protected override void OnMouseMove(MouseEventArgs e)
		{
			base.OnMouseMove(e);

			// The custom cursor is moved and the event marked handled only when the layout manager
			// reports it handled the move.
			if (_layoutManager.OnMouseMove(new MouseProxy(this, e)))
			{
				_cursorHelper.ProcessMouseMove(e);
				e.Handled = true;
			}
		}

		#endregion // OnMouseMove

		#endregion // Base Class Overrides

		#region Properties

		#region Public Properties

		#region InterTabSpacing

		/// <summary>
		/// Identifies the <see cref="InterTabSpacing"/> dependency property
		/// </summary>
		public static readonly DependencyProperty InterTabSpacingProperty = DependencyPropertyUtilities.Register("InterTabSpacing",
			typeof(double), typeof(SpreadsheetTabItemPanel), DependencyPropertyUtilities.CreateMetadata(-1d, new PropertyChangedCallback((d, e) =>
			{
				// With no tab manager attached, the new value is not lost: OnTabManagerChanged
				// copies it when a manager is later assigned.
				SpreadsheetTabItemPanel panel = (SpreadsheetTabItemPanel)d;

				if (panel.TabManager != null)
					panel.TabManager.InterTabSpacing = (double)e.NewValue;
			})));

		/// <summary>
		/// Gets/sets the number of pixels to reduce the widths of each tab by.
		/// </summary>
		/// <seealso cref="InterTabSpacingProperty"/>
		public double InterTabSpacing
		{
			get { return (double)this.GetValue(InterTabSpacingProperty); }
			set { this.SetValue(InterTabSpacingProperty, value); }
		}
		#endregion //InterTabSpacing

		#region ReverseTabZIndex

		/// <summary>
		/// Identifies the <see cref="ReverseTabZIndex"/> dependency property
		/// </summary>
		public static readonly DependencyProperty ReverseTabZIndexProperty = DependencyPropertyUtilities.Register("ReverseTabZIndex",
			typeof(bool), typeof(SpreadsheetTabItemPanel), DependencyPropertyUtilities.CreateMetadata(KnownBoxes.FalseBox, OnReverseTabZIndexChanged));

		/// <summary>
		/// With no tab manager attached, the TabManager setter applies this value when a manager is
		/// later assigned.
		/// </summary>
		private static void OnReverseTabZIndexChanged(DependencyObject d, DependencyPropertyChangedEventArgs e)
		{
			SpreadsheetTabItemPanel panel = (SpreadsheetTabItemPanel)d;
			bool value = (bool)e.NewValue;

			if (panel.TabManager != null)
				panel.TabManager.ReverseZIndex = value;
		}

		/// <summary>
		/// Gets/sets whether the tabs on the left should be rendered below those on the right.
		/// </summary>
		/// <seealso cref="ReverseTabZIndexProperty"/>
		public bool ReverseTabZIndex
		{
			get { return (bool)this.GetValue(ReverseTabZIndexProperty); }
			set { this.SetValue(ReverseTabZIndexProperty, value); }
		}
		#endregion //ReverseTabZIndex

		#endregion // Public Properties

		#region Internal Properties

		#region LayoutManager

		internal SpreadsheetTabItemLayoutManager<SpreadsheetTabItem> LayoutManager
		{
			get { return _layoutManager; }
		}

		#endregion // LayoutManager

		#region ResourceProvider

		/// <summary>
		/// Changing the provider updates every existing tab visual; setting the same instance again
		/// does nothing.
		/// </summary>
		internal SpreadsheetResourceProvider ResourceProvider
		{
			get { return _resourceProvider; }
			set
			{
				if (value != _resourceProvider)
				{
					_resourceProvider = value;

					foreach (SpreadsheetTabItem item in _layoutManager.TabVisuals)
						item.ResourceProvider = value;
				}
			}
		}

		#endregion // ResourceProvider

		#region TabManager

		/// <summary>
		/// Assigning through the layout manager also triggers its tab-manager-change hook, which
		/// handles InterTabSpacing; ReverseZIndex is copied here.
		/// </summary>
		internal SpreadsheetTabManager TabManager
		{
			get { return _layoutManager.TabManager; }
			set
			{
				_layoutManager.TabManager = value;

				if (value != null)
					value.ReverseZIndex = this.ReverseTabZIndex;
			}
		}

		#endregion // TabManager

		#endregion // Internal Properties

		#endregion // Properties

		#region Methods

		#region Private Methods

		#region CalculateDropIndicatorPosition

		/// <summary>
		/// Matches the InfoTipHelper custom callback signature, but only the indicator's measured
		/// content size is used; the proposed rectangle and helper are ignored.
		/// </summary>
		private Rect CalculateDropIndicatorPosition(Size contentSize, Rect proposedRect, InfoTipHelper helper)
		{
			return _layoutManager.CalculateDropIndicatorPosition(contentSize.Width, contentSize.Height);
		}

		#endregion // CalculateDropIndicatorPosition

		#region OnDragEnded

		/// <summary>
		/// The field is cleared before capture is released and the cursor is torn down, so a
		/// PositionDropIndicator call during teardown finds no indicator to show.
		/// </summary>
		private void OnDragEnded()
		{
			InfoTipHelper dragIndicator = _dragIndicator;
			_dragIndicator = null;

			this.ReleaseMouseCapture();
			_cursorHelper.HideTemplate();

			_cursorHelper.Clear();

			if (dragIndicator != null)
			{
				dragIndicator.Hide();
				dragIndicator.Dispose();
			}
		}

		#endregion // OnDragEnded

		#region OnDragStarted

		/// <summary>
		/// With no provider or no indicator template, no drop indicator is created, but the
		/// drag-sheet cursor is still shown.
		/// </summary>
		private void OnDragStarted()
		{
			DataTemplate indicatorTemplate =
				_resourceProvider != null ? _resourceProvider[SpreadsheetResourceId.TabDropIndicatorTemplate] as DataTemplate : null;

			if (indicatorTemplate != null)
			{
				ContentControl content = new ContentControl();
				content.ContentTemplate = indicatorTemplate;

				// The indicator starts with an empty exclusion rect and a zero point; its real
				// position comes from the custom callback once its size is known.
				InfoTipHelper dragIndicator = new InfoTipHelper(content, this, this, Rect.Empty, new Point(0, 0), InfoTipPlacement.AboveExclusionAndLeftOfMouse);
				_dragIndicator = dragIndicator;

				// we need to delay the calculations of the drop indicator until after
				// the desired size has been calculated for the drop indicator.
				dragIndicator.CustomCallback = new Func<Size, Rect, InfoTipHelper, Rect>(CalculateDropIndicatorPosition);
			}

			SpreadsheetCursorManager.InitializeCursorHelper(SpreadsheetCursor.DragSheet, _cursorHelper);
			_cursorHelper.ShowTemplate();
		}

		#endregion // OnDragStarted

		#region OnRequestBringIntoView

		/// <summary>
		/// The request is handled only when it comes from inside a tab item and the layout manager
		/// accepts it; otherwise it keeps bubbling to ancestors.
		/// </summary>
		private void OnRequestBringIntoView(object sender, RequestBringIntoViewEventArgs e)
		{
			// try to determine the tab item from the parental chain of the original source of the bring into view event
			DependencyObject descendant = e.OriginalSource as DependencyObject;
			// Returns the direct child of this panel that contains the original source, which is a
			// tab item when the request came from within one.
			SpreadsheetTabItem tabItem = PresentationUtilities.GetImmediateDescendant(
				descendant, this) as SpreadsheetTabItem;

			// if the tab item is found then call the bring into view on the tab manager
			if (tabItem != null && _layoutManager.RequestBringIntoView(tabItem.Tab))
			{
				e.Handled = true;
			}
		}

		#endregion // OnRequestBringIntoView

		#endregion // Private Methods

		#endregion // Methods
	}
}
