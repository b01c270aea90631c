using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Runtime.CompilerServices;
using System.Windows;
using System.Windows.Automation.Peers;
using System.Windows.Controls;
using System.Windows.Data;
using System.Windows.Media;
using Infragistics;
using Infragistics.Controls.Primitives;
using Infragistics.Utilities;

namespace Infragistics.Controls.Menus
{
	/// <summary>
	/// An abstract base class that acts as the base for <see cref="XamRadialMenu"/> items.
	/// </summary>
	/// <remarks>
	/// <para class="body">
	/// <b>RadialMenuItemBase</b> is the base abstract class that will be implemented to create elements that will act as items of the RadialMenuControl.A RadialMenuItemBase class provides common properties and methods that controls the layout, display and behavior of the radial menu actively.
	/// These properties and methods could be accessed normally by declaration.
	/// </para>
	/// 
	/// <para class="body">
	///<b>RadialMenuItemBase</b> Derived classes like <see cref="RadialMenuItem"/> and<see cref="RadialMenuButton" /> can be used to provide standard and advanced menu items.
	///</para>
	/// </remarks>
	/// <seealso cref="RadialMenuButton"/>
	/// <seealso cref="RadialMenuItem"/>
	[Widget("RadialMenuItemBase")]
	[TemplateVisualState(Name = "Normal", GroupName = "CommonStates")]
	[TemplateVisualState(Name = "Disabled", GroupName = "CommonStates")]
	public abstract class RadialMenuItemBase : Control, INotifyPropertyChanged
	{
		#region REGION 1.1.1 :   Private Data Members & Readonly Declarations
		/// <summary>
		/// private members that cannot be shared between the different instances
		/// </summary>
		[DontObfuscate]
		internal object DataItem;

		/// <summary>
		/// No dependency property in this class is registered under these two names. They are plain
		/// names for change notifications.
		/// </summary>
		internal const string DirtyCustomVisualsPropertyName = "DirtyCustomVisuals";

		internal const string InvalidateCustomVisualsPropertyName = "InvalidateCustomVisuals";
		#endregion // 1.1.1 Private Data Members & Readonly Declarations

		#region REGION 1.1.2 :   Dependency Properties

		/// <summary>
		/// Identifies the <see cref="AutoRotateChildren"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty AutoRotateChildrenProperty = DependencyProperty.Register(
			AutoRotateChildrenPropertyName,
			typeof(bool),
			typeof(RadialMenuItemBase),
			new PropertyMetadata(true, (o, e) => ((RadialMenuItemBase)(object)o).OnPropertyChangedImpl(AutoRotateChildrenPropertyName, e.OldValue, e.NewValue)));

		/// <summary>
		/// These names are compile-time constants, so the registration above can use one before its
		/// declaration. Each string must equal the name of its wrapper property, because it is both
		/// the registered name and the name sent in PropertyChanged.
		/// </summary>
		internal const string AutoRotateChildrenPropertyName = "AutoRotateChildren";

		/// <summary>
		/// Identifies the <see cref="CheckedHighlightBrush"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty CheckedHighlightBrushProperty = DependencyProperty.Register(
			CheckedHighlightBrushPropertyName,
			typeof(Brush),
			typeof(RadialMenuItemBase),
			new PropertyMetadata(null, (o, e) => ((RadialMenuItemBase)(object)o).OnPropertyChangedImpl(CheckedHighlightBrushPropertyName, e.OldValue, e.NewValue)));

		internal const string CheckedHighlightBrushPropertyName = "CheckedHighlightBrush";

		/// <summary>
		/// Identifies the <see cref="HighlightBrush"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty HighlightBrushProperty = DependencyProperty.Register(
			HighlightBrushPropertyName,
			typeof(Brush),
			typeof(RadialMenuItemBase),
			new PropertyMetadata(null, (o, e) => ((RadialMenuItemBase)(object)o).OnPropertyChangedImpl(HighlightBrushPropertyName, e.OldValue, e.NewValue)));

		internal const string HighlightBrushPropertyName = "HighlightBrush";

		/// <summary>
		/// Identifies the <see cref="InnerAreaFill"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty InnerAreaFillProperty = DependencyProperty.Register(
			InnerAreaFillPropertyName,
			typeof(Brush),
			typeof(RadialMenuItemBase),
			new PropertyMetadata(null, (o, e) => ((RadialMenuItemBase)(object)o).OnPropertyChangedImpl(InnerAreaFillPropertyName, e.OldValue, e.NewValue)));

		internal const string InnerAreaFillPropertyName = "InnerAreaFill";

		/// <summary>
		/// Identifies the <see cref="InnerAreaHotTrackFill"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty InnerAreaHotTrackFillProperty = DependencyProperty.Register(
			InnerAreaHotTrackFillPropertyName,
			typeof(Brush),
			typeof(RadialMenuItemBase),
			new PropertyMetadata(null, (o, e) => ((RadialMenuItemBase)(object)o).OnPropertyChangedImpl(InnerAreaHotTrackFillPropertyName, e.OldValue, e.NewValue)));

		internal const string InnerAreaHotTrackFillPropertyName = "InnerAreaHotTrackFill";
		/// <summary>
		/// Identifies the <see cref="InnerAreaHotTrackStroke"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty InnerAreaHotTrackStrokeProperty = DependencyProperty.Register(
			InnerAreaHotTrackStrokePropertyName,
			typeof(Brush),
			typeof(RadialMenuItemBase),
			new PropertyMetadata(null, (o, e) => ((RadialMenuItemBase)(object)o).OnPropertyChangedImpl(InnerAreaHotTrackStrokePropertyName, e.OldValue, e.NewValue)));

		internal const string InnerAreaHotTrackStrokePropertyName = "InnerAreaHotTrackStroke";
		/// <summary>
		/// Identifies the <see cref="InnerAreaStroke"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty InnerAreaStrokeProperty = DependencyProperty.Register(
			InnerAreaStrokePropertyName,
			typeof(Brush),
			typeof(RadialMenuItemBase),
			new PropertyMetadata(null, (o, e) => ((RadialMenuItemBase)(object)o).OnPropertyChangedImpl(InnerAreaStrokePropertyName, e.OldValue, e.NewValue)));

		internal const string InnerAreaStrokePropertyName = "InnerAreaStroke";

		/// <summary>
		/// Identifies the <see cref="InnerAreaStrokeThickness"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty InnerAreaStrokeThicknessProperty = DependencyProperty.Register(
			InnerAreaStrokeThicknessPropertyName,
			typeof(double),
			typeof(RadialMenuItemBase),
			new PropertyMetadata(1d, (o, e) => ((RadialMenuItemBase)(object)o).OnPropertyChangedImpl(InnerAreaStrokeThicknessPropertyName, e.OldValue, e.NewValue)));

		internal const string InnerAreaStrokeThicknessPropertyName = "InnerAreaStrokeThickness";

		/// <summary>
		/// This matches the inherited IsEnabled property. OnPropertyChanged compares against it to
		/// decide when to refresh the visual state.
		/// </summary>
		internal const string IsEnabledPropertyName = "IsEnabled";

		/// <summary>
		/// Identifies the <see cref="IsToolTipEnabled"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty IsToolTipEnabledProperty = DependencyProperty.Register(
			IsToolTipEnabledPropertyName,
			typeof(bool),
			typeof(RadialMenuItemBase),
			new PropertyMetadata(true, (o, e) => ((RadialMenuItemBase)(object)o).OnPropertyChangedImpl(IsToolTipEnabledPropertyName, e.OldValue, e.NewValue)));

		internal const string IsToolTipEnabledPropertyName = "IsToolTipEnabled";

		/// <summary>
		/// Identifies the <see cref="Menu"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty MenuProperty = DependencyProperty.Register(
			MenuPropertyName,
			typeof(XamRadialMenu),
			typeof(RadialMenuItemBase),
			new PropertyMetadata(null, (o, e) => ((RadialMenuItemBase)(object)o).OnPropertyChangedImpl(MenuPropertyName, e.OldValue, e.NewValue)));

		internal const string MenuPropertyName = "Menu";

		/// <summary>
		/// Identifies the <see cref="OuterRingButtonHotTrackFill"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty OuterRingButtonHotTrackFillProperty = DependencyProperty.Register(
			OuterRingButtonHotTrackFillPropertyName,
			typeof(Brush),
			typeof(RadialMenuItemBase),
			new PropertyMetadata(null, (o, e) => ((RadialMenuItemBase)(object)o).OnPropertyChangedImpl(OuterRingButtonHotTrackFillPropertyName, e.OldValue, e.NewValue)));

		internal const string OuterRingButtonHotTrackFillPropertyName = "OuterRingButtonHotTrackFill";
		/// <summary>
		/// Identifies the <see cref="OuterRingButtonHotTrackForeground"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty OuterRingButtonHotTrackForegroundProperty = DependencyProperty.Register(
			OuterRingButtonHotTrackForegroundPropertyName,
			typeof(Brush),
			typeof(RadialMenuItemBase),
			new PropertyMetadata(null, (o, e) => ((RadialMenuItemBase)(object)o).OnPropertyChangedImpl(OuterRingButtonHotTrackForegroundPropertyName, e.OldValue, e.NewValue)));

		internal const string OuterRingButtonHotTrackForegroundPropertyName = "OuterRingButtonHotTrackForeground";
		/// <summary>
		/// Identifies the <see cref="OuterRingButtonHotTrackStroke"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty OuterRingButtonHotTrackStrokeProperty = DependencyProperty.Register(
			OuterRingButtonHotTrackStrokePropertyName,
			typeof(Brush),
			typeof(RadialMenuItemBase),
			new PropertyMetadata(null, (o, e) => ((RadialMenuItemBase)(object)o).OnPropertyChangedImpl(OuterRingButtonHotTrackStrokePropertyName, e.OldValue, e.NewValue)));

		internal const string OuterRingButtonHotTrackStrokePropertyName = "OuterRingButtonHotTrackStroke";

		/// <summary>
		/// Identifies the <see cref="OuterRingButtonFill"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty OuterRingButtonFillProperty = DependencyProperty.Register(
			OuterRingButtonFillPropertyName,
			typeof(Brush),
			typeof(RadialMenuItemBase),
			new PropertyMetadata(null, (o, e) => ((RadialMenuItemBase)(object)o).OnPropertyChangedImpl(OuterRingButtonFillPropertyName, e.OldValue, e.NewValue)));

		internal const string OuterRingButtonFillPropertyName = "OuterRingButtonFill";
		/// <summary>
		/// Identifies the <see cref="OuterRingButtonForeground"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty OuterRingButtonForegroundProperty = DependencyProperty.Register(
			OuterRingButtonForegroundPropertyName,
			typeof(Brush),
			typeof(RadialMenuItemBase),
			new PropertyMetadata(null, (o, e) => ((RadialMenuItemBase)(object)o).OnPropertyChangedImpl(OuterRingButtonForegroundPropertyName, e.OldValue, e.NewValue)));

		internal const string OuterRingButtonForegroundPropertyName = "OuterRingButtonForeground";
		/// <summary>
		/// Identifies the <see cref="OuterRingButtonStroke"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty OuterRingButtonStrokeProperty = DependencyProperty.Register(
			OuterRingButtonStrokePropertyName,
			typeof(Brush),
			typeof(RadialMenuItemBase),
			new PropertyMetadata(null, (o, e) => ((RadialMenuItemBase)(object)o).OnPropertyChangedImpl(OuterRingButtonStrokePropertyName, e.OldValue, e.NewValue)));

		internal const string OuterRingButtonStrokePropertyName = "OuterRingButtonStroke";

		/// <summary>
		/// Identifies the <see cref="OuterRingButtonStrokeThickness"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty OuterRingButtonStrokeThicknessProperty = DependencyProperty.Register(
			OuterRingButtonStrokeThicknessPropertyName,
			typeof(double),
			typeof(RadialMenuItemBase),
			new PropertyMetadata(1d, (o, e) => ((RadialMenuItemBase)(object)o).OnPropertyChangedImpl(OuterRingButtonStrokeThicknessPropertyName, e.OldValue, e.NewValue)));

		internal const string OuterRingButtonStrokeThicknessPropertyName = "OuterRingButtonStrokeThickness";

		/// <summary>
		/// Identifies the <see cref="ParentItem"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty ParentItemProperty = DependencyProperty.Register(
			ParentItemPropertyName,
			typeof(RadialMenuItemBase),
			typeof(RadialMenuItemBase),
			new PropertyMetadata(null, (o, e) => ((RadialMenuItemBase)(object)o).OnPropertyChangedImpl(ParentItemPropertyName, e.OldValue, e.NewValue)));

		internal const string ParentItemPropertyName = "ParentItem";

		/// <summary>
		/// Identifies the <see cref="WedgeIndex"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty WedgeIndexProperty = DependencyProperty.Register(
			WedgeIndexPropertyName,
			typeof(int),
			typeof(RadialMenuItemBase),
			new PropertyMetadata(-1, (o, e) => ((RadialMenuItemBase)(object)o).OnPropertyChangedImpl(WedgeIndexPropertyName, e.OldValue, e.NewValue)));

		/// <summary>
		/// The default of -1 lies outside the zero-based wedge range.
		/// </summary>
		internal const string WedgeIndexPropertyName = "WedgeIndex";

		/// <summary>
		/// Identifies the <see cref="WedgeSpan"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty WedgeSpanProperty = DependencyProperty.Register(
			WedgeSpanPropertyName,
			typeof(int),
			typeof(RadialMenuItemBase),
			new PropertyMetadata(1, (o, e) =>
				{
					// Zero and negative spans throw ArgumentOutOfRangeException named after the
					// property. The callback runs only when the value actually changes, so the
					// default of 1 is never checked. With 30-degree wedges, a span of 3 covers 90
					// degrees.
					if ((int)e.NewValue <= 0)
						throw new ArgumentOutOfRangeException(WedgeSpanPropertyName);

					((RadialMenuItemBase)(object)o).OnPropertyChangedImpl(WedgeSpanPropertyName, e.OldValue, e.NewValue);
				}));

		internal const string WedgeSpanPropertyName = "WedgeSpan";

		/// <summary>
		/// These four names label notifications for members that are not dependency properties.
		/// ToolTipResolved is raised whenever ToolTip changes.
		/// </summary>
		internal const string DisplayAsCheckedPropertyName = "DisplayAsChecked";

		internal const string OuterRingButtonTypePropertyName = "OuterRingButtonType";

		internal const string ToolTipResolvedPropertyName = "ToolTipResolved";

		internal const string VisibilityProxyPropertyName = "VisibilityProxy";

		/// <summary>
		/// This property is private and is fed only by the binding set in the constructor. Nothing
		/// outside the class sets it directly.
		/// </summary>
		private static readonly DependencyProperty VisibilityProxyProperty = DependencyProperty.Register(VisibilityProxyPropertyName, typeof(Visibility), typeof(RadialMenuItemBase), new PropertyMetadata(Visibility.Visible, (sender, e) => ((RadialMenuItemBase)(object)sender).OnPropertyChangedImpl(VisibilityProxyPropertyName, e.OldValue, e.NewValue)));

		/// <summary>
		/// Identifies the <see cref="ToolTipTemplate"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty ToolTipTemplateProperty = DependencyProperty.Register(
			ToolTipTemplatePropertyName,
			typeof(DataTemplate),
			typeof(RadialMenuItemBase),
			new PropertyMetadata(null, (o, e) => ((RadialMenuItemBase)(object)o).OnPropertyChangedImpl(ToolTipTemplatePropertyName, e.OldValue, e.NewValue)));

		internal const string ToolTipTemplatePropertyName = "ToolTipTemplate";
		#endregion // 1.1.2 Dependency Properties

		#region REGION 1.1.3 : Constructor & Destructor

		static RadialMenuItemBase()
		{
		    // The standard tooltip service is switched off for every item of this type by default.
		    // The ToolTip value is still stored and is surfaced through ToolTipResolved instead.
		    ToolTipService.IsEnabledProperty.OverrideMetadata(typeof(RadialMenuItemBase), new FrameworkPropertyMetadata(KnownBoxes.FalseBox));
		    // Any ToolTip change is reported as a ToolTipResolved notification. It goes straight
		    // to OnPropertyChanged with null old and new values because OnPropertyChangedImpl
		    // would drop a null-to-null pair.
		    ToolTipProperty.OverrideMetadata(typeof(RadialMenuItemBase), new FrameworkPropertyMetadata((d, e) => ((RadialMenuItemBase)(object)d).OnPropertyChanged(ToolTipResolvedPropertyName, null, null)));
        }

		internal RadialMenuItemBase()
		{
            // IsEnabled belongs to the base element and is not registered here, so its changes are
            // picked up from the event. They are routed under the IsEnabled name, which makes
            // OnPropertyChanged refresh the visual state.
            IsEnabledChanged += (o, e) => this.OnPropertyChangedImpl(IsEnabledPropertyName, e.OldValue, e.NewValue); //this a work around for a known bug / limitation in sl where isenabled property is not propagated properly
            // Visibility is also not registered here. Binding this private proxy to the item's own
            // Visibility turns every visibility change into a VisibilityProxy notification through
            // OnPropertyChangedImpl.
            SetBinding(VisibilityProxyProperty, new Binding() { Path = new PropertyPath("Visibility"), Source = this });
		}

		#endregion // 1.1.3 Constructor & Destructor

		#region REGION 1.1.4 : Properties

		/// <summary>
		/// Returns or sets a value indicating whether child items within an item automatically rotate when a menu is rotated.
		/// </summary>
		[WidgetDefaultBoolean(true)]
		public bool AutoRotateChildren
		{
			get
			{
				return (bool)this.GetValue(AutoRotateChildrenProperty);
			}
			set
			{
				this.SetValue(AutoRotateChildrenProperty, value);
			}
		}

		/// <summary>
		/// Returns or sets a <see cref="Brush"/> for selected items.
		/// </summary>
		public Brush CheckedHighlightBrush
		{
			get
			{
				return (Brush)this.GetValue(CheckedHighlightBrushProperty);
			}
			set
			{
				this.SetValue(CheckedHighlightBrushProperty, value);
			}
		}

		internal Brush CheckedHighlightBrushResolved
		{
			get
			{
				return (Brush)this.GetResolvedProperty(CheckedHighlightBrushProperty);
			}
		}

		/// <summary>
		/// Returns or sets a <see cref="Brush"/> used to highlight the selection in menu items.
		/// </summary>
		public Brush HighlightBrush
		{
			get
			{
				return (Brush)this.GetValue(HighlightBrushProperty);
			}
			set
			{
				this.SetValue(HighlightBrushProperty, value);
			}
		}

		internal Brush HighlightBrushResolved
		{
			get
			{
				return (Brush)this.GetResolvedProperty(HighlightBrushProperty);
			}
		}

		/// <summary>
		/// Returns or sets the fill color of the inner area of the <see cref="XamRadialMenu"/>.
		/// </summary>
		public Brush InnerAreaFill
		{
			get
			{
				return (Brush)this.GetValue(InnerAreaFillProperty);
			}
			set
			{
				this.SetValue(InnerAreaFillProperty, value);
			}
		}

		internal Brush InnerAreaFillResolved
		{
			get
			{
				return (Brush)this.GetResolvedProperty(InnerAreaFillProperty);
			}
		}

		/// <summary>
		/// Returns or sets the background color of the inner area when it is hovered over the mouse.
		/// </summary>
		public Brush InnerAreaHotTrackFill
		{
			get
			{
				return (Brush)this.GetValue(InnerAreaHotTrackFillProperty);
			}
			set
			{
				this.SetValue(InnerAreaHotTrackFillProperty, value);
			}
		}

		/// <summary>
		/// Returns or sets the border color of the inner area when it is hovered over the mouse.
		/// </summary>
		public Brush InnerAreaHotTrackStroke
		{
			get
			{
				return (Brush)this.GetValue(InnerAreaHotTrackStrokeProperty);
			}
			set
			{
				this.SetValue(InnerAreaHotTrackStrokeProperty, value);
			}
		}

		/// <summary>
		/// Returns or sets the border color of the inner area of the <see cref="XamRadialMenu"/>.
		/// </summary>
		public Brush InnerAreaStroke
		{
			get
			{
				return (Brush)this.GetValue(InnerAreaStrokeProperty);
			}
			set
			{
				this.SetValue(InnerAreaStrokeProperty, value);
			}
		}

		internal Brush InnerAreaStrokeResolved
		{
			get
			{
				return (Brush)this.GetResolvedProperty(InnerAreaStrokeProperty);
			}
		}

		/// <summary>
		/// Returns or sets the border thickness between the inner area and outer ring.
		/// </summary>
		[WidgetDefaultNumber(1d)]
		public double InnerAreaStrokeThickness
		{
			get
			{
				return (double)this.GetValue(InnerAreaStrokeThicknessProperty);
			}
			set
			{
				this.SetValue(InnerAreaStrokeThicknessProperty, value);
			}
		}

		internal double InnerAreaStrokeThicknessResolved
		{
			get
			{
				return (double)this.GetResolvedProperty(InnerAreaStrokeThicknessProperty);
			}
		}

		/// <summary>
		/// Returns or sets a value indicating whether tooltips should show when buttons are hovered over the mouse.
		/// </summary>
		[WidgetDefaultBoolean(true)]
		public bool IsToolTipEnabled
		{
			get
			{
				return (bool)this.GetValue(IsToolTipEnabledProperty);
			}
			set
			{
				this.SetValue(IsToolTipEnabledProperty, value);
			}
		}

		/// <summary>
		/// Returns the <see cref="XamRadialMenu"/> instance that contains this child.
		/// </summary>
		public XamRadialMenu Menu
		{
			get
			{
				return (XamRadialMenu)this.GetValue(MenuProperty);
			}
		}

		/// <summary>
		/// Returns or sets the background color of the button in the outer ring when it is hovered over the mouse.
		/// </summary>
		public Brush OuterRingButtonHotTrackFill
		{
			get
			{
				return (Brush)this.GetValue(OuterRingButtonHotTrackFillProperty);
			}
			set
			{
				this.SetValue(OuterRingButtonHotTrackFillProperty, value);
			}
		}

		internal Brush OuterRingButtonHotTrackFillResolved
		{
			get
			{
				return (Brush)this.GetResolvedProperty(OuterRingButtonHotTrackFillProperty);
			}
		}

		/// <summary>
		/// Returns or sets the text color of the button in the outer ring when it is hovered over the mouse.
		/// </summary>
		public Brush OuterRingButtonHotTrackForeground
		{
			get
			{
				return (Brush)this.GetValue(OuterRingButtonHotTrackForegroundProperty);
			}
			set
			{
				this.SetValue(OuterRingButtonHotTrackForegroundProperty, value);
			}
		}

		internal Brush OuterRingButtonHotTrackForegroundResolved
		{
			get
			{
				return (Brush)this.GetResolvedProperty(OuterRingButtonHotTrackForegroundProperty);
			}
		}

		/// <summary>
		/// Returns or sets the border color of the button in the outer ring when it is hovered over the mouse.
		/// </summary>
		public Brush OuterRingButtonHotTrackStroke
		{
			get
			{
				return (Brush)this.GetValue(OuterRingButtonHotTrackStrokeProperty);
			}
			set
			{
				this.SetValue(OuterRingButtonHotTrackStrokeProperty, value);
			}
		}

		internal Brush OuterRingButtonHotTrackStrokeResolved
		{
			get
			{
				return (Brush)this.GetResolvedProperty(OuterRingButtonHotTrackStrokeProperty);
			}
		}

		/// <summary>
		/// Returns or sets the background color of the button in the outer ring.
		/// </summary>
		public Brush OuterRingButtonFill
		{
			get
			{
				return (Brush)this.GetValue(OuterRingButtonFillProperty);
			}
			set
			{
				this.SetValue(OuterRingButtonFillProperty, value);
			}
		}

		internal Brush OuterRingButtonFillResolved
		{
			get
			{
				return (Brush)this.GetResolvedProperty(OuterRingButtonFillProperty);
			}
		}

		/// <summary>
		/// Returns or sets the text color of the button in the outer ring.
		/// </summary>
		public Brush OuterRingButtonForeground
		{
			get
			{
				return (Brush)this.GetValue(OuterRingButtonForegroundProperty);
			}
			set
			{
				this.SetValue(OuterRingButtonForegroundProperty, value);
			}
		}

		internal Brush OuterRingButtonForegroundResolved
		{
			get
			{
				return (Brush)this.GetResolvedProperty(OuterRingButtonForegroundProperty);
			}
		}

		/// <summary>
		/// Returns or sets the border color of the button in the outer ring.
		/// </summary>
		public Brush OuterRingButtonStroke
		{
			get
			{
				return (Brush)this.GetValue(OuterRingButtonStrokeProperty);
			}
			set
			{
				this.SetValue(OuterRingButtonStrokeProperty, value);
			}
		}

		internal Brush OuterRingButtonStrokeResolved
		{
			get
			{
				return (Brush)this.GetResolvedProperty(OuterRingButtonStrokeProperty);
			}
		}

		/// <summary>
		/// Returns or sets the border thickness of the outer ring. 
		/// </summary>
		[WidgetDefaultNumber(1d)]
		public double OuterRingButtonStrokeThickness
		{
			get
			{
				return (double)this.GetValue(OuterRingButtonStrokeThicknessProperty);
			}
			set
			{
				this.SetValue(OuterRingButtonStrokeThicknessProperty, value);
			}
		}

		internal double OuterRingButtonStrokeThicknessResolved
		{
			get
			{
				return (double)this.GetResolvedProperty(OuterRingButtonStrokeThicknessProperty);
			}
		}

		/// <summary>
		/// Gets the <see cref="RadialMenuItemBase"/> instance that contains this child.
		/// </summary>
		public RadialMenuItemBase ParentItem
		{
			get
			{
				return (RadialMenuItemBase)this.GetValue(ParentItemProperty);
			}
			// Only code in the same assembly can set the parent. Each change raises a ParentItem
			// notification.
			internal set
			{
				this.SetValue(ParentItemProperty, value);
			}
		}

		/// <summary>
		/// Returns or sets the zero-based wedge in the outer ring where the item will be positioned. 
		/// </summary>
		[WidgetDefaultNumber(-1d)]
		public int WedgeIndex
		{
			get
			{
				return (int)this.GetValue(WedgeIndexProperty);
			}
			set
			{
				this.SetValue(WedgeIndexProperty, value);
			}
		}

		/// <summary>
		/// Returns or sets the number of 30-degree wedges that this item uses, in the event you want it to span more than 30 degrees.
		/// </summary>
		[WidgetDefaultNumber(1d)]
		public int WedgeSpan
		{
			get
			{
				return (int)this.GetValue(WedgeSpanProperty);
			}
			set
			{
				this.SetValue(WedgeSpanProperty, value);
			}
		}

		internal virtual object CustomDropDownContent
		{
			get
			{
				return null;
			}
		}

		/// <summary>
		/// Never null: it returns DataItem when set, otherwise the item itself.
		/// </summary>
		internal object DataItemResolved
		{
			get
			{
				// With no data item, the item stands for itself. GetContainerForItem then matches
				// when asked with the item itself.
				return this.DataItem ?? this;
			}
		}

		/// <summary>
		/// The base item is never displayed as checked.
		/// </summary>
		internal virtual bool DisplayAsChecked
		{
			get
			{
				return false;
			}
		}

		/// <summary>
		/// The base item never shows a custom drop-down, and its content is null to match.
		/// </summary>
		internal virtual bool DisplaysCustomDropDown
		{
			get
			{
				return false;
			}
		}

		internal Brush InnerAreaHotTrackFillResolved
		{
			get
			{
				// An unset hot-track fill falls back to the normal inner fill. With InnerAreaFill
				// red and InnerAreaHotTrackFill null, hovering still shows red.
				return (Brush)this.GetResolvedProperty(InnerAreaHotTrackFillProperty) ?? this.InnerAreaFillResolved;
			}
		}

		internal Brush InnerAreaHotTrackStrokeResolved
		{
			get
			{
				// Same fallback for the border. A null hot-track stroke reuses
				// InnerAreaStrokeResolved, which may itself be null.
				return (Brush)this.GetResolvedProperty(InnerAreaHotTrackStrokeProperty) ?? this.InnerAreaStrokeResolved;
			}
		}

		/// <summary>
		/// This is a plain field-backed flag with no change notification, unlike the dependency
		/// properties.
		/// </summary>
		internal virtual bool IsHotTracked
		{
			get;
			set;
		}

		/// <summary>
		/// This is a plain field-backed flag with no change notification, unlike the dependency
		/// properties.
		/// </summary>
		internal virtual bool IsMouseDown
		{
			get;
			set;
		}

		/// <summary>
		/// Null means the base item has no child containers. Callers must handle null, not only an
		/// empty sequence.
		/// </summary>
		internal virtual IEnumerable<RadialMenuItemBase> ItemContainers
		{
			get
			{
				return null;
			}
		}

		internal virtual OuterRingButtonType OuterRingButtonType
		{
			get
			{
				return OuterRingButtonType.None;
			}
		}

		internal virtual object ToolTipResolved
		{
			get
			{
				// ToolTip may be any object or null, and overrides may resolve it differently.
				return this.ToolTip ?? null;
			}
		}
		#endregion // 1.1.4 Properties

		#region REGION 1.1.5 : Events
		/// <summary>
		/// Occurred when an item is closed
		/// </summary>
		public event EventHandler Closed;

		/// <summary>
		/// Occurred when an item is opened
		/// </summary>
		public event EventHandler Opened;

		/// <summary>
		/// Occurs when a <see cref="RadialMenuItemBase"/> derived object raises a property's value changed event
		/// </summary>
		[SuppressWidgetMember]
		public event PropertyChangedEventHandler PropertyChanged;

		#endregion // 1.1.5 Events

		#region REGION 1.1.6 : Methods
		internal virtual double CalculateChildAngleAdjustment(RadialMenuItemPosition itemPosition, IList<RadialMenuItemPosition> childPositions)
		{
			// The base returns NaN rather than zero, so no numeric adjustment comes from it.
			return double.NaN;
		}

		/// <summary>
		/// Null means the base item adds no custom visuals for the given position and frame.
		/// </summary>
		internal virtual RadialMenuItemFrame CreateCustomVisuals(RadialMenuItemPosition itemPos, RadialMenuFrame frame)
		{
			return null;
		}

		/// <summary>
		/// Each call returns a new visual data object, never a shared one.
		/// </summary>
		internal virtual RadialMenuItemVisualData CreateVisualData()
		{
			return new RadialMenuItemVisualData();
		}

		/// <summary>
		/// Null rather than an empty sequence when the base item has no key tips.
		/// </summary>
		internal virtual IEnumerable<KeyTipInfo> GetKeyTips(RadialMenuItemPosition itemPos)
		{
			return null;
		}

		/// <summary>
		/// Every Resolved property reads through here. The base returns the item's own effective
		/// value, and an override can supply the value from somewhere else for all of them at once.
		/// </summary>
		internal virtual object GetResolvedProperty(DependencyProperty property)
		{
			return this.GetValue(property);
		}

		internal virtual RadialMenuItemBase GetContainerForItem(object dataItem)
		{
			// A null data item never matches. Otherwise the match uses the data item's Equals, so
			// two distinct objects that compare equal also match.
			return dataItem != null && dataItem.Equals(this.DataItemResolved) ? this : null;
		}

		internal bool IsAncestorOf(RadialMenuItemBase descendant)
		{
			// The walk starts at the descendant's parent, so an item is never its own ancestor. A
			// null descendant returns false.
			while (descendant != null)
			{
				descendant = descendant.ParentItem;

				if (descendant == this)
				{
					return true;
				}
			}
			return false;
		}

		/// <summary>
		/// The base item handles no first or last navigation and returns false.
		/// </summary>
		internal virtual bool NavigateToFirstLast(bool first)
		{
			return false;
		}

		internal virtual void OnClick()
		{
			// A click on an item not attached to a menu is ignored.
			if (this.Menu != null)
			{
				this.Menu.OnItemClicked(this);
			}
		}

		internal virtual void OnItemClosed()
		{
			// The handler is copied to a local so it cannot become null between the check and the
			// call.
			var a = this.Closed;
			if (a != null)
			{
				a(this, EventArgs.Empty);
			}
		}

		internal virtual void OnItemOpened()
		{
			// The handler is copied to a local so it cannot become null between the check and the
			// call.
			var a = this.Opened;
			if (a != null)
			{
				a(this, EventArgs.Empty);
			}
		}

		/// <summary>
		/// The base never blocks opening.
		/// </summary>
		internal virtual bool OnItemOpening()
		{
			return true;
		}

		/// <summary>
		/// The base item ignores mouse movement.
		/// </summary>
		internal virtual void OnMouseMove(double angleForMenuRect, LiteRect menuRect, RadialMenuItemPosition itemPos, Point relativePoint)
		{
		}

		internal void OnPropertyChangedImpl(string propertyName, object oldValue, object newValue)
		{
			// Boxed values compare by reference here, not by value. Two separately boxed ints,
			// bools or doubles holding the same number still count as different, so value-type
			// changes always pass. The early return catches only the same reference, or null to
			// null.
			if (oldValue == newValue)
				return;

			this.OnPropertyChanged(propertyName, oldValue, newValue);
		}

		/// <summary>
		/// Invoked when a property's value changed
		/// </summary>
		/// <param name="propertyName">The name of the changed property</param>
		/// <param name="oldValue">The old value of the property</param>
		/// <param name="newValue">The current value of the property</param>
		protected virtual void OnPropertyChanged(string propertyName, object oldValue, object newValue)
		{
			// An IsEnabled change moves the item to its Normal or Disabled look, with transitions,
			// before PropertyChanged listeners are told.
			if (propertyName == IsEnabledPropertyName)
				this.SetVisualState(true);

			// The handler is copied to a local first, so a handler removed between the null check
			// and the call cannot cause a null reference.
			var a = this.PropertyChanged;
		    if (a != null)
		    {
                a(this, new PropertyChangedEventArgs(propertyName));
		    }
		}

		/// <summary>
		/// The base item handles no next or previous navigation and returns false.
		/// </summary>
		internal virtual bool ProcessNextPrevious(bool next, bool wrap)
		{
			return false;
		}

		/// <summary>
		/// The base item consumes no Tab key and returns false.
		/// </summary>
		internal virtual bool ProcessTabKey(bool forward)
		{
			return false;
		}

		internal virtual void SetMenu(XamRadialMenu menu)
		{
			// Menu has only a getter, so this is the way to set it, and it raises the Menu change
			// notification.
			this.SetValue(MenuProperty, menu);
		}

		/// <summary>
		/// Invoked when the template has been applied
		/// </summary>
		public override void OnApplyTemplate()
		{
			base.OnApplyTemplate();
			// The state is set only after the base has applied the template, since GoToState needs
			// the template's states. Transitions are off so the first look appears at once rather
			// than animating in.
			this.SetVisualState(false);
		}

		/// <summary>
		/// Template to use for tooltips.
		/// </summary>
		public DataTemplate ToolTipTemplate
		{
            get
            {
                return (DataTemplate)this.GetValue(ToolTipTemplateProperty);
            }
            set
            {
                this.SetValue(ToolTipTemplateProperty, value);
            }
        }

		/// <summary>
		/// The base reports no change, so no custom visuals are redrawn for it.
		/// </summary>
		internal virtual RadialMenuUpdateVisualResult UpdateCustomVisuals(RadialMenuItemPosition itemPos, RadialMenuFrame frame, RadialMenuItemFrame itemFrame)
		{
			return RadialMenuUpdateVisualResult.NoChange;
		}

		internal virtual void SetVisualState(bool useTransitions)
		{
			// These state names must match the CommonStates entries declared on the class and used
			// by the control template. GoToState does nothing if the template has no such state.
			if (!this.IsEnabled)
			{
				VisualStateManager.GoToState(this, "Disabled", useTransitions);
			}
			else
			{
				VisualStateManager.GoToState(this, "Normal", useTransitions);
			}
		}
		#endregion //1.1.6 Methods
	}
}
