/*
 * Implements a circular menu control: items sit in wedges around a center button, and each wedge
 * has an outer-ring button that can open a child level. A stack of RadialMenuItemLevel objects
 * holds the navigation path, and one reusable RadialMenuFrame holds the geometry computed for the
 * top level. Pointer, keyboard, property and animation events mostly adjust hot-track state or the
 * level stack and then call Invalidate, which records the strongest pending invalidation and
 * schedules an arrange. The nested RadialMenuPanel's MeasureOverride sets the viewport and calls
 * UpdateView. UpdateView runs PrepareFrame to compute shapes and RenderFrame to copy them into
 * pooled WPF Path and TextBlock elements on five z-ordered layer panels.
 */
#region Using Directives
using Infragistics.Windows.Licensing;
using System;
using System.Linq;
using System.Windows.Media;
using System.Windows;
using System.Windows.Controls;
using System.Collections.Generic;
using Infragistics.Controls.Primitives;
using System.Windows.Input;
using System.Windows.Shapes;
using Infragistics.Collections;
using System.ComponentModel;
using System.Collections;
using System.Windows.Markup;
using System.Runtime.CompilerServices;
using System.Collections.ObjectModel;
using System.Windows.Media.Animation;
#endregion


namespace Infragistics.Controls.Menus
{
	/// <summary>
	/// This control represents a menu with radial (circular) layout
	/// </summary>
	[TemplatePart(Name = XamRadialMenu.PartRootPanel, Type = typeof(Panel))]
	[ContentProperty("Items")]
    public class XamRadialMenu : Control, ILogicalTreeNode
    {
        #region Fields
        #region Private fields

        /// <summary>
        /// Pending redraw request, which UpdateView reads and resets to None. It starts at
        /// PrepareFrame so the first measure pass computes the whole frame. Invalidate only ever
        /// raises it, so a weaker request cannot replace a stronger one that is already queued.
        /// </summary>
        RadialMenuInvalidation _invalidation = RadialMenuInvalidation.PrepareFrame;

        /// <summary>
        /// Layer panels that OnApplyTemplate places in the template root. The constructor's ZIndex
        /// values stack them from bottom to top as outer paths, item paths, custom item paths, item
        /// content, then the center button.
        /// </summary>
        Panel _outerPathCanvas,
            _itemPanel,
            _itemCustomCanvas,
            _itemPathCanvas,
            _centerButtonPanel;

        /// <summary>
        /// One Path each for the menu background, the outer ring, the center button circle and its
        /// focus outline. Unlike wedge paths these are never pooled; RenderFrame rebinds them to
        /// the frame's shapes on every render.
        /// </summary>
        System.Windows.Shapes.Path _menuPath,
            _outerRingPath,
            _innerRingPath,
            _innerRingFocusPath;

        /// <summary>
        /// The single frame object reused for every pass. PrepareFrame clears and refills its
        /// collections, so a shape taken from it is only meaningful until the next prepare.
        /// </summary>
        RadialMenuFrame _currentFrame;

        /// <summary>
        /// Paths currently displayed for each wedge kind, in the order of the frame's shape lists.
        /// InitializeWedgePaths recycles and refills the list for its part on each render.
        /// </summary>
        Dictionary<RadialMenuWedgePart, List<System.Windows.Shapes.Path>> _wedgePaths;

        /// <summary>
        /// Path pools keyed by wedge kind. They are created lazily in InitializeWedgePaths, so each
        /// pool builds and destroys paths through the view for its own part.
        /// </summary>
        Dictionary<RadialMenuWedgePart, StackPool<System.Windows.Shapes.Path>> _wedgePools;

        /// <summary>
        /// Targets whose hot-track look is fading back after the pointer left them. Each entry
        /// pairs an item with the area that was hot, and its banked progress survives restarts of
        /// the shared leave animator.
        /// </summary>
        List<RadialMenuPointerAnimationInfo> _pointerAnimations;

        /// <summary>
        /// Navigation path of opened levels. The constructor pushes the root level, which has no
        /// parent, and navigation never pops below a count of one, so Peek always returns the
        /// displayed level.
        /// </summary>
        Stack<RadialMenuItemLevel> _levels;

        /// <summary>
        /// Paths and text blocks for items that draw their own visuals through CreateCustomVisuals.
        /// They are recycled through their pools on each render in the same way as the wedge paths.
        /// </summary>
        List<System.Windows.Shapes.Path> _customWedgePaths;
        StackPool<System.Windows.Shapes.Path> _customWedgePool;

        List<TextBlock> _textBlocks;
        StackPool<TextBlock> _textBlockPool;

        /// <summary>
        /// Effective scaling passed to the view. OnPropertyChanged sets it to PixelScalingRatio
        /// when that value is positive and to 1 otherwise.
        /// </summary>
        double _actualPixelScalingRatio = 1;

        /// <summary>
        /// Extra radius of the focus outline beyond the center button circle. PrepareFrame also
        /// uses the focus circle as the inner limit for the tool sectors and the color-well
        /// previews, and HitTest uses it as the center button's clickable area.
        /// </summary>
        const double CenterButtonFocusSpace = 5;
        const double ToolAreaInnerSpace = 5; // internal gap between the inner edge of outer ring and the outer tool slots
        const double HighlightInset = 2; // internal gap between the outer edge of the outer tool slots and the highlight arcs
        const double SectorInset = 0.008726646259971648; // half a degree in radians
        /// <summary>
        /// Fraction of a wedge sweep by which content is rotated at the start of opening.
        /// PrepareFrame scales it by one minus the progress, so at progress 0 the content is turned
        /// back one full wedge and at progress 1 it is not rotated.
        /// </summary>
        const double ExpandRotationPercent = -1;
        /// <summary>
        /// Opacity used for the paths and text of disabled items, for the item layers while the
        /// pointer is in the disabled zone, and for the center button while it is forced disabled.
        /// </summary>
        internal const double DisabledMenuOpacity = 0.3;

        /// <summary>
        /// Current hot-track target. The area and the item are changed together, and only through
        /// SetHotTrackArea, which also starts leave fades and drives tooltips. The item is null for
        /// the center button and for areas that are not items.
        /// </summary>
        RadialMenuPointerArea _hotTrackArea;
        RadialMenuItemBase _hotTrackItem;
        /// <summary>
        /// Last pointer position seen by OnMouseMove. It is used to drop repeated moves to the same
        /// point and to replay the hit test after key tips are hidden.
        /// </summary>
        Point? _lastMovePoint;
        /// <summary>
        /// _forceDisableCenterButton stops a press from also producing a center click.
        /// _navigateToChildrenOnLeaveCenter records that a press began on the center button, so
        /// dragging onto a navigable item opens its level.
        /// </summary>
        bool _isInitialized, _forceDisableCenterButton, _navigateToChildrenOnLeaveCenter;
        /// <summary>
        /// Non-null only between a press and its release or capture cancel. While it is set,
        /// HitTest considers wedges even when the menu is closed and projects points outside the
        /// ring back onto the tool area.
        /// </summary>
        object _mouseDownToken;

        /// <summary>
        /// Layout rectangle the geometry is computed in, set by RadialMenuPanel.MeasureOverride. A
        /// change triggers PrepareFrame, and an empty rectangle makes PrepareFrame return without
        /// changing the frame.
        /// </summary>
        LiteRect _viewport = new LiteRect(0, 0, 0, 0);

        /// <summary>
        /// Press-and-hold timer that opens a closed menu after 2000 ms on the center button.
        /// </summary>
        TimedOperation _mouseDownCenterButtonTimer;

        #region Animation

        /// <summary>
        /// The expand/collapse and navigation animators are non-null only while they run, and
        /// UpdateView picks the animation kind from whichever is set. The leave animator is created
        /// once and restarted for each hot-track fade.
        /// </summary>
        DoubleAnimator _expandCollapseAnimator, _navigationAnimator, _leaveAnimator;
        /// <summary>
        /// Length in milliseconds of the hot-track leave fade. It is also the default for both
        /// open/close duration properties.
        /// </summary>
        const int LeaveAnimationDuration = 250;
        /// <summary>
        /// Level being navigated away from. PrepareFrame draws it during the first half of the
        /// navigation animation, and StopNavigationAnimation clears it.
        /// </summary>
        RadialMenuItemLevel _previousLevelForAnimation;

        #endregion Animation
        #region Key Tips

        /// <summary>
        /// Holds the key tip list and processes typed key tip text; its HasKeyTips is what this
        /// class treats as key tips being shown.
        /// </summary>
        KeyTipManager _keyTipManager;

        #endregion Key Tips
        #region ToolTip

        /// <summary>
        /// Timer started by OnItemClicked that hides the click tooltip after ClickToolTipHideDelay
        /// milliseconds. Any hot-track change cancels it through CancelHideToolTipTimer.
        /// </summary>
        TimedOperation _hideToolTipTimer;
        const int ClickToolTipHideDelay = 1000;

        #endregion ToolTip
        #region Meta

        internal const string ActualPixelScalingRatioPropertyName = "ActualPixelScalingRatio";

        #endregion Meta

        /// <summary>
        /// Objects added through ILogicalTreeNode. LogicalChildren enumerates only this list.
        /// </summary>
        List<object> _extraLogicalChildren = new List<object>();

        UltraLicense _license;

        #region ItemsFromItemsSource

		/// <summary>
		/// Created on first use of MeasurePanel and added to the template root in OnApplyTemplate.
		/// </summary>
		private Infragistics.Controls.Primitives.MeasurePanel _measurePanel;
        internal Infragistics.Controls.Primitives.MeasurePanel MeasurePanel
        {
            get
            {
                if (_measurePanel == null)
                    _measurePanel = new Infragistics.Controls.Primitives.MeasurePanel();

                return _measurePanel;
            }
        }

        #endregion //ItemsFromItemsSource
        #endregion Private fields
        #region Internal fields

        /// <summary>
        /// Template part named RootPanel. OnApplyTemplate moves the layer panels from the previous
        /// root to the new one.
        /// </summary>
        Panel _rootCanvas;

        #region ItemsFromItemsSource
		
        /// <summary>
        /// Backing list for Items. It receives ItemsSource once the template has children, either
        /// from OnItemsSourceChanged or from OnApplyTemplate.
        /// </summary>
        ObservableItemCollection _items;
        /// <summary>
        /// Created on the first read of ItemContainerTemplateDefinitions.
        /// </summary>
        ObservableCollection<ItemContainerDefinition> _containerDefinitions;
        #endregion //ItemsFromItemsSource

        #endregion Internal fields
        #region Constants

        /// <summary>
        /// Name the template must give its root panel. Without such a part the layer panels are
        /// never added to the visual tree.
        /// </summary>
        internal const string PartRootPanel = "RootPanel";

        #region Meta

        #region CenterButtonContentWidth

        /// <summary>
        /// Identifies the <see cref="CenterButtonContentWidth"/> dependency property.
        /// </summary>
		public static readonly DependencyProperty CenterButtonContentWidthProperty = DependencyProperty.Register(CenterButtonContentWidthPropertyName, typeof(double), typeof(XamRadialMenu),
                new PropertyMetadata(28d, (o, e) => ((XamRadialMenu)o).OnPropertyChanged(CenterButtonContentWidthPropertyName, e.OldValue, e.NewValue)));

        /// <summary>
        /// The name constants are the keys of OnPropertyChanged's switch. The center content width,
        /// like the content height, back template and content, only triggers PrepareFrame there.
        /// </summary>
        internal const string CenterButtonContentWidthPropertyName = "CenterButtonContentWidth";

        #endregion  //CenterButtonContentWidth

        #region CenterButtonContentHeight

        /// <summary>
        /// Identifies the <see cref="CenterButtonContentHeight"/> dependency property.
        /// </summary>
		public static readonly DependencyProperty CenterButtonContentHeightProperty = DependencyProperty.Register(CenterButtonContentHeightPropertyName, typeof(double), typeof(XamRadialMenu),
                new PropertyMetadata(28d, (o, e) => ((XamRadialMenu)o).OnPropertyChanged(CenterButtonContentHeightPropertyName, e.OldValue, e.NewValue)));

        internal const string CenterButtonContentHeightPropertyName = "CenterButtonContentHeight";

        #endregion  //CenterButtonContentHeight

        #region CenterButtonBackTemplate

        /// <summary>
        /// Identifies the <see cref="CenterButtonBackTemplate"/> dependency property.
        /// </summary>
		public static readonly DependencyProperty CenterButtonBackTemplateProperty = DependencyProperty.Register(CenterButtonBackTemplatePropertyName, typeof(DataTemplate), typeof(XamRadialMenu),
                new PropertyMetadata(null, (o, e) => ((XamRadialMenu)o).OnPropertyChanged(CenterButtonBackTemplatePropertyName, e.OldValue, e.NewValue)));

        internal const string CenterButtonBackTemplatePropertyName = "CenterButtonBackTemplate";

        #endregion  //CenterButtonBackTemplate

        #region CenterButtonClosedFill

        /// <summary>
        /// Identifies the <see cref="CenterButtonClosedFill"/> dependency property.
        /// </summary>
		public static readonly DependencyProperty CenterButtonClosedFillProperty = DependencyProperty.Register(CenterButtonClosedFillPropertyName, typeof(Brush), typeof(XamRadialMenu),
                new PropertyMetadata(null, (o, e) => ((XamRadialMenu)o).OnPropertyChanged(CenterButtonClosedFillPropertyName, e.OldValue, e.NewValue)));

        /// <summary>
        /// The closed fill and stroke, like the open and hot-track brushes, are reapplied to the
        /// center shapes by UpdateCenterRingBrushes and serve as the resting brushes of the center
        /// leave fade.
        /// </summary>
        internal const string CenterButtonClosedFillPropertyName = "CenterButtonClosedFill";

        #endregion  //CenterButtonClosedFill

        #region CenterButtonClosedStroke

        /// <summary>
        /// Identifies the <see cref="CenterButtonClosedStroke"/> dependency property.
        /// </summary>
		public static readonly DependencyProperty CenterButtonClosedStrokeProperty = DependencyProperty.Register(CenterButtonClosedStrokePropertyName, typeof(Brush), typeof(XamRadialMenu),
                new PropertyMetadata(null, (o, e) => ((XamRadialMenu)o).OnPropertyChanged(CenterButtonClosedStrokePropertyName, e.OldValue, e.NewValue)));

        internal const string CenterButtonClosedStrokePropertyName = "CenterButtonClosedStroke";

        #endregion  //CenterButtonClosedStroke

        #region CenterButtonFill

        /// <summary>
        /// Identifies the <see cref="CenterButtonFill"/> dependency property.
        /// </summary>
		public static readonly DependencyProperty CenterButtonFillProperty = DependencyProperty.Register(CenterButtonFillPropertyName, typeof(Brush), typeof(XamRadialMenu),
                new PropertyMetadata(null, (o, e) => ((XamRadialMenu)o).OnPropertyChanged(CenterButtonFillPropertyName, e.OldValue, e.NewValue)));

        internal const string CenterButtonFillPropertyName = "CenterButtonFill";

        #endregion  //CenterButtonFill

        #region CenterButtonHotTrackFill

        /// <summary>
        /// Identifies the <see cref="CenterButtonHotTrackFill"/> dependency property.
        /// </summary>
		public static readonly DependencyProperty CenterButtonHotTrackFillProperty = DependencyProperty.Register(CenterButtonHotTrackFillPropertyName, typeof(Brush), typeof(XamRadialMenu),
                new PropertyMetadata(null, (o, e) => ((XamRadialMenu)o).OnPropertyChanged(CenterButtonHotTrackFillPropertyName, e.OldValue, e.NewValue)));

        internal const string CenterButtonHotTrackFillPropertyName = "CenterButtonHotTrackFill";

        #endregion  //CenterButtonHotTrackFill

        #region CenterButtonHotTrackStroke

        /// <summary>
        /// Identifies the <see cref="CenterButtonHotTrackStroke"/> dependency property.
        /// </summary>
		public static readonly DependencyProperty CenterButtonHotTrackStrokeProperty = DependencyProperty.Register(CenterButtonHotTrackStrokePropertyName, typeof(Brush), typeof(XamRadialMenu),
                new PropertyMetadata(null, (o, e) => ((XamRadialMenu)o).OnPropertyChanged(CenterButtonHotTrackStrokePropertyName, e.OldValue, e.NewValue)));

        internal const string CenterButtonHotTrackStrokePropertyName = "CenterButtonHotTrackStroke";

        #endregion  //CenterButtonHotTrackStroke

        #region CenterButtonContent

        /// <summary>
        /// Identifies the <see cref="CenterButtonContent"/> dependency property.
        /// </summary>
		public static readonly DependencyProperty CenterButtonContentProperty = DependencyProperty.Register(CenterButtonContentPropertyName, typeof(object), typeof(XamRadialMenu),
                new PropertyMetadata(null, (o, e) => ((XamRadialMenu)o).OnPropertyChanged(CenterButtonContentPropertyName, e.OldValue, e.NewValue)));

        internal const string CenterButtonContentPropertyName = "CenterButtonContent";

        #endregion  //CenterButtonContent

        #region CenterButtonKeyTip

        /// <summary>
        /// Identifies the <see cref="CenterButtonKeyTip"/> dependency property.
        /// </summary>
        public static readonly DependencyProperty CenterButtonKeyTipProperty = DependencyProperty.Register(CenterButtonKeyTipPropertyName, typeof(string), typeof(XamRadialMenu),
                new PropertyMetadata("0", (o, e) => ((XamRadialMenu)o).OnPropertyChanged(CenterButtonKeyTipPropertyName, e.OldValue, e.NewValue)));

        internal const string CenterButtonKeyTipPropertyName = "CenterButtonKeyTip";

        #endregion CenterButtonKeyTip

        #region CenterButtonStroke

        /// <summary>
        /// Identifies the <see cref="CenterButtonStroke"/> dependency property.
        /// </summary>
		public static readonly DependencyProperty CenterButtonStrokeProperty = DependencyProperty.Register(CenterButtonStrokePropertyName, typeof(Brush), typeof(XamRadialMenu),
                new PropertyMetadata(null, (o, e) => ((XamRadialMenu)o).OnPropertyChanged(CenterButtonStrokePropertyName, e.OldValue, e.NewValue)));

        internal const string CenterButtonStrokePropertyName = "CenterButtonStroke";

        #endregion  //CenterButtonStroke

        #region CenterButtonStrokeThickness

        /// <summary>
        /// Identifies the <see cref="CenterButtonStrokeThickness"/> dependency property.
        /// </summary>
		public static readonly DependencyProperty CenterButtonStrokeThicknessProperty = DependencyProperty.Register(CenterButtonStrokeThicknessPropertyName, typeof(double), typeof(XamRadialMenu),
                new PropertyMetadata(0d, (o, e) => ((XamRadialMenu)o).OnPropertyChanged(CenterButtonStrokeThicknessPropertyName, e.OldValue, e.NewValue)));

        /// <summary>
        /// Center stroke thickness is copied onto the inner ring shape. Through
        /// VerifyFocusRingBorder it also sets the focus outline width while the focus ring is
        /// shown.
        /// </summary>
        internal const string CenterButtonStrokeThicknessPropertyName = "CenterButtonStrokeThickness";

        #endregion  //CenterButtonStrokeThickness

        #region CurrentOpenMenuItem

        /// <summary>
        /// Identifies the <see cref="CurrentOpenMenuItem"/> dependency property.
        /// </summary>
		public static readonly DependencyProperty CurrentOpenMenuItemProperty = DependencyProperty.Register(CurrentOpenMenuItemPropertyName, typeof(object), typeof(XamRadialMenu),
                new PropertyMetadata(null, (o, e) => ((XamRadialMenu)o).OnPropertyChanged(CurrentOpenMenuItemPropertyName, e.OldValue, e.NewValue)));

        /// <summary>
        /// Written by navigation through VerifyCurrentOpenMenuItem. A value set from outside after
        /// initialization drives NavigateToItem; a value set before OnInitialized is ignored by
        /// OnPropertyChanged and applied later by OnInitialized.
        /// </summary>
        internal const string CurrentOpenMenuItemPropertyName = "CurrentOpenMenuItem";

        #endregion  //CurrentOpenMenuItem

        #region IsOpen

        /// <summary>
        /// Identifies the <see cref="IsOpen"/> dependency property.
        /// </summary>
		public static readonly DependencyProperty IsOpenProperty = DependencyProperty.Register(IsOpenPropertyName, typeof(bool), typeof(XamRadialMenu),
				new PropertyMetadata(false, (o, e) => ((XamRadialMenu)o).OnPropertyChanged(IsOpenPropertyName, e.OldValue, e.NewValue)));

        /// <summary>
        /// Changing it starts or cancels the expand/collapse animation and raises Opened or Closed;
        /// the IsOpen case of OnPropertyChanged does the work.
        /// </summary>
        internal const string IsOpenPropertyName = "IsOpen";

        #endregion  //IsOpen

        #region KeyTipTemplate

        /// <summary>
        /// Identifies the <see cref="KeyTipTemplate"/> dependency property.
        /// </summary>
        public static readonly DependencyProperty KeyTipTemplateProperty = DependencyProperty.Register(KeyTipTemplatePropertyName, typeof(DataTemplate), typeof(XamRadialMenu),
                new PropertyMetadata(null, (o, e) => ((XamRadialMenu)o).OnPropertyChanged(KeyTipTemplatePropertyName, e.OldValue, e.NewValue)));

        internal const string KeyTipTemplatePropertyName = "KeyTipTemplate";

        #endregion //KeyTipTemplate

        #region MenuBackground

        /// <summary>
        /// Identifies the <see cref="MenuBackground"/> dependency property.
        /// </summary>
		public static readonly DependencyProperty MenuBackgroundProperty = DependencyProperty.Register(MenuBackgroundPropertyName, typeof(Brush), typeof(XamRadialMenu),
                new PropertyMetadata(null, (o, e) => ((XamRadialMenu)o).OnPropertyChanged(MenuBackgroundPropertyName, e.OldValue, e.NewValue)));

        internal const string MenuBackgroundPropertyName = "MenuBackground";

        #endregion  //MenuBackground

        #region MenuItemOpenCloseAnimationDuration

        /// <summary>
        /// Identifies the <see cref="MenuItemOpenCloseAnimationDuration"/> dependency property.
        /// </summary>
		public static readonly DependencyProperty MenuItemOpenCloseAnimationDurationProperty = DependencyProperty.Register(MenuItemOpenCloseAnimationDurationPropertyName, typeof(int), typeof(XamRadialMenu),
                new PropertyMetadata((int)LeaveAnimationDuration, (o, e) => ((XamRadialMenu)o).OnPropertyChanged(MenuItemOpenCloseAnimationDurationPropertyName, e.OldValue, e.NewValue)));

        /// <summary>
        /// Defaults to LeaveAnimationDuration. A value of 0 or less makes navigation switch levels
        /// without animating.
        /// </summary>
        internal const string MenuItemOpenCloseAnimationDurationPropertyName = "MenuItemOpenCloseAnimationDuration";

        #endregion  //MenuItemOpenCloseAnimationDuration

        #region MenuItemOpenCloseAnimationEasingFunction

        /// <summary>
        /// Identifies the <see cref="MenuItemOpenCloseAnimationEasingFunction"/> dependency property.
        /// </summary>
		public static readonly DependencyProperty MenuItemOpenCloseAnimationEasingFunctionProperty = DependencyProperty.Register(MenuItemOpenCloseAnimationEasingFunctionPropertyName, typeof(EasingFunctionBase), typeof(XamRadialMenu),
                new PropertyMetadata(null, (o, e) => ((XamRadialMenu)o).OnPropertyChanged(MenuItemOpenCloseAnimationEasingFunctionPropertyName, e.OldValue, e.NewValue)));

        internal const string MenuItemOpenCloseAnimationEasingFunctionPropertyName = "MenuItemOpenCloseAnimationEasingFunction";

        #endregion  //MenuItemOpenCloseAnimationEasingFunction

        #region MenuOpenCloseAnimationDuration

        /// <summary>
        /// Identifies the <see cref="MenuOpenCloseAnimationDuration"/> dependency property.
        /// </summary>
		public static readonly DependencyProperty MenuOpenCloseAnimationDurationProperty = DependencyProperty.Register(MenuOpenCloseAnimationDurationPropertyName, typeof(int), typeof(XamRadialMenu),
                new PropertyMetadata((int)LeaveAnimationDuration, (o, e) => ((XamRadialMenu)o).OnPropertyChanged(MenuOpenCloseAnimationDurationPropertyName, e.OldValue, e.NewValue)));

        /// <summary>
        /// The open/close duration is scaled by how far the ring still has to travel, so reversing
        /// a half-finished animation takes about half this time.
        /// </summary>
        internal const string MenuOpenCloseAnimationDurationPropertyName = "MenuOpenCloseAnimationDuration";

        #endregion  //MenuOpenCloseAnimationDuration

        #region MenuOpenCloseAnimationEasingFunction

        /// <summary>
        /// Identifies the <see cref="MenuOpenCloseAnimationEasingFunction"/> dependency property.
        /// </summary>
		public static readonly DependencyProperty MenuOpenCloseAnimationEasingFunctionProperty = DependencyProperty.Register(MenuOpenCloseAnimationEasingFunctionPropertyName, typeof(EasingFunctionBase), typeof(XamRadialMenu),
                new PropertyMetadata(null, (o, e) => ((XamRadialMenu)o).OnPropertyChanged(MenuOpenCloseAnimationEasingFunctionPropertyName, e.OldValue, e.NewValue)));

        internal const string MenuOpenCloseAnimationEasingFunctionPropertyName = "MenuOpenCloseAnimationEasingFunction";

        #endregion  //MenuOpenCloseAnimationEasingFunction

        #region MinWedgeCount

        /// <summary>
        /// Identifies the <see cref="MinWedgeCount"/> dependency property.
        /// </summary>
		public static readonly DependencyProperty MinWedgeCountProperty = DependencyProperty.Register(MinWedgeCountPropertyName, typeof(int), typeof(XamRadialMenu),
                new PropertyMetadata(8, (o, e) => ((XamRadialMenu)o).OnPropertyChanged(MinWedgeCountPropertyName, e.OldValue, e.NewValue)));

        /// <summary>
        /// Changing the minimum wedge count, like the rotation and padding properties, only
        /// re-prepares the frame.
        /// </summary>
        internal const string MinWedgeCountPropertyName = "MinWedgeCount";

        #endregion  //MinWedgeCount

        #region OuterRingFill

        /// <summary>
        /// Identifies the <see cref="OuterRingFill"/> dependency property.
        /// </summary>
		public static readonly DependencyProperty OuterRingFillProperty = DependencyProperty.Register(OuterRingFillPropertyName, typeof(Brush), typeof(XamRadialMenu),
                new PropertyMetadata(null, (o, e) => ((XamRadialMenu)o).OnPropertyChanged(OuterRingFillPropertyName, e.OldValue, e.NewValue)));

        internal const string OuterRingFillPropertyName = "OuterRingFill";

        #endregion  //OuterRingFill

        #region OuterRingThickness

        /// <summary>
        /// Identifies the <see cref="OuterRingThickness"/> dependency property.
        /// </summary>
		public static readonly DependencyProperty OuterRingThicknessProperty = DependencyProperty.Register(OuterRingThicknessPropertyName, typeof(double), typeof(XamRadialMenu),
                new PropertyMetadata(26d, (o, e) => ((XamRadialMenu)o).OnPropertyChanged(OuterRingThicknessPropertyName, e.OldValue, e.NewValue)));

        /// <summary>
        /// Feeds PrepareFrame's radii and CalculatePreferredMenuSize. PrepareFrame treats a
        /// negative thickness as 0.
        /// </summary>
        internal const string OuterRingThicknessPropertyName = "OuterRingThickness";

        #endregion  //OuterRingThickness

        #region OuterRingStroke

        /// <summary>
        /// Identifies the <see cref="OuterRingStroke"/> dependency property.
        /// </summary>
		public static readonly DependencyProperty OuterRingStrokeProperty = DependencyProperty.Register(OuterRingStrokePropertyName, typeof(Brush), typeof(XamRadialMenu),
                new PropertyMetadata(null, (o, e) => ((XamRadialMenu)o).OnPropertyChanged(OuterRingStrokePropertyName, e.OldValue, e.NewValue)));

        internal const string OuterRingStrokePropertyName = "OuterRingStroke";

        #endregion  //OuterRingStroke

        #region OuterRingStrokeThickness

        /// <summary>
        /// Identifies the <see cref="OuterRingStrokeThickness"/> dependency property.
        /// </summary>
		public static readonly DependencyProperty OuterRingStrokeThicknessProperty = DependencyProperty.Register(OuterRingStrokeThicknessPropertyName, typeof(double), typeof(XamRadialMenu),
                new PropertyMetadata(0d, (o, e) => ((XamRadialMenu)o).OnPropertyChanged(OuterRingStrokeThicknessPropertyName, e.OldValue, e.NewValue)));

        internal const string OuterRingStrokeThicknessPropertyName = "OuterRingStrokeThickness";

        #endregion  //OuterRingStrokeThickness

        #region RotationInDegrees

        /// <summary>
        /// Identifies the <see cref="RotationInDegrees"/> dependency property.
        /// </summary>
		public static readonly DependencyProperty RotationInDegreesProperty = DependencyProperty.Register(RotationInDegreesPropertyName, typeof(double), typeof(XamRadialMenu),
                new PropertyMetadata(-90d, (o, e) => ((XamRadialMenu)o).OnPropertyChanged(RotationInDegreesPropertyName, e.OldValue, e.NewValue)));

        internal const string RotationInDegreesPropertyName = "RotationInDegrees";

        #endregion  //RotationInDegrees

        #region RotationAsPercentageOfWedge

        /// <summary>
        /// Identifies the <see cref="RotationAsPercentageOfWedge"/> dependency property.
        /// </summary>
		public static readonly DependencyProperty RotationAsPercentageOfWedgeProperty = DependencyProperty.Register(RotationAsPercentageOfWedgePropertyName, typeof(double), typeof(XamRadialMenu),
                new PropertyMetadata(-0.5d, (o, e) => ((XamRadialMenu)o).OnPropertyChanged(RotationAsPercentageOfWedgePropertyName, e.OldValue, e.NewValue)));

        internal const string RotationAsPercentageOfWedgePropertyName = "RotationAsPercentageOfWedge";

        #endregion  //RotationAsPercentageOfWedge

        #region WedgePaddingInDegrees

        /// <summary>
        /// Identifies the <see cref="WedgePaddingInDegrees"/> dependency property.
        /// </summary>
		public static readonly DependencyProperty WedgePaddingInDegreesProperty = DependencyProperty.Register(WedgePaddingInDegreesPropertyName, typeof(double), typeof(XamRadialMenu),
                new PropertyMetadata(0d, (o, e) => ((XamRadialMenu)o).OnPropertyChanged(WedgePaddingInDegreesPropertyName, e.OldValue, e.NewValue)));

        internal const string WedgePaddingInDegreesPropertyName = "WedgePaddingInDegrees";

        #endregion  //WedgePaddingInDegrees

        #region PixelScalingRatio

        /// <summary>
        /// Identifies the <see cref="PixelScalingRatio"/> dependency property.
        /// </summary>
		public static readonly DependencyProperty PixelScalingRatioProperty = DependencyProperty.Register(PixelScalingRatioPropertyName, typeof(double), typeof(XamRadialMenu),
                new PropertyMetadata(double.NaN, (o, e) => ((XamRadialMenu)o).OnPropertyChanged(PixelScalingRatioPropertyName, e.OldValue, e.NewValue)));

        /// <summary>
        /// The NaN default means not set. The PixelScalingRatio case in OnPropertyChanged then
        /// keeps the actual ratio at 1.
        /// </summary>
        internal const string PixelScalingRatioPropertyName = "PixelScalingRatio";

        #endregion //PixelScalingRatio

        #endregion Meta
        #endregion Constants
        #endregion Fields
        #region Constructor

        static XamRadialMenu()
        {
            DefaultStyleKeyProperty.OverrideMetadata(typeof(XamRadialMenu), new FrameworkPropertyMetadata(typeof(XamRadialMenu)));
			// An empty sealed style as the focus visual removes WPF's default focus rectangle; the
			// menu shows focus with its own InnerRingFocus outline instead.
			Style newStyle = new Style();
			newStyle.Seal();
            FocusVisualStyleProperty.OverrideMetadata(typeof(XamRadialMenu), new FrameworkPropertyMetadata(newStyle));
			// Makes the menu a WPF focus scope, so logical focus inside it is tracked separately
			// from its parent scope.
			FocusManager.IsFocusScopeProperty.OverrideMetadata(typeof(XamRadialMenu), new FrameworkPropertyMetadata(KnownBoxes.TrueBox)); 

			Infragistics.Themes.ThemeManager.RegisterControl(typeof(XamRadialMenu));
        }

        [System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Maintainability", "CA1502:AvoidExcessiveComplexity")]
        public XamRadialMenu() : base()
        {
            // The license object is kept in _license. A FileNotFoundException from validation is
            // caught and construction continues without it.
            try
            {
                _license = LicenseManager.Validate(typeof(XamRadialMenu), this) as UltraLicense;
            }
            catch (System.IO.FileNotFoundException)
            {
            }

            this._items = new ObservableItemCollection(this);

            // The center button layer is a plain Canvas, while the other four layers use
            // RadialMenuPanel, whose measure pass is what computes the frame.
            _centerButtonPanel = new Canvas();
            _outerPathCanvas = new RadialMenuPanel(this);
            _itemPanel = new RadialMenuPanel(this);
            _itemPathCanvas = new RadialMenuPanel(this);
            _itemCustomCanvas = new RadialMenuPanel(this);

            // A higher ZIndex draws on top, so item content sits above the item paths and the
            // center button sits above everything else.
            Panel.SetZIndex(_outerPathCanvas, 100);
            Panel.SetZIndex(_itemPathCanvas, 200);
            Panel.SetZIndex(_itemCustomCanvas, 300);
            Panel.SetZIndex(_itemPanel, 400);
            Panel.SetZIndex(_centerButtonPanel, 500);

            _keyTipManager = new KeyTipManager(this);

            _wedgePaths = new Dictionary<RadialMenuWedgePart, List<System.Windows.Shapes.Path>>();
            _wedgePools = new Dictionary<RadialMenuWedgePart, StackPool<System.Windows.Shapes.Path>>();
            _pointerAnimations = new List<RadialMenuPointerAnimationInfo>();

            _currentFrame = new RadialMenuFrame();
            _levels = new Stack<RadialMenuItemLevel>();

            // The view supplies every factory the pools use and also creates the four fixed paths.
            // The pools below capture this local, and View is assigned before any fixed path is
            // created.
            var path = new XamRadialMenuView(this);

            _customWedgePaths = new List<System.Windows.Shapes.Path>();
            // The custom path pool wraps the view's create and destroy calls in lambdas, while the
            // text block pool takes the view's methods directly; both activate and deactivate
            // elements through the view.
            _customWedgePool = new StackPool<System.Windows.Shapes.Path>
            {
                Activate = path.PathActivate,
                Deactivate = path.PathDeactivate,
                Create = () => path.CustomPathCreate(),
                Destroy = p => path.CustomPathDestroy(p)
            };

            _textBlocks = new List<TextBlock>();
            _textBlockPool = new StackPool<TextBlock>
            {
                Activate = path.LabelActivate,
                Deactivate = path.LabelDeactivate,
                Create = path.LabelCreate,
                Destroy = path.LabelDestroy
            };

            View = path;
            _menuPath = path.PathCreate(RadialMenuPart.Menu);
            _outerRingPath = path.PathCreate(RadialMenuPart.OuterRing);
            _innerRingPath = path.PathCreate(RadialMenuPart.InnerRing);
            _innerRingFocusPath = path.PathCreate(RadialMenuPart.InnerRingFocus);

            path.OnInit();

            // Root level: no parent item, no parent level, the view's root item containers and no
            // drop-down content. It stays at the bottom of _levels for the life of the menu.
            _levels.Push(new RadialMenuItemLevel(this, null, null, path.RootItems, null));
            // Schedules the first arrange; _invalidation already holds PrepareFrame, so that pass
            // builds the whole frame.
            path.ScheduleArrange();
        }

        #endregion Constructor
        #region Properties
        #region Meta

        #region Public Properties

        /// <summary>
        /// Gets or sets the width of the content displayed in the center button.
        /// </summary>
        [WidgetDefaultNumber(28d)]
        [SuppressWidgetMemberCopy]
        public double CenterButtonContentWidth
        {
            get { return (double)base.GetValue(CenterButtonContentWidthProperty); }
            set { base.SetValue(CenterButtonContentWidthProperty, value); }
        }

        /// <summary>
        /// Gets or sets the height of the content displayed in the center button.
        /// </summary>
        [WidgetDefaultNumber(28d)]
        [SuppressWidgetMemberCopy]
        public double CenterButtonContentHeight
        {
            get { return (double)base.GetValue(CenterButtonContentHeightProperty); }
            set { base.SetValue(CenterButtonContentHeightProperty, value); }
        }

        /// <summary>
        /// Gets or sets the template used for the center button when it navigates back to the parent level.
        /// </summary>
        [SuppressWidgetMemberCopy]
        public DataTemplate CenterButtonBackTemplate
        {
            get { return (DataTemplate)base.GetValue(CenterButtonBackTemplateProperty); }
            set { base.SetValue(CenterButtonBackTemplateProperty, value); }
        }

        /// <summary>
        /// Gets or sets the fill of the center button while the menu is closed.
        /// </summary>
        [SuppressWidgetMemberCopy]
        public Brush CenterButtonClosedFill
        {
            get { return (Brush)base.GetValue(CenterButtonClosedFillProperty); }
            set { base.SetValue(CenterButtonClosedFillProperty, value); }
        }

        /// <summary>
        /// Gets or sets the stroke of the center button while the menu is closed.
        /// </summary>
        [SuppressWidgetMemberCopy]
        public Brush CenterButtonClosedStroke
        {
            get { return (Brush)base.GetValue(CenterButtonClosedStrokeProperty); }
            set { base.SetValue(CenterButtonClosedStrokeProperty, value); }
        }

        /// <summary>
        /// Gets or sets the fill of the center button while the menu is open.
        /// </summary>
        [SuppressWidgetMemberCopy]
        public Brush CenterButtonFill
        {
            get { return (Brush)base.GetValue(CenterButtonFillProperty); }
            set { base.SetValue(CenterButtonFillProperty, value); }
        }

        /// <summary>
        /// Gets or sets the fill of the center button while it is hot tracked.
        /// </summary>
        [SuppressWidgetMemberCopy]
        public Brush CenterButtonHotTrackFill
        {
            get { return (Brush)base.GetValue(CenterButtonHotTrackFillProperty); }
            set { base.SetValue(CenterButtonHotTrackFillProperty, value); }
        }

        /// <summary>
        /// Gets or sets the stroke of the center button while it is hot tracked.
        /// </summary>
        [SuppressWidgetMemberCopy]
        public Brush CenterButtonHotTrackStroke
        {
            get { return (Brush)base.GetValue(CenterButtonHotTrackStrokeProperty); }
            set { base.SetValue(CenterButtonHotTrackStrokeProperty, value); }
        }

        /// <summary>
        /// Gets or sets the content displayed in the center button.
        /// </summary>
        [SuppressWidgetMember]
        public object CenterButtonContent
        {
            get { return base.GetValue(CenterButtonContentProperty); }
            set { base.SetValue(CenterButtonContentProperty, value); }
        }

        /// <summary>
        /// Gets or sets the key tip of the center button.
        /// </summary>
        [SuppressWidgetMember]
        [WidgetDefaultString("0")]
        public string CenterButtonKeyTip
        {
            get { return (string)base.GetValue(CenterButtonKeyTipProperty); }
            set { base.SetValue(CenterButtonKeyTipProperty, value); }
        }

        /// <summary>
        /// Gets or sets the stroke of the center button while the menu is open.
        /// </summary>
        [SuppressWidgetMemberCopy]
        public Brush CenterButtonStroke
        {
            get { return (Brush)base.GetValue(CenterButtonStrokeProperty); }
            set { base.SetValue(CenterButtonStrokeProperty, value); }
        }

        /// <summary>
        /// Gets or sets the thickness of the center button stroke.
        /// </summary>
        [SuppressWidgetMemberCopy]
        public double CenterButtonStrokeThickness
        {
            get { return (double)base.GetValue(CenterButtonStrokeThicknessProperty); }
            set { base.SetValue(CenterButtonStrokeThicknessProperty, value); }
        }

        /// <summary>
        /// Gets or sets the template used to display key tips.
        /// </summary>
        [SuppressWidgetMember]
        public DataTemplate KeyTipTemplate
        {
            get { return (DataTemplate)base.GetValue(KeyTipTemplateProperty); }
            set { base.SetValue(KeyTipTemplateProperty, value); }
        }

        /// <summary>
        /// Gets or sets the background of the menu area.
        /// </summary>
        [SuppressWidgetMemberCopy]
        public Brush MenuBackground
        {
            get { return (Brush)base.GetValue(MenuBackgroundProperty); }
            set { base.SetValue(MenuBackgroundProperty, value); }
        }

        /// <summary>
        /// Gets or sets the duration in milliseconds of the animation used when navigating between menu levels.
        /// </summary>
        [WidgetDefaultNumber(250d)]
        [SuppressWidgetMemberCopy]
        public int MenuItemOpenCloseAnimationDuration
        {
            get { return (int)base.GetValue(MenuItemOpenCloseAnimationDurationProperty); }
            set { base.SetValue(MenuItemOpenCloseAnimationDurationProperty, value); }
        }

        /// <summary>
        /// Gets or sets the easing function of the animation used when navigating between menu levels.
        /// </summary>
        [SuppressWidgetMemberCopy]
        public EasingFunctionBase MenuItemOpenCloseAnimationEasingFunction
        {
            get { return (EasingFunctionBase)base.GetValue(MenuItemOpenCloseAnimationEasingFunctionProperty); }
            set { base.SetValue(MenuItemOpenCloseAnimationEasingFunctionProperty, value); }
        }

        /// <summary>
        /// Gets or sets the duration in milliseconds of the animation used when the menu opens or closes.
        /// </summary>
        [WidgetDefaultNumber(250d)]
        [SuppressWidgetMemberCopy]
        public int MenuOpenCloseAnimationDuration
        {
            get { return (int)base.GetValue(MenuOpenCloseAnimationDurationProperty); }
            set { base.SetValue(MenuOpenCloseAnimationDurationProperty, value); }
        }

        /// <summary>
        /// Gets or sets the easing function of the animation used when the menu opens or closes.
        /// </summary>
        [SuppressWidgetMemberCopy]
        public EasingFunctionBase MenuOpenCloseAnimationEasingFunction
        {
            get { return (EasingFunctionBase)base.GetValue(MenuOpenCloseAnimationEasingFunctionProperty); }
            set { base.SetValue(MenuOpenCloseAnimationEasingFunctionProperty, value); }
        }

        /// <summary>
        /// Gets or sets the minimum number of wedges displayed in the menu.
        /// </summary>
        [WidgetDefaultNumber(8d)]
        [SuppressWidgetMemberCopy]
        public int MinWedgeCount
        {
            get { return (int)base.GetValue(MinWedgeCountProperty); }
            set { base.SetValue(MinWedgeCountProperty, value); }
        }

        /// <summary>
        /// Gets or sets the fill of the outer ring.
        /// </summary>
        [SuppressWidgetMemberCopy]
        public Brush OuterRingFill
        {
            get { return (Brush)base.GetValue(OuterRingFillProperty); }
            set { base.SetValue(OuterRingFillProperty, value); }
        }

        /// <summary>
        /// Gets or sets the thickness of the outer ring.
        /// </summary>
        [WidgetDefaultNumber(26d)]
        [SuppressWidgetMemberCopy]
        public double OuterRingThickness
        {
            get { return (double)base.GetValue(OuterRingThicknessProperty); }
            set { base.SetValue(OuterRingThicknessProperty, value); }
        }

        /// <summary>
        /// Gets or sets the stroke of the outer ring.
        /// </summary>
        [SuppressWidgetMemberCopy]
        public Brush OuterRingStroke
        {
            get { return (Brush)base.GetValue(OuterRingStrokeProperty); }
            set { base.SetValue(OuterRingStrokeProperty, value); }
        }

        /// <summary>
        /// Gets or sets the thickness of the outer ring stroke.
        /// </summary>
        [SuppressWidgetMemberCopy]
        public double OuterRingStrokeThickness
        {
            get { return (double)base.GetValue(OuterRingStrokeThicknessProperty); }
            set { base.SetValue(OuterRingStrokeThicknessProperty, value); }
        }

        /// <summary>
        /// Gets or sets the rotation of the wedges in degrees.
        /// </summary>
        [WidgetDefaultNumber(-90d)]
        [SuppressWidgetMemberCopy]
        public double RotationInDegrees
        {
            get { return (double)base.GetValue(RotationInDegreesProperty); }
            set { base.SetValue(RotationInDegreesProperty, value); }
        }

        /// <summary>
        /// Gets or sets the rotation of the wedges as a percentage of a wedge sweep.
        /// </summary>
        [WidgetDefaultNumber(-0.5)]
        [SuppressWidgetMemberCopy]
        public double RotationAsPercentageOfWedge
        {
            get { return (double)base.GetValue(RotationAsPercentageOfWedgeProperty); }
            set { base.SetValue(RotationAsPercentageOfWedgeProperty, value); }
        }

        /// <summary>
        /// Gets or sets the padding between wedges in degrees.
        /// </summary>
        [SuppressWidgetMemberCopy]
        public double WedgePaddingInDegrees
        {
            get { return (double)base.GetValue(WedgePaddingInDegreesProperty); }
            set { base.SetValue(WedgePaddingInDegreesProperty, value); }
        }

        /// <summary>
        /// Gets or sets the ratio by which a pixel is scaled on the display. When not set, a ratio of 1 is used.
        /// </summary>
        /// <seealso cref="ActualPixelScalingRatio"/>
        [WidgetDefaultNumber(double.NaN)]
        [XamWPSuppressWidgetMember]
        [WFSuppressWidgetMember]
        [XamiOSSuppressWidgetMember]
        public double PixelScalingRatio
        {
            get { return (double)base.GetValue(PixelScalingRatioProperty); }
            set { base.SetValue(PixelScalingRatioProperty, value); }
        }

		#region ActualPixelScalingRatio

        /// <summary>
        /// Returns the ratio representing how much a WPF pixel is scaled up on the display. For example, it 
        /// will be 1 if the display is unscaled. If the display is set to display at 120 dpi and 125% scaling, 
        /// the value will be 1.25. Please refer to the WPF 'Pixel and Coordinate Systems' and the 
        /// 'Graphics Rendering Overview' articles in MSDN.<br />
        /// <br />
        /// <para class="body"><b>Note:</b> If the PixelScalingRatio is set, then that value is used instead of this property.</para>
        /// </summary>
        /// <seealso cref="PixelScalingRatio"/>
		[WidgetDefaultNumber(1d)]
        protected internal double ActualPixelScalingRatio
        {
            get { return this._actualPixelScalingRatio; }

            set
            {
                // The setter always raises OnPropertyChanged, whose ActualPixelScalingRatio case
                // tells the view through PixelScalingRatioChanged.
                double oldValue = this._actualPixelScalingRatio;
                this._actualPixelScalingRatio = value;
                this.OnPropertyChanged(XamRadialMenu.ActualPixelScalingRatioPropertyName, oldValue, this._actualPixelScalingRatio);
            }
        }

        #endregion //ActualPixelScalingRatio
		#endregion Public Properties
        #endregion Meta
        #region Internal Properties

		/// <summary>
		/// Gets a value indicating whether the Animations are allowed
		/// </summary>
        internal bool AllowAnimations
        {
            get
            {
                // Follows the system's client-area animation setting. When it is false, navigation
                // and open/close skip their animators and leave fades finish at once.
                return SystemParameters.ClientAreaAnimation;
            }
        }

        internal System.Windows.Controls.Panel CenterButtonPanel
        {
            get { return _centerButtonPanel; }
        }

        internal RadialMenuFrame CurrentFrame
        {
            get { return _currentFrame; }
        }

        internal Panel CustomItemPathPanel
        {
            get { return _itemCustomCanvas; }
        }

        internal bool IsDisplayingCustomDropDown
        {
            get
            {
                // True while the top level hosts custom drop-down content. Pointer moves, Enter,
                // Space, Tab, Up, Down and showing key tips are then ignored.
                return _levels.Peek().CustomDropDownContent != null;
            }
        }

        internal Panel ItemPanel
        {
            get { return _itemPanel; }
        }

        internal Panel ItemPathPanel
        {
            get { return _itemPathCanvas; }
        }

        internal int LevelCount
        {
            // A count of 1 means the root level is displayed; a higher count means there is a
            // parent level to go back to.
            get { return _levels.Count; }
        }

        internal Panel OuterPathPanel
        {
            get { return _outerPathCanvas; }
        }

        internal XamRadialMenuView View { get; set; }

        internal LiteRect Viewport
        {
            get { return _viewport; }
            // Invalidates only on a real change, so repeated measure passes with the same size do
            // not force a full prepare.
            set
            {
                var oldViewport = _viewport;
                _viewport = value;

                if(!oldViewport.IsEqual(_viewport))
                    OnViewportChanged(oldViewport, _viewport);
            }
        }

        void OnViewportChanged(LiteRect oldViewport, LiteRect newViewport)
        {
            // A new size changes every radius, so the whole frame must be recomputed.
            Invalidate(RadialMenuInvalidation.PrepareFrame);
        }
        #endregion Internal Properties
        #region Private Properties

        bool AreKeyTipsDisplayed
        {
            get
            {
                return _keyTipManager.HasKeyTips;
            }
        }

        bool ShouldDisplayCenterFocusRing
        {
            get
            {
                // True when the center is hot by keyboard focus: then VerifyFocusRingBorder shows
                // the focus outline and UpdateCenterRingBrushes uses the normal brushes instead of
                // the hot-track ones.
                return _hotTrackArea == RadialMenuPointerArea.CenterButton && !AreKeyTipsDisplayed && View.IsFocused;
            }
        }

        #endregion Private Properties
        #endregion Properties
        #region Methods

        /// <summary>
        /// Passed as the font lookup to custom frames during ExportVisualData.
        /// </summary>
        FontInfo GetFontInfoForText(TextBlock text, FontInfo font)
        {
            return FontUtil.GetFontInfo(text, font);
        }

        /// <summary>
        /// Exports the position, size, and other info for various visual elements of this instance for layout verification
        /// </summary>
        /// <returns>An instance of <see cref="RadialMenuVisualData"/> containing layout info</returns>
        [EditorBrowsableAttribute(EditorBrowsableState.Never)]
        public RadialMenuVisualData ExportVisualData()
        {
            // Snapshots the current frame and the live paths into a data object for layout checks.
            // It reads what the last render produced and does not prepare a new frame.
            RadialMenuFrame frame = _currentFrame;

            RadialMenuVisualData data = new RadialMenuVisualData();

            data.MenuArea = new PathVisualData("MenuArea", _menuPath);
            data.OuterRing = new PathVisualData("OuterRing", _outerRingPath);
            data.InnerRing = new PathVisualData("InnerRing", _innerRingPath);
            data.InnerRingFocus = new PathVisualData("InnerRingFocus", _innerRingFocusPath);
            data.ItemOpacity = _itemPanel.Opacity;
            data.OuterPathOpacity = _outerPathCanvas.Opacity;
            data.Viewport = Viewport.ToRect();

            RadialMenuItemFrame customFrame;
			
            // Maps each visible item to its visual data so wedge paths found later can be attached
            // to the right entry.
            Dictionary<RadialMenuItemBase, RadialMenuItemVisualData> map = new Dictionary<RadialMenuItemBase, RadialMenuItemVisualData>(); 

            data.Items = new RadialMenuItemVisualDataList();
            foreach (RadialMenuItemPosition itemPosition in frame.VisibleItems)
            {
                RadialMenuItemVisualData itemData = itemPosition.Item.CreateVisualData();
                itemData.Type = itemPosition.Item.GetType().Name;
                itemData.Name = itemPosition.Item.Name;
                map[itemPosition.Item] = itemData;

                // Custom items also export their shapes and text. The two lookups find the live
                // Path or TextBlock whose DataContext is the given definition, which works because
                // InitializePath and InitializeCustomText set DataContext to the definition.
                if (frame.CustomItemFrames.TryGetValue(itemPosition, out customFrame))
                {
                    customFrame.InitializeData(
                        t => GetFontInfoForText(t, null),
                        itemData,
                        s =>
                        {
                            for (int i = 0, count = _customWedgePaths.Count; i < count; i++)
                            {
                                if (_customWedgePaths[i].DataContext == s)
                                    return _customWedgePaths[i];
                            }

                            return null;
                        },
                        t =>
                        {
                            for (int i = 0, count = _textBlocks.Count; i < count; i++)
                            {
                                if (_textBlocks[i].DataContext == t)
                                    return _textBlocks[i];
                            }

                            return null;
                        });
                }

                data.Items.Add(itemData);
            }

            // Wedge paths are attached only to items already in the map. Color-well previews are
            // handled separately because their wells belong to the parent level and are not among
            // VisibleItems.
            ExportWedgePartVisualData(RadialMenuWedgePart.OuterRing, frame, map);
            ExportWedgePartVisualData(RadialMenuWedgePart.OuterRingArrow, frame, map);
            ExportWedgePartVisualData(RadialMenuWedgePart.ToolArea, frame, map);
            ExportWedgePartVisualData(RadialMenuWedgePart.ToolCheckmark, frame, map);
            ExportWedgePartVisualData(RadialMenuWedgePart.ToolHighlight, frame, map);

            List<System.Windows.Shapes.Path> previews; 
            // The preview list exists only after a render has initialized the ColorWellPreview
            // part.
            if (_wedgePaths.TryGetValue(RadialMenuWedgePart.ColorWellPreview, out previews))
            {
                data.ColorWellPreviews = new ColorWellPreviewDataList();
                RadialMenuItemBase item;
                foreach (var preview in previews)
                {
                    var path = preview.DataContext as ShapeDefinition;
                    if (frame.ItemShapes.TryGetValue(path, out item))
                    {
                        var colorWell = path.Context as RadialMenuColorWell;
                        ColorWellPreviewData previewData = new ColorWellPreviewData();
                        previewData.Type = colorWell.GetType().Name;
                        previewData.Name = colorWell.Name;
                        previewData.ColorValue = ColorData.FromColor(colorWell.Color);
                        previewData.PreviewPath = new PathVisualData("ColorWellPreview", preview);

                        data.ColorWellPreviews.Add(previewData);
                    }
                }
            }

            // The view adds the data for the elements it owns.
            View.ExportVisualData(data);

            return data;
        }

        /// <summary>
        /// Attaches the live paths of one wedge part to the visual data of the items that own their
        /// shapes. A path whose shape is not in ItemShapes, or whose item has no entry in the map,
        /// is skipped, and a part with no path list leaves the data unchanged.
        /// </summary>
        private void ExportWedgePartVisualData(RadialMenuWedgePart part, RadialMenuFrame frame, Dictionary<RadialMenuItemBase, RadialMenuItemVisualData> visualDatas)
        {
            List<System.Windows.Shapes.Path> wedgePaths;
            if (!_wedgePaths.TryGetValue(part, out wedgePaths))
                return;

            RadialMenuItemBase item;
            RadialMenuItemVisualData visualData;
            foreach (var path in wedgePaths)
            {
                var shape = path.DataContext as ShapeDefinition;

                if (shape == null || !frame.ItemShapes.TryGetValue(shape, out item) || !visualDatas.TryGetValue(item, out visualData))
                    continue;

                var pathVisualData = new PathVisualData(part.ToString(), path);
                switch (part)
                {
                    case RadialMenuWedgePart.OuterRing:
                        visualData.OuterRingPath = pathVisualData;
                        break;
                    case RadialMenuWedgePart.OuterRingArrow:
                        visualData.OuterRingArrowPath = pathVisualData;
                        break;
                    case RadialMenuWedgePart.ToolArea:
                        visualData.ToolAreaPath = pathVisualData;
                        break;
                    case RadialMenuWedgePart.ToolCheckmark:
                        visualData.CheckmarkPath = pathVisualData;
                        break;
                    case RadialMenuWedgePart.ToolHighlight:
                        visualData.HighlightPath = pathVisualData;
                        break;
                }
            }
        }

        internal void DirtyLayout()
        {
            // A full prepare rebuilds every shape from the current levels and properties.
            this.Invalidate(RadialMenuInvalidation.PrepareFrame);
        }

        /// <summary>
        /// Rebuilds the key tip list from scratch: the center button tip first, then, when open,
        /// one entry per item of the top level in GetNextItem order. An item's own tips replace the
        /// default entry; otherwise a navigable item gets a tip that opens its level and an enabled
        /// item gets one that clicks it. Disabled items that cannot navigate get no tip.
        /// </summary>
        internal void DisplayKeyTips()
        {
            var keyTips = _keyTipManager.KeyTips; 
            keyTips.Clear();

            keyTips.Add(new KeyTipInfo
            {
                KeyTip = CenterButtonKeyTip,
                Action = k => ProcessCenterButtonClick(),
                PositionCalculator = CalculateCenterKeyTipPos
            });

            // A closed menu shows only the center button tip.
            if (IsOpen)
            {
                RadialMenuItemLevel frame = _levels.Peek();
                // A null argument starts at the first item and each call steps on from the given
                // item; the loop ends when GetNextItem returns null.
                RadialMenuItemPosition itemSlot = frame.GetNextItem(null, true);
                while (itemSlot != null)
                {
                    RadialMenuItemBase item = itemSlot.Item;

                    var customTips = item.GetKeyTips(itemSlot); 

                    Action<KeyTipInfo> action = null;

                    if (customTips != null)
                    {
                        keyTips.AddRange(customTips);
                    }
                    else if (CanNavigateToChildren(item))
                    {
                        // Both actions read the slot back from the tip's Tag, which the KeyTipInfo
                        // below sets to itemSlot.
                        action = k => this.NavigateToItem(((RadialMenuItemPosition)k.Tag).Item);
                    }
                    else if (item.IsEnabled)
                    {
                        action = k => this.ProcessItemClick(((RadialMenuItemPosition)k.Tag).Item);
                    }

                    if (action != null)
                    {
                        // Only a RadialMenuItem supplies a key tip and a caption, and the caption
                        // only when its Header is a string; other item kinds get null for both.
                        RadialMenuItem menuItem = item as RadialMenuItem; 
                        keyTips.Add(new KeyTipInfo
                        {
                            KeyTip = menuItem != null ? menuItem.KeyTip : null,
                            Caption = menuItem != null ? menuItem.Header as string : null,
                            Action = action,
                            Tag = itemSlot,
                            PositionCalculator = CalculateAngleKeyTipPos
                        });
                    }

                    itemSlot = frame.GetNextItem(item, true);
                }
            }

            // VerifyFocusRingBorder runs after the tips are prepared, so the focus outline, which
            // is shown only when no key tips are displayed, is removed before the tips appear.
            _keyTipManager.PrepareKeyTips();
            VerifyFocusRingBorder();
            View.HideToolTip();

            View.ShowKeyTips(keyTips);
        }

        /// <summary>
        /// Centers the tip on the point where the slot's middle angle meets the outer menu ellipse.
        /// For a slot from 0 to π/2 the angle is π/4, and the tip is then shifted left and up by
        /// half its own size.
        /// </summary>
        Point CalculateAngleKeyTipPos(Size keyTipSize, KeyTipInfo keyTip)
        {
            var slot = keyTip.Tag as RadialMenuItemPosition;
            var keyTipAngle = slot.StartAngle + (slot.EndAngle - slot.StartAngle) / 2;
            Point otherPoint = ShapeUtilities.GetPointOnEllipse(_currentFrame.MenuRect, keyTipAngle);
            return new Point(otherPoint.X - keyTipSize.Width / 2, otherPoint.Y - keyTipSize.Height / 2);
        }

        /// <summary>
        /// Centers the tip horizontally over the menu center with its bottom edge touching the top
        /// of the center button: y = center.Y - buttonHeight / 2 - tipHeight.
        /// </summary>
        Point CalculateCenterKeyTipPos(Size keyTipSize, KeyTipInfo keytip)
        {
            var size = View.GetCenterButtonSize();
            var point = _currentFrame.Center;
            return new Point(point.X - keyTipSize.Width / 2,
                point.Y - size.Height / 2 - keyTipSize.Height);
        }

        /// <summary>
        /// Leaves key tip mode, then restores the focus outline and the pointer's hot track. It
        /// does nothing when no key tips are displayed.
        /// </summary>
        internal void HideKeyTips()
        {
			if (!AreKeyTipsDisplayed)
                return;
            _keyTipManager.Reset();
            View.HideKeyTips();
            VerifyFocusRingBorder();

            // redo hit test
            if (_lastMovePoint != null)
            {
                // Clearing _lastMovePoint first defeats OnMouseMove's same-point check, so the hot
                // track is recomputed at the pointer's last position.
                var point = _lastMovePoint.Value;
                _lastMovePoint = null;
                this.OnMouseMove(point);
            }
        }

        /// <summary>
        /// A closed menu reacts only over the center button's focus circle; an open menu covers its
        /// whole ellipse.
        /// </summary>
        internal bool IsOverMenu(Point relativePoint)
        {
            ShapeDefinition shape;

            if (IsOpen)
                shape = _currentFrame.MenuArea;
            else
                shape = _currentFrame.InnerRingFocus;

            return shape.HitTest(relativePoint);
        }

        internal void OnCustomDropDownClosed(object customDropDownContent)
        {
            // Navigates up only when the closed content belongs to the displayed level, so a
            // notification for a level already left is ignored.
            if(_levels.Peek().CustomDropDownContent == customDropDownContent)
            {
                this.NavigateToParent();
            }
        }

        /// <summary>
        /// Gaining focus with nothing hot makes the center button hot, so keyboard input has a
        /// target; key tips already shown stay visible.
        /// </summary>
        internal void OnGotFocus()
        {
            switch (_hotTrackArea)
            {
                case RadialMenuPointerArea.None:
                case RadialMenuPointerArea.DisabledMenu:
                    if (!this.IsDisplayingCustomDropDown)
                        this.SetHotTrackArea(null, RadialMenuPointerArea.CenterButton, preventHideKeyTips: true);
                    break;
                case RadialMenuPointerArea.CenterButton:
                    VerifyFocusRingBorder();
                    UpdateCenterRingBrushes();

                    break;
                case RadialMenuPointerArea.OuterRingButton:
                case RadialMenuPointerArea.ToolArea:
                    break;
            }
        }

        /// <summary>
        /// On a click, key tips are hidden and focus is restored. The tooltip is shown only while
        /// the menu is open, and a hide timer is started unless one is pending.
        /// </summary>
        internal void OnItemClicked(RadialMenuItemBase item)
        {
            if (item != null)
            {
                HideKeyTips();
                View.RestoreFocus();
                
				// Only show the tooltip if menu is open
                if (IsOpen)
                    View.ShowToolTip(item); 

                // Only one hide timer exists at a time; a later hot-track change cancels it
                // through CancelHideToolTipTimer.
                if(_hideToolTipTimer == null)
                    _hideToolTipTimer = new TimedOperation(OnHideToolTipDelayExpired, ClickToolTipHideDelay);
            }
        }

        /// <summary>
        /// Returns true only when key tips are displayed and the manager consumed the typed text.
        /// </summary>
        internal bool OnKeyPress(string text)
        {
            return _keyTipManager.HasKeyTips && _keyTipManager.ProcessKeyPress(text);
        }

        /// <summary>
        /// Returns true for every key in the switch below, even when the menu state makes it a
        /// no-op, and false for any other key that is not Alt; Home and End therefore return false
        /// after leaving key tip mode.
        /// </summary>
        internal bool OnKeyUp(Key key, ModifierKeys modifiers)
        {
            if (this.AreKeyTipsDisplayed)
            {
                // Tab, Home, End and the arrow keys first leave key tip mode and put the hot track
                // on the center button, so the key's own handling below starts from the center.
                switch (key)
                {
                    case Key.Tab:
                    case Key.End:
                    case Key.Home:
                    case Key.Left:
                    case Key.Up:
                    case Key.Right:
                    case Key.Down:
                        HideKeyTips();
                        SetHotTrackArea(null, RadialMenuPointerArea.CenterButton, preventHideKeyTips: false);
                        break;
                }
            }

            switch (key)
            {
                case Key.Escape:
                    // Escape goes up one level; at the root it only hides key tips and restores
                    // focus and does not close the menu.
                    if (_levels.Count > 1)
                        this.NavigateToParent();
                    else
                    {
                        HideKeyTips();
                        View.RestoreFocus();
                    }
                    break;
                case Key.Enter:
                case Key.Space:
                    // Enter and Space click whatever is hot through the same path as a mouse
                    // release; wasCenterDisabled is false, so the center button always responds.
                    if (!this.IsDisplayingCustomDropDown)
                    {
                        ProcessClick(_hotTrackArea, _hotTrackItem, false);
                    }
                    break;
                case Key.Tab:
                    if (!this.IsDisplayingCustomDropDown)
                    {
                        ProcessTabKey(modifiers);
                    }
                    break;
                case Key.Up:
                case Key.Down:
                    if (!this.IsDisplayingCustomDropDown)
                    {
                        NavigateNextPrevious(_hotTrackItem, key == Key.Up);
                    }
                    break;
                // Left behaves like pressing the center button: it goes up one level, or at the
                // root closes the menu, since ProcessCenterButtonClick toggles IsOpen, which is
                // true here.
                case Key.Left:
                    if (this.IsOpen)
                    {
                        this.SetHotTrackArea(null, RadialMenuPointerArea.CenterButton);
                        this.ProcessCenterButtonClick();
                    }
                    break;
                case Key.Right:
                    // Right opens the hot item's child level only when its outer ring button
                    // navigates to children.
                    if (_hotTrackItem != null && this.CanNavigateToChildren(_hotTrackItem))
                    {
                        NavigateToItem(_hotTrackItem);
                    }
                    break;
                default:
                    // The Alt key toggles key tips; they are not shown while a custom drop-down is
                    // displayed.
                    if (View.IsAltKey(key))
                    {
                        if (this.AreKeyTipsDisplayed)
                        {
                            HideKeyTips();
                            View.RestoreFocus();
                        }
                        else if (!this.IsDisplayingCustomDropDown)
                        {
                            this.DisplayKeyTips();
                        }
                    }
                    else
                    {
                        return false;
                    }
                    break;
           }

            return true;
        }

        /// <summary>
        /// Losing focus hides key tips and drops the hot track; SetHotTrackArea does not redirect
        /// None to the center here unless the view still reports focus.
        /// </summary>
        internal void OnLostFocus()
        {
            HideKeyTips();
            VerifyFocusRingBorder();
            SetHotTrackArea(null, RadialMenuPointerArea.None);
        }

        internal void OnMouseEnter(Point relativePoint)
        {
            // Only the position is stored here; HideKeyTips replays it once the key tips go away.
            if (_expandCollapseAnimator != null && AreKeyTipsDisplayed && this.View.IsFocused)
            {
                _lastMovePoint = relativePoint;
                return; // defer til after opening is done only when launching
            }

            OnMouseMove(relativePoint);
        }

        /// <summary>
        /// Hit-tests before recording the token, so the hot track reflects the press position as
        /// seen without a press in progress.
        /// </summary>
        internal void OnMouseDown(Point relativePoint, object token)
        {
            OnMouseMove(relativePoint);

            _mouseDownToken = token;

            // Only update the menu slot if it is a tool slot
            if (this._hotTrackItem != null && this._hotTrackArea == RadialMenuPointerArea.ToolArea)
                _hotTrackItem.IsMouseDown = true;
            // A press that starts on the center button arms drag-to-open: while it is set, HitTest
            // ignores the forced-disabled state of the center, and SetHotTrackArea opens a
            // navigable item that the drag reaches.
            _navigateToChildrenOnLeaveCenter = this._hotTrackArea == RadialMenuPointerArea.CenterButton;

            // The hold timer starts only while the menu is closed and the center is hot.
            StartCenterButtonTimer();
        }

        /// <summary>
        /// Losing capture goes through the release path with isCancel set, so the hot track is
        /// updated but no click is processed.
        /// </summary>
        internal void OnCancelMouseCapture(System.Windows.Point relativePoint, object token)
        {
            this.ProcessMouseUp(relativePoint, token, isCancel: true);
        }

        internal void OnMouseUp(Point relativePoint, object token)
        {
            ProcessMouseUp(relativePoint, token, isCancel: false);
        }

        internal void OnMouseMove(Point relativePoint)
        {
            // While a custom drop-down is shown, pointer movement leaves the hot track and key
            // tips unchanged.
            if (this.IsDisplayingCustomDropDown)
                return;

            if (this._lastMovePoint != null &&
                relativePoint.X == this._lastMovePoint.Value.X &&
                relativePoint.Y == this._lastMovePoint.Value.Y &&
                this.View.IsFocused)
            {
                // this may be because we are hiding keytips
                return;
            }

            this.HideKeyTips();
            this._lastMovePoint = relativePoint;
            // honorCenterDisabledState is false during a drag that began on the center, so moving
            // back onto the center still hot-tracks it.
            var result = this.HitTest(relativePoint, !this._navigateToChildrenOnLeaveCenter);
            var wedge = result.Item1;
            this.SetHotTrackArea(wedge, result.Item2);

            // Only a hot-tracked item gets the pointer angle, the menu rect, its slot and the
            // point to react to movement inside its own sector; SetHotTrackArea sets IsHotTracked
            // for tool areas only.
            if (wedge != null && wedge.IsHotTracked)
            {
                var angle = ShapeUtilities.RadiansFromPoint(this._currentFrame.Center, this._currentFrame.MenuRect.Width / 2, this._currentFrame.MenuRect.Height / 2, relativePoint);
                var slot = this._currentFrame.GetItemPosition(wedge);
                wedge.OnMouseMove(angle, this._currentFrame.MenuRect, slot, relativePoint);
            }
        }

        /// <summary>
        /// Clearing the last point makes the next move always run a hit test.
        /// </summary>
        internal void OnMouseLeave()
        {
            this._lastMovePoint = null;
            this.SetHotTrackArea(null, RadialMenuPointerArea.None);
        }

        /// <summary>
        /// Sets IsOpen through the library's SetCurrentValue helper rather than the public setter;
        /// the center button, Left key and hold timer all go through here.
        /// </summary>
        internal void SetIsOpen(bool newValue)
        {
			Infragistics.DependencyPropertyUtilities.SetCurrentValue(this, IsOpenProperty, newValue);
        }

        /// <summary>
        /// Called from RadialMenuPanel.MeasureOverride. It reads the pending invalidation and
        /// resets it first, so invalidations raised while preparing or rendering remain pending for
        /// a later pass. PrepareFrame recomputes all geometry; any other level only refreshes the
        /// custom items marked dirty before deciding whether to render.
        /// </summary>
        internal void UpdateView()
        {
            RadialMenuInvalidation invalidation = this._invalidation;
            this._invalidation = RadialMenuInvalidation.None;

            // determine if we need to render this frame or just recalc positions
            bool render = invalidation == RadialMenuInvalidation.RenderFrame ||
                invalidation == RadialMenuInvalidation.PrepareFrame || this.View.ShouldUpdateRender;

            if (invalidation == RadialMenuInvalidation.PrepareFrame)
            {
                // A full prepare discards every shape, so pending leave fades are dropped, the
                // leave animator is stopped and the center brushes are reset to their steady
                // state.
                if (_pointerAnimations.Count > 0)
                {
                    _pointerAnimations.Clear();
                    this.StopLeaveAnimations();
                    this.UpdateCenterRingBrushes();
                }

                RadialMenuItemLevel level = _levels.Peek();
                RadialMenuAnimation animation = RadialMenuAnimation.None;
                double animationPercent = 1;
                // Expand/collapse is checked first, so it wins if both animators are set.
                if (_expandCollapseAnimator != null)
                {
                    animation = RadialMenuAnimation.ExpandCollapse;
                    animationPercent = _expandCollapseAnimator.TransitionProgress;
                }
                else if (this._navigationAnimator != null)
                {
                    animationPercent = _navigationAnimator.TransitionProgress;

                    RadialMenuItemLevel active = _levels.Peek();
                    RadialMenuItemLevel previous = _previousLevelForAnimation;

                    // Color-well transitions are detected from the parent relation between the
                    // previous and the active level: returning from a color well's level to its
                    // parent, or entering a color well's level. Any other pair is a plain menu
                    // navigation.
                    if (previous != null && previous.ParentLevel == active && previous.Parent is RadialMenuColorWell)
                        animation = RadialMenuAnimation.NavigateToParentColor;
                    else if (previous != null && active.ParentLevel == previous && active.Parent is RadialMenuColorWell)
                        animation = RadialMenuAnimation.NavigateToChildColor;
                    else
                        animation = RadialMenuAnimation.NavigateMenu;
                }

                PrepareFrame(_currentFrame, level, animation, animationPercent, this._previousLevelForAnimation);
            }
            else
            {
                // update the visuals for any dirty custom items
                var dirties = _currentFrame.InvalidatedCustomVisuals;
                var customFrames = _currentFrame.CustomItemFrames;
                // Each dirty item updates its own shapes and text in its existing custom frame
                // without rebuilding the rest of the frame.
                foreach (var itemPosition in dirties)
                {
                    RadialMenuItemFrame customFrame; 

                    if (customFrames.TryGetValue(itemPosition, out customFrame))
                    {
                        var result = itemPosition.Item.UpdateCustomVisuals(itemPosition, _currentFrame, customFrame);
                        if (result != RadialMenuUpdateVisualResult.None)
                        {
                            // A custom visual change with nothing else pending is upgraded, so the
                            // render step below rebuilds only the custom paths and text. Text is
                            // re-measured only when the item reports that its text elements
                            // changed.
                            if (invalidation == RadialMenuInvalidation.None)
                                invalidation = RadialMenuInvalidation.InvalidateCustomVisuals;
                            if ((result & RadialMenuUpdateVisualResult.UpdateTextElements) != 0)
                                UpdateTextBlockPosition(customFrame.TextBlocks);
                        }
                    }
                }

                // The dirty list is cleared even for items that had no custom frame.
                dirties.Clear();
            }

            if (render)
            {
                // A custom-visuals-only pass rebinds the custom paths and text and leaves the
                // fixed and wedge paths as they are.
                if (invalidation == RadialMenuInvalidation.InvalidateCustomVisuals)
                {
                    InitializeCustomPaths(_currentFrame);
                    InitializeCustomText(_currentFrame);
                }
                else
                {
                    RenderFrame(_currentFrame);
                }


                View.ArrangeComplete();
            }
        }

        /// <summary>
        /// Adds a thin arc just inside the outer ring's inner edge over the slot. It spans from the
        /// ring's inner radius minus 2 to minus 4, or minus 5 for a color well, is trimmed by half
        /// a degree at each end, and is registered in ItemShapes so GetShape finds it later.
        /// </summary>
        private void AddHighlightArc(RadialMenuItemPosition slot, RadialMenuFrame frame)
        {
            RadialMenuItemBase item = slot.Item;
            int thickness = item is RadialMenuColorWell ? 3 : 2;
            var fill = item.HighlightBrushResolved;

            var ringSector = frame.OuterRing;
            var hightlightArc = ShapeUtilities.CreateAnnularSector(frame.MenuRect, ringSector.InnerRadiusX - HighlightInset, ringSector.InnerRadiusY - HighlightInset,
                ringSector.InnerRadiusX - (HighlightInset + thickness), ringSector.InnerRadiusY - (HighlightInset + thickness), slot.StartAngle + SectorInset, slot.EndAngle - SectorInset);
            hightlightArc.Fill = fill;
            frame.ToolHighlightArcs.Add(hightlightArc);
            frame.ItemShapes[hightlightArc] = item;
        }
        
        /// <summary>
        /// Replaces only infinite dimensions. With OuterRingThickness 26 the width becomes (26 + 5
        /// + 100 + 5) * 2 = 272 plus the width of the ellipse bounding the center button.
        /// </summary>
        private Size CalculatePreferredMenuSize(Size constraint)
        {
            if (double.IsInfinity(constraint.Width) || double.IsInfinity(constraint.Height))
            {
                var centerSize = View.GetCenterButtonSize();
                var centerBoundRect = ShapeUtilities.GetBoundingEllipse(new LiteRect(0, 0, centerSize.Width, centerSize.Height));

                if (double.IsInfinity(constraint.Width))
                {
                    constraint.Width = (OuterRingThickness + ToolAreaInnerSpace + 100 + ToolAreaInnerSpace) * 2 + centerBoundRect.Width;
                }
                if (double.IsInfinity(constraint.Height))
                {
                    constraint.Height = (OuterRingThickness + ToolAreaInnerSpace + 100 + ToolAreaInnerSpace) * 2 + centerBoundRect.Height;
                }
            }

            return constraint;
        }

        private void CancelHideToolTipTimer()
        {
            if (_hideToolTipTimer != null)
            {
                _hideToolTipTimer.Cancel();
                _hideToolTipTimer = null;
            }
        }

        /// <summary>
        /// Navigation depends only on the item's OuterRingButtonType, not on whether it has child
        /// items.
        /// </summary>
        private bool CanNavigateToChildren(RadialMenuItemBase item)
        {
            return item.OuterRingButtonType == OuterRingButtonType.NavigateToChildren;
        }

        /// <summary>
        /// Linear search over the pending fades; returns -1 when the item and area pair has none.
        /// </summary>
        private int GetPointerAnimationIndex(RadialMenuItemBase item, RadialMenuPointerArea area)
        {
            for (int i = 0, count = _pointerAnimations.Count; i < count; i++)
            {
                RadialMenuPointerAnimationInfo p = _pointerAnimations[i];
                if (p.Item == item && p.Area == area)
                    return i;
            }

            return -1;
        }

        /// <summary>
        /// Finds the item and area under a point. The center focus circle wins first; otherwise
        /// wedges are considered only while the menu is open or a press is in progress. Disabled
        /// items and rings of items that cannot navigate are then filtered.
        /// </summary>
        private Tuple<RadialMenuItemBase, RadialMenuPointerArea> HitTest(Point relativePoint, bool honorCenterDisabledState)
        {
            RadialMenuItemBase item = null;
            var area = RadialMenuPointerArea.None;
            bool isDisabledMenu = false;
            // The center button's hit area is the focus circle, five units wider than the visible
            // button.
            if (_currentFrame.InnerRingFocus.HitTest(relativePoint))
            {
                // A forced-disabled center still reports as hot when the caller opts out, which is
                // what a drag from the center does.
                if (_forceDisableCenterButton == false || honorCenterDisabledState == false)
                {
                    area = RadialMenuPointerArea.CenterButton;
                }
            }
            else if (_mouseDownToken != null || IsOpen)
            {
                // The outer ring counts only while the menu is open, so a press on a closed menu
                // always uses the projected tool-area test below.
                bool isOuterRing = IsOpen && _currentFrame.OuterRing.HitTest(relativePoint);
                ShapeDefinition shape = null;

                if (_mouseDownToken != null && isOuterRing == false)
                {
                    // check for mouse down - if we're in mouse down and we're outside the tools then we don't use the 
                    // standard angle to evaluate since we may be over the region between the tools - use a ray from the 
                    // center to the hit tested point and translate that to the tool area scaling by how extreme
                    // we went over the menu
                    Point point = _currentFrame.Center;
                    double changeInX = Math.Abs(relativePoint.X - point.X);
                    double changeInY = Math.Abs(relativePoint.Y - point.Y);
                    double distance = Math.Sqrt(changeInX * changeInX + changeInY * changeInY);

                    double angle = ShapeUtilities.RadiansFromPoint(point,
                        _currentFrame.MenuRect.Width / 2, _currentFrame.MenuRect.Height / 2, relativePoint);

                    Point otherPoint = ShapeUtilities.GetPointOnEllipse(_currentFrame.MenuRect, angle);
                    changeInX = Math.Abs(otherPoint.X - point.X);
                    changeInY = Math.Abs(otherPoint.Y - point.Y);
                    // If the ellipse edge at this angle is 150 away from the center, a pointer 400
                    // away is not disabled (400 ≤ 450) and is projected onto the tool band, while
                    // one 500 away marks the whole menu disabled.
                    double maxDistance = Math.Sqrt(changeInX * changeInX + changeInY * changeInY);

                    // if we've moved 3x the distance from the center as wherever the ray from the center to the hit 
                    // tested point intersected the ellipse then mark the overall menu as disabled
                    isDisabledMenu = distance > maxDistance * 3;

                    // adjust the relative point to be on the mid point rect's ellipse
                    LiteRect rect = _currentFrame.ToolAreaMidPtRect;
                    // The mid rectangle sits 60% of the way out through the tool band, so the
                    // projected point lands inside a tool sector even when the pointer is far
                    // outside or in a gap between sectors.
                    angle = ShapeUtilities.RadiansFromPoint(point, rect.Width / 2, rect.Height / 2, relativePoint);
                    relativePoint = ShapeUtilities.GetPointOnEllipse(rect, angle);
                }

                // The first sector containing the point wins.
                if (isOuterRing)
                {
                    var rings = _currentFrame.OuterRingSectors;
                    for (int i = 0, count = rings.Count; i < count; i++)
                    {
                        if (rings[i].HitTest(relativePoint))
                        {
                            area = RadialMenuPointerArea.OuterRingButton;
                            shape = rings[i];
                            break;
                        }
                    }
                }
                else if (isDisabledMenu)
                {
                    area = RadialMenuPointerArea.DisabledMenu;
                }
                else
                {
                    var slots = _currentFrame.ToolAreaSectors;
                    for (int i = 0, count = slots.Count; i < count; i++)
                    {
                        if (slots[i].HitTest(relativePoint))
                        {
                            area = RadialMenuPointerArea.ToolArea;
                            shape = slots[i];
                            break;
                        }
                    }
                }

                // An unmapped shape yields None. A disabled item is dropped unless the point is on
                // its outer ring button and that button navigates, so a disabled item's children
                // stay reachable. A ring button of an enabled item that does not navigate counts
                // as that item's tool area.
                if (shape != null)
                {
                    if (_currentFrame.ItemShapes.TryGetValue(shape, out item) == false)
                        area = RadialMenuPointerArea.None;
                    else if (item.IsEnabled == false)
                    {
                        if (area == RadialMenuPointerArea.ToolArea || !CanNavigateToChildren(item))
                        {
                            item = null;
                            area = RadialMenuPointerArea.None;
                        }
                    }
                    else if (area == RadialMenuPointerArea.OuterRingButton && !CanNavigateToChildren(item))
                    {
                        area = RadialMenuPointerArea.ToolArea;
                    }
                }
            }
            return Tuple.Create<RadialMenuItemBase, RadialMenuPointerArea>(item, area);
        }

        /// <summary>
        /// Returns every custom path to the pool, then takes one path per shape of each custom item
        /// frame, dimming those of disabled items.
        /// </summary>
        private void InitializeCustomPaths(RadialMenuFrame frame)
        {
            List<System.Windows.Shapes.Path> paths = _customWedgePaths;
            StackPool<System.Windows.Shapes.Path> pool = _customWedgePool;
            pool.DeferDisactivate = true;
            // Pushing from the end lets a last-in-first-out pool hand the paths back in their
            // previous order, so each shape tends to keep the same Path.
            for (int i = paths.Count - 1; i >= 0; i--)
                pool.Push(paths[i]);
            paths.Clear();

            foreach (var slotAndFrame in frame.CustomItemFrames)
            {
                double opacity = slotAndFrame.Key.Item.IsEnabled ? 1 : DisabledMenuOpacity;
                foreach (var shape in slotAndFrame.Value.Shapes)
                {
                    var path = pool.Pop();
                    path.Opacity = opacity;
                    InitializePath(shape, path);
                    paths.Add(path);
                }
            }

            pool.DeferDisactivate = false;
        }

        /// <summary>
        /// Same recycle-and-refill as InitializeCustomPaths, but for text. DataContext links each
        /// TextBlock back to its definition for ExportVisualData.
        /// </summary>
        private void InitializeCustomText(RadialMenuFrame frame)
        {
            List<TextBlock> paths = _textBlocks;
            StackPool<TextBlock> pool = _textBlockPool;
            pool.DeferDisactivate = true;
            for (int i = paths.Count - 1; i >= 0; i--)
                pool.Push(paths[i]);
            paths.Clear();

            foreach (var slotAndFrame in frame.CustomItemFrames)
            {
                double opacity = slotAndFrame.Key.Item.IsEnabled ? 1 : DisabledMenuOpacity;
                foreach (var text in slotAndFrame.Value.TextBlocks)
                {
                    var path = pool.Pop();
                    path.Opacity = opacity;
                    path.Text = text.Text;
                    path.DataContext = text;
                    path.Foreground = text.TextBrush;
                    // CalculatedRect was filled by UpdateTextBlockPosition when the custom frame
                    // was created or updated.
                    System.Windows.Rect rect = text.CalculatedRect;
                    Canvas.SetTop(path, rect.Y);
                    Canvas.SetLeft(path, rect.X);
                    paths.Add(path);
                }
            }

            pool.DeferDisactivate = false;
        }

        /// <summary>
        /// The center button goes up one level when there is one and otherwise toggles the open
        /// state.
        /// </summary>
        internal void ProcessCenterButtonClick()
        {
            if (_levels.Count > 1)
                NavigateToParent();
            else
                SetIsOpen(!IsOpen);
        }

        /// <summary>
        /// A center click is skipped when the center was forced disabled at press time. For an
        /// item, an outer ring button that navigates opens its level, otherwise an enabled item is
        /// clicked, and a disabled item does nothing.
        /// </summary>
        private void ProcessClick(RadialMenuPointerArea area, RadialMenuItemBase item, bool wasCenterDisabled)
        {
            if (area == RadialMenuPointerArea.CenterButton)
            {
                if (wasCenterDisabled == false)
                {
                    ProcessCenterButtonClick();
                }
            }
            else if (item != null)
            {
                if (area == RadialMenuPointerArea.OuterRingButton && CanNavigateToChildren(item))
                {
                    NavigateToItem(item);
                }
                else if (item.IsEnabled)
                {
                    this.ProcessItemClick(item);
                }
            }
        }

        private void ProcessItemClick(RadialMenuItemBase item)
        {
            if (item != null)
            {
                item.OnClick();
            }
        }

        /// <summary>
        /// Ends a press: clears the press state, re-hit-tests at the release point, then clicks the
        /// target that was hot before the release unless the press was cancelled.
        /// </summary>
        private void ProcessMouseUp(Point relativePoint, object token, bool isCancel)
        {
            this.StopCenterButtonTimer();

            // A release with no recorded press does nothing beyond stopping the hold timer.
            if (this._mouseDownToken == null)
                return;

            // Read before the reset, so a press that opened the menu through the hold timer, or
            // that was dragged off the center, does not also count as a center click.
            bool wasCenterButtonForceDisabled = this._forceDisableCenterButton;

            this._mouseDownToken = null;
            this._forceDisableCenterButton = false;
            this.Invalidate(RadialMenuInvalidation.PrepareFrame);

            var oldArea = this._hotTrackArea;
            var oldItem = this._hotTrackItem;
            // The click target is the area that was hot before the release (oldArea and oldItem);
            // the new hit test only updates the hover state.
            var result = this.HitTest(relativePoint, true);

            if (oldItem != null && oldArea == RadialMenuPointerArea.ToolArea)
                oldItem.IsMouseDown = false;

            // True when a tool was pressed on a closed menu and the release lands on no item; the
            // tooltip then stays up until the check at the end.
            bool deferHideToolTip = !isCancel && !IsOpen && result.Item1 == null && oldItem != null && oldArea == RadialMenuPointerArea.ToolArea;

            this.SetHotTrackArea(result.Item1, result.Item2, preventHideKeyTips: true, preventHideToolTip: deferHideToolTip);
            if (isCancel == false)
            {
                // check if we are clicking on the color well preview
                if (this.IsOpen && oldArea == RadialMenuPointerArea.None && result.Item2 == RadialMenuPointerArea.None)
                {
                    foreach (var wedge in this._currentFrame.ColorWellPreviewSectors)
                    {
                        if (wedge.HitTest(relativePoint))
                        {
                            // A release over a parent color-well preview counts as a center click,
                            // which goes back to the parent level unless the center was forced
                            // disabled; previews exist only when there is a parent level.
                            oldArea = RadialMenuPointerArea.CenterButton;
                            break;
                        }
                    }
                }

                ProcessClick(oldArea, oldItem, wasCenterButtonForceDisabled);
            }

            // Hide the tooltip when the cursor is not still over the tool area
            if (deferHideToolTip && _hideToolTipTimer == null && this._hotTrackArea == result.Item2
                && this._hotTrackItem == result.Item1)
            {
                View.HideToolTip();
            }
        }

        /// <summary>
        /// Tab moves through each item's tool area, then its outer ring button, then the next
        /// item's tool area; Shift+Tab runs in reverse. Positions that cannot act (a disabled tool
        /// area or a ring that does not navigate) are skipped, and running off either end lands on
        /// the center button. Nothing happens while the menu is closed.
        /// </summary>
        void ProcessTabKey(ModifierKeys modifiers)
        {
            if (!this.IsOpen)
                return;

            this.HideKeyTips();

            var hotItem = _hotTrackItem;
            var hotArea = _hotTrackArea;
            var isBackTabbing = (modifiers & ModifierKeys.Shift) == ModifierKeys.Shift;

            var level = _levels.Peek();
            // For forward Tab from a tool area, and for Shift+Tab from a ring button, the next
            // position belongs to the same item, so this slot is used unchanged.
            var itemSlot = level.GetItemPosition(hotItem);

            // An item hot in its tool area can consume Tab itself, for example to move among its
            // own inner parts.
            if (hotItem != null && hotArea == RadialMenuPointerArea.ToolArea && hotItem.ProcessTabKey(!isBackTabbing))
                return; // handled by item

            do
            {
                // Forward from item A: tool area of A, ring of A, then tool area of the item after
                // A. If A's ring cannot navigate, the loop runs again from that ring position and
                // lands on the next item's tool area.
                switch (hotArea)
                {
                    case RadialMenuPointerArea.ToolArea:
                        // if we're back tabbing, we need to get the next slot first then position on the 
                        // outer ring button
                        if (isBackTabbing)
                            itemSlot = level.GetNextItem(hotItem, false);
                        hotArea = RadialMenuPointerArea.OuterRingButton;
                        break;
                    case RadialMenuPointerArea.OuterRingButton:
                        // if we are tabbing, we need to position that the next item first.

                        if (!isBackTabbing)
                            itemSlot = level.GetNextItem(hotItem, true);
                        hotArea = RadialMenuPointerArea.ToolArea;
                        break;
                    case RadialMenuPointerArea.CenterButton:
                    case RadialMenuPointerArea.DisabledMenu:
                    case RadialMenuPointerArea.None:
                        // if we start in an invalid state, then do a backward when back tabbing and 
                        // a forward when tabbing
                        itemSlot = level.GetNextItem(null, !isBackTabbing);
                        hotArea = isBackTabbing ? RadialMenuPointerArea.OuterRingButton : RadialMenuPointerArea.ToolArea;
                        break;
                }

                if (itemSlot == null)
                {
                    // wrap to center button
                    hotItem = null;
                    hotArea = RadialMenuPointerArea.CenterButton;
                    break;
                }

                // Stops at the first position that can act; otherwise the loop repeats from this
                // item.
                hotItem = itemSlot.Item;
                if ((hotArea == RadialMenuPointerArea.ToolArea && hotItem.IsEnabled) ||
                    (hotArea == RadialMenuPointerArea.OuterRingButton && CanNavigateToChildren(hotItem)))
                {
                    break;
                }
            }
            while (hotItem != null); 

            SetHotTrackArea(hotItem, hotArea);

            // Entering an item's tool area by Tab asks it to select its first inner part when
            // moving forward and its last when moving back.
            if (this._hotTrackItem != null && this._hotTrackArea == RadialMenuPointerArea.ToolArea)
                _hotTrackItem.NavigateToFirstLast(!isBackTabbing);
        }

        /// <summary>
        /// Copies the prepared frame onto the WPF elements and applies the animation opacity and
        /// transforms; hit-test visibility of the item layers follows IsOpen.
        /// </summary>
        private void RenderFrame(RadialMenuFrame frame)
        {
            double isOpened = this.IsOpen ? 1 : 0;
            double opacity = isOpened;

            Transform transform = null;

            if (_expandCollapseAnimator != null)
            {
                // During open or close the outer ring and the content fade with the progress,
                // clamped to 0..1.
                opacity = isOpened = RadialMenuUtilities.Clamp(_expandCollapseAnimator.TransitionProgress, 0, 1);
            }
            else if (_navigationAnimator != null)
            {
                opacity = RadialMenuUtilities.Clamp(_navigationAnimator.TransitionProgress, 0, 1);

                // Navigation fades the content out and back in: progress 0 gives 1, 0.25 gives
                // 0.5, 0.5 gives 0, 0.75 gives 0.5 and 1 gives 1. PrepareFrame swaps to the new
                // level at the midpoint, where the content is invisible.
                opacity = opacity <= 0.5 ? 1 - (opacity * 2) : 1 - (1 - opacity) * 2;
                // PrepareFrame's content scale shrinks the content toward the center, down to 0.4
                // at the midpoint.
                var scale = frame.ContentScale;

                transform = new ScaleTransform
                {
                    ScaleX = scale,
                    ScaleY = scale,
                    CenterX = frame.Center.X,
                    CenterY = frame.Center.Y
                };
            }

            _outerPathCanvas.Opacity = isOpened;
            _itemCustomCanvas.Opacity = opacity * (this._hotTrackArea == RadialMenuPointerArea.DisabledMenu  ? DisabledMenuOpacity : 1);
            _itemPanel.Opacity = _itemCustomCanvas.Opacity;

            // The rotation angle is stored in radians and converted here. It turns about the
            // middle of MenuRect, which is the menu center because MeasureOverride places the
            // viewport at the origin; the group applies the rotation before the scale.
            if (!ShapeUtilities.AreClose(frame.ContentRotationAnimationAngle, 0))
            {
                RotateTransform rotate = new RotateTransform()
                {
                    Angle = frame.ContentRotationAnimationAngle * 180.0 / Math.PI,
                    CenterX = frame.MenuRect.Width / 2,
                    CenterY = frame.MenuRect.Height / 2
                };

                if (transform == null)
                {
                    transform = rotate;
                }
                else
                {
                    var group = new TransformGroup();
                    group.Children.Add(rotate);
                    group.Children.Add(transform);
                    transform = group;
                }
            }

            _itemPanel.RenderTransform = transform;
            this._itemCustomCanvas.RenderTransform = this._itemPanel.RenderTransform;
            _itemPathCanvas.Opacity = _itemCustomCanvas.Opacity;
            // While closed, the item and outer path layers ignore hit tests, leaving only the
            // center button layer.
            _outerPathCanvas.IsHitTestVisible = this.IsOpen;
            _itemPanel.IsHitTestVisible = this.IsOpen;
            this._itemCustomCanvas.IsHitTestVisible = _itemPanel.IsHitTestVisible;
            _itemPathCanvas.IsHitTestVisible = this.IsOpen;

            InitializePath(frame.MenuArea, _menuPath);
            InitializePath(frame.OuterRing, _outerRingPath);
            InitializePath(frame.InnerRing, _innerRingPath);
            InitializePath(frame.InnerRingFocus, _innerRingFocusPath);
            // The outer ring sectors and arrows pass no item map, so they are never dimmed for
            // disabled items.
            InitializeWedgePaths(RadialMenuWedgePart.OuterRing, frame.OuterRingSectors, null);
            InitializeWedgePaths(RadialMenuWedgePart.OuterRingArrow, frame.OuterRingArrows, null);
            InitializeWedgePaths(RadialMenuWedgePart.ToolArea, frame.ToolAreaSectors, frame.ItemShapes);
            InitializeWedgePaths(RadialMenuWedgePart.ColorWellPreview, frame.ColorWellPreviewSectors, frame.ItemShapes);
            InitializeWedgePaths(RadialMenuWedgePart.ToolCheckmark, frame.ToolCheckmarks, frame.ItemShapes);
            InitializeWedgePaths(RadialMenuWedgePart.ToolHighlight, frame.ToolHighlightArcs, frame.ItemShapes);
            InitializeCustomPaths(frame);
            InitializeCustomText(frame);

            var view = View;

            view.OnVisibleItemPositionsChanged(frame.VisibleItems);
            // The center button layer is dimmed while a press has forced it disabled.
            this._centerButtonPanel.Opacity = this._forceDisableCenterButton ? DisabledMenuOpacity : 1;
            view.PositionCenterContent(frame.Center);
        }

        /// <summary>
        /// Single entry point for changing the hot track; it does nothing when the item and area
        /// are unchanged.
        /// </summary>
        private void SetHotTrackArea(RadialMenuItemBase item, RadialMenuPointerArea area, bool preventHideKeyTips = false, bool preventHideToolTip = false)
        {
            // While the view has focus and no drop-down is shown, None and DisabledMenu become the
            // center button, so the keyboard always has a target.
            if(area == RadialMenuPointerArea.None || area == RadialMenuPointerArea.DisabledMenu)
                if(View.IsFocused && !IsDisplayingCustomDropDown)
                    area = RadialMenuPointerArea.CenterButton;

            if (area != this._hotTrackArea || item != this._hotTrackItem)
            {
                var oldHotTrackItem = this._hotTrackItem;
                var oldHotTrackArea = this._hotTrackArea;
                var oldCenterIsHot = _hotTrackArea == RadialMenuPointerArea.CenterButton;

                this._hotTrackItem = item;
                this._hotTrackArea = area;

                // Entering the center during a press on a closed menu restarts the hold timer;
                // leaving the center stops it.
                if (area == RadialMenuPointerArea.CenterButton && _mouseDownToken != null && !IsOpen)
                    StartCenterButtonTimer();
                else if (oldCenterIsHot)
                    StopCenterButtonTimer();

                // The previous target starts fading back: the running fade is stopped with its
                // progress banked, a new entry is added and the animator restarts.
                if (oldHotTrackArea == RadialMenuPointerArea.OuterRingButton || oldHotTrackArea == RadialMenuPointerArea.ToolArea || oldHotTrackArea == RadialMenuPointerArea.CenterButton)
                {
                    this.StopLeaveAnimations();
                    this._pointerAnimations.Add(new RadialMenuPointerAnimationInfo(oldHotTrackItem, oldHotTrackArea));
                    this.StartLeaveAnimations();
                }

                // Returning to a target that is still fading removes its fade, so the fade cannot
                // overwrite the hot-track brushes set below.
                int existingLeaveAnimatorIndex = area != RadialMenuPointerArea.None ? this.GetPointerAnimationIndex(item, area) : -1;
                if (existingLeaveAnimatorIndex >= 0)
                    this._pointerAnimations.RemoveAt(existingLeaveAnimatorIndex);

                if (oldCenterIsHot)
                    VerifyFocusRingBorder();

                if (!preventHideKeyTips)
                    HideKeyTips();

                switch (area)
                {
                    case RadialMenuPointerArea.None:
                        break;
                    case RadialMenuPointerArea.DisabledMenu:
                        this.StopLeaveAnimations();
                        break;
                    case RadialMenuPointerArea.CenterButton:
                        VerifyFocusRingBorder();
                        UpdateCenterRingBrushes();
                        break;
                    // Hot-track brushes are written straight onto the frame's shapes, so they
                    // appear without a prepare; the RenderFrame invalidation at the end copies
                    // them to the paths.
                    case RadialMenuPointerArea.OuterRingButton:
                        ShapeDefinition ringShape = this._currentFrame.GetShape(item, RadialMenuWedgePart.OuterRing);
                        ShapeDefinition ringArrow = this._currentFrame.GetShape(item, RadialMenuWedgePart.OuterRingArrow);
                        if (ringShape != null)
                        {
                            ringShape.Fill = item.OuterRingButtonHotTrackFillResolved;
                            ringShape.Stroke = item.OuterRingButtonHotTrackStrokeResolved;
                        }
                        if (ringArrow != null)
                            ringArrow.Fill = item.OuterRingButtonHotTrackForegroundResolved;
                        break;
                    case RadialMenuPointerArea.ToolArea:
                        // When the item has no highlight arc yet, one is added to the frame. A new
                        // arc already gets the item's highlight brush from AddHighlightArc, so
                        // only an existing arc needs its fill reset.
                        ShapeDefinition highlight = this._currentFrame.GetShape(item, RadialMenuWedgePart.ToolHighlight);
                        if (highlight == null)
                        {
                            RadialMenuItemPosition slot = this._currentFrame.GetItemPosition(item);
                            if (slot != null)
                            {
                                this.AddHighlightArc(slot, this._currentFrame);
                            }
                        }

                        if (highlight != null)
                        {
                            highlight.Fill = item.HighlightBrushResolved;
                        }

                        ShapeDefinition itemSlot = this._currentFrame.GetShape(item, RadialMenuWedgePart.ToolArea);
                        if (itemSlot != null)
                        {
                            itemSlot.Fill = item.InnerAreaHotTrackFillResolved;
                            itemSlot.Stroke = item.InnerAreaHotTrackStrokeResolved;
                        }
                        break;
                    default:
                        break;
                }

                // Any hot-track change during a press on an open menu forces the center disabled,
                // so the release does not also fire a center click. A drag that began on the
                // center and reaches an item that navigates opens its level.
                if (_mouseDownToken != null && IsOpen)
                {
                    this._forceDisableCenterButton = true;
                    if (oldCenterIsHot && _navigateToChildrenOnLeaveCenter && item != null && this.CanNavigateToChildren(item))
                    {
                        NavigateToItem(item);
                    }
                }

                // Drag-to-open applies only to the first move off the center.
                if (oldCenterIsHot && IsOpen)
                    this._navigateToChildrenOnLeaveCenter = false;

                // Only tool areas use the item's own IsHotTracked and IsMouseDown flags.
                if (oldHotTrackItem != null && oldHotTrackArea == RadialMenuPointerArea.ToolArea)
                {
                    oldHotTrackItem.IsHotTracked = false;
                    oldHotTrackItem.IsMouseDown = false;
                }

                if (item != null && area == RadialMenuPointerArea.ToolArea)
                {
                    item.IsHotTracked = true;
                    if (this._mouseDownToken != null)
                        item.IsMouseDown = true;
                }

                // The tooltip follows the hot item and is not shown while key tips are displayed;
                // a caller can keep the current tooltip when the hot item becomes null.
                this.CancelHideToolTipTimer();

                if (item != null && !AreKeyTipsDisplayed)
                {
                    View.ShowToolTip(item);
                }
                else if (!preventHideToolTip)
                {
                    View.HideToolTip();
                }

                this.Invalidate(RadialMenuInvalidation.RenderFrame);
            }
        }

        /// <summary>
        /// The hold timer runs only while the menu is closed, a press is in progress and the center
        /// is hot; starting it again replaces any running timer.
        /// </summary>
        void StartCenterButtonTimer()
        {
            if (IsOpen == false && _mouseDownToken != null && _hotTrackArea == RadialMenuPointerArea.CenterButton)
            {
                this.StopCenterButtonTimer();
                _mouseDownCenterButtonTimer = new TimedOperation(OpenMenuViaTimer, 2000);
            }
        }

        /// <summary>
        /// Without animations, pending fades jump to their finished state through
        /// ProcessLeaveAnimatorChanged(1) and the list is cleared.
        /// </summary>
        void StartLeaveAnimations()
        {
            if (AllowAnimations == false)
            {
                if (_pointerAnimations.Count > 0)
                {
                    ProcessLeaveAnimatorChanged(1);
                    _pointerAnimations.Clear();

                }
                return;
            }

            // The leave animator is created once, keeps its handler, and is restarted for each
            // fade.
            if (this._leaveAnimator == null)
            {
                this._leaveAnimator = new DoubleAnimator(0, 1, LeaveAnimationDuration);
                this._leaveAnimator.PropertyChanged += OnLeaveAnimatorPropertyChanged;
            }

            this._leaveAnimator.Start();
            this._leaveAnimator.Flush();
        }

        /// <summary>
        /// Each navigation gets a new animator. With a duration of 0 or animations off no animator
        /// exists, so UpdateView prepares the new level at once with no animation.
        /// </summary>
        void StartNavigationAnimation()
        {
            this.StopNavigationAnimation();
            int duration = this.MenuItemOpenCloseAnimationDuration;

            if (duration > 0 && this.AllowAnimations)
            {
                this._navigationAnimator = new DoubleAnimator(0, 1, duration);
                this._navigationAnimator.EasingFunction = this.MenuItemOpenCloseAnimationEasingFunction;
                this._navigationAnimator.PropertyChanged += OnNavigationAnimatorPropertyChanged;
                this._navigationAnimator.Start();
                this._navigationAnimator.Flush();
            }
        }

        void StopCenterButtonTimer()
        {
            if (_mouseDownCenterButtonTimer != null)
            {
                _mouseDownCenterButtonTimer.Cancel();
                _mouseDownCenterButtonTimer = null;
            }
        }

        /// <summary>
        /// Forcing the center disabled keeps the release after the hold from toggling the menu
        /// closed again.
        /// </summary>
        void OpenMenuViaTimer()
        {
            if (this.IsOpen == false)
            {
                this._forceDisableCenterButton = true;
                SetIsOpen(true);
            }
        }

        /// <summary>
        /// Up and Down move the hot track between items. The hot item may first consume the key to
        /// move among its own inner parts. The next slot in that direction becomes hot as a tool
        /// area if enabled or as a ring button if it navigates; other items are skipped, and
        /// running out of slots moves to the center.
        /// </summary>
        void NavigateNextPrevious(RadialMenuItemBase item, bool next)
        {
            if (!this.IsOpen)
                return;

            if (item != null)
            {
                // The second argument is false here; it is true below when the item has just
                // become hot through this navigation.
                if (item.ProcessNextPrevious(next, false))
                    return;
            }

            var level = this._levels.Peek();
            RadialMenuItemPosition slot = level.GetNextItem(item, next);
            if (slot != null)
            {
                var newTarget = slot.Item;

                // The loop stops when it comes back to the first slot it tried.
                do
                {
                    if (newTarget.IsEnabled)
                    {
                        this.SetHotTrackArea(newTarget, RadialMenuPointerArea.ToolArea);
                        newTarget.ProcessNextPrevious(next, true);
                        break;
                    }
                    else if (CanNavigateToChildren(newTarget))
                    {
                        SetHotTrackArea(newTarget, RadialMenuPointerArea.OuterRingButton);
                        break;
                    }

                    var nextSlot = level.GetNextItem(newTarget, next);
                    if (nextSlot == null)
                    {
                        this.SetHotTrackArea(null, RadialMenuPointerArea.CenterButton);
                        break;
                    }

                    newTarget = nextSlot.Item;
                }
                while (newTarget != slot.Item); 
            }
            else
            {
                this.SetHotTrackArea(null, RadialMenuPointerArea.CenterButton);
            }
        }

        /// <summary>
        /// Computes every shape of the displayed level into the frame. For a 300 by 300 viewport,
        /// ring thickness 26 and no animation: the center is (150,150), the outer radius 150, the
        /// ring's inner radius 124 and the tool band's outer radius 123.
        /// </summary>
        private void PrepareFrame(RadialMenuFrame frame, RadialMenuItemLevel level, RadialMenuAnimation animation, double animationPercent, RadialMenuItemLevel animationFromLevel)
        {
            LiteRect viewport = this.Viewport;
            // Before the first measure the viewport is empty and the frame keeps its previous
            // contents.
            if (LiteRectExtensions.IsEmpty(viewport))
                return;

            // during the first half of a navigation the level we are leaving is still displayed
            if (animationFromLevel != null && animation != RadialMenuAnimation.None && animation != RadialMenuAnimation.ExpandCollapse && animationPercent < 0.5)
                level = animationFromLevel;

            Point center = new Point(viewport.X + viewport.Width / 2, viewport.Y + viewport.Height / 2);
            double ringThickness = Math.Max(OuterRingThickness, 0);
            bool isExpandCollapse = animation == RadialMenuAnimation.ExpandCollapse;
            // During expand at progress 0.5 with thickness 26: expandOffset is 13, so a 300-wide
            // viewport gives radius 137, the ring shrinks to 13, and rotationPercent is -0.5.
            double rotationPercent = isExpandCollapse ? (1 - animationPercent) * ExpandRotationPercent : 0;
            double expandOffset = isExpandCollapse ? (1 - animationPercent) * ringThickness : 0;
            // navigationPercent rises to 0.5 at the midpoint and falls back, so progress 0.2 and
            // 0.8 both give 0.2. navigationOffset then thickens the ring inward by up to half its
            // thickness.
            double navigationPercent = animationPercent <= 0.5 ? animationPercent : 1 - animationPercent;
            double navigationOffset = !isExpandCollapse ? navigationPercent * ringThickness : 0;
            double radiusX = viewport.Width / 2 - expandOffset;
            double radiusY = viewport.Height / 2 - expandOffset;
            ringThickness -= expandOffset;
            // The ring can be no thicker than the radius, so a tiny viewport gives an inner radius
            // of 0 rather than a negative one.
            double ringThicknessX = Math.Min(ringThickness, radiusX);
            double ringThicknessY = Math.Min(ringThickness, radiusY);
            Size centerSize = View.GetCenterButtonSize();
            LiteRect centerBounds = ShapeUtilities.GetBoundingEllipse(new LiteRect(0, 0, centerSize.Width, centerSize.Height));
            // The center circle is limited to the space inside the ring.
            double innerRadiusX = Math.Min(centerBounds.Width / 2, radiusX - ringThicknessX);
            double innerRadiusY = Math.Min(centerBounds.Height / 2, radiusY - ringThicknessY);
            double ringInnerRadiusX = radiusX - ringThicknessX - navigationOffset;
            double ringInnerRadiusY = radiusY - ringThicknessY - navigationOffset;

            frame.Center = center;
            // 1 - navigationPercent * 1.2: 1 at both ends of a navigation and 0.4 at its midpoint;
            // always 1 during expand/collapse.
            double contentScale = !isExpandCollapse ? 1 - navigationPercent * 2 * 0.6 : 1;
            frame.ContentScale = contentScale;
            frame.MenuRect = viewport;
            frame.ToolAreaOuterRadiusX = radiusX - ringThicknessX;
            frame.ToolAreaOuterRadiusY = radiusY - ringThicknessY;
            // Pending custom invalidations are dropped because every custom frame is rebuilt
            // below.
            frame.InvalidatedCustomVisuals.Clear();

            var menuArea = frame.MenuArea;
            menuArea.Center = center;
            menuArea.RadiusX = radiusX;
            menuArea.RadiusY = radiusY;
            // Clearing Data discards the cached geometry so InitializePath builds it again from
            // the new radii.
            menuArea.Data = null;

            var outerRing = frame.OuterRing;
            outerRing.Center = center;
            outerRing.RadiusX = radiusX;
            outerRing.RadiusY = radiusY;
            outerRing.InnerRadiusX = ringInnerRadiusX;
            outerRing.InnerRadiusY = ringInnerRadiusY;
            outerRing.Data = null;

            var innerRing = frame.InnerRing;
            innerRing.Center = center;
            innerRing.RadiusX = innerRadiusX;
            innerRing.RadiusY = innerRadiusY;
            innerRing.Data = null;

            var innerRingFocus = frame.InnerRingFocus;
            innerRingFocus.Center = center;
            innerRingFocus.RadiusX = innerRing.RadiusX + CenterButtonFocusSpace;
            innerRingFocus.RadiusY = innerRing.RadiusY + CenterButtonFocusSpace;
            innerRingFocus.Data = null;

            IList<RadialMenuItemPosition> itemPositions = level.ItemPositions;
            Dictionary<ShapeDefinition, RadialMenuItemBase> itemShapes = frame.ItemShapes;
            itemShapes.Clear();
            List<RadialMenuItemPosition> visibleItems = frame.VisibleItems;
            visibleItems.Clear();
            // Visible items are exactly the level's slots, so a level with no items draws no
            // wedges.
            visibleItems.AddRange(itemPositions);

            level.VerifyItemPositionAngles(rotationPercent);
            // With eight equal wedges the sweep is π/4, so at expand progress 0 the content is
            // rotated by -π/4.
            frame.ContentRotationAnimationAngle = rotationPercent * level.GetWedgeSweep();

            var outerRingSectors = frame.OuterRingSectors;
            outerRingSectors.Clear();
            var outerRingArrows = frame.OuterRingArrows;
            outerRingArrows.Clear();
            var toolAreaSectors = frame.ToolAreaSectors;
            toolAreaSectors.Clear();
            frame.ToolHighlightArcs.Clear();
            var toolCheckmarks = frame.ToolCheckmarks;
            toolCheckmarks.Clear();
            var colorWellPreviews = frame.ColorWellPreviewSectors;
            colorWellPreviews.Clear();
            var customItemFrames = frame.CustomItemFrames;
            customItemFrames.Clear();

            // The tool band's outer edge sits 1 unit inside the ring's inner edge and its inner
            // edge 5 units outside the focus circle, capped at the outer edge so the band never
            // turns inside out.
            double toolOuterRadiusX = Math.Max(ringInnerRadiusX - 1, 0) * contentScale;
            double toolOuterRadiusY = Math.Max(ringInnerRadiusY - 1, 0) * contentScale;
            double toolInnerRadiusX = Math.Min(innerRingFocus.RadiusX + ToolAreaInnerSpace, toolOuterRadiusX) * contentScale;
            double toolInnerRadiusY = Math.Min(innerRingFocus.RadiusY + ToolAreaInnerSpace, toolOuterRadiusY) * contentScale;
            // Color wells use a narrower band that reaches from 2 units inside the tool band's
            // outer edge down to 56% of the band's depth.
            double colorOuterRadiusX = Math.Max(toolOuterRadiusX - 2, 0) * contentScale;
            double colorOuterRadiusY = Math.Max(toolOuterRadiusY - 2, 0) * contentScale;
            double colorInnerRadiusX = (toolOuterRadiusX - (toolOuterRadiusX - toolInnerRadiusX) * 0.56) * contentScale;
            double colorInnerRadiusY = (toolOuterRadiusY - (toolOuterRadiusY - toolInnerRadiusY) * 0.56) * contentScale;
            // Previews of the parent's color wells run from 8 units outside the focus circle to 8
            // units inside the color band, each kept within the other.
            double previewOuterRadiusX = Math.Max(colorInnerRadiusX - 8, innerRingFocus.RadiusX);
            double previewOuterRadiusY = Math.Max(colorInnerRadiusY - 8, innerRingFocus.RadiusY);
            double previewInnerRadiusX = Math.Min(innerRingFocus.RadiusX + 8, previewOuterRadiusX);
            double previewInnerRadiusY = Math.Min(innerRingFocus.RadiusY + 8, previewOuterRadiusY);

            LiteRect toolOuterRect = new LiteRect(center.X - toolOuterRadiusX, center.Y - toolOuterRadiusY, toolOuterRadiusX * 2, toolOuterRadiusY * 2);
            LiteRect toolInnerRect = new LiteRect(center.X - toolInnerRadiusX, center.Y - toolInnerRadiusY, toolInnerRadiusX * 2, toolInnerRadiusY * 2);
            // The mid rectangle sits 60% of the way from the inner to the outer tool edge; item
            // content is placed on it and HitTest projects dragged points onto it.
            double midPtHeight = toolInnerRect.Height + (toolOuterRect.Height - toolInnerRect.Height) * 0.6;
            double midPtWidth = toolInnerRect.Width + (toolOuterRect.Width - toolInnerRect.Width) * 0.6;
            LiteRect toolAreaMidPtRect = new LiteRect(center.X - midPtWidth / 2, center.Y - midPtHeight / 2, midPtWidth, midPtHeight);

            // During navigation the ring sectors' outer edge is pulled in by twice
            // navigationOffset, and the arrows sit on the ellipse halfway between the sector
            // edges.
            double sectorOuterRadiusX = outerRing.RadiusX - navigationOffset * 2;
            double sectorOuterRadiusY = outerRing.RadiusY - navigationOffset * 2;
            double sectorInnerRadiusX = outerRing.InnerRadiusX;
            double sectorInnerRadiusY = outerRing.InnerRadiusY;
            double arrowRadiusX = (sectorOuterRadiusX + sectorInnerRadiusX) / 2;
            double arrowRadiusY = (sectorOuterRadiusY + sectorInnerRadiusY) / 2;
            LiteRect arrowRect = new LiteRect(center.X - arrowRadiusX, center.Y - arrowRadiusY, arrowRadiusX * 2, arrowRadiusY * 2);

            frame.ToolAreaMidPtRect = toolAreaMidPtRect;

            foreach (RadialMenuItemPosition slot in itemPositions)
            {
                RadialMenuItemBase item = slot.Item;
                double startAngle = slot.StartAngle;
                double endAngle = slot.EndAngle;

                // Text is measured as soon as a custom frame is created, so CalculatedRect is set
                // before any render.
                RadialMenuItemFrame customFrame = item.CreateCustomVisuals(slot, frame);
                if (customFrame != null)
                {
                    customItemFrames.Add(slot, customFrame);
                    UpdateTextBlockPosition(customFrame.TextBlocks);
                }

                RadialMenuColorWell colorWell = item as RadialMenuColorWell;
                double insetStartAngle = startAngle;
                double insetEndAngle = endAngle;

                // Ordinary items trim half a degree from each end of their ring sector and
                // checkmark to leave a visible gap; color wells keep their full slot. Tool sectors
                // use the untrimmed angles for every item.
                if (colorWell == null)
                {
                    insetStartAngle += SectorInset;
                    insetEndAngle -= SectorInset;
                }
                else
                {
                    colorWell.VerifyBorderColors();
                }

                double midAngle = startAngle + (endAngle - startAngle) / 2;
                // Translates the middle angle from the viewport ellipse to the mid ellipse,
                // falling back to the middle angle when the translation gives NaN.
                double contentAngle = ShapeUtilities.TranslateAngle(viewport, midAngle, toolAreaMidPtRect);
                if (double.IsNaN(contentAngle))
                    contentAngle = midAngle;

                // The location is offset by the rotation angle that RenderFrame applies to the
                // item layers; RadialMenuPanel.ArrangeOverride centers each item's content on it.
                slot.ContentLocation = ShapeUtilities.GetPointOnEllipse(toolAreaMidPtRect, contentAngle - frame.ContentRotationAnimationAngle);
                slot.ContentAngle = contentAngle;

                AnnularSector ringSector = ShapeUtilities.CreateAnnularSector(viewport, sectorOuterRadiusX, sectorOuterRadiusY, sectorInnerRadiusX, sectorInnerRadiusY, insetStartAngle, insetEndAngle);
                outerRingSectors.Add(ringSector);
                itemShapes[ringSector] = item;

                // Ring hot-track brushes are used only when no press is in progress.
                bool isRingHotTracked = _mouseDownToken == null && item == _hotTrackItem && _hotTrackArea == RadialMenuPointerArea.OuterRingButton;
                bool canNavigate = CanNavigateToChildren(item);

                // Only items that navigate and color wells get ring brushes here; other items'
                // ring sectors are added without brushes being set.
                if (canNavigate || colorWell != null)
                {
                    TriangleShape arrow = null;

                    if (canNavigate)
                    {
                        double arrowAngle = ShapeUtilities.TranslateAngle(viewport, midAngle, arrowRect);
                        Point arrowPoint = ShapeUtilities.GetPointOnEllipse(arrowRect, arrowAngle);
                        // The 5.5 by 11 arrow is rotated to the middle angle about its own center,
                        // then moved so its center sits on the arrow ellipse.
                        Size arrowSize = new Size(5.5, 11);

                        arrow = new TriangleShape
                        {
                            Point2 = new Point(arrowSize.Width, arrowSize.Height / 2),
                            Point3 = new Point(0, arrowSize.Height)
                        };

                        var arrowTransform = new TransformGroup();
                        arrowTransform.Children.Add(new RotateTransform
                        {
                            Angle = midAngle * 180.0 / Math.PI,
                            CenterX = arrowSize.Width / 2,
                            CenterY = arrowSize.Height / 2
                        });
                        arrowTransform.Children.Add(new TranslateTransform
                        {
                            X = arrowPoint.X - arrowSize.Width / 2,
                            Y = arrowPoint.Y - arrowSize.Height / 2
                        });
                        arrow.Transform = arrowTransform;

                        outerRingArrows.Add(arrow);
                        itemShapes[arrow] = item;
                    }

                    if (isRingHotTracked)
                    {
                        if (arrow != null)
                            arrow.Fill = item.OuterRingButtonHotTrackForegroundResolved;

                        ringSector.Fill = item.OuterRingButtonHotTrackFillResolved;
                        ringSector.Stroke = item.OuterRingButtonHotTrackStrokeResolved;
                    }
                    else
                    {
                        if (arrow != null)
                            arrow.Fill = item.OuterRingButtonForegroundResolved;

                        ringSector.Fill = item.OuterRingButtonFillResolved;
                        ringSector.Stroke = item.OuterRingButtonStrokeResolved;
                    }

                    ringSector.StrokeThickness = item.OuterRingButtonStrokeThicknessResolved;
                }

                AnnularSector toolSector;
                if (colorWell != null)
                    toolSector = ShapeUtilities.CreateAnnularSector(viewport, colorOuterRadiusX, colorOuterRadiusY, colorInnerRadiusX, colorInnerRadiusY, startAngle, endAngle);
                else
                    toolSector = ShapeUtilities.CreateAnnularSector(viewport, toolOuterRadiusX, toolOuterRadiusY, toolInnerRadiusX, toolInnerRadiusY, startAngle, endAngle);

                // The tool sector is built with hot-track brushes when it is the hot target, so a
                // prepare keeps the hover look that SetHotTrackArea applied.
                bool isToolHotTracked = item == _hotTrackItem && _hotTrackArea == RadialMenuPointerArea.ToolArea;
                toolSector.Fill = isToolHotTracked ? item.InnerAreaHotTrackFillResolved : item.InnerAreaFillResolved;
                toolSector.Stroke = isToolHotTracked ? item.InnerAreaHotTrackStrokeResolved : item.InnerAreaStrokeResolved;
                toolSector.StrokeThickness = item.InnerAreaStrokeThicknessResolved;
                toolAreaSectors.Add(toolSector);
                itemShapes[toolSector] = item;

                // Checked items get a thin arc inside the ring: 1 unit thick, or 3 for color
                // wells.
                if (item.DisplayAsChecked)
                {
                    int thickness = colorWell != null ? 3 : 1;
                    Brush checkedFill = item.CheckedHighlightBrushResolved;
                    AnnularSector checkmark = ShapeUtilities.CreateAnnularSector(viewport, outerRing.InnerRadiusX - HighlightInset, outerRing.InnerRadiusY - HighlightInset,
                        outerRing.InnerRadiusX - (HighlightInset + thickness), outerRing.InnerRadiusY - (HighlightInset + thickness), insetStartAngle, insetEndAngle);
                    checkmark.Fill = checkedFill;
                    toolCheckmarks.Add(checkmark);
                    itemShapes[checkmark] = item;
                }

                // Highlight arcs were cleared above, so the hot tool's arc is added again.
                if (isToolHotTracked)
                    AddHighlightArc(slot, frame);
            }

            // show the color wells of the parent level as previews around the center button
            RadialMenuItemLevel parentLevel = level.ParentLevel;
            if (parentLevel != null)
            {
                // The parent's slot angles are reset to their unrotated positions so the previews
                // line up with where the wells sat on the parent level.
                parentLevel.VerifyItemPositionAngles(0);

                foreach (RadialMenuItemPosition parentSlot in parentLevel.ItemPositions)
                {
                    RadialMenuColorWell parentColorWell = parentSlot.Item as RadialMenuColorWell;
                    if (parentColorWell != null)
                    {
                        parentColorWell.VerifyBorderColors();
                        AnnularSector preview = ShapeUtilities.CreateAnnularSector(viewport, previewOuterRadiusX, previewOuterRadiusY, previewInnerRadiusX, previewInnerRadiusY, parentSlot.StartAngle, parentSlot.EndAngle);
                        preview.Fill = parentColorWell.InnerAreaFillResolved;
                        preview.Stroke = parentColorWell.InnerAreaStrokeResolved;
                        preview.StrokeThickness = parentColorWell.InnerAreaStrokeThicknessResolved;
                        preview.Context = parentColorWell;
                        colorWellPreviews.Add(preview);
                        itemShapes[preview] = parentColorWell;
                    }
                }
            }
        }
        
        /// <summary>
        /// Copies a shape's brushes, transform and geometry onto a path. The geometry is built from
        /// the stroke thickness and cached on the shape until something clears Data; DataContext
        /// links the path back to its shape for later lookups.
        /// </summary>
        static void InitializePath(Infragistics.ShapeDefinition shape, System.Windows.Shapes.Path path)
        {
            path.Fill = shape.Fill;
            path.Stroke = shape.Stroke;
            path.StrokeThickness = shape.StrokeThickness;
            path.RenderTransform = shape.Transform;

            // The geometry depends on the stroke thickness, which is why UpdatePathStrokeThickness
            // clears Data.
            if (shape.Data == null)
                shape.Data = shape.CreateGeometry(shape.StrokeThickness);

            path.Data = shape.Data;
            path.DataContext = shape;
        }

        /// <summary>
        /// Recycles every path of one wedge part into its pool and takes one path per shape, in
        /// shape order, so the part's path list always matches the frame's list for that part.
        /// </summary>
        private void InitializeWedgePaths(RadialMenuWedgePart part, IEnumerable<ShapeDefinition> shapes, Dictionary<ShapeDefinition, RadialMenuItemBase> itemShapes)
        {
            List<System.Windows.Shapes.Path> paths;
            if (!_wedgePaths.TryGetValue(part, out paths))
            {
                _wedgePaths[part] = paths = new List<System.Windows.Shapes.Path>();
            }

            StackPool<System.Windows.Shapes.Path> pool;
            if (!_wedgePools.TryGetValue(part, out pool))
            {
                _wedgePools[part] = pool = new StackPool<System.Windows.Shapes.Path>
                {
                    Activate = this.View.PathActivate,
                    Deactivate = this.View.PathDeactivate,
                    Create = () => View.PathCreate(part),
                    Destroy = p => View.PathDestroy(part, p)
                };
            }

            // DeferDisactivate stays set for the whole recycle-and-refill pass and is cleared at
            // the end.
            pool.DeferDisactivate = true;
            for (int i = paths.Count - 1; i >= 0; i--)
                pool.Push(paths[i]);
            paths.Clear();

            foreach (var shape in shapes)
            {
                var path = pool.Pop();
                RadialMenuItemBase item;
                double opacity = 1;
                // Paths are dimmed only when an item map is supplied and the shape's item is
                // disabled.
                if (itemShapes != null && itemShapes.TryGetValue(shape, out item) && item.IsEnabled == false)
                    opacity = DisabledMenuOpacity;
                path.Opacity = opacity; 
                InitializePath(shape, path);
                paths.Add(path);
            }

            pool.DeferDisactivate = false;
        }

        /// <summary>
        /// Keeps whichever invalidation has the greater enum value and always schedules an arrange,
        /// even when the pending level does not change.
        /// </summary>
        void Invalidate(RadialMenuInvalidation invalidation)
        {
            if (invalidation > _invalidation)
                _invalidation = invalidation;

			View.ScheduleArrange();
        }

        /// <summary>
        /// Clearing the field lets OnItemClicked start a new timer next time.
        /// </summary>
        void OnHideToolTipDelayExpired()
        {
            View.HideToolTip();
            _hideToolTipTimer = null;
        }

        /// <summary>
        /// Resolves a data item to its container. The top level's parent is checked first, which
        /// covers CurrentOpenMenuItem echoing the level already shown; otherwise every root
        /// container is searched. If no container is found, the lookup is retried after the next
        /// layout pass.
        /// </summary>
        private void NavigateToItem(object dataItem)
        {
            var item = dataItem as RadialMenuItemBase;

            if (item == null && dataItem != null)
            {
                // first check the parent
                var parent = _levels.Peek().Parent;

                // A data item equal to the current parent resolves to that parent, and the
                // container overload then returns at once.
                if (parent != null && dataItem.Equals(parent.DataItemResolved))
                    item = parent;
                else
                {
                    foreach (var container in View.RootItems)
                    {
                        item = container.GetContainerForItem(dataItem);
                        if (item != null)
                            break;
                    }

                    // Removing before adding keeps at most one pending retry subscription.
                    if (item == null)
                    {
                        LayoutUpdated -= OnLayoutUpdated;
                        LayoutUpdated += OnLayoutUpdated;
                        return;
                    }
                }
            }

            this.NavigateToItem(item);
        }

        /// <summary>
        /// One-shot retry that uses whatever CurrentOpenMenuItem holds once layout has run.
        /// </summary>
        void OnLayoutUpdated(object sender, EventArgs e)
        {
            LayoutUpdated -= OnLayoutUpdated;
            this.NavigateToItem(this.CurrentOpenMenuItem);
        }

        /// <summary>
        /// Moves the level stack so the given container's children are displayed: it first pops
        /// levels that do not contain the container, then pushes one level per ancestor down to it.
        /// It then starts the navigation animation, swaps custom drop-downs and moves the keyboard
        /// hot track. A null container returns to the root.
        /// </summary>
        private void NavigateToItem(RadialMenuItemBase newContainer)
        {
            var previousLevel = _levels.Peek();
            var previousParent = previousLevel.Parent;

            // Returning when the container is already the displayed parent also ends the re-entry
            // caused when VerifyCurrentOpenMenuItem sets CurrentOpenMenuItem.
            if (previousParent == newContainer)
                return;

            // Walk up from the new container to the first item that displays its children as 
            // a separate level so that items placed among their siblings are not treated as 
            // the parent of a level.
            //
            while (newContainer is RadialMenuItem)
            {
                // An item whose resolved placement is not AsChildren does not get a level of its
                // own, so the walk moves to its parent; a container that is not a RadialMenuItem
                // stops the walk.
                var rmi = (RadialMenuItem)newContainer;
                bool useAsParent = rmi.ChildItemPlacementResolved == RadialMenuChildItemPlacement.AsChildren;

                // in design mode, ignore the dropdown content but still honor the overriden child container
                if (IsInDesignMode && rmi.DisplaysCustomDropDown)
                    useAsParent = false;

                if (useAsParent)
                    break;

                newContainer = rmi.ParentItem;
            }

            // The target resolved to the parent already displayed, so only CurrentOpenMenuItem is
            // corrected.
            if (previousParent == newContainer)
            {
                VerifyCurrentOpenMenuItem();
                return;
            }

            // Any running navigation animation ends before the stack changes.
            this.StopNavigationAnimation();

            // see which level to navigate "up" to - we want to the closest one that includes the new container
            if (newContainer == null || (previousParent != null && !previousParent.IsAncestorOf(newContainer)))
            {
                // Pops one level at a time, closing each level's parent, and stops at the first
                // level whose parent is the target or an ancestor of it, or at the root.
                while (_levels.Count > 1)
                {
                    var old = _levels.Pop();
                    old.OnDeactivated();
                    old.Parent.OnItemClosed();

                    var levelParent = _levels.Peek().Parent;
                    if (levelParent == newContainer || (levelParent != null && levelParent.IsAncestorOf(newContainer)))
                        break;
                }
            }

            if (newContainer != null)
            {
                // determine which items we need to open
                var parent = _levels.Peek().Parent;
                // For a target C under B under A with the root on top, the loop pushes C, B, A, so
                // enumeration opens A first, then B, then C.
                var stack = new Stack<RadialMenuItemBase>();
                for (var item = newContainer; item != parent; item = item.ParentItem)
                    stack.Push(item);

                // navigate position by position stopping when we find an item that can't be expanded - however we should also
                // stop if the item is currently not visible
                foreach (var item in stack)
                {
                    // A collapsed item stops the descent and leaves the deepest level opened so
                    // far.
                    if (item.Visibility == Visibility.Collapsed)
                        break;

                    var rmi = item as RadialMenuItem;
                    // Items that show their children as siblings when checked get no level; the
                    // descent continues to their children.
                    if (rmi != null && rmi.ChildItemPlacementResolved == RadialMenuChildItemPlacement.AsSiblingsWhenChecked)
                        continue;

                    // Non-navigating items, and items whose OnItemOpening cancels, stop the
                    // descent.
                    if (!this.CanNavigateToChildren(item))
                        break;

                    // see if the item can be expanded
                    if (!item.OnItemOpening())
                        break;

                    var previousTop = _levels.Peek();
                    bool useCustomDropDown = item.DisplaysCustomDropDown;
                    object customDropDownContent = useCustomDropDown ? item.CustomDropDownContent : null;

                    // A custom drop-down level has no items; its drop-down content is shown
                    // instead.
                    var levelItems = useCustomDropDown ? new RadialMenuItemBase[0] : item.ItemContainers;
                    var newLevel = new RadialMenuItemLevel(this, item, previousTop, levelItems, customDropDownContent);
                    _levels.Push(newLevel);

                    // verify that the previous level's item slots are in the correct position since they may
                    // have been changed by calling VerifyItemPositionAngles with an expansion delta
                    if (previousTop != previousLevel)
                    {
                        previousTop.VerifyItemPositionAngles(0);
                    }

                    // Marks which item on the level below was expanded; StopNavigationAnimation
                    // clears the top level's mark when the animation ends.
                    previousTop.ExpandedItem = item;
                    item.OnItemOpened();

                    // if the item was using a custom drop down then stop since we can no longer navigate to its items
                    if (useCustomDropDown)
                        break;
                }
            }

            // From here on the level left behind is what PrepareFrame draws during the first half
            // of the animation.
            this._previousLevelForAnimation = previousLevel;
            View.OnLevelCountChanged();
            StartNavigationAnimation();
            Invalidate(RadialMenuInvalidation.PrepareFrame);

            var customDropDown = previousLevel.CustomDropDownContent;


            // The drop-down of the level navigated away from is hidden even when the new top level
            // has its own.
            if (customDropDown != null)
                this.View.HideCustomDropDown(customDropDown);

            var level = _levels.Peek();
            customDropDown = level.CustomDropDownContent;

            if (customDropDown != null)
            {
                HideKeyTips();
                this.SetHotTrackArea(null, RadialMenuPointerArea.None, preventHideKeyTips: false);
                this.View.ShowCustomDropDown(customDropDown);
            }
            else if (View.IsFocused && !AreKeyTipsDisplayed && level.ParentLevel == previousLevel)
            {
                // When focus is on the menu and exactly one level was opened, the hot track moves
                // to the child whose middle angle is closest to the parent's.
                var slot = previousLevel.GetItemPosition(level.Parent);

                if (slot != null)
                {
                    level.VerifyItemPositionAngles(0);
                    // For a parent slot from 0 to π/4 the target angle is π/8, and of children
                    // with middle angles π/8 and 3π/8 the first wins; disabled children that
                    // cannot navigate are never chosen.
                    var angle = slot.StartAngle + (slot.EndAngle - slot.StartAngle) / 2;
                    var minAngle = double.MaxValue;
                    RadialMenuItemPosition newItem = null;
                    foreach (var newslot in level.ItemPositions)
                    {
                        var newAngle = newslot.StartAngle + (newslot.EndAngle - newslot.StartAngle) / 2;
                        var diff = Math.Abs(newAngle - angle);
                        if (diff < minAngle)
                        {
                            if (newslot.Item.IsEnabled || CanNavigateToChildren(newslot.Item))
                            {
                                minAngle = diff;
                                newItem = newslot;
                            }
                        }
                    }

                    if (newItem != null)
                    {
                        this.SetHotTrackArea(newItem.Item, newItem.Item.IsEnabled ? RadialMenuPointerArea.ToolArea : RadialMenuPointerArea.OuterRingButton, preventHideKeyTips: false);
                    }
                    else
                    {
                        this.SetHotTrackArea(null, RadialMenuPointerArea.CenterButton, preventHideKeyTips: false);
                    }
                }
            }

            // Keeps CurrentOpenMenuItem in line with the parent actually displayed, which can
            // differ from what was requested.
            VerifyCurrentOpenMenuItem();

            // With an animation running, key tips are rebuilt when it stops, in
            // StopNavigationAnimation.
            if (!RadialMenuUtilities.IsAnimatorActive(_navigationAnimator) && this.AreKeyTipsDisplayed)
            {
                this.DisplayKeyTips();
            }
        }

        /// <summary>
        /// Does nothing at the root.
        /// </summary>
        private void NavigateToParent()
        {
            if (_levels.Count > 1)
            {
                // A Stack enumerates from the top, so Skip(1) gives the level below the displayed
                // one; with levels root, A and B, this navigates to A, which pops B.
                NavigateToItem(_levels.Skip(1).First().Parent);
            }
        }

        /// <summary>
        /// Ends the expand/collapse when the animator is no longer active; every tick re-prepares
        /// the frame.
        /// </summary>
        void OnExpandAnimatorPropertyChanged(object sender, PropertyChangedEventArgs e)
		{
            if (RadialMenuUtilities.IsAnimatorActive(_expandCollapseAnimator) == false)
                StopExpandCollapseAnimation();
            Invalidate(RadialMenuInvalidation.PrepareFrame);
		}

		/// <summary>
		/// Raises the <see cref="FrameworkElement.Initialized"/> event.
		/// </summary>
		/// <param name="e"></param>
		protected override void OnInitialized(EventArgs e)
		{
			base.OnInitialized(e);

            // OnInitialized may run more than once; the CurrentOpenMenuItem that OnPropertyChanged
            // ignored before initialization is applied only on the first run.
            if (this._isInitialized)
                return;

            this._isInitialized = true;

			if (this.CurrentOpenMenuItem != null)
                this.NavigateToItem(this.CurrentOpenMenuItem);
		}

		/// <summary>
		/// Each tick of the shared leave animator advances every pending fade.
		/// </summary>
		void OnLeaveAnimatorPropertyChanged(object sender, PropertyChangedEventArgs e)
		{
			double d = _leaveAnimator.TransitionProgress;
            ProcessLeaveAnimatorChanged(d);
		}

        /// <summary>
        /// Applies the fade progress to each pending target: the banked progress plus the
        /// animator's progress, clamped to 0..1, is passed with the hot-track and resting brushes
        /// to BrushUtil.GetInterpolation.
        /// </summary>
        void ProcessLeaveAnimatorChanged(double percent)
        {
            var animators = this._pointerAnimations;
            for (int i = animators.Count - 1; i >= 0; i--)
            {
                var pointerAnimation = animators[i];
                // A fade stopped at 0.4 and then advanced by 0.3 of a new run is at 0.7.
                double p = RadialMenuUtilities.Clamp(pointerAnimation.ProgressCompleted + percent, 0, 1);
                RadialMenuItemBase pointerItem = pointerAnimation.Item;
                switch (pointerAnimation.Area)
                {
                    case RadialMenuPointerArea.None:
                    case RadialMenuPointerArea.DisabledMenu:
                        break;
                    case RadialMenuPointerArea.CenterButton:
                        // The resting brushes follow the current IsOpen state, so a center fade
                        // during open or close blends toward the right look.
                        var fill = BrushUtil.GetInterpolation(this.CenterButtonHotTrackFill, p, IsOpen ? CenterButtonFill : CenterButtonClosedFill);
                        var stroke = BrushUtil.GetInterpolation(this.CenterButtonHotTrackStroke, p, IsOpen ? CenterButtonStroke : CenterButtonClosedStroke);

                        this.UpdatePathFill(_currentFrame.InnerRing, fill);
                        this.UpdatePathStroke(_currentFrame.InnerRing, stroke);
                        this.UpdatePathStroke(_currentFrame.InnerRingFocus, stroke);
                        View.OnCenterRingBrushesUpdated();
                        break;
                    case RadialMenuPointerArea.OuterRingButton:
                        ShapeDefinition ringShape = _currentFrame.GetShape(pointerItem, RadialMenuWedgePart.OuterRing);
                        // The arrow is looked up only when the item still has a ring sector in the
                        // frame.
                        ShapeDefinition ringArrow = ringShape != null ? _currentFrame.GetShape(pointerItem, RadialMenuWedgePart.OuterRingArrow) : null;
                        if (ringShape != null)
                        {
                            ringShape.Fill = BrushUtil.GetInterpolation(pointerItem.OuterRingButtonHotTrackFillResolved, p, pointerItem.OuterRingButtonFillResolved);
                            ringShape.Stroke = BrushUtil.GetInterpolation(pointerItem.OuterRingButtonHotTrackStrokeResolved, p, pointerItem.OuterRingButtonStrokeResolved);
                        }
                        if (ringArrow != null)
                        {
                            ringArrow.Fill = BrushUtil.GetInterpolation(pointerItem.OuterRingButtonHotTrackForegroundResolved, p, pointerItem.OuterRingButtonForegroundResolved);
                        }
                        break;

                    case RadialMenuPointerArea.ToolArea:
                        ShapeDefinition hightlightArc = _currentFrame.GetShape(pointerItem, RadialMenuWedgePart.ToolHighlight);
                        if (hightlightArc != null)
                        {
                            // The highlight arc has no resting brush, so null is passed as the
                            // second brush.
                            hightlightArc.Fill = BrushUtil.GetInterpolation(pointerItem.HighlightBrushResolved, p, null);
                        }
                        ShapeDefinition itemSlot = _currentFrame.GetShape(pointerItem, RadialMenuWedgePart.ToolArea);
                        if (itemSlot != null)
                        {
                            itemSlot.Fill = BrushUtil.GetInterpolation(pointerItem.InnerAreaHotTrackFillResolved, p, pointerItem.InnerAreaFillResolved);
                            itemSlot.Stroke = BrushUtil.GetInterpolation(pointerItem.InnerAreaHotTrackStrokeResolved, p, pointerItem.InnerAreaStrokeResolved);
                        }
                        break;
                }
            }

            // Fades change only brushes, so a render is enough.
            this.Invalidate(RadialMenuInvalidation.RenderFrame);
        }
        /// <summary>
        /// Ends the navigation when the animator is no longer active; every tick re-prepares the
        /// frame.
        /// </summary>
        void OnNavigationAnimatorPropertyChanged(object sender, PropertyChangedEventArgs e)
		{
            if (RadialMenuUtilities.IsAnimatorActive(_navigationAnimator) == false)
                StopNavigationAnimation();
            Invalidate(RadialMenuInvalidation.PrepareFrame);
		}

		/// <summary>
		/// Every dependency property change is forwarded to the view first; the switch then decides
		/// whether the menu re-prepares, re-renders, navigates or animates. The internal
		/// PropertyChanged event is raised only for IsOpen and CurrentOpenMenuItem.
		/// </summary>
		void OnPropertyChanged(string propertyName, object oldValue, object newValue)
		{
			if (oldValue == newValue)
				return;

			View.OnMenuPropertyChanged(propertyName, oldValue, newValue);
            bool invalidate = false;

            switch (propertyName)
            {
                case CenterButtonKeyTipPropertyName:
                    // Nothing to do here. CenterButtonKeyTip is used
                    // in DisplayKeyTips which is called when needed.
                    break;

                case CurrentOpenMenuItemPropertyName:
                    // ignore changes before initialized
                    if(!_isInitialized)
                        break;

                    // NavigateToItem with an object resolves a data item to its container before
                    // navigating.
                    NavigateToItem(newValue);
                    break;
                case MenuBackgroundPropertyName:
                    // The brush is stored on the frame's menu area shape, which PrepareFrame does
                    // not reset, so it survives later prepares.
                    this.UpdatePathFill(_currentFrame.MenuArea, (System.Windows.Media.Brush)newValue);
                    invalidate = true;
                    break;
                case CenterButtonHotTrackFillPropertyName:
                case CenterButtonHotTrackStrokePropertyName:
                case CenterButtonFillPropertyName:
                case CenterButtonStrokePropertyName:
                case CenterButtonClosedFillPropertyName:
                case CenterButtonClosedStrokePropertyName:
                    this.UpdateCenterRingBrushes();
                    break;
                case CenterButtonStrokeThicknessPropertyName:
                    this.UpdatePathStrokeThickness(_currentFrame.InnerRing, (double)newValue);
                    this.VerifyFocusRingBorder();
                    break;

                // The outer ring brushes and stroke thickness only need a render, since
                // PrepareFrame reuses the same ring shape.
                case OuterRingFillPropertyName:
                    this.UpdatePathFill(_currentFrame.OuterRing, (System.Windows.Media.Brush)newValue);
                    break;
                case OuterRingStrokeThicknessPropertyName:
                    this.UpdatePathStrokeThickness(_currentFrame.OuterRing, (double)newValue);
                    break;
                case OuterRingStrokePropertyName:
                    this.UpdatePathStroke(_currentFrame.OuterRing, (System.Windows.Media.Brush)newValue);
                    break;
                case CenterButtonBackTemplatePropertyName:
                case CenterButtonContentHeightPropertyName:
                case CenterButtonContentWidthPropertyName:
                case CenterButtonContentPropertyName:
                case OuterRingThicknessPropertyName:
                case RotationAsPercentageOfWedgePropertyName:
                case RotationInDegreesPropertyName:
                case MinWedgeCountPropertyName:
                case WedgePaddingInDegreesPropertyName:
                    // These affect geometry or center sizing, so the whole frame is re-prepared.
                    invalidate = true;
                    break;
                case IsOpenPropertyName:
                    invalidate = true;
                    // Any open/close or navigation animation in progress ends first.
                    this.StopExpandCollapseAnimation();
                    this.StopNavigationAnimation();

                    bool isOpening = (bool)newValue;
                    // The outer layer's opacity is the open progress, so a reversal mid-animation
                    // starts from where the previous one stopped.
                    var current = this._outerPathCanvas.Opacity;
                    int destValue = isOpening ? 1 : 0;
                    double delta = isOpening ? destValue - current : current - destValue;

                    if (isOpening)
                        View.OnBeforeOpen();

                    // A delta of 0 means the menu already shows the target state, so no animation
                    // runs and OnAfterClose is not called here.
                    if (delta != 0)
                    {
                        var duration = this.MenuOpenCloseAnimationDuration;

                        if (duration > 0 && this.AllowAnimations)
                        {
                            // Reopening while closed to opacity 0.4 with duration 250: delta 0.6,
                            // so the animator runs from 0.4 to 1 over ceil(150) = 150 ms.
                            this._expandCollapseAnimator = new DoubleAnimator(current, destValue, (int)Math.Ceiling(delta * duration));
                            this._expandCollapseAnimator.EasingFunction = this.MenuOpenCloseAnimationEasingFunction;
                            this._expandCollapseAnimator.PropertyChanged += OnExpandAnimatorPropertyChanged;
                            this._expandCollapseAnimator.Start();
                            this._expandCollapseAnimator.Flush();
                        }
                        else
                        {
                            // Without animation the change is immediate, so key tips are rebuilt
                            // and the close completes now; with animation
                            // StopExpandCollapseAnimation does both at the end.
                            if (this.AreKeyTipsDisplayed)
                                DisplayKeyTips();

                            if (!isOpening)
                                View.OnAfterClose();
                        }
                    }

                    // Center brushes differ between open and closed.
                    UpdateCenterRingBrushes();
                    // Opened and Closed are raised as soon as IsOpen changes, before any animation
                    // finishes.
                    var handler = isOpening ? Opened : Closed;
                    if (handler != null)
                        handler(this, EventArgs.Empty);
                    break;
                case PixelScalingRatioPropertyName:
                    // NaN, zero and negative values all fall back to 1.
                    if (double.IsNaN(this.PixelScalingRatio) || this.PixelScalingRatio <= 0)
                        this.ActualPixelScalingRatio = 1;
                    else
                        this.ActualPixelScalingRatio = this.PixelScalingRatio;

                    invalidate = true;
                    break;
                case XamRadialMenu.ActualPixelScalingRatioPropertyName:
                    this.View.PixelScalingRatioChanged();
                    break;
            }

            if (invalidate)
                Invalidate(RadialMenuInvalidation.PrepareFrame);

            // Only open state and current level are reported to internal listeners.
            var handlerChanged = PropertyChanged;
            if (handlerChanged != null)
            {
                switch (propertyName)
                {
                    case IsOpenPropertyName:
                    case CurrentOpenMenuItemPropertyName:
                        handlerChanged(this, new PropertyChangedEventArgs(propertyName));
                        break;
                }
            }
		}

		/// <summary>
		/// Maps a change notification from a level or item to the smallest invalidation that covers
		/// it. A tooltip change only refreshes the tooltip of the hot item; a custom visual change
		/// is narrowed to that item when its frame allows it; IsEnabled only re-renders to update
		/// opacity; anything else, or a change with no item, re-prepares.
		/// </summary>
		internal void OnItemLevelStateChanged(RadialMenuItemLevel level, RadialMenuItemBase relatedItem, string childProperty)
		{
			RadialMenuInvalidation invalidation = _invalidation; 
			if (relatedItem != null)
			{
				switch (childProperty)
				{
					// Leaves the invalidation as it was, so no redraw is scheduled.
					case "ToolTipResolved":
                        // Refresh the tooltip if the item being changed is the one currently displayed
                        if (relatedItem == _hotTrackItem)
                        {
                            CancelHideToolTipTimer();
                            View.ShowToolTip(relatedItem);
                        }
						break;
					case "InvalidateCustomVisuals":
						// Falls back to a full prepare when the item's custom frame cannot be
						// invalidated on its own.
						if (CurrentFrame.InvalidateCustomItemFrame(relatedItem))
							invalidation = RadialMenuInvalidation.InvalidateCustomVisuals;
						else
							invalidation = RadialMenuInvalidation.PrepareFrame;
						break;
					case "IsEnabled":
						// Enabled state only changes path opacity and ring brushes, which a render
						// applies.
						invalidation = RadialMenuInvalidation.RenderFrame;
						break;
					default:
						invalidation = RadialMenuInvalidation.PrepareFrame;
						break;
				}
			}
			else
			{
				invalidation = RadialMenuInvalidation.PrepareFrame;
			}

			// When the mapped level equals the pending one, no extra arrange is scheduled.
			if (invalidation != _invalidation)
				Invalidate(invalidation);
		}

		void OnShapeInvalidated(ShapeDefinition shape)
		{
			Invalidate(RadialMenuInvalidation.RenderFrame);
		}

        /// <summary>
        /// Finishes an expand/collapse: detaches and stops the animator, completes a close on the
        /// view, and rebuilds key tips for the new open state. Does nothing when no animation is
        /// running.
        /// </summary>
        void StopExpandCollapseAnimation()
        {
            if (_expandCollapseAnimator != null)
            {
                _expandCollapseAnimator.PropertyChanged -= OnExpandAnimatorPropertyChanged;
                _expandCollapseAnimator.Stop();
                _expandCollapseAnimator = null;
                if (!IsOpen)
                    View.OnAfterClose();

                if (this.AreKeyTipsDisplayed)
                    DisplayKeyTips();
            }
        }

        /// <summary>
        /// Banks the animator's progress into each pending fade and removes fades that reach 1, so
        /// a restarted animator continues each fade instead of starting it over.
        /// </summary>
        void StopLeaveAnimations()
        {
            if (_leaveAnimator != null)
            {
                // A fade at 0.6 banked when the animator is at 0.5 reaches 1.1 and is removed; one
                // at 0.2 keeps 0.7 and continues.
                var percent = _leaveAnimator.TransitionProgress;
                for (int i = this._pointerAnimations.Count - 1; i >= 0; i--)
                {
                    var pointer = _pointerAnimations[i];
					pointer.ProgressCompleted += percent;
                    if (pointer.ProgressCompleted >= 1)
                        _pointerAnimations.RemoveAt(i);
                }

                _leaveAnimator.Stop();
            }
        }

        /// <summary>
        /// Ends a navigation: forgets the level animated from, stops and drops the animator, clears
        /// the top level's ExpandedItem and rebuilds key tips if they are shown. Does nothing when
        /// no navigation is running.
        /// </summary>
        void StopNavigationAnimation()
        {
            if (this._navigationAnimator != null)
            {
                this._previousLevelForAnimation = null;
                this._navigationAnimator.PropertyChanged -= OnNavigationAnimatorPropertyChanged;
                this._navigationAnimator.Stop();
                this._navigationAnimator = null;
                // When navigating back, this is the level whose ExpandedItem NavigateToItem had
                // set.
                _levels.Peek().ExpandedItem = null;

                if (this.AreKeyTipsDisplayed)
                    this.DisplayKeyTips();
            }
        }
        
        /// <summary>
        /// Picks the center brushes from the hot state and the open state and writes them to the
        /// center shapes.
        /// </summary>
        void UpdateCenterRingBrushes()
        {
            // Equivalent to the center being hot with no key tips and no keyboard focus, since
            // ShouldDisplayCenterFocusRing adds focus to the same test. Pointer hover thus gets
            // hot-track brushes, while keyboard focus shows the focus outline with the normal
            // brushes.
            bool hotTracked = this._hotTrackArea == RadialMenuPointerArea.CenterButton && 
                !this.AreKeyTipsDisplayed &&
                !this.ShouldDisplayCenterFocusRing;
            Brush fill = null;
            Brush stroke = null;
            if (hotTracked)
            {
                fill = CenterButtonHotTrackFill;
                stroke = CenterButtonHotTrackStroke;
            }
            else if (!this.IsOpen)
            {
                fill = CenterButtonClosedFill;
                stroke = CenterButtonClosedStroke;
            }
            else
            {
                fill = CenterButtonFill;
                stroke = CenterButtonStroke;
            }

            this.UpdatePathFill(_currentFrame.InnerRing, fill);
            this.UpdatePathStroke(_currentFrame.InnerRing, stroke);
            this.UpdatePathStroke(_currentFrame.InnerRingFocus, stroke);
            View.OnCenterRingBrushesUpdated();
        }

        /// <summary>
        /// Fill and stroke changes keep the cached geometry and only need a render.
        /// </summary>
        void UpdatePathFill(ShapeDefinition shape, Brush fill)
        {
            shape.Fill = fill;
            OnShapeInvalidated(shape);
        }

        void UpdatePathStroke(ShapeDefinition shape, Brush stroke)
        {
            shape.Stroke = stroke;
            OnShapeInvalidated(shape);
        }

        /// <summary>
        /// Unlike a brush change, a new thickness discards the cached geometry, since
        /// InitializePath builds it from the thickness.
        /// </summary>
        void UpdatePathStrokeThickness(ShapeDefinition shape, double thickness)
        {
            shape.StrokeThickness = thickness;
            shape.Data = null;
            Invalidate(RadialMenuInvalidation.RenderFrame);
        }

        /// <summary>
        /// Measures each text definition with the view's shared measuring block and stores the
        /// rectangle aligned around its Location.
        /// </summary>
        void UpdateTextBlockPosition(IList<TextDefinition> textBlocks)
        {
            var text = View.GetItemMeasureTextBlock();

            foreach (var textDef in textBlocks)
            {
                text.Text = textDef.Text;
                Size size = View.MeasureText(text);
                textDef.CalculatedRect = RadialMenuUtilities.CalculateRect(textDef.Location, size, textDef.HorizontalAlignment, textDef.VerticalAlignment).ToRect();
            }
        }

        /// <summary>
        /// Setting CurrentOpenMenuItem re-enters OnPropertyChanged and NavigateToItem, which stops
        /// at once because the value resolves to the parent already displayed; at the root the
        /// value is null.
        /// </summary>
        private void VerifyCurrentOpenMenuItem()
        {
            var parent = _levels.Peek().Parent;
            object item = null;
            if (parent != null)
                item = parent.DataItemResolved;
            // Uses the public setter rather than SetIsOpen's helper, so the value set is a local
            // one.
            CurrentOpenMenuItem = item;
        }

        /// <summary>
        /// The focus outline takes the center button's stroke thickness while
        /// ShouldDisplayCenterFocusRing holds and 0 otherwise.
        /// </summary>
        void VerifyFocusRingBorder()
        {
            UpdatePathStrokeThickness(_currentFrame.InnerRingFocus, this.ShouldDisplayCenterFocusRing ? _currentFrame.InnerRing.StrokeThickness : 0);
        }

        #endregion Methods
        #region VirtualizingControl

        #region Events

        /// <summary>
        /// Raised from OnPropertyChanged only for IsOpen and CurrentOpenMenuItem.
        /// </summary>
        [DontObfuscate]
        internal event PropertyChangedEventHandler PropertyChanged;

        /// <summary>
        /// Occurs after the radial menu has closed
        /// </summary>
        public event EventHandler Closed;

        /// <summary>
        /// Occurs after the radial menu has opened
        /// </summary>
        public event EventHandler Opened;

        #endregion Events

		#region Properties
		#region Public Properties

		#region CurrentOpenMenuItem

        /// <summary>
        /// Returns or sets the group item that is currently displayed.
        /// </summary>
        /// <seealso cref="CurrentOpenMenuItemProperty"/>
        [SuppressWidgetMember]
        public object CurrentOpenMenuItem
        {
            get { return (object)base.GetValue(CurrentOpenMenuItemProperty); }
            set { base.SetValue(CurrentOpenMenuItemProperty, value); }
        }
        #endregion //CurrentOpenMenuItem

        #region IsOpen

        /// <summary>
        /// Gets/sets whether the menu is open
        /// </summary>
        /// <seealso cref="IsOpenProperty"/>
        [SuppressWidgetMemberCopy]
		[WidgetDefaultBoolean(false)]
		public bool IsOpen
        {
            get { return (bool)base.GetValue(IsOpenProperty); }
            set { base.SetValue(IsOpenProperty, value); }
        }
        #endregion //IsOpen

        #region ItemContainerTemplate

        /// <summary>
        /// Identifies the <see cref="ItemContainerTemplate"/> dependency property.
        /// </summary>
		public static readonly DependencyProperty ItemContainerTemplateProperty = DependencyProperty.Register(ItemContainerTemplatePropertyName, typeof(DataTemplate), typeof(XamRadialMenu),
			new PropertyMetadata(null, (o, e) => ((XamRadialMenu)o).OnPropertyChanged(ItemContainerTemplatePropertyName, e.OldValue, e.NewValue)));

		/// <summary>
		/// Changes are only forwarded to the view; the menu itself takes no further action.
		/// </summary>
		internal const string ItemContainerTemplatePropertyName = "ItemContainerTemplate";

        /// <summary>
        /// Returns or sets the <see cref="DataTemplate"/> that is applied to the visual elements generated for data items in the ItemsSource.
        /// </summary>
        /// <seealso cref="ItemContainerTemplateProperty"/>
        public DataTemplate ItemContainerTemplate
        {
			get
			{
				return (DataTemplate)base.GetValue(ItemContainerTemplateProperty);
			}
            set
            {
            	base.SetValue(ItemContainerTemplateProperty, value);
            }
        }
		#endregion ItemContainerTemplate

        #region ItemContainerTemplateDefinitions

        /// <summary>
        /// Returns a collection of <see cref="ItemContainerDefinition"/> objects that determine which <see cref="RadialMenuItem"/> instance to display for an item in the list
        /// </summary>
		public ObservableCollection<Infragistics.Controls.Menus.ItemContainerDefinition> ItemContainerTemplateDefinitions 
        {
            get 
			{
				// Created on first access, so the getter never returns null.
				if(_containerDefinitions == null)
					_containerDefinitions = new ObservableCollection<ItemContainerDefinition>();
               	return _containerDefinitions;
            }
        }

        #endregion ItemContainerTemplateDefinitions

        #region Items

        /// <summary>
        /// Gets a collection of the <see cref="RadialMenuItem"/> instances contained in this <see cref="XamRadialMenu"/>.
        /// </summary>
        public IList Items
        {
            get { return _items; }
        }
		#endregion Items

        #region ItemsSource

        /// <summary>
        /// Identifies the <see cref="ItemsSource"/> dependency property.
        /// </summary>
        public static readonly DependencyProperty ItemsSourceProperty = DependencyProperty.Register("ItemsSource",
            typeof(System.Collections.IEnumerable), typeof(XamRadialMenu), new PropertyMetadata(null, OnItemsSourceChanged));

        private static void OnItemsSourceChanged(DependencyObject d, DependencyPropertyChangedEventArgs e)
        {
            XamRadialMenu menu = (XamRadialMenu)d;

            // the binding engine sets the value before the items collection actually exists
            if (System.Windows.Media.VisualTreeHelper.GetChildrenCount(menu) > 0)
            {
                // Otherwise OnApplyTemplate assigns ItemsSource once the template is in place.
                menu._items.ItemsSource = e.NewValue as System.Collections.IEnumerable;
            }
        }

        /// <summary>
        /// Returns or sets a collection used to generate the content of this <see cref="XamRadialMenu"/>.
        /// </summary>
        ///
        /// <value>
        /// The default value is null.
        /// </value>
        public System.Collections.IEnumerable ItemsSource
        {
			get
			{
				return (System.Collections.IEnumerable)base.GetValue(ItemsSourceProperty);
			}
            set
            {
            	base.SetValue(ItemsSourceProperty, value);
            }
        }
		#endregion ItemsSource


		#endregion Public Properties

		#region Protected Properties

        /// <summary>
        /// Returns an enumerator of the additional logical children of the menu.
        /// </summary>
        protected override IEnumerator LogicalChildren
        {
            // Only objects added through ILogicalTreeNode are reported as logical children.
            get { return _extraLogicalChildren.GetEnumerator(); }
        }

		#endregion Protected Properties

		#endregion Properties
        #region ItemsFromItemsSource
        #region Methods
        #region Public Methods

        /// <summary>
        /// Returns an associated <see cref="RadialMenuItem"/> instance if exists for a specified item in the list.
        /// </summary>
        /// <param name="item">An item for which the associated <b>RadialMenuItem</b> instance is returned.</param>
        /// <returns>A <b>RadialMenuItem</b> instance.</returns>
        public DependencyObject ContainerFromItem(object item)
        {
            return View.ContainerFromItem(item);
        }

        #endregion //Public Methods
        #endregion //Methods

		#region Methods

		#region Overrides

		/// <summary>
		/// Called when a new template is applied to the visual tree.
		/// </summary>
		public override void OnApplyTemplate()
		{
			// A WPF element can have only one visual parent, so the layers are removed from the
			// previous root before being added to the new one.
			if (_rootCanvas != null)
			{
				_rootCanvas.Children.Remove(_outerPathCanvas);
				_rootCanvas.Children.Remove(_itemPanel);
				_rootCanvas.Children.Remove(_itemCustomCanvas);
				_rootCanvas.Children.Remove(_itemPathCanvas);
				_rootCanvas.Children.Remove(_centerButtonPanel);

                _rootCanvas.Children.Remove(_measurePanel);
			}

			// With no RootPanel part the layers stay detached and nothing is drawn.
			_rootCanvas = GetTemplateChild(PartRootPanel) as Panel;

			if (_rootCanvas != null)
			{
				_rootCanvas.Children.Add(_outerPathCanvas);
				_rootCanvas.Children.Add(_itemPanel);
				_rootCanvas.Children.Add(_itemCustomCanvas);
				_rootCanvas.Children.Add(_itemPathCanvas);
				_rootCanvas.Children.Add(_centerButtonPanel);

                _rootCanvas.Children.Add(this.MeasurePanel);
			}

            // This is the ItemsSource assignment that OnItemsSourceChanged defers until the
            // template exists.
            _items.ItemsSource = this.ItemsSource;

			base.OnApplyTemplate();
		}

        internal bool IsInDesignMode
        {
            get { return DesignerProperties.GetIsInDesignMode(this); }
        }
        #endregion Overrides

        /// <summary>
        /// In design mode it reports success without moving focus.
        /// </summary>
        internal bool FocusInternal()
        {
            // since this is a focus scope, we can't use setfocus style calls since
            // on manually changing focus, it will step in and see if the logical focus
            // should change so we have to use simple Focus calls
            //
            if (IsInDesignMode)
				return true;
				
			return this.Focus();
        }
		#endregion Methods

        #region ILogicalTreeNode Members

        /// <summary>
        /// Records the child so LogicalChildren enumerates it, and registers it with WPF's logical
        /// tree.
        /// </summary>
        void ILogicalTreeNode.AddLogicalChild(object child)
        {
            _extraLogicalChildren.Add(child);
            base.AddLogicalChild(child);
        }

        void ILogicalTreeNode.RemoveLogicalChild(object child)
        {
            _extraLogicalChildren.Remove(child);
            base.RemoveLogicalChild(child);
        }

        #endregion


		/// <summary>
		/// Layer panel whose measure pass drives the menu layout: each measure sets the viewport
		/// and runs UpdateView before measuring children, and arrange centers item containers on
		/// their slot positions.
		/// </summary>
		internal class RadialMenuPanel : Panel
        {
            private XamRadialMenu _menu;

            internal RadialMenuPanel(XamRadialMenu menu)
            {
                _menu = menu;
            }

            protected override Size ArrangeOverride(Size arrangeSize)
            {
                foreach (UIElement child in this.Children)
                {
                    if (child == null)
                        continue;

                    // Children that are not items are placed at their Canvas.Left and Canvas.Top,
                    // with NaN treated as 0, at their desired size.
                    double left = Canvas.GetLeft(child),
                        top = Canvas.GetTop(child);

                    Rect r = new Rect(
                        double.IsNaN(left) ? 0 : left,
                        double.IsNaN(top) ? 0 : top,
                        child.DesiredSize.Width, child.DesiredSize.Height);

                    var item = child as RadialMenuItemBase;
                    if (item != null)
                    {
                        RadialMenuItemPosition slot = _menu.View.GetVisibleItemPosition(item);
                        if (slot == null)
                        {
                            // Items with no visible slot are moved far off-screen rather than
                            // collapsed.
                            r.X = r.Y = -10000;
                        }
                        else
                        {
                            // Items are centered on the content location that PrepareFrame
                            // computed for their slot.
                            r.X = slot.ContentLocation.X - r.Width / 2;
                            r.Y = slot.ContentLocation.Y - r.Height / 2;
                        }
                    }

                    child.Arrange(r);
                }

                return arrangeSize;
            }

            protected override UIElementCollection CreateUIElementCollection(FrameworkElement logicalParent)
            {
                // A null logical parent keeps the children out of this panel's logical tree.
                return new UIElementCollection(this, null);
            }

            protected override Size MeasureOverride(Size constraint)
            {
                // Every layer panel does this. Later calls in the same layout pass find no pending
                // invalidation, so they only process dirty custom items and render only if the
                // view asks for it.
                Size maxSize = _menu.CalculatePreferredMenuSize(constraint);
                _menu.Viewport = new LiteRect(0, 0, maxSize.Width, maxSize.Height);
                _menu.UpdateView();

                // Children are measured with unlimited space, so ArrangeOverride gets their
                // natural size.
                Size childSize = new Size(double.PositiveInfinity, double.PositiveInfinity);
                foreach (UIElement child in this.Children)
                {
                    if (child == null)
                        continue;
                    child.Measure(childSize);
                }

                return maxSize;
            }
        }

        #endregion //ItemsFromItemsSource
        #endregion //VirtualizingControl
    }
}
