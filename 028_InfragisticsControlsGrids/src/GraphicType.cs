/*
 * Lists the graphic styles in which an indicator can be drawn, from none or a default through
 * images, shapes, gauges and arrows.
 */
namespace Infragistics.Controls.Grids
{
    /// <summary>
    /// Type of graphic representation of indicator
    /// </summary>
    public enum GraphicType
    {
        Default,
        None,
        ThreeStateImages,
        Shapes,
        TrafficLight,
        RoadSigns,
        Gauge,
        ReversedGauge,
        Thermometer,
        Cylinder,
        Faces,
        VarianceArrow,
        StandardArrow,
        StatusArrow,
        ReversedStatusArrow
    }
}
