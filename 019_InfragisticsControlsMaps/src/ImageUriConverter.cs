using System;
using System.Windows;
using System.Windows.Data;
using System.Globalization;
using System.Windows.Media.Imaging;

namespace Infragistics.Controls.Maps
{
	/// <summary>
	/// A converter that converts a gnterp icon name to a image.
	/// </summary>
	public class ImageUriConverter : IValueConverter
	{
		/// <summary>
		/// Initializes a new instance of the <see cref="ImageUriConverter"/> class.
		/// </summary>
		public ImageUriConverter()
		{
		}

		/// <summary>
		/// Converts the icon name to an image.
		/// </summary>
		/// <param name="value">The value.</param>
		/// <param name="targetType">Type of the target.</param>
		/// <param name="parameter">The parameter.</param>
		/// <param name="culture">The culture.</param>
		/// <returns></returns>
		public object Convert( object value, Type targetType, object parameter, CultureInfo culture )
		{
			try
			{
				string sourceType = "";

				sourceType = "pack://application:,,,";

				var bitmap = new BitmapImage( new System.Uri( string.Format( "{0}/{1};Component/{2}", sourceType, "Infragistics.WPF.Controls.Maps.XamGeographicMap", value.ToString( ) ), UriKind.RelativeOrAbsolute ) );
				if (bitmap.CanFreeze)
				{
					// A frozen bitmap can be shared across threads and bindings without being
					// cloned.
					bitmap.Freeze();
				}
				return bitmap;
			}
			catch( Exception )
			{
			}

			// Any failure, including a null value or a missing resource, yields UnsetValue so the
			// binding falls back instead of throwing.
			return DependencyProperty.UnsetValue;
		}

		/// <summary>
		/// Converts back.
		/// </summary>
		/// <param name="value">The value.</param>
		/// <param name="targetType">Type of the target.</param>
		/// <param name="parameter">The parameter.</param>
		/// <param name="culture">The culture.</param>
		/// <returns></returns>
		/// <exception cref="System.NotSupportedException"></exception>
		public object ConvertBack( object value, Type targetType, object parameter, CultureInfo culture )
		{
			throw new NotSupportedException( );
		}
	}
}
