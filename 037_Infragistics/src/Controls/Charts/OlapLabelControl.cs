using System.Linq;
using System.Windows.Controls;
using System.Windows;

namespace Infragistics.Controls.Charts
{
    /// <summary>
    /// Represents a visual element that visualizes a hierarchy from an <see cref="OlapAxis"/>
    /// </summary>
    public class OlapLabelControl : ContentControl
    {
        #region Members

        private OlapLabel _label;
        /// <summary>
        /// These state names must match states in the control template. If a state is missing,
        /// GoToState does nothing and returns false.
        /// </summary>
        internal const string IndicatorCollapsedState = "IndicatorCollapsed";
        internal const string IndicatorVisibleState = "IndicatorVisible";

        #endregion Members

        #region Constructor

        /// <summary>
        /// Creates a new <see cref="OlapLabelControl"/> instance
        /// </summary>
        public OlapLabelControl()
            : base()
        {
            // Makes the theme style keyed on this type supply the template, including the
            // indicator and hover states.
            this.DefaultStyleKey = typeof(OlapLabelControl);
        }
        #endregion Constructor

        #region Properties

        /// <summary>
        /// Gets the <see cref="OlapLabel"/> that hosts this control
        /// </summary>
        public OlapLabel Label
        {
            get { return (OlapLabel)GetValue(LabelProperty); }
            set { SetValue(LabelProperty, value); }
        }

 
        /// <summary>
        /// Applies the appropriate state for the <see cref="OlapLabelControl"/> its use with a <see cref="Olap.Data.IMember"/> child elements.
        /// </summary>
        public void EnsureVisualState()
        {
            // Label must be set before this is called, because its IsToggleVisible picks the
            // state. The panel calls this during measure, before the final measure pass.
            if (this.Label.IsToggleVisible)
            {
                VisualStateManager.GoToState(this, IndicatorVisibleState, false);
            }
            else
            {
                VisualStateManager.GoToState(this, IndicatorCollapsedState, false);
            }
        }

        /// <summary>
        /// Applies the default visual state for the <see cref="OlapLabelControl"/>
        /// </summary>
        public void EnsureDefaultState()
        {
            VisualStateManager.GoToState(this, "Normal", false);
        }
        #endregion Properties
 

        #region Event Handlers
        /// <summary>
        /// Apply Hover state when mouse is over the label
        /// </summary>
        /// <param name="e"></param>
        protected override void OnMouseEnter(System.Windows.Input.MouseEventArgs e)
        {
            // Transitions skip animation (false). Leaving the label returns to Normal, not to an
            // indicator state.
            VisualStateManager.GoToState(this, "MouseOver", false);
        }


        /// <summary>
        /// Apply normal state when mouse is no longer over the label
        /// </summary>
        /// <param name="e"></param>
        protected override void OnMouseLeave(System.Windows.Input.MouseEventArgs e)
        {
            VisualStateManager.GoToState(this, "Normal", false);
        }
        #endregion Event Handlers
 
        #region Dependency Properties


        /// <summary>
        /// Identifies the <see cref="Label"/> dependency property.
        /// </summary>
        public static readonly DependencyProperty LabelProperty = DependencyProperty.Register("Label", typeof(OlapLabel), typeof(OlapLabelControl),
            new PropertyMetadata((PropertyChangedCallback)null));

        #endregion Dependency Properties
 
    }
}
