/*
 * Lets a color list be given as one string: the nested converter accepts only string sources,
 * splits the text into tokens and parses each token into a color appended to a new collection.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;

using Infragistics.Controls.Charts;

namespace Infragistics.Controls.Charts
{
    /// <summary>
    /// A collection of colors.
    /// </summary>
    [TypeConverter(typeof(ColorCollectionConverter))]
    public class ColorCollection : List<System.Windows.Media.Color>
    {
        private class ColorCollectionConverter : TypeConverter
        {
            public override bool CanConvertFrom(ITypeDescriptorContext context, Type sourceType)
            {
                return sourceType == typeof(string);
            }

            public override object ConvertFrom(ITypeDescriptorContext context, System.Globalization.CultureInfo culture, object value)
            {
                string[] colorListSeparator = new string[] { ",", " " };
                
                // Both commas and spaces separate tokens, and empty entries are dropped, so "Red,
                // Blue" yields two tokens rather than three.
                string[] colors = ((string)value).Split(colorListSeparator, StringSplitOptions.RemoveEmptyEntries);

                ColorCollection cc = new ColorCollection();
                foreach (string s in colors)
                {
                    cc.Add(Infragistics.ColorConverter.FromString(s.Trim()));
                }

                // A string made only of separators yields an empty collection.
                return cc;
            }
        }
    }
}
