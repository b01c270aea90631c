/*
 * A control that enables or disables itself depending on whether the drag operation it stands for
 * is permitted by the nearest GanttTaskPresenterBase ancestor. Subclasses set CurrentAreaType, and
 * the first OnApplyTemplate binds a private AllowedDragAreaTypes property to that ancestor's
 * AllowedDragAreaTypes. A change to either value runs VerifyIsEnabled, which does nothing until
 * the template has been applied. VerifyIsEnabled sets IsHitTestVisible and IsEnabled to whether
 * every flag of the current type is in the allowed set. The cursor helper is initialized for the
 * current type at template time and again on each later type change.
 */
using System.Windows;
using System.Windows.Automation.Peers;
using System.Windows.Controls;
using Infragistics.Controls.Primitives;
using Infragistics.AutomationPeers;

namespace Infragistics.Controls.Schedules.Primitives
{
    /// <summary>
    /// Provides a base type that represents a task drag area in an <see cref="XamGantt"/>.
    /// </summary>
    /// <remarks>
    /// <para class="note"><b>Note:</b> As a subclass, it inherits all the members of its immediate base class and the Object class.</para>
    /// </remarks>
    public abstract class GanttTaskDragAreaBase : Control
    {
        #region Member Variables

        /// <summary>
        /// Set once by the first OnApplyTemplate; until then cursor setup and enabling checks are
        /// deferred, so a type assigned earlier, such as from a subclass constructor, is applied
        /// all at once at template time.
        /// </summary>
        private bool _hasAppliedTemplate;
        /// <summary>
        /// Flags for the drag operation this area performs; VerifyIsEnabled compares them against
        /// AllowedDragAreaTypes.
        /// </summary>
        private AllowedGanttTaskDragAreaTypes _currentAreaType;
        private CustomCursorHelper _cursorHelper;

        #endregion //Member Variables

        #region Constructor

        internal GanttTaskDragAreaBase()
        {
            // Which cursor the helper shows is chosen later by GanttCursors.InitializeCursorHelper
            // from the current area type.
            _cursorHelper = new CustomCursorHelper(this, true);
        }

        #endregion //Constructor

        #region Base Class Overrides

        #region OnCreateAutomationPeer
        /// <summary>
        /// Returns the <see cref="Infragistics.AutomationPeers.GanttTaskDragAreaBaseAutomationPeer"/> representing the <see cref="XamGantt"/>.
        /// </summary>
        /// <returns>An instance of <see cref="Infragistics.AutomationPeers.GanttTaskDragAreaBaseAutomationPeer"/>.</returns>
        /// <seealso cref="Infragistics.AutomationPeers.GanttTaskDragAreaBaseAutomationPeer"/>
        protected override AutomationPeer OnCreateAutomationPeer()
        {
            return new GanttTaskDragAreaBaseAutomationPeer(this);
        }
        #endregion //OnCreateAutomationPeer

        #region OnApplyTemplate
        /// <summary>
        /// Called when the control is fully constructed in visual tree.
        /// </summary>
        public override void OnApplyTemplate()
        {
            base.OnApplyTemplate();
            // The ancestor lookup and binding happen only on the first template application, so
            // the binding keeps pointing at the presenter found then.
            if (!_hasAppliedTemplate)
            {
                GanttCursors.InitializeCursorHelper(_currentAreaType, _cursorHelper);

                GanttTaskPresenterBase owningTaskPresenter = PresentationUtilities.GetVisualAncestor<GanttTaskPresenterBase>(this, null);

                // Without an owning presenter the value returns to its default of None, and any
                // current type with flags set then fails the check in VerifyIsEnabled.
                if (owningTaskPresenter == null)
                {
                    this.ClearValue(AllowedDragAreaTypesProperty);
                }
                else
                {
                    base.SetBinding(AllowedDragAreaTypesProperty, new System.Windows.Data.Binding("AllowedDragAreaTypes") { Source = owningTaskPresenter });
                }

                // Set before VerifyIsEnabled because that method returns immediately while the
                // flag is false.
                _hasAppliedTemplate = true;
                VerifyIsEnabled();
            }
        }
        #endregion //OnApplyTemplate

        #endregion //Base Class Overrides

        #region Properties

        #region Internal Properties

        #region CurrentAreaType

        internal AllowedGanttTaskDragAreaTypes CurrentAreaType
        {
            get { return _currentAreaType; }
            set
            {
                // Assigning the same value does nothing, so the cursor and enabled state are
                // refreshed only on real changes.
                if (value != _currentAreaType)
                {
                    _currentAreaType = value;
                    // Before the template is applied the cursor is left alone; OnApplyTemplate
                    // initializes it with whatever type is current at that point.
                    if (_hasAppliedTemplate)
                    {
                        GanttCursors.InitializeCursorHelper(_currentAreaType, _cursorHelper);
                    }

                    VerifyIsEnabled();
                }
            }
        }
        #endregion //CurrentAreaType

        #endregion //Internal Properties

        #region Private Properties

        #region AllowedDragAreaTypesProperty

        /// <summary>
        /// Private so that only the binding set in OnApplyTemplate feeds it; its change callback is
        /// how updates on the presenter reach VerifyIsEnabled.
        /// </summary>
        private static readonly DependencyProperty AllowedDragAreaTypesProperty =
            DependencyPropertyUtilities.Register("AllowedDragAreaTypes",
            typeof(AllowedGanttTaskDragAreaTypes),
            typeof(GanttTaskDragAreaBase),
            DependencyPropertyUtilities.CreateMetadata(
                AllowedGanttTaskDragAreaTypes.None, OnAllowedDragAreaTypesChanged)
            );

        private static void OnAllowedDragAreaTypesChanged(DependencyObject d, DependencyPropertyChangedEventArgs e)
        {
            ((GanttTaskDragAreaBase)d).VerifyIsEnabled();
        }

        private AllowedGanttTaskDragAreaTypes AllowedDragAreaTypes
        {
            get { return (AllowedGanttTaskDragAreaTypes)this.GetValue(AllowedDragAreaTypesProperty); }
            set { this.SetValue(AllowedDragAreaTypesProperty, value); }
        }
        #endregion //AllowedDragAreaTypesProperty

        #endregion //Private Properties

        #endregion //Properties

        #region Methods

        #region Private Methods

        #region VerifyIsEnabled
        private void VerifyIsEnabled()
        {
            if (!_hasAppliedTemplate)
            {
                return;
            }

            AllowedGanttTaskDragAreaTypes currentType = _currentAreaType;
            AllowedGanttTaskDragAreaTypes allowedTypes = this.AllowedDragAreaTypes;

            // Subset test. With current A|B and allowed A, (A|B)&A gives A, which is not A|B, so
            // the area is disallowed; with current A and allowed A|B the result is A, which
            // passes. A current type with no flags set always passes.
            bool isAllowed = (currentType & allowedTypes) == currentType;

            // Hit testing and IsEnabled follow the same result, so a disallowed area neither takes
            // mouse input nor shows as enabled.
            this.SetValue(UIElement.IsHitTestVisibleProperty, KnownBoxes.FromValue(isAllowed));
            this.SetValue(UIElement.IsEnabledProperty, KnownBoxes.FromValue(isAllowed));
        }
        #endregion //VerifyIsEnabled

        #endregion //Private Methods

        #endregion //Methods
    }
}
