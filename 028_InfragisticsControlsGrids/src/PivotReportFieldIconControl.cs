/*
 * A templated control that carries one Geometry, IconGeometry, as a dependency property, so its
 * default style can bind to it and draw the icon shape. The constructor points DefaultStyleKey at
 * this type, so the theme style keyed by this class is the one applied.
 */
using System.Windows;
using System.Windows.Controls;
using System.Windows.Media;

namespace Infragistics.Controls.Grids
{
    /// <summary>
    /// PivotReportFieldIconControl
    /// </summary>
    public class PivotReportFieldIconControl : Control
    {
        #region fields

        #region IconGeometry

        /// <summary>
        /// Identifies the IconGeometry dependency property.
        /// </summary>
        public static readonly DependencyProperty IconGeometryProperty = DependencyProperty.Register(
            "IconGeometry",
            typeof(Geometry),
            typeof(PivotReportFieldIconControl),
            new PropertyMetadata(null));

        /// <summary>
        /// Gets or sets the IconGeometry.
        /// </summary>
        public Geometry IconGeometry
        {
            get
            {
                // Reads through the dependency property system, so a value from a style, a binding
                // or a local set is returned; it is null when nothing sets it.
                return (Geometry)this.GetValue(PivotReportFieldIconControl.IconGeometryProperty);
            }
            set
            {
                this.SetValue(PivotReportFieldIconControl.IconGeometryProperty, value);
            }
        }

        #endregion IconGeometry

        #endregion

        #region ctor

        /// <summary>
        /// Initializes a new instance of PivotReportFieldIconControl
        /// </summary>
        public PivotReportFieldIconControl()
        {
            // Makes the platform look up the default style keyed by PivotReportFieldIconControl
            // rather than by the Control base type.
            this.DefaultStyleKey = typeof(PivotReportFieldIconControl);
        }

        #endregion
    }
}
