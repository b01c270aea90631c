using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using System.Windows.Media;
using Infragistics.Controls.Core;
using Infragistics.Controls.Grids.Core;
using Infragistics.Controls.Primitives;

namespace Infragistics.Controls.Grids.Primitives
{  
	/// <summary>
	/// Represents a thumb for modifying the size of a panes row or column scroll regions in <see cref="XamSpreadsheet"/>.
	/// </summary>
	[TemplateVisualState(Name = "Horizontal", GroupName = "OrientationStates")]
	[TemplateVisualState(Name = "Vertical", GroupName = "OrientationStates")]
	public class SpreadsheetPaneSplitter : Control
	{
		/// <summary>
		/// Registers the read-only pane properties through their keys so only this assembly can
		/// assign PaneBefore and PaneAfter; the public properties are the keys' DependencyProperty.
		/// </summary>
		static SpreadsheetPaneSplitter()
		{
			OrientationProperty = DependencyPropertyUtilities.Register("Orientation", typeof(Orientation), typeof(SpreadsheetPaneSplitter),
				DependencyPropertyUtilities.CreateMetadata(KnownBoxes.OrientationVerticalBox, OnOrientationChanged));

			PaneAfterPropertyKey = DependencyPropertyUtilities.RegisterReadOnly(
				"PaneAfter",
				typeof(SpreadsheetScrollRegion), typeof(SpreadsheetPaneSplitter),
				null, // default value
				null // property changed callback
				);

			PaneAfterProperty = PaneAfterPropertyKey.DependencyProperty;

			PaneBeforePropertyKey = DependencyPropertyUtilities.RegisterReadOnly(
				"PaneBefore",
				typeof(SpreadsheetScrollRegion), typeof(SpreadsheetPaneSplitter),
				null, // default value
				null // property changed callback
				);

			PaneBeforeProperty = PaneBeforePropertyKey.DependencyProperty;

			// Override the default style key.
			FrameworkElement.DefaultStyleKeyProperty.OverrideMetadata(typeof(SpreadsheetPaneSplitter), new FrameworkPropertyMetadata(typeof(SpreadsheetPaneSplitter)));

			// An empty focus visual style suppresses the default dotted focus rectangle when the
			// splitter takes keyboard focus.
			FocusVisualStyleProperty.OverrideMetadata(typeof(SpreadsheetPaneSplitter), new FrameworkPropertyMetadata(SpreadsheetUtilities.CreateEmptyStyle()));
		}

		/// <summary>
		/// Creates and initializes a new <see cref="SpreadsheetPaneSplitter"/>.
		/// </summary>
		public SpreadsheetPaneSplitter()
		{
			// The cursor helper must exist before VerifyCursor runs, because VerifyCursor
			// initializes it with the chosen cursor.
			_cursorHelper = new CustomCursorHelper(this, false);

			VerifyCursor();
		}

		#region Base Class Overrides

		/// <summary>
		/// When overridden in a derived class, is invoked whenever application code or internal processes call <see cref="M:System.Windows.FrameworkElement.ApplyTemplate"/>. In simplest terms, this means the method is called just before a UI element displays in an application. For more information, see Remarks.
		/// </summary>
		public override void OnApplyTemplate()
		{
			base.OnApplyTemplate();

			this.EnsureVisualStates(false);
		}

		/// <summary>
		/// Is invoked whenever this instance loses mouse capture.
		/// </summary>
		/// <param name="e"><see cref="MouseEventArgs"/> associted with the event.</param>
		protected override void OnLostMouseCapture(MouseEventArgs e)
		{
			base.OnLostMouseCapture(e);

			if (this.LayoutManager != null)
			{
				this.LayoutManager.OnSplitterLostCapture();
			}
		}

		/// <summary>
		/// Called before the MouseEnter event occurs.
		/// </summary>
		/// <param name="e">Event data for the event.</param>
		protected override void OnMouseEnter(MouseEventArgs e)
		{
			// Only when another splitter crosses this one does the cursor depend on the pointer
			// position, so the per-point check is skipped otherwise.
			if (!_intersectionRect.IsEmpty)
			{
				VerifyCursor(e.GetPosition(this));
			}

			_cursorHelper.ProcessMouseMove(e);

			base.OnMouseEnter(e);
		}

		/// <summary>
		/// Called before the MouseLeave event occurs.
		/// </summary>
		/// <param name="e">Event data for the event.</param>
		protected override void OnMouseLeave(MouseEventArgs e)
		{
			this._cursorHelper.HideTemplate();

			base.OnMouseLeave(e);
		}

		/// <summary>
		/// When overridden in a derived class, is invoked whenever an unhandled MouseLeftButtonDown routed event reaches this class in its route. Implement this method to add class handling for this event.
		/// </summary>
		/// <param name="e">The MouseButtonEventArgs that contains the event data. This event data reports details about the mouse button that was pressed and the handled state.</param>
		protected override void OnMouseLeftButtonDown(MouseButtonEventArgs e)
		{
			if (this.LayoutManager != null)
			{
				PaneSplitterType splitterType;

				// The cursor last chosen for the pointer decides the drag kind: over the
				// intersection both splitters are dragged together.
				if (_currentCursor == SpreadsheetCursor.ResizePaneSplitIntersection)
				{
					splitterType = PaneSplitterType.SplitterIntersection;
				}
				else
				{
					// A horizontal splitter divides rows, so it drags as a row splitter; a
					// vertical one divides columns.
					splitterType = this.Orientation == Orientation.Horizontal ? PaneSplitterType.RowSplitter : PaneSplitterType.ColumnSplitter;
				}

				// map the location of the spreadsheet to the splitter
				var parent = VisualTreeHelper.GetParent(this) as Visual;
				// The layout manager works in the parent's coordinates, so the point is mapped out
				// of the splitter's own space before the call.
				var transform = this.TransformToAncestor(parent);
				var point = transform.Transform(e.GetPosition(this));

				// The event is marked handled only when the layout manager accepts the drag, so
				// other handlers still see clicks it ignores.
				if (this.LayoutManager.OnSplitterMouseDown(splitterType, new MouseProxy(this, e), point))
				{
					e.Handled = true;
				}
			}

			base.OnMouseLeftButtonDown(e);
		}

		/// <summary>
		/// Called before the MouseLeftButtonUp event occurs.
		/// </summary>
		/// <param name="e">Event data for the event.</param>
		protected override void OnMouseLeftButtonUp(MouseButtonEventArgs e)
		{
			// Capture is released before notifying the layout manager; losing capture also reaches
			// OnSplitterLostCapture through OnLostMouseCapture.
			this.EndMouseCapture();

			if (this.LayoutManager != null)
			{
				this.LayoutManager.OnSplitterMouseUp(new MouseProxy(this, e));
			}

			base.OnMouseLeftButtonUp(e);
		}

		/// <summary>
		/// Is invoked whenever an unhandled <see cref="E:System.Windows.Controls.Primitives.Thumb.MouseMove"/> event reaches this class in its route. Implement this method to add class handling for this event.
		/// </summary>
		/// <param name="e"></param>
		protected override void OnMouseMove(MouseEventArgs e)
		{
			if (!_intersectionRect.IsEmpty)
			{
				VerifyCursor(e.GetPosition(this));
			}

			_cursorHelper.ProcessMouseMove(e);

			if (this.LayoutManager != null)
			{
				if (this.LayoutManager.OnSplitterMouseMove(new MouseProxy(this, e)))
				{
					e.Handled = true;
				}
			}

			base.OnMouseMove(e);
		}
		#endregion

		#region Dependency Properties

		#region Orientation

		/// <summary>
		/// Identifies the <see cref="Orientation"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty OrientationProperty;

		private static void OnOrientationChanged(DependencyObject d, DependencyPropertyChangedEventArgs e)
		{
			SpreadsheetPaneSplitter splitter = (SpreadsheetPaneSplitter)d;

            // Orientation decides which resize cursor applies, so the cursor is recomputed before
            // the visual state changes.
            splitter.VerifyCursor();

			splitter.EnsureVisualStates(true);
		}

		/// <summary>
		/// Determines the direction in which the pane is split.
		/// </summary>
		/// <remarks>
		/// <para>
		/// <b>Orientation</b> is a dependency property.
		/// </para>
		/// </remarks>
		public Orientation Orientation
		{
			get
			{
				return (Orientation)this.GetValue(OrientationProperty);
			}
			set
			{
				this.SetValue(OrientationProperty, value);
			}
		}
		#endregion //Orientation

		#region PaneAfter

		private static readonly DependencyPropertyKey PaneAfterPropertyKey;

		/// <summary>
		/// Identifies the <see cref="PaneAfter"/> dependency property
		/// </summary>
		public static readonly DependencyProperty PaneAfterProperty;

		#endregion //PaneAfter

		#region PaneBefore

		private static readonly DependencyPropertyKey PaneBeforePropertyKey;

		/// <summary>
		/// Identifies the <see cref="PaneBefore"/> dependency property
		/// </summary>
		public static readonly DependencyProperty PaneBeforeProperty;

		/// <summary>
		/// Returns the before panes <see cref="SpreadsheetScrollRegion"/> that can be modified by the thumb.
		/// </summary>
		/// <remarks>
		/// <para class="body">
		/// <b>PaneBefore</b> is a dependency property.
		/// </para>
		/// </remarks>
		/// <seealso cref="PaneBeforeProperty"/>
		public SpreadsheetScrollRegion PaneBefore
		{
			get
			{
				return (SpreadsheetScrollRegion)this.GetValue(PaneBeforeProperty);
			}

			internal set
			{
				this.SetValue(PaneBeforePropertyKey, value);
			}
		}

		/// <summary>
		/// Returns the after panes <see cref="SpreadsheetScrollRegion"/> that can be modified by the thumb.
		/// </summary>
		/// <remarks>
		/// <para class="body">
		/// <b>PaneAfter</b> is a dependency property.
		/// </para>
		/// </remarks>
		/// <seealso cref="PaneAfterProperty"/>
		public SpreadsheetScrollRegion PaneAfter
		{
			get
			{
				return (SpreadsheetScrollRegion)this.GetValue(PaneAfterProperty);
			}

			internal set
			{
				this.SetValue(PaneAfterPropertyKey, value);
			}
		}
		#endregion //PaneAfter
		#endregion // Dependency Properties

		#region Internal/Private Properties

		internal Rect IntersectionRect
		{
			get { return _intersectionRect; }
			set
			{
				// A new empty rect resets the cursor to the plain split cursor at once; a
				// non-empty rect is only applied on the next mouse enter or move.
				if (value != _intersectionRect)
				{
					_intersectionRect = value;

					if (value.IsEmpty)
						VerifyCursor();
				}
			}
		}

		internal SpreadsheetAreaLayoutManager LayoutManager
		{
			get;
			set;
		}

        #endregion //Internal/Private Properties
        #region Private Members

        private void EndMouseCapture()
		{
			this.ReleaseMouseCapture();
		}

		private void EnsureVisualStates(bool useTransitions)
		{
			if (Orientation == Orientation.Vertical)
			{
				VisualStateManager.GoToState(this, "Vertical", useTransitions);
			}
			else
			{
				VisualStateManager.GoToState(this, "Horizontal", useTransitions);
			}
		}

        private SpreadsheetCursor GetCursorForPoint(Point? mousePoint)
        {
            // A vertical splitter separates columns and is dragged sideways, hence the
            // horizontal-split cursor.
            bool isColumnSplitter = Orientation.Vertical
                .Equals(Orientation);

            var cursorType = isColumnSplitter
                ? SpreadsheetCursor.ResizePaneHorizontalSplit
                : SpreadsheetCursor.ResizePaneVerticalSplit;

            // if there's an intersection
            if (mousePoint != null &&
                !_intersectionRect.IsEmpty)
            {
                // A horizontal splitter runs along X, so only the pointer's X is tested against
                // the crossing band; the band's far edge is excluded.
                if (!isColumnSplitter)
                {
                    double x = mousePoint.Value.X;

                    // horizontal splitter intersected by a vertical splitter
                    if (x >= _intersectionRect.X &&
                        x < _intersectionRect.Right)
                    {
                        cursorType = SpreadsheetCursor.ResizePaneSplitIntersection;
                    }
                }
                else
                {
                    double y = mousePoint.Value.Y;

                    // vertical splitter intersected by a horizontal splitter
                    if (y >= _intersectionRect.Y &&
                        y < _intersectionRect.Bottom)
                    {
                        cursorType = SpreadsheetCursor.ResizePaneSplitIntersection;
                    }
                }
            }

            return cursorType;
        }

        /// <summary>
        /// With no point, the intersection test is skipped and the plain split cursor is always
        /// chosen.
        /// </summary>
        private void VerifyCursor(Point? mousePoint = null)
		{
			_currentCursor = GetCursorForPoint(mousePoint);

			SpreadsheetCursorManager.InitializeCursorHelper(_currentCursor, this._cursorHelper);
		}

		#endregion //Private Methods

		#region Members
		CustomCursorHelper _cursorHelper;

		Rect _intersectionRect = Rect.Empty;

        SpreadsheetCursor _currentCursor;
		#endregion //Members
	}
}
