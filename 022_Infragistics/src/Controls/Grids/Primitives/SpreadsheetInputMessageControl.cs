/*
 * Shows a spreadsheet input message with an optional title and lets the user drag it within its
 * SpreadsheetLayoutPanel ancestor. A left press captures the mouse, records the press point and
 * starts a timed operation of 500. Either that timeout or a move of more than 16 units from the
 * press point calls StartDrag, which hands the drag to the panel's LayoutManager. A double click
 * instead releases capture and reports the double click to the same LayoutManager. Losing capture
 * clears the press point and cancels the timer, so no drag can start afterwards.
 */
using System;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using System.Windows.Media;
using Infragistics.Controls.Grids;

namespace Infragistics.Controls.Grids.Primitives
{
	/// <summary>
	/// Input message overlay
	/// </summary>
	public class SpreadsheetInputMessageControl : Control
	{
		#region Static constructor
		static SpreadsheetInputMessageControl()
		{
			// Points the default style key at this type so the control picks up the template
			// defined for it in its theme.
			FrameworkElement.DefaultStyleKeyProperty.OverrideMetadata(typeof(SpreadsheetInputMessageControl), new FrameworkPropertyMetadata(typeof(SpreadsheetInputMessageControl)));
		}
		#endregion //Static constructor

		#region Constructor
		/// <summary>
		/// Initializes a new <see cref="SpreadsheetInputMessageControl"/>
		/// </summary>
		public SpreadsheetInputMessageControl()
		{
			// The helper decides whether a left press counts and supplies the ClickCount used to
			// tell a double click from a single press.
			this._mouseHelper = new MouseHelper(this);
		}
		#endregion //Constructor

		#region Base class overrides

		#region OnLostMouseCapture
		/// <summary>
		/// Invoked when some other object captures the mouse.
		/// </summary>
		/// <param name="e"></param>
		protected override void OnLostMouseCapture(MouseEventArgs e)
		{
			base.OnLostMouseCapture(e);

			// With the press point cleared, both OnMouseMove and EndMouseCapture do nothing until
			// the next press.
			_mouseDownPoint = null;
			CancelDragTimer();
		}
		#endregion //OnLostMouseCapture	
    
		#region OnMouseLeftButtonDown
		/// <summary>
		/// Called before the MouseLeftButtonDown event occurs.
		/// </summary>
		/// <param name="e"></param>
		protected override void OnMouseLeftButtonDown(MouseButtonEventArgs e)
		{
			// Drops any timer left from an earlier press, so at most one pending drag start
			// exists.
			this.CancelDragTimer();

			if (this._mouseHelper.OnMouseLeftButtonDown(e, true))
			{
				e.Handled = true;

				// Stays null on the double-click path, so a double click never leads to a drag.
				this._mouseDownPoint = null;

				SpreadsheetLayoutPanel panel = this.GetVisualAncestor<SpreadsheetLayoutPanel>();

				if (panel != null)
				{
					if (this._mouseHelper.ClickCount == 2)
					{
						this.ReleaseMouseCapture();

						panel.LayoutManager.OnDoubleClickInputMessage();
					}
					else
					{
						this._mouseDownPoint = e.GetPosition(this);
                        
						// If capture fails, the point is cleared and no timer is created, so
						// neither the move check nor the timeout can start a drag.
						if (this.CaptureMouse() == false)
						{
							// just in case the capture failed
							this._mouseDownPoint = null;
						}
						else
						{
							this._dragStartTimer = new TimedOperation(this.OnStartDragTimeout, 500);
						}

						e.Handled = true;
					}
				}
			}

			base.OnMouseLeftButtonDown(e);
		}
		#endregion //OnMouseLeftButtonDown	
    
		#region OnMouseLeftButtonUp
		/// <summary>
		/// Called before the MouseLeftButtonUp event occurs.
		/// </summary>
		/// <param name="e"></param>
		protected override void OnMouseLeftButtonUp(MouseButtonEventArgs e)
		{
			// Capture is released only when a press point was recorded; the release then runs
			// OnLostMouseCapture, which cancels the timer.
			this.EndMouseCapture();

			base.OnMouseLeftButtonUp(e);
		}
		#endregion //OnMouseLeftButtonUp	
    
		#region OnMouseMove

		/// <summary>
		/// Called before the MouseMove event occurs.
		/// </summary>
		/// <param name="e"></param>
		protected override void OnMouseMove(MouseEventArgs e)
		{
			if (this._dragStartTimer != null)
			{
				if (this._mouseDownPoint != null)
				{
					Point currentPoint = e.GetPosition(this);

					Point mouseDownPoint = (Point)this._mouseDownPoint;

					// Each axis is tested on its own. From a press at (10,10), a move to (27,10)
					// gives a distance of 17 > 16 and starts the drag. A move to (26,25) gives
					// distances of 16 and 15, so no drag starts yet.
					if (Math.Abs(currentPoint.X - mouseDownPoint.X) > 16 ||
						Math.Abs(currentPoint.Y - mouseDownPoint.Y) > 16)
					{
						this.StartDrag();
					}

					// The move is marked handled only while a drag is pending and a press point
					// exists.
					e.Handled = true;
				}
			}

			base.OnMouseMove(e);
		}

		#endregion //OnMouseMove	
    
		#endregion //Base class overrides

		#region MouseHelper
		private MouseHelper _mouseHelper;
		#endregion //Mouse Helper

		#region Drag window support

		#region Private methods

		#region CancelDragTimer
		private void CancelDragTimer()
		{
			if (this._dragStartTimer != null)
			{
				this._dragStartTimer.Cancel();
				this._dragStartTimer = null;
			}
		}
		#endregion //CancelDragTimer	
    
		#region EndMouseCapture
		private void EndMouseCapture()
		{
			if (this._mouseDownPoint != null)
			{
				this.ReleaseMouseCapture();
			}
		}
		#endregion //EndMouseCapture	
    
		#region OnStartDragTimeout
		private void OnStartDragTimeout()
		{
			this.StartDrag();
		}
		#endregion //OnStartDragTimeout	
    
		#region StartDrag
		private void StartDrag()
		{
			SpreadsheetLayoutPanel panel = this.GetVisualAncestor<SpreadsheetLayoutPanel>();

			if (panel != null)
			{
				// The point is read before ReleaseMouseCapture, because the release runs
				// OnLostMouseCapture, which nulls _mouseDownPoint.
				Point point = this._mouseDownPoint.GetValueOrDefault();

				// Despite the name, screenPoint is the press point expressed in the panel's
				// coordinate space, not in screen coordinates.
				Point screenPoint = this.TransformToAncestor(panel).Transform(point);

				// Cancelling here keeps a later timeout from calling StartDrag a second time after
				// a move has already started the drag.
				this.CancelDragTimer();
				
				this.ReleaseMouseCapture();
        
				panel.LayoutManager.StartInputMessageDrag(point, screenPoint);
			}
		}
		#endregion //StartDrag	
    
		#endregion //Private methods

		#region Private Members
		private Point? _mouseDownPoint;
		private TimedOperation _dragStartTimer;
		#endregion //Private Members

		#endregion //Drag window support

		#region Properties

		#region Public Properties

		#region HasTitle
		private static readonly DependencyPropertyKey HasTitlePropertyKey = DependencyProperty.RegisterReadOnly("HasTitle",
			typeof(bool), typeof(SpreadsheetInputMessageControl), new FrameworkPropertyMetadata(KnownBoxes.FalseBox));

		/// <summary>
		/// Identifies the <see cref="HasTitle"/> dependency property 
		/// </summary>
		public static readonly DependencyProperty HasTitleProperty = SpreadsheetInputMessageControl.HasTitlePropertyKey.DependencyProperty;

		/// <summary>
		/// Indicates whether we have a <see cref="Title"/>.
		/// </summary>
		public bool HasTitle
		{
			get
			{
				return (bool)this.GetValue(SpreadsheetInputMessageControl.HasTitleProperty);
			}
		}
		#endregion //HasTitle { get; }
    
		#region Message
		/// <summary>
		/// Identifies the <see cref="Message"/> dependency property 
		/// </summary>
		public static readonly DependencyProperty MessageProperty = DependencyProperty.Register("Message",
			typeof(string), typeof(SpreadsheetInputMessageControl), new FrameworkPropertyMetadata(null));

		/// <summary>
		/// Gets or sets the input message.
		/// </summary>
		public string Message
		{
			get
			{
				return (string)this.GetValue(SpreadsheetInputMessageControl.MessageProperty);
			}
			set
			{
				this.SetValue(SpreadsheetInputMessageControl.MessageProperty, value);
			}
		}
		#endregion //Message		
    
		#region Title
		/// <summary>
		/// Identifies the <see cref="Title"/> dependency property
		/// </summary>
		public static readonly DependencyProperty TitleProperty = DependencyProperty.Register("Title",
			typeof(string), typeof(SpreadsheetInputMessageControl), new FrameworkPropertyMetadata(null, OnTitleChanged));

		private static void OnTitleChanged(DependencyObject d, DependencyPropertyChangedEventArgs e)
		{
			// HasTitle is true only for a non-empty title; both null and "" set it to false.
			d.SetValue(HasTitlePropertyKey, KnownBoxes.FromValue(!string.IsNullOrEmpty(e.NewValue as string)));
		}

		/// <summary>
		/// Gets or sets the title.
		/// </summary>
		public string Title
		{
			get
			{
				return (string)this.GetValue(SpreadsheetInputMessageControl.TitleProperty);
			}
			set
			{
				this.SetValue(SpreadsheetInputMessageControl.TitleProperty, value);
			}
		}
		#endregion //Title

		#endregion //Public properties

		#endregion //Properties
	}
}
