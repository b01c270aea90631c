/*
 * Defines an attached property that stores a ModifyCollectionInfo on any DependencyObject, with a
 * default of null.
 */
using System.Windows;

namespace Infragistics.Controls.Grids
{
    internal static class PivotCollectionModifier
    {
        public static readonly DependencyProperty CollectionInfoProperty = DependencyProperty.RegisterAttached(
            "CollectionInfo",
            typeof(ModifyCollectionInfo),
            typeof(PivotCollectionModifier),
            null);

        public static ModifyCollectionInfo GetCollectionInfo(DependencyObject obj)
        {
            // Returns null when nothing was attached to the element.
            return (ModifyCollectionInfo)obj.GetValue(CollectionInfoProperty);
        }

        public static void SetCollectionInfo(DependencyObject obj, ModifyCollectionInfo value)
        {
            obj.SetValue(CollectionInfoProperty, value);
        }
    }
}
