using System; 
using System.Windows; 
using System.Windows.Controls; 
using System.Windows.Controls.Primitives; 
using System.Windows.Data; 
using System.Windows.Input;
using System.Windows.Interop;
using System.Windows.Media; 
using Infragistics.Controls.Core;
using Infragistics.Controls.Primitives;
using Infragistics.Controls.Grids.Core;
using Infragistics.Utilities;
using Infragistics.Collections;

namespace Infragistics.Controls.Grids.Primitives
{
	/// <summary>
	/// Element which is used as a child of <see cref="SpreadsheetPane"/> which acts as a container for 
	/// layers of <see cref="SpreadsheetPane"/>.
	/// </summary>
	internal abstract class SpreadsheetElementLayerContainer<T> : ElementLayerContainer<T>, ISpreadsheetInteractionManagerOwner
		where T : class, ISupportPropertyChangeNotifications
	{
		#region Members

		private readonly T _view;
		private readonly CustomCursorHelper _cursorHelper;
		private readonly SpreadsheetInteractionManager<T> _containerHelper;
		private InfoTipHelper _toolTipHelper;

		#endregion // Members

		#region Base Class Overrides

		#region OnGotMouseCapture

		/// <summary>
		/// Called when mouse is captured by this element
		/// </summary>
		protected override void OnGotMouseCapture(System.Windows.Input.MouseEventArgs e)
		{
			// The interaction manager is told about capture before the base raises the routed
			// event, so any handler of the event sees the updated state.
			_containerHelper.OnGotMouseCapture();

			base.OnGotMouseCapture(e);
		}

		#endregion // OnGotMouseCapture

		#region OnLostMouseCapture

		/// <summary>
		/// Called when this element loses mouse capture
		/// </summary>
		protected override void OnLostMouseCapture( System.Windows.Input.MouseEventArgs e )
		{
			_containerHelper.OnLostMouseCapture( );

			base.OnLostMouseCapture( e );
		}

		#endregion // OnLostMouseCapture

		#region OnMouseDown

		/// <summary>
		/// Called when the mouse button is pressed over the element.
		/// </summary>
		/// <param name="e">Event data for the event.</param>
		protected override void OnMouseDown( System.Windows.Input.MouseButtonEventArgs e )
		{
			// Marking the event handled when the manager consumes the press still lets the base
			// run, but ancestors further up the route will ignore it.
			if ( _containerHelper.OnMouseDown( new MouseProxy( this, e ) ) )
				e.Handled = true;

			base.OnMouseDown( e );
		}

		#endregion // OnMouseDown

		#region OnMouseEnter

		/// <summary>
		/// Called when the mouse enters the bounds of the element. 
		/// </summary>
		/// <param name="e">Event data for the event.</param>
		protected override void OnMouseEnter(MouseEventArgs e)
		{
			_containerHelper.OnMouseEnter( new MouseProxy( this, e ) );

			base.OnMouseEnter(e);
		}

		#endregion // OnMouseEnter

		#region OnMouseLeave

		/// <summary>
		/// Called when the mouse leaves the bounds of the element. 
		/// </summary> 
		/// <param name="e">Event data for the event.</param>
		protected override void OnMouseLeave(MouseEventArgs e)
		{
			_containerHelper.OnMouseLeave( new MouseProxy( this, e ) );

			base.OnMouseLeave(e);
		}

		#endregion // OnMouseLeave

		#region OnMouseMove

		/// <summary>
		/// Called when the mouse moves within the bounds of the element.
		/// </summary>
		/// <param name="e">Event data for the event.</param>
		protected override void OnMouseMove(MouseEventArgs e)
		{
			_containerHelper.OnMouseMove( new MouseProxy( this, e ) );

			base.OnMouseMove(e);
		}
		#endregion // OnMouseMove

		#region OnMouseUp

		/// <summary>
		/// Called when the mouse button is released over the element.
		/// </summary>
		/// <param name="e">Event data for the event.</param>
		protected override void OnMouseUp(MouseButtonEventArgs e)
		{
			_containerHelper.OnMouseUp( new MouseProxy( this, e ) );

			base.OnMouseUp(e);
		}

		#endregion // OnMouseUp

		#endregion // Base Class Overrides

		#region Properties

		#region Control

		/// <summary>
		/// Gets a reference to the <see cref="XamSpreadsheet"/>.
		/// </summary>
		internal XamSpreadsheet Control
		{
			get
			{
				// Control comes from the interaction manager, so it is only usable once
				// _containerHelper has been assigned in the constructor.
				return (XamSpreadsheet)_containerHelper.Control.ExternalObject;
			}
		}

		#endregion // Control

		#region CursorHelper

		/// <summary>
		/// Gets the <see cref="CustomCursorHelper"/>.
		/// </summary>
		protected CustomCursorHelper CursorHelper { get { return _cursorHelper; } }

		#endregion // CursorHelper

		#region TouchHelper

		/// <summary>
		/// Gets the touch helper for this container element.
		/// </summary>
		internal abstract ScrollInfoTouchHelper TouchHelper { get; }

		#endregion // TouchHelper

		#region IsTouchSupportEnabled

		/// <summary>
		/// Bound to the spreadsheet's IsTouchSupportEnabled in the constructor; the change callback
		/// turns touch scrolling on or off for this element.
		/// </summary>
		private static readonly DependencyProperty IsTouchSupportEnabledProperty = DependencyPropertyUtilities.Register("IsTouchSupportEnabled", typeof(bool), typeof(SpreadsheetElementLayerContainer<T>),
			DependencyPropertyUtilities.CreateMetadata(KnownBoxes.FalseBox, new PropertyChangedCallback(OnIsTouchSupportEnabledChanged)));

		private static void OnIsTouchSupportEnabledChanged(DependencyObject d, DependencyPropertyChangedEventArgs e)
		{
			SpreadsheetElementLayerContainer<T> element = (SpreadsheetElementLayerContainer<T>)d;
			ScrollInfoTouchHelper touchHelper = element.TouchHelper;
			// A derived class may return no touch helper, in which case the setting has no effect.
			if (touchHelper != null)
				ScrollInfoTouchHelper.InitializeTouchScrollAreaHelper(touchHelper, element, (bool)e.NewValue);
		}

		private bool IsTouchSupportEnabled
		{
			get { return (bool)this.GetValue(IsTouchSupportEnabledProperty); }
			set { this.SetValue(IsTouchSupportEnabledProperty, value); }
		}

		#endregion // IsTouchSupportEnabled

		#region View

		/// <summary>
		/// Gets the view represented by this container.
		/// </summary>
		public T View { get { return _view; } }

		#endregion // View

		#endregion // Properties

		#region Methods

		#region InitializeCursor

		/// <summary>
		/// Initializes the cursor to use for this element.
		/// </summary>
		protected void InitializeCursor()
		{
			SpreadsheetCursorManager.InitializeCursorHelper( _containerHelper.Cursor, CursorHelper );
		}

		#endregion // InitializeCursor

		#region ISpreadsheetInteractionManagerOwner Members

		void ISpreadsheetInteractionManagerOwner.FocusControlIfNeeded()
		{
			XamSpreadsheet spreadsheet = this.Control;
			var focused = PresentationUtilities.GetElementWithKeyboardFocus();

			// Focus is taken only when nothing has focus, or when the focused element is neither
			// the spreadsheet nor inside this container, so editors within the pane keep focus.
			if ( focused == null || ( focused != spreadsheet && !PresentationUtilities.IsAncestorOf( this, (DependencyObject)focused ) ) )
				XamSpreadsheet.FocusSpreadsheet( spreadsheet );
		}

		Rect ISpreadsheetInteractionManagerOwner.GetRelativeSpreadsheetControlBounds()
		{
			XamSpreadsheet spreadsheet = this.Control;
			Rect bounds = Rect.Empty;
			if ( spreadsheet != null )
			{
				// TransformToVisual throws when the two elements share no common visual ancestor,
				// for example while one is out of the tree; bounds then stay Rect.Empty.
				try
				{
					bounds = spreadsheet.TransformToVisual( this ).TransformBounds( new Rect( 0, 0, spreadsheet.ActualWidth, spreadsheet.ActualHeight ) );
				}
				catch ( Exception ) { }
			}

			return bounds;
		}
		
		System.Windows.Size ISpreadsheetInteractionManagerOwner.GetLayerContainerSize()
		{
			return new Size( this.ActualWidth, this.ActualHeight );
		}

		void ISpreadsheetInteractionManagerOwner.HideToolTip()
		{
			// The field is cleared before Dispose so a re-entrant call cannot dispose the same
			// helper twice.
			var toolTipHelper = _toolTipHelper;
			if ( toolTipHelper != null )
			{
				_toolTipHelper = null;
				toolTipHelper.Dispose();
			}
		}

		bool ISpreadsheetInteractionManagerOwner.IsMouseOver()
		{
			return this.IsMouseOver;
		}

		bool ISpreadsheetInteractionManagerOwner.IsToolTipAllowed()
		{
			XamSpreadsheet spreadsheet = this.Control;

			return spreadsheet != null && ToolTipService.GetIsEnabled( spreadsheet );
		}
		
		void ISpreadsheetInteractionManagerOwner.OnCursorChanged( SpreadsheetCursor cursor )
		{
			InitializeCursor();
		}

		void ISpreadsheetInteractionManagerOwner.ShowToolTip( SpreadsheetToolTipContext tooltip )
		{
			((ISpreadsheetInteractionManagerOwner)this).HideToolTip();

			ISpreadsheetResourceProvider resourceProvider = _containerHelper.Control.ResourceProvider;

			ContentPresenter content = new ContentPresenter();
			// Neither the content nor the helper takes hit testing, so the tooltip cannot steal
			// mouse input from the pane underneath it.
			content.IsHitTestVisible = false;

			if ( resourceProvider != null )
				content.ContentTemplate = (DataTemplate)resourceProvider[SpreadsheetResourceId.ToolTipTemplate];

			content.Content = tooltip.ToExternalObject();

			_toolTipHelper = new InfoTipHelper( content, this, this, Rect.Empty, tooltip.Position, InfoTipPlacement.UseRelativePoint );
			_toolTipHelper.IsHitTestVisible = false;

			_toolTipHelper.Show();
		}

		#endregion // ISpreadsheetInteractionManagerOwner Members

		#region Constructor

		internal SpreadsheetElementLayerContainer(T view)
		{
			CoreUtilities.ValidateNotNull(view);

			_view = view;
			// CreateInteractionManager is a virtual call made during construction; overrides run
			// before the derived constructor body and may use only View and this.
			_containerHelper = this.CreateInteractionManager();
			_cursorHelper = new CustomCursorHelper(this, true);

			// The cursor is set up after the interaction manager exists because InitializeCursor
			// reads its Cursor.
			this.InitializeCursor();
			// A transparent rather than null background makes the whole area hit-testable, so
			// mouse events arrive over empty space.
			this.Background = Brushes.Transparent;

			XamSpreadsheet spreadsheet = this.Control;
			// Without a spreadsheet no binding is made and touch support keeps its default of
			// false.
			if (spreadsheet 
				!= null)
			{
				this.SetBinding(IsTouchSupportEnabledProperty,
					new Binding()
					{
						Path = new PropertyPath("IsTouchSupportEnabled"),
						Source = spreadsheet
					});
			}
		}

		#endregion // Constructor

		internal abstract SpreadsheetInteractionManager<T> CreateInteractionManager();

		#endregion // Methods
	}
} // Infragistics.Controls.Grids.Primitives
