using System.Windows;
using System.Windows.Input;
using System.Windows.Media.Media3D;

namespace Infragistics.Controls.Charts
{
    /// <summary>
    /// Mouse move events for Surface Chart
    /// </summary>
    public class Chart3DMouseEventArgs : MouseEventArgs
    {
        /// <summary>
        /// Constructor.
        /// </summary>
        /// <param name="args">The args that we are wrapping</param>
        /// <param name="hitPoint">The hit point</param>
        /// <param name="item">The item</param>
        public Chart3DMouseEventArgs(MouseEventArgs args, Point3D hitPoint, object item)
            : base(args.MouseDevice, args.Timestamp, args.StylusDevice)
        {
            // The hit point's Z becomes Value, so X and Y are the surface coordinates and Value is
            // the height at that spot.
            X = hitPoint.X;
            Y = hitPoint.Y;
            Value = hitPoint.Z;
            Item = item;
        }

        /// <summary>
        /// Constructor.
        /// </summary>
        /// <param name="args">The args that we are wrapping</param>
        /// <param name="hitPoint">The hit point</param>
        public Chart3DMouseEventArgs(MouseEventArgs args, Point3D hitPoint)
            : this(args, hitPoint, null)
        {
        }

        /// <summary>
        /// The X value.
        /// </summary>
        public double X { get; private set; }
        /// <summary>
        /// The Y value.
        /// </summary>
        public double Y { get; private set; }
        /// <summary>
        /// The Z value.
        /// </summary>
        public double Value { get; private set; }
        /// <summary>
        /// The item.
        /// </summary>
        public object Item { get; private set; }
    }

    /// <summary>
    /// Mouse click events for Surface Chart
    /// </summary>
    public class Chart3DMouseButtonEventArgs : MouseButtonEventArgs
    {
        /// <summary>
        /// Constructor.
        /// </summary>
        /// <param name="args">The args that we are wrapping</param>
        /// <param name="hitPoint">The hit point</param>
        /// <param name="item">The item</param>
        public Chart3DMouseButtonEventArgs(MouseButtonEventArgs args, Point3D hitPoint, object item)
            : base(args.MouseDevice, args.Timestamp, args.ChangedButton, args.StylusDevice)
        {
            X = hitPoint.X;
            Y = hitPoint.Y;
            Value = hitPoint.Z;
            Item = item;
            // Copying the routed event from the wrapped args lets this object be raised in place
            // of the original mouse button event.
            RoutedEvent = args.RoutedEvent;
        }
        /// <summary>
        /// Constructor.
        /// </summary>
        /// <param name="args">The args that we are wrapping</param>
        /// <param name="hitPoint">The hit point</param>
        public Chart3DMouseButtonEventArgs(MouseButtonEventArgs args, Point3D hitPoint)
            : this(args, hitPoint, null)
        {
            // The chained constructor has already set these members, so these assignments only
            // write the same values again.
            X = hitPoint.X;
            Y = hitPoint.Y;
            Value = hitPoint.Z;
            RoutedEvent = args.RoutedEvent;
        }

        /// <summary>
        /// The X value.
        /// </summary>
        public double X { get; private set; }
        /// <summary>
        /// The Y value.
        /// </summary>
        public double Y { get; private set; }
        /// <summary>
        /// The Z value.
        /// </summary>
        public double Value { get; private set; }
        /// <summary>
        /// The item.
        /// </summary>
        public object Item { get; private set; }
    }
}
