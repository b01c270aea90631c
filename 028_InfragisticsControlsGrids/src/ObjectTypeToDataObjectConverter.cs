using System;
using System.Windows.Data;
using System.Windows;
using Infragistics.Olap;

namespace Infragistics.Controls.Grids
{
    /// <summary>
    /// converts an object type to a data object
    /// </summary>
    public class ObjectTypeToDataObjectConverter : IValueConverter
    {
        #region IValueConverter Members

        /// <summary>
        /// converts an object type to a data object
        /// </summary>
        /// <param name="value"></param>
        /// <param name="targetType"></param>
        /// <param name="parameter"></param>
        /// <param name="culture"></param>
        /// <returns></returns>
        public object Convert(object value, Type targetType, object parameter, System.Globalization.CultureInfo culture)
        {
            // Returns the data object for a hierarchy item; any other input gives UnsetValue so
            // the binding falls back.
            HierarchicalItem item = value as HierarchicalItem;
            if (item != null)
            {
                switch (item.ItemType)
                {
                    case ItemTypes.Level:
                        {
                            //used to find the high levels item in the level items tree
                            while (item.Items.Count > 0 && item.Items[0].DataObject == null)
                            {
                                item = item.Items[0];
                            }

                            // A level whose chain ends with no children gives null, not
                            // UnsetValue.
                            if (item.Items.Count > 0)
                            {
                                return item.Items[0].DataObject;
                            }
                            else
                            {
                                return null;
                            }
                        }
                    case ItemTypes.Member:
                        {
                            // A member resolves to the data object of its deepest first
                            // descendant, which may itself be null.
                            while (item.Items.Count > 0)
                            {
                                item = item.Items[0];
                            }
                            return item.DataObject;
                        }
                    default:
                        return item.DataObject;
                }
            }
            return DependencyProperty.UnsetValue;
        }

        /// <summary>
        /// does not convert the data object back into an object type
        /// </summary>
        /// <param name="value"></param>
        /// <param name="targetType"></param>
        /// <param name="parameter"></param>
        /// <param name="culture"></param>
        /// <returns></returns>
        public object ConvertBack(object value, Type targetType, object parameter, System.Globalization.CultureInfo culture)
        {
            // Conversion is one-way; UnsetValue leaves the source untouched.
            return DependencyProperty.UnsetValue;
        }


        #endregion
    }
}
