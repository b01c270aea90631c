/*
 * Tracks the mouse over one element that implements IResizable and turns a press on its left or
 * right edge, followed by a move, into a width resize. Load attaches the mouse and key handlers
 * and Unload detaches them. In between, hovering sets IsCursorSet through DetermineCursor, a left
 * press records the start point and captures the mouse, and moving more than four pixels starts a
 * drag. While dragging, each move computes a width from the start width plus the horizontal mouse
 * offset and reports it to the element, optionally moving a popup indicator. Release, capture loss
 * or Escape ends the drag through EndDragResize, which resets the state flags.
 */
using System;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Controls.Primitives;
using System.Windows.Input;
using System.Windows.Media;
using Infragistics.Controls.Grids.Primitives;


namespace Infragistics.Controls.Grids
{
	/// <summary>
	/// Handles resizing an element with the mouse.
	/// </summary>
	internal class ResizingFrame
	{
		#region Constants
		/// <summary>
		/// Width in pixels of the band inside the element's border where hovering counts as being
		/// on the edge; see DetermineCursorHelper.
		/// </summary>
		private const int ResizingThreshold = 5;
		private const int DraggingThreshold = 4;
		#endregion Constants

		#region Members
		/// <summary>
		/// The constructor guarantees this is non-null and implements IResizable, which the later
		/// casts rely on.
		/// </summary>
		private readonly FrameworkElement _resizedElement;
		private Point _dragStartPoint;

		/// <summary>
		/// Last width sent to Resizing during a drag and passed to ResizeStoped and DoubleClick;
		/// EndDragResize resets it to 0 after a drag.
		/// </summary>
		private double _currentWidth;
		/// <summary>
		/// Width read from ResizingStartValue when a drag begins; each move adds the mouse offset
		/// to it, and a cancel restores it.
		/// </summary>
		private double _originalWidthValue;
		/// <summary>
		/// Tick count of the previous left press, compared against the next press to detect a
		/// double-click.
		/// </summary>
		private long _doubleClickTimeStamp;
		#endregion Members

		#region Constructor
		public ResizingFrame(FrameworkElement element)
		{
			if (element == null)
				throw new ArgumentNullException("element");
			if (!(element is IResizable)) throw new ArgumentException("The element does not implement IResizable interface", "element");
			_resizedElement = element;
		}
		#endregion Constructor

		#region Properties
		/// <summary>
		/// Must be assigned before the mouse is used: ResizingType, IndicatorContainer, Indicator
		/// and DetermineCursor all read it.
		/// </summary>
		public PivotColumnResizingSettings Settings { get; set; }
		public PivotColumnResizingType ResizingType
		{
			get { return Settings.AllowColumnResizing; }
		}
		public Popup IndicatorContainer
		{
			get { return Settings.IndicatorContainer; }
		}
		public Infragistics.Controls.Grids.Primitives.PivotResizingIndicator Indicator
		{
			get { return Settings.Indicator; }
		}
		/// <summary>
		/// Hosts the indicator popup and gives the coordinates for its position; EndDragResize
		/// reads its children once a drag has started, so it must be set by then.
		/// </summary>
		public Panel ResizingPanel { get; set; }
		/// <summary>
		/// Selects which border is the resize handle; DetermineCursorHelper accepts only that edge
		/// and InitializeIndicator places the indicator there.
		/// </summary>
		public ResizingDirection ResizingDirection { get; set; }
		internal bool IsMouseCaptured { get; set; }
		internal bool IsDragging { get; set; }
		internal bool IsCursorSet { get; set; }
		#endregion Properties

		#region Methods

		#region Public

		/// <summary>
		/// The button and key handlers are added with handledEventsToo set to true, so they still
		/// run when a child has already marked the event handled.
		/// </summary>
		internal void Load()
		{
			_resizedElement.MouseMove += ResizedElement_MouseMove;
			_resizedElement.MouseLeave += ResizedElement_MouseLeave;
			_resizedElement.LostMouseCapture += ResizedElement_LostMouseCapture;
			_resizedElement.AddHandler(
				UIElement.MouseLeftButtonDownEvent,
				new MouseButtonEventHandler(ResizedElement_MouseLeftButtonDown), true);
			_resizedElement.AddHandler(
				UIElement.MouseLeftButtonUpEvent,
				new MouseButtonEventHandler(ResizedElement_MouseLeftButtonUp), true);
			_resizedElement.AddHandler(
				UIElement.KeyDownEvent,
				new KeyEventHandler(ResizedElement_KeyDown), true);
		}

		/// <summary>
		/// RemoveHandler matches delegates by target and method, so these new delegates remove the
		/// ones added in Load.
		/// </summary>
		internal void Unload()
		{
			_resizedElement.MouseMove -= ResizedElement_MouseMove;
			_resizedElement.MouseLeave -= ResizedElement_MouseLeave;
			_resizedElement.LostMouseCapture -= ResizedElement_LostMouseCapture;
			_resizedElement.RemoveHandler(
				UIElement.MouseLeftButtonDownEvent,
				new MouseButtonEventHandler(ResizedElement_MouseLeftButtonDown));
			_resizedElement.RemoveHandler(
				UIElement.MouseLeftButtonUpEvent,
				new MouseButtonEventHandler(ResizedElement_MouseLeftButtonUp));
			_resizedElement.RemoveHandler(
				UIElement.KeyDownEvent,
				new KeyEventHandler(ResizedElement_KeyDown));
		}
		/// <summary>
		/// Records the press point in root coordinates as the reference for drag detection and the
		/// width offset. Capture is taken only when the pointer was already on the edge; for a grid
		/// cell or the fields drop area it then runs ProcessUserEdit, returning early if that
		/// reports cancel, and otherwise passes null and the grid's active cell to ChangeEditCell.
		/// </summary>
		protected virtual void InitializeDragResize(MouseButtonEventArgs e)
		{
			var root = PlatformProxy.GetRootVisual(_resizedElement);

			_dragStartPoint = e.GetPosition(root);

			if (IsCursorSet)
			{
				IsMouseCaptured = _resizedElement.CaptureMouse();
				e.Handled = true;

				if (this._resizedElement is PivotGridCellControlBase)
				{
					bool cancelSelection = PivotCellEditController.ProcessUserEdit((this._resizedElement as PivotGridCellControlBase).Cell.Grid, false);
					if (cancelSelection == true)
					{
						return;
					}
					PivotCellEditController.ChangeEditCell(null, (this._resizedElement as PivotGridCellControlBase).Cell.Grid.ActiveCell);
				}
				else if (this._resizedElement is Infragistics.Controls.Grids.Primitives.PivotGridFieldsDropAreaControl)
				{
					bool cancelSelection = PivotCellEditController.ProcessUserEdit((this._resizedElement as Infragistics.Controls.Grids.Primitives.PivotGridFieldsDropAreaControl).Grid, false);
					if (cancelSelection == true)
					{
						return;
					}
					PivotCellEditController.ChangeEditCell(null, (this._resizedElement as Infragistics.Controls.Grids.Primitives.PivotGridFieldsDropAreaControl).Grid.ActiveCell);
				}
			}
		}

		/// <summary>
		/// Positions the popup on the resized border using the element's bounds in ResizingPanel
		/// coordinates, adds it to the panel on first use, sizes the indicator and opens it.
		/// Example: bounds Left 100, Width 80, direction Right gives HorizontalOffset 180.
		/// </summary>
		protected virtual void InitializeIndicator()
		{
			if (ResizingType == PivotColumnResizingType.Indicator)
			{
				Rect bounds = GetBoundsOfElement(_resizedElement, ResizingPanel);
				double zoomFactor = 1;
				if (ResizingDirection == ResizingDirection.Left)
					IndicatorContainer.HorizontalOffset = bounds.Left;
				else
				{
					IndicatorContainer.HorizontalOffset = bounds.Left + bounds.Width / zoomFactor;
				}
				// When the element starts above the panel (negative Top), the popup moves up by
				// the same amount.
				IndicatorContainer.VerticalOffset = DetermineOffsetHeight(bounds);
				if (!ResizingPanel.Children.Contains(IndicatorContainer))
				{
					IndicatorContainer.PlacementTarget = ResizingPanel;
					IndicatorContainer.Placement = PlacementMode.Relative;
					ResizingPanel.Children.Add(IndicatorContainer);
				}
				Indicator.Height = DetermineIndicatorHeight(ResizingPanel, bounds);
				IndicatorContainer.IsOpen = true;
			}
		}
		#endregion Public

		#endregion Methods

		#region Event handlers

		#region Resized element Event Handlers

		/// <summary>
		/// Losing capture ends the resize as a normal stop, not as a cancel.
		/// </summary>
		private void ResizedElement_LostMouseCapture(object sender, MouseEventArgs e)
		{
			EndDragResize(true, false);
		}

		private void ResizedElement_MouseLeftButtonDown(object sender, MouseButtonEventArgs e)
		{
			InitializeDragResize(e);
			CheckForDoubleClick(e);
		}

		private void CheckForDoubleClick(MouseButtonEventArgs e)
		{
			bool isDoubleClick = false;

			// Ticks are 100 ns, so 0.4 * 10000 * 1000 is 4,000,000 ticks, or 0.4 seconds. The
			// timestamp is updated on every press, so three quick presses count as two
			// double-clicks.
			if (DateTime.Now.Ticks - _doubleClickTimeStamp <= 0.4 * 10000 * 1000)
			{
				isDoubleClick = true;
			}
			_doubleClickTimeStamp = DateTime.Now.Ticks;
			// The second press must be on the resize handle; the element receives _currentWidth,
			// which is 0 unless a drag is in progress.
			if (isDoubleClick && DetermineCursor(e))
				((IResizable)_resizedElement).DoubleClick(_currentWidth);
		}

		private void ResizedElement_MouseLeftButtonUp(object sender, MouseButtonEventArgs e)
		{
			EndDragResize(true, false);
		}

		private void ResizedElement_MouseLeave(object sender, MouseEventArgs e)
		{
			// While captured the cursor is kept, so it stays visible when the drag continues
			// outside the element.
			if (_resizedElement.Cursor != null && !IsMouseCaptured)
				_resizedElement.Cursor = null;
		}

		private void ResizedElement_MouseMove(object sender, MouseEventArgs e)
		{
			if (!(_resizedElement is IResizable)) return;
			var resizedObject = (IResizable)_resizedElement;
			// Without capture, moves only update the hover state, and IsCursorSet decides whether
			// the next press captures.
			if (!IsMouseCaptured)
			{
				IsCursorSet = DetermineCursor(e);
				return;
			}

			if (IsDragging)
			{
				//// the point relative to the RootVisual to which MouseCapture was applied
				Point locationOnScreen = e.GetPosition(null);

				var locationInGrid = e.GetPosition(ResizingPanel);
				var Root = PlatformProxy.GetRootVisual(_resizedElement);

				//// transform the the mouse position to the RootVisual coordinates
				var currentPoint =
					TransformPoint(_resizedElement, Root, locationOnScreen);
				var dragStartPoint =
					TransformPoint(_resizedElement, Root, _dragStartPoint);

				// Only horizontal movement counts. Example with no scaling: start width 120, drag
				// start X 300, current X 340 gives 160.
				_currentWidth = _originalWidthValue + (currentPoint.X - dragStartPoint.X);

				resizedObject.Resizing(_currentWidth);

				// The indicator follows the mouse in ResizingPanel coordinates, apart from the
				// width calculation.
				if (ResizingType == PivotColumnResizingType.Indicator)
					IndicatorContainer.HorizontalOffset = locationInGrid.X;
			}
			else
			{
				#region Mouse move/press detection

				if (!IsCursorSet) return;
				Point p = e.GetPosition(null);
				double dx = Math.Abs(p.X - _dragStartPoint.X);
				double dy = Math.Abs(p.Y - _dragStartPoint.Y);

				// A press becomes a drag once the pointer moves more than 4 pixels on either axis
				// from the press point.
				if ((dx > 4 || dy > 4))
				{
					IsDragging = true;
					// ResizingStarting can veto; EndDragResize(false, false) then releases capture
					// without calling ResizeStoped.
					if (!resizedObject.ResizingStarting())
					{
						EndDragResize(false, false);
						return;
					}
					InitializeIndicator();
					resizedObject.ResizeStarted();
					_originalWidthValue = resizedObject.ResizingStartValue;
					// Taking focus lets the element receive KeyDown, so Escape can cancel the
					// drag.
					if (_resizedElement is Control)
						((Control)_resizedElement).Focus();
				}

				#endregion Mouse move/press detection
			}
		}

		private void ResizedElement_KeyDown(object sender, KeyEventArgs e)
		{
			// While captured every key is marked handled, and Escape cancels the resize.
			if (IsMouseCaptured)
			{
				if (e.Key == Key.Escape)
					CancelDragResize(true);

				e.Handled = true;
			}
		}

		#endregion Resized element Event Handlers
		#endregion Event handlers

		#region Helper methods
		/// <summary>
		/// Cancels the drag and resize
		/// </summary>
		protected virtual void CancelDragResize(bool fireEvent)
		{
			//because the end column resizing event will trigger the columns width recompute we need to restore the original width
			_currentWidth = _originalWidthValue;
			EndDragResize(true, true);
		}
		/// <summary>
		/// Shared end path for release, capture loss, veto and cancel. Indicator cleanup and
		/// ResizeStoped happen only if a drag had started; flags, capture and cursor are reset in
		/// every case, so a press without movement just releases capture.
		/// </summary>
		private void EndDragResize(bool fireStopEvent, bool userCanceled)
		{
			if (IsDragging)
			{
				IndicatorContainer.IsOpen = false;

				if (ResizingPanel.Children.Contains(IndicatorContainer))
					ResizingPanel.Children.Remove(IndicatorContainer);

				if ((_resizedElement is IResizable) && fireStopEvent)
					(_resizedElement as IResizable).ResizeStoped(_currentWidth, userCanceled);
				_currentWidth = 0;
			}
			IsMouseCaptured = false;
			IsDragging = false;
			IsCursorSet = false;
			_resizedElement.ReleaseMouseCapture();
			_resizedElement.Cursor = null;
		}

		/// <summary>
		/// The element's own DeterminateCursor is asked first and, if it returns true, wins without
		/// the cursor being changed; otherwise, with resizing allowed, SizeWE is shown near the
		/// configured edge.
		/// </summary>
		private bool DetermineCursor(MouseEventArgs e)
		{
			var Root = PlatformProxy.GetRootVisual(_resizedElement);
			Rect bounds = GetBoundsOfElement(_resizedElement, Root);
			Point p = e.GetPosition(Root);
			double positionX = p.X;
			if (((IResizable)_resizedElement).DeterminateCursor(p))
				return true;
			if (Settings.AllowColumnResizing == PivotColumnResizingType.None)
			{
				_resizedElement.Cursor = null;
				return false;
			}
			if (DetermineCursorHelper(bounds, positionX))
			{
				_resizedElement.Cursor = System.Windows.Input.Cursors.SizeWE;
				return true;
			}
			_resizedElement.Cursor = null;
			return false;
		}
		/// <summary>
		/// Example with threshold 5 and bounds Right 200: X strictly between 195 and 200 matches
		/// for ResizingDirection.Right.
		/// </summary>
		private bool DetermineCursorHelper(Rect bounds, double positionX)
		{
			//to determine if the cursor is "close" to the column's border
			if (positionX > bounds.Right - ResizingThreshold && positionX < bounds.Right && this.ResizingDirection == ResizingDirection.Right)
			{
				return true;
			}
			if (positionX < bounds.Left + ResizingThreshold && positionX > bounds.Left && this.ResizingDirection == ResizingDirection.Left)
			{
				return true;
			}
			return false;
		}
		private static double DetermineOffsetHeight(Rect bounds)
		{
			if (bounds.Top < 0)
				return bounds.Top;
			return 0;
		}

		/// <summary>
		/// Uses the panel's layout clip, or its layout slot when there is none, and adds how far
		/// the element starts above the panel. Example: height 300 and Top -20 give 320, so with
		/// offset -20 the indicator still reaches the bottom.
		/// </summary>
		private static double DetermineIndicatorHeight(FrameworkElement panel, Rect bounds)
		{
			var geometry = LayoutInformation.GetLayoutClip(panel);
			var rect = geometry == null ? LayoutInformation.GetLayoutSlot(panel) : geometry.Bounds;
			if (bounds.Top < 0)
				return rect.Height - bounds.Top;
			return rect.Height;
		}

		private static double GetZoomFactor()
		{
			return 1;
		}

		#region Shared
		/// <summary>
		/// With a matrix transform, the rectangle from 0,0 to ActualWidth, ActualHeight is mapped;
		/// otherwise the element's layout slot is transformed.
		/// </summary>
		protected internal static Rect GetBoundsOfElement(FrameworkElement element, UIElement relativeElement)
		{
			var transformation = ((Visual)element).TransformToVisual(relativeElement);

			var matrixTransformation = transformation as MatrixTransform;
			if (matrixTransformation != null)
			{
				return matrixTransformation.TransformBounds(new Rect(0, 0, element.ActualWidth, element.ActualHeight));
			}
			return transformation.TransformBounds(LayoutInformation.GetLayoutSlot(element));
		}

		/// <summary>
		/// Divides the point by the scale found by mapping a 1x1 rectangle, ignoring translation.
		/// Example: scale 2 maps (300, 40) to (150, 20). Without a matrix transform the point is
		/// returned as is.
		/// </summary>
		protected internal static Point TransformPoint(FrameworkElement element, UIElement relativeElement, Point point)
		{
			var transformation = element.TransformToVisual(relativeElement) as MatrixTransform;
			if (transformation != null)
			{
				var bounds = transformation.TransformBounds(new Rect(0, 0, 1, 1));
				return new Point(point.X / bounds.Width, point.Y / bounds.Height);
			}
			return point;
		}
		#endregion Shared
		#endregion Helper methods
	}
}
