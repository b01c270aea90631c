using System;
using System.Windows;
using System.Windows.Data;
using System.Windows.Media;
using System.Windows.Media.Imaging;
using System.Globalization;

namespace Infragistics.Controls.Maps
{
	/// <summary>
	/// A converter that converts an image uri to a frozen ImageBrush.
	/// </summary>
	public class ResourceUriToFrozenImageBrushConverter : IValueConverter
	{
		/// <summary>
		/// Initializes a new instance of the <see cref="ResourceUriToFrozenImageBrushConverter"/> class.
		/// </summary>
		public ResourceUriToFrozenImageBrushConverter()
		{
		}

		/// <summary>
		/// Converts the image uri to a frozen ImageBrush.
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

				// The URI is built the same way as in ImageUriConverter, so both converters read
				// the same resource paths.
				var bitmap = new BitmapImage( new System.Uri( string.Format( "{0}/{1};Component/{2}", sourceType, "Infragistics.WPF.Controls.Maps.XamGeographicMap", value.ToString( ) ), UriKind.RelativeOrAbsolute ) );
				if (bitmap.CanFreeze)
				{
					bitmap.Freeze();
				}
				// Stretch.Uniform keeps the image's aspect ratio inside whatever area the brush
				// fills.
				var brush = new ImageBrush();
				brush.Stretch = Stretch.Uniform;
				brush.ImageSource = bitmap;
				// The brush is frozen only after ImageSource is set, because a frozen brush can no
				// longer be changed.
				if (brush.CanFreeze)
				{
					brush.Freeze();
				}
				return brush;
			}
			catch( Exception )
			{
			}

			// Any failure, including a null value, returns UnsetValue so the binding uses its
			// fallback.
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
