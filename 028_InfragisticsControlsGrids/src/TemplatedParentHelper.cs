using System.Windows;
using System.Windows.Media;

namespace Infragistics.Controls.Grids
{
    /// <summary>
    /// A helper class which provides a way to resolve a templated parent instance based on a specific item within the visual tree.
    /// </summary>
    public static class TemplatedParentHelper
    {
        #region TemplatedParent Attached Property

        /// <summary>
        /// Identifies the TemplatedParent Attached Property
        /// </summary>
        public static readonly DependencyProperty TemplatedParentProperty = DependencyProperty.RegisterAttached("TemplatedParent",
            typeof(object), typeof(TemplatedParentHelper), null);

        /// <summary>
        /// Gets the value of the TemplatedParentProperty attached property.
        /// </summary>
        public static object GetTemplatedParent(DependencyObject obj)
        {
            // Returns null when the property has never been set on obj.
            return (object)obj.GetValue(TemplatedParentProperty);
        }

        /// <summary>
        /// Sets the value of the TemplatedParentProperty attached property.
        /// </summary>
        public static void SetTemplatedParent(DependencyObject obj, object value)
        {
            obj.SetValue(TemplatedParentProperty, value);
        }
        #endregion // TemplatedParent Attached Property

        #region Methods

        #region Public
        /// <summary>
        /// Finds a templated parent of the specified type starting from the given element and walking up the visual tree. If no parent is found, it returns a null reference
        /// </summary>
        /// <param name="parentPart">The element that is the base where you want to get the parent reference from</param>
        public static T GetTemplatedParentInstance<T>(DependencyObject parentPart) where T : class
        {
            // The walk starts at the element itself, and the nearest element whose attached value
            // is a T wins. Values of other types do not stop the walk. Every element visited must
            // be a Visual or Visual3D for VisualTreeHelper.GetParent.
            while (parentPart != null)
            {
                T parent = GetTemplatedParent(parentPart) as T;
                if (parent != null)
                {
                    return parent;
                }
                parentPart = VisualTreeHelper.GetParent(parentPart);
            }

            return null;
        }
        #endregion // Public

        #endregion // Methods
    }
}
