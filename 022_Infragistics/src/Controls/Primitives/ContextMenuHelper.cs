namespace Infragistics.Controls.Primitives
{
    using System;
    using System.Windows;
    using System.Windows.Controls;
    using System.Windows.Input;
    using System.Windows.Media;
    using System.Windows.Threading;
    using System.Threading;

    using IG_CoreUtilities = Infragistics.CoreUtilities;

    using IG_Menus = Infragistics.Controls.Menus;

    /// <summary>
    /// Helper class for managing an element's context menus.
    /// </summary>
    /// <remarks>
    /// <para class="note">
    /// A <see cref="ContextMenuHelper&lt;TControl, TResourceProvider, TMenuArea, TShowContext&gt;"/> provides the ability to manage and display context menus defined by resources.
    /// The <see cref="ContextMenuHelper&lt;TControl, TResourceProvider, TMenuArea, TShowContext&gt;.MenuProvider"/> specifies the resource provider to use when looking for menus as well as
    /// some context about what menu to show (TMenuArea) and optional additional context about why the menu is being shown (TShowContext). 
    /// Various <see cref="ContextMenuHelper&lt;TControl, TResourceProvider, TMenuArea, TShowContext&gt;.ShowContextMenu"/> methods are provided for triggering the display of 
    /// the context menu.
    /// </para>
    /// <para class="body">
    /// Optionally, the <see cref="ContextMenuHelper&lt;TControl, TResourceProvider, TMenuArea, TShowContext&gt;.RootElement"/> element can also be specified and the context 
    /// menu helper will listen to the <see cref="FrameworkElement.ContextMenuOpening"/> event of the specified root element, in order to get a callback
    /// anytime the user attempts to show a context menu through a user action (i.e. keyboard shortcut or the right mouse button).
    /// </para>
    /// </remarks>
    internal abstract class ContextMenuHelper<TControl, TResourceProvider, TResourceProviderKey, TShowContext>
        where TControl : Control
        where TResourceProvider : ResourceProvider<TResourceProviderKey>
        where TResourceProviderKey : struct
    {
        #region Member Variables

        // this is the parent control
        private TControl _owner;
        // this is the current menu that is displayed
        private IG_Menus.XamContextMenu _currentMenu;
        // this is the resource provider used to retrieve menus from resources.
        private TResourceProvider _menuProvider;
        // this is the context menu manager used to show the context menus.
        private IG_Menus.ContextMenuManager _menuManager;
        // this is the root element whose context menu opening is handled.
        private FrameworkElement _rootElement;
        // Store the menu pending cleanup so that it gets cleaned up AFTER it's been hidden as in some cases cleaning it up 
        // earlier caused the menu animation to fall behind.
        private IG_Menus.XamContextMenu _menuPendingCleanUp;

        #endregion Member Variables

        #region Constructor

        /// <summary>
        /// The owner must not be null. One ContextMenuManager is created per helper and reused for
        /// every menu it shows.
        /// </summary>
        internal ContextMenuHelper(TControl owner)
        {
            IG_CoreUtilities.ValidateNotNull(owner);
            this._owner = owner;
            this._menuManager = new IG_Menus.ContextMenuManager();
            // OpenMode is explicitly set to the enum's zero value instead of being left to the
            // manager's own initial setting.
            this._menuManager.OpenMode = default(IG_Menus.OpenMode);
        }
        #endregion Constructor

        #region Properties

            #region CurrentMenu

        /// <summary>
        /// Gets the context menu that is currently being displayed.
        /// </summary>
        protected IG_Menus.XamContextMenu CurrentMenu
        {
            get { return this._currentMenu; }
            // All hooking and unhooking of the current menu goes through this setter. Always
            // assign CurrentMenu rather than _currentMenu, or the handlers will get out of step.
            private set
            {
                // Assigning the menu that is already current does nothing. Its command target is
                // not re-applied and RaiseContextMenuOpening is not raised again.
                if (value != this._currentMenu)
                {
                    // remove the references to the current menu we are replacing (if set)
                    if (null != this._currentMenu)
                    {
                        // Removal with a new delegate instance works because delegates to the same
                        // method on the same instance compare equal.
                        this._owner.Unloaded -= new RoutedEventHandler(this.OnOwnerUnloaded);
                        this._currentMenu.Closed -= new EventHandler<EventArgs>(OnMenuClosed);
                        // The manager and the owner's service link are cleared immediately. Only
                        // the per-menu cleanup below is deferred.
                        this._menuManager.ContextMenu = null;

                        IG_Menus.ContextMenuService.SetManager(this._owner, null);

                        // Only the most recently replaced menu is recorded. A later replacement
                        // overwrites this value, so an earlier posted callback finds no match and
                        // does nothing.
                        this._menuPendingCleanUp = this._currentMenu;

                        // The callback runs after the current dispatcher work finishes. Inside it
                        // the order is: restore the command target to the owner, let derived
                        // classes unhook, then clear placement.
                        SendOrPostCallback callback = delegate(object o)
                        {
                            // must be sure to only cleanup the menu  if the menu was not set to another value!
                            // so we used a member variable to fix this issue.
                            if (o == this._menuPendingCleanUp)
                            {
                                var oldContextMenu = o as IG_Menus.XamContextMenu;
                                // The pending record is cleared before derived code runs, so a
                                // cleanup already in progress is not repeated.
                                this._menuPendingCleanUp = null;

                                // restore the original command target of the context menu first
                                Commanding.SetCommandTarget(oldContextMenu, this._owner);

                                // At this point the menu's command target already points back to
                                // the owner.
                                this.CleanOldContextMenu(oldContextMenu);

                                // We must clear any placement settings because if you disable the controls and then invoke the menu it could actually
                                // be rendered off screen. This can cause incorrect values to be passed to SetMenuMinMaxInfo so just clear them when
                                // the menu has closed so the default behavior will match its rendering when next opened.
                                //
                                oldContextMenu.ClearValue(IG_Menus.XamContextMenu.PlacementProperty);
                                oldContextMenu.ClearValue(IG_Menus.XamContextMenu.PlacementRectangleProperty);
                                oldContextMenu.ClearValue(IG_Menus.XamContextMenu.PlacementTargetProperty);
                            }
                        };

                        // we have seen how the Dispatcher can be wrong at times so just use its context.
                        new DispatcherSynchronizationContext().Post(callback, this._currentMenu);
                    }

                    // set the new current menu and hook the other events so that the current menu is set back to null if 
                    // the menu is closed or the owner is unloaded.
                    this._currentMenu = value;

                    // A menu that comes back before its posted cleanup runs drops out of the
                    // pending record, so that callback skips it and its fresh setup is not undone.
                    if (null != this._currentMenu)
                    {
                        // If a menu is shown quickly again or if the handlers that start the cleanup process are not invoked then we could 
                        // potentially have a menu that is still waiting to be cleared. We should check that alway.
                        if (value == this._menuPendingCleanUp)
                            this._menuPendingCleanUp = null;

                        // Unloaded is hooked only while a menu is current, and each replacement
                        // unhooks first. This keeps the handler attached at most once.
                        this._owner.Unloaded += new RoutedEventHandler(this.OnOwnerUnloaded);
                        // Closed is how the helper learns the menu was dismissed by other means.
                        // OnMenuClosed then clears CurrentMenu.
                        this._currentMenu.Closed += new EventHandler<EventArgs>(OnMenuClosed);
                        this._menuManager.ContextMenu = this._currentMenu;
                        // The owner is linked to the manager only while there is a current menu.
                        // Clearing CurrentMenu unlinks it again.
                        IG_Menus.ContextMenuService.SetManager(this._owner, this._menuManager);

                        // Set the command target of the context menu to the control now since it may have been changed.
                        Commanding.SetCommandTarget(this._currentMenu, this._owner);

                        // allow derived classes to respond when a new menu has come into play.
                        this.RaiseContextMenuOpening(value);
                    }
                }
            }
        }

            #endregion CurrentMenu

            #region MenuProvider

        /// <summary>
        /// Gets or sets the resource provider that is used to initialize the context menus.
        /// </summary>
        public TResourceProvider MenuProvider
        {
            get { return this._menuProvider; }
            set
            {
                // Reassigning the same provider is a no-op. A different provider first closes any
                // open menu, so the menu shown never comes from a provider that has been replaced.
                if (value != this._menuProvider)
                {
                    // ideally the menu should not be opened when changing the menu provider but in order to better
                    // ensure this, we will just close the menu.
                    this.CloseMenu();
                    this._menuProvider = value;
                }
            }
        }

            #endregion MenuProvider

            #region RootElement

        /// <summary>
        /// Gets or sets the element that is the root element of the context that the context menus are being supplied for.
        /// </summary>
        public FrameworkElement RootElement
        {
            get { return _rootElement; }
            set
            {
                if (value != this._rootElement)
                {
                    // if the root was set, unhook the event listener for ContextMenuOpening
                    if (null != this._rootElement)
                        this._rootElement.ContextMenuOpening -= this.OnContextMenuOpening;

                    // The ContextMenuOpening handler is attached to at most one element. Setting
                    // null only unhooks the old root; either way any open menu is closed.
                    this._rootElement = value;

                    // if this is being set to a non-null value, listen to the ContextMenuOpening. Optionally, we could allow this 
                    // property to configured to also host the context menu and handle the keyboard shortcuts for opening the 
                    // context menus.
                    if (null != this._rootElement)
                        this._rootElement.ContextMenuOpening += this.OnContextMenuOpening;

                    // for now, just close the menu.
                    this.CloseMenu();
                }
            }
        }

            #endregion RootElement

        #endregion Properties

        #region Methods

            #region CleanOldContextMenu

        /// <summary>
        /// Called when the specified context menu has been closed as a chance for derived classes to unhook references to the specified context menu.
        /// </summary>
        /// <param name="oldMenu">The menu that has been closed.</param>
        /// <remarks>
        /// <para class="note">
        /// <b>Note:</b> Typically derived classes would do nothing in this method because the same menu instance may be reused again if it for the
        /// same <typeparamref name="TResourceProviderKey"/> however may reuse the menu instance. We notify that a menu instance is finished being
        /// shown so that anyone that received the <see cref="RaiseContextMenuOpening"/> method as a chance to unhook any event handlers on the menu instance.
        /// </para>
        /// <para class="note">
        /// <b>Note:</b> Because the hook of the context menu command can be used with APIs like <see cref="Commanding"/> and its <see cref="Commanding.CommandSource"/>, this issue lets anyone doing that
        /// to find the releated control and therefore be able to determine the context the command is being invoked on.
        /// </para>
        /// </remarks>
        protected virtual void CleanOldContextMenu(IG_Menus.XamContextMenu oldMenu)
        {
        }
            #endregion CleanOldContextMenu

            #region CloseMenu

        /// <summary>
        /// Closes the context menu that is currently displayed, if any.
        /// </summary>
        public void CloseMenu()
        {
            // This only sets IsOpen. CurrentMenu is cleared through OnMenuClosed when the menu
            // raises Closed. Does nothing when no menu is current.
            if (null != this._currentMenu)
                this._currentMenu.IsOpen = false;
        }
            #endregion CloseMenu

            #region GetPositionForKeyboardContextMenu

        /// <summary>
        /// Returns the point to be used with the <see cref="ShowContextMenuForSource(DependencyObject, Func&lt;FrameworkElement, Point&gt;, bool)"/> method when a keyboard action is performed to display a context menu in this instance.
        /// </summary>
        /// <param name="srcElement">The source element in which the right mouse button was pressed</param>
        /// <returns>The position relative to <paramref name="srcElement"/>.</returns>
        protected virtual Point GetPositionForKeyboardContextMenu(FrameworkElement srcElement)
        {
            // This is the centre of the element. For example, a 200 x 40 element gives (100, 20).
            return new Point(srcElement.ActualWidth / 2.0, srcElement.ActualHeight / 2.0);
        }
            #endregion GetPositionForKeyboardContextMenu

            #region InitializeContextMenuBeforeShow

        /// <summary>
        /// Called immediately prior to showing the context menu.
        /// </summary>
        /// <param name="menu">The context menu to display</param>
        /// <param name="menuArea">The key to use to lookup the context menu</param>
        /// <param name="context">Additional information regarding why the menu is being shown.</param>
        /// <remarks>
        /// <para class="body">
        /// This method gets invokes after a context menu has been determined to exist at all that is appropriate to show for the indicated <paramref name="menuArea"/> and
        /// the derived classes have indicated that the context menu can indeed be displayed for the current state or context. This method gives the derived classes a chance
        /// to do any finalized initialization to the context menu before it is stored as the current context menu and the context menu items start tracking the situations in 
        /// which they should be enabled or disabled.
        /// </para>
        /// <para class="note">
        /// <b>Note:</b> The assignment of the <see cref="CurrentMenu"/> will raise the <see cref="RaiseContextMenuOpening"/> method. This provides derived classes with the
        /// opportunity to respond to any context menu being defaulted.
        /// </para>
        /// </remarks>
        protected virtual void InitializeContextMenuBeforeShow(IG_Menus.XamContextMenu menu, TResourceProviderKey menuArea, TShowContext context)
        {
        }
            #endregion //InitializeContextMenuBeforeShow

            #region RaiseContextMenuOpening

        /// <summary>
        /// Gives a derived class a chance to do something as soon as a menu is present.
        /// </summary>
        /// <param name="menu">The newly defaulted context menu.</param>
        /// <remarks>
        /// <para class="note">
        /// <b>Note:</b> This method is invoked prior to the menu being animated open at which
        /// point the menu items would start finding out about their enabled state.
        /// </para>
        /// </remarks>
        protected virtual void RaiseContextMenuOpening(IG_Menus.XamContextMenu menu)
        {
        }
            #endregion RaiseContextMenuOpening

            #region ShowContextMenu

        /// <summary>
        /// Displays the context menu for the source of the specified mouse event.
        /// </summary>
        /// <param name="e">The mouse event whose original source and position are used</param>
        /// <returns>True if the context menu was displayed.</returns>
        public bool ShowContextMenu(MouseButtonEventArgs e)
        {
            // The event's GetPosition is passed as a method group, so positions are computed
            // relative to whichever element the derived class asks for.
            bool ret = this.ShowContextMenuForSource(e.OriginalSource as DependencyObject, e.GetPosition, false);

            // The event is marked handled only when a menu actually opened, so other handlers
            // still see clicks that produced no menu.
            if (ret)
                e.Handled = true;

            return ret;
        }

        /// <summary>
        /// Displays or checks for the existence of the context menu for the method. -or- returns whether the menu can be displayed at all
        /// </summary>
        /// <param name="menuArea">The key used to lookup the context menu to display.</param>
        /// <param name="checkOnly">Identifies that this is just checking for the existence of the context menu rather than actually showing it.</param>
        /// <param name="placementTarget">Specifies the target of the positioning of the context menu.</param>
        /// <param name="placementRectangle">The rectangle relative to the placement target within which the context menu is placed</param>
        /// <param name="placement">The placement mode for the context menu.</param>
        /// <param name="context">Additional information about why the menu is being shown.</param>
        public bool ShowContextMenu(TResourceProviderKey menuArea, bool checkOnly, IG_Menus.PlacementMode placement, UIElement placementTarget, Rect placementRectangle, TShowContext context)
        {
            bool hasMenu;
            return this.ShowContextMenu(menuArea, checkOnly, placement, placementTarget, placementRectangle, context, out hasMenu);
        }

        /// <summary>
        /// Displays or checks for the existence of the context menu for the method. -or- returns whether the menu can be displayed at all
        /// </summary>
        /// <param name="menuArea">The key used to lookup the context menu to display.</param>
        /// <param name="checkOnly">Identifies that this is just checking for the existence of the context menu rather than actually showing it.</param>
        /// <param name="placementTarget">Specifies the target of the positioning of the context menu.</param>
        /// <param name="placementRectangle">The rectangle relative to the placement target within which the context menu is placed</param>
        /// <param name="placement">The placement mode for the context menu.</param>
        /// <param name="context">Additional information about why the menu is being shown.</param>
        /// <param name="hasMenu">Identifies if there is a menu for the specified <paramref name="menuArea"/> even if it is not displayed</param>
        public bool ShowContextMenu(TResourceProviderKey menuArea, bool checkOnly, IG_Menus.PlacementMode placement, UIElement placementTarget, Rect placementRectangle, TShowContext context, out bool hasMenu)
        {
            // A real show closes the open menu before the new one is looked up. A check leaves the
            // open menu untouched.
            if (!checkOnly)
                this.CloseMenu();

            // With no provider there is no menu. hasMenu is then false and the call returns false.
            IG_Menus.XamContextMenu result = this._menuProvider == null ? null : this._menuProvider[menuArea] as IG_Menus.XamContextMenu;

            // hasMenu reports that a menu exists, even if it is empty or may not be shown.
            hasMenu = result != null;

            // && binds tighter than ||. A menu is rejected only when it has no items and also no
            // ItemsSource.
            if (null == result || result.Items.Count == 0 && null == result.ItemsSource)
                return false;

            // A check returns before CanDisplayContextMenu is called and before placement is
            // changed, so it never alters the menu.
            if (checkOnly)
                return true;

            if (!this.CanDisplayContextMenu(menuArea, context))
                return false;

            // Placement is set before InitializeContextMenuBeforeShow so overrides can adjust it.
            // The posted cleanup clears these values after the menu is replaced.
            result.Placement = placement;
            result.PlacementRectangle = placementRectangle;
            result.PlacementTarget = placementTarget;

            // allow a derived class to initialize the context menu before it is shown, synchronized and actually shown.
            this.InitializeContextMenuBeforeShow(result, menuArea, context);

            // Set the current menu which will set the command target since because of some boolean logic
            // we would not re-target the command if the menus match so we had to move this above notification of command state.
            this.CurrentMenu = result;
            // This must come after CurrentMenu is set, so that items re-query CanExecute against
            // the owner as command target.
            this.NotifyCanExecuteChanged();

            result.IsOpen = true;

            // In order to ensure that the menu provider doesn't cache the menu, just compare the one we used to the current menu
            // and if they don't match then it indicates that the menu was not opened.
            if (result == this.CurrentMenu && !result.IsOpen)
            {
                // If the menu did not stay open, the hooks are released now, because no Closed may
                // follow to clear them.
                this.CurrentMenu = null;
            }

            // The result reflects the menu's state after opening was attempted, not whether a menu
            // was found.
            return result.IsOpen;
        }

        #endregion ShowContextMenu

        #endregion Methods

        #region Event Handlers

        #region OnContextMenuOpening

        /// <summary>
        /// Responds to the context menu opening event.
        /// </summary>
        /// <param name="sender">The element with the registered event handler</param>
        /// <param name="e">The event that occurred.</param>
        private void OnContextMenuOpening(object sender, ContextMenuEventArgs e)
        {
            Func<FrameworkElement, Point> getPosCallback;

            // WPF reports -1 for both cursor coordinates when the menu is requested from the
            // keyboard. In that case the derived class's keyboard position is used.
            if (e.CursorLeft == -1 && e.CursorTop == -1)
            {
                getPosCallback = this.GetPositionForKeyboardContextMenu;
            }
            else
            {
                Point position = new Point(e.CursorLeft, e.CursorTop);

                DependencyObject dependencyObject = e.OriginalSource as DependencyObject;

                // ContentElements such as text runs have no visual position, so the walk moves up
                // logical parents until it reaches an element that is not a ContentElement.
                while (dependencyObject is ContentElement)
                    dependencyObject = LogicalTreeHelper.GetParent(dependencyObject);

                // Without a UIElement source the position cannot be transformed, so the event is
                // left unhandled for default processing.
                if (!(dependencyObject is UIElement))
                    return;

                // The cursor point is taken as relative to the UIElement found above. The element
                // passed in must be its visual ancestor, or TransformToAncestor throws.
                getPosCallback = (f) =>
                    {
                        return ((UIElement)dependencyObject).TransformToAncestor(f).Transform(position);
                    };
            }

            // The unwalked original source is passed on. The derived class decides which menu area
            // it belongs to.
            if (this.ShowContextMenuForSource(e.OriginalSource as DependencyObject, getPosCallback, false))
                e.Handled = true;
        }
            #endregion //OnContextMenuOpening

            #region OnMenuClosed

        /// <summary>
        /// Handles the menu being closed
        /// </summary>
        /// <param name="sender">The element with the registered event handler</param>
        /// <param name="e">The event that occurred.</param>
        private void OnMenuClosed(object sender, EventArgs e)
        {
            // if the menu is still the current menu then we should null out the current menu
            // this should only be the case when the user closes via some direct means instead of
            // via the ContextMenu.IsOpen so this handles that and just clears the current menu.
            if (this._currentMenu == sender)
                this.CurrentMenu = null;
        }

            #endregion OnMenuClosed

            #region OnOwnerUnloaded

        /// <summary>
        /// Responds to when the owner (the control) is unloaded
        /// </summary>
        /// <param name="sender">The element with the registered event handler</param>
        /// <param name="e">The event that occurred.</param>
        private void OnOwnerUnloaded(object sender, RoutedEventArgs e)
        {
            // if the menu was open and the owner was unloaded, just close the menu.
            if (null != this._currentMenu)
                this._currentMenu.IsOpen = false;
        }
            #endregion OnOwnerUnloaded

        #endregion Event Handlers

        #region Abstract

            #region CanDisplayContextMenu

        /// <summary>
        /// When implemented by a derived class, this returns whether the context menu can be displayed
        /// </summary>
        /// <param name="menuArea">The key used to lookup the context menu.</param>
        /// <param name="context">Additional information about why the menu is being shown.</param>
        /// <returns>True if the context menu can be displayed.</returns>
        protected abstract bool CanDisplayContextMenu(TResourceProviderKey menuArea, TShowContext context);
            #endregion CanDisplayContextMenu

            #region NotifyCanExecuteChanged

        /// <summary>
        /// When implemented by a derived class, this tells the derived class that it should notify its context menu items that the value of their 'CanExecute' properties may have changed.
        /// </summary>
        protected abstract void NotifyCanExecuteChanged();
            #endregion NotifyCanExecuteChanged

            #region ShowContextMenuForSource

        /// <summary>
        /// When implemented by a derived class, this returns whether the context menu should be displayed based on the specified information regarding where the mouse was clicked or the 
        /// keyboard activated context menu was activated.
        /// </summary>
        /// <param name="originalSource">The original source element in which the mouse button was pressed or the keyboard shortcut was used to display the context menu.</param>
        /// <param name="getPositionCallback">The method that returns the position relative to an ancestor.</param>
        /// <param name="checkOnly">If true, the derived class should just return whether the context menu should be displayed and not actually display it.</param>
        /// <returns>True if the context menu for the relavent <typeparamref name="TResourceProviderKey"/> should be displayed.</returns>
        protected abstract bool ShowContextMenuForSource(DependencyObject originalSource, Func<FrameworkElement, Point> getPositionCallback, bool checkOnly);

            #endregion ShowContextMenuForSource

        #endregion Abstract
    }
}
