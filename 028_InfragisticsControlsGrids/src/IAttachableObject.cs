/*
 * Contract for an object that attaches to a DependencyObject, exposes it as AssociatedObject and
 * can detach from it again.
 */
namespace Infragistics.Controls.Grids
{
    using System.Windows;

    public interface IAttachableObject
    {
        #region Properties

        /// <summary>
        /// Gets the associated DependencyObject.
        /// </summary>
        DependencyObject AssociatedObject { get; }

        #endregion //Properties

        #region Methods

        void Attach(DependencyObject dependencyObject);
        void Detach();

        #endregion //Methods
    }
}
