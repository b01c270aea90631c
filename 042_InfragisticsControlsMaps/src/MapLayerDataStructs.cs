using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Globalization;
using System.Linq;
using System.Text;
using System.Collections.ObjectModel;
using System.Windows;
using System.Text.RegularExpressions;
using System.Collections;
using System.Windows.Controls;
using Infragistics;
using Infragistics.Controls;

namespace Infragistics.Controls.Maps
{
	/// <summary>
	/// A strongly typed ObservableCollection of <see cref="MapElement"/> objects
	/// that an be bound to the XamGeographicMap.DataSource property. 
	/// </summary>
	/// <remarks>
	/// <para class="body">
	/// To access this collection through markup or code, <see cref="MapLayer.DataSource"/> property
	/// of the <see cref="DataLayer.GeographicMapElement"/> object. <br />
	/// MapElements will be automatically associated with the layer in which they are elements of.
	/// </para>
	/// </remarks>
	public class MapElementCollection : ObservableCollection<MapElement>
	{
		/// <summary>
		/// get's the collection element where the <see cref="MapElement.Name"/> property matches the specified pattern
		/// </summary>
		/// <param name="name">The name.</param>
		/// <param name="pattern">The pattern.</param>
		/// <returns></returns>
		public IEnumerable<MapElement> this[string name, string pattern]
		{
			get
			{
				// Enumeration is deferred, so the collection is scanned only when the result is
				// iterated, and changes made before then are seen.
				return this.FindElement(name, pattern);
			}
		}

		/// <summary>
		/// get's the collection element where the <see cref="MapElement.Name"/> property matches the specified pattern
		/// </summary>
		/// <param name="pattern">The pattern.</param>
		/// <returns></returns>
		public IEnumerable<MapElement> this[string pattern]
		{
			get
			{
				// Matches against the element's "Name" property value by exact, case-sensitive
				// string equality, not by pattern.
				return this.FindElement("Name", pattern);
			}
		}

		/// <summary>
		/// Gets the element that is at the specified geographic location.
		/// </summary>
		/// <param name="pt">The geographic point.</param>
		/// <returns></returns>
		public IEnumerable<MapElement> this[Point pt]
		{
			get
			{
				return this.FindElement(pt);
			}
		}

		/// <summary>
		/// get's the collection element where the <see cref="MapElement.Name"/> property matches the specified pattern
		/// </summary>
		/// <param name="name">The name.</param>
		/// <param name="pattern">The pattern.</param>
		/// <returns></returns>
		public IEnumerable<MapElement> this[string name, Regex pattern]
		{
			get
			{
				return this.FindElement(name, pattern);
			}
		}

		/// <summary>
		/// get's the collection element where the <see cref="MapElement.Name"/> property matches the specified pattern
		/// </summary>
		/// <param name="pattern">The pattern.</param>
		/// <returns></returns>
		public IEnumerable<MapElement> this[Regex pattern]
		{
			get
			{
				return this.FindElement("Name", pattern);
			}
		}

		/// <summary>
		/// Finds the <see cref="MapElement"/> with names that match the specified regular expression.
		/// </summary>
		/// <param name="name">The property name.</param>
		/// <param name="pattern">The regular expression.</param>
		/// <returns></returns>
		public IEnumerable<MapElement> FindElement(string name, Regex pattern)
		{
			// A null property name or pattern yields an empty sequence rather than throwing.
			if (null != name && null != pattern)
			{
				foreach (MapElement geoElement in this)
				{
					object value = geoElement.GetProperty(name);
					// Elements whose property value is null never match, since IsMatch is only
					// tried on non-null text.
					string text = null != value ? value.ToString() : null;
					if (null != text && pattern.IsMatch(text))
						yield return geoElement;
				}
			}
		}

		/// <summary>
		/// Finds the <see cref="MapElement"/> with property values equal to the specified text.
		/// </summary>
		/// <param name="name">The property name.</param>
		/// <param name="pattern">The text to match.</param>
		/// <returns></returns>
		public IEnumerable<MapElement> FindElement(string name, string pattern)
		{
			if (null != name && null != pattern)
			{
				foreach (MapElement geoElement in this)
				{
					object value = geoElement.GetProperty(name);
					string text = null != value ? value.ToString() : null;
					// Comparison is ordinal and case-sensitive; a null property value never equals
					// the non-null pattern, so such elements are skipped.
					if (pattern.Equals(text))
						yield return geoElement;
				}
			}
		}

		/// <summary>
		/// Finds the <see cref="MapElement"/> at the specified geographic point value.
		/// </summary>
		/// <param name="pt">The point.</param>
		/// <returns></returns>
		public IEnumerable<MapElement> FindElement(Point pt)
		{
			// Every element whose Contains returns true is yielded, so overlapping elements can
			// all be returned for one point.
			foreach (MapElement geoElement in this)
			{
				if (geoElement.Contains(pt))
					yield return geoElement;
			}
		}
	}

    /// <summary>
    /// A strongly typed ObservableCollection of <see cref="MapLayer"/> objects
    /// </summary>
    /// <remarks>
    /// <para class="body"> The XamGeographicMap.<see cref="XamGeographicMap.DataCollection"/> property for the XamGeographicMap control to reference this collection of <see cref="MapLayer"/> layers. 
    /// When specifying a collection of <see cref="MapLayer"/> objects through the <see cref="MapLayerCollection"/> the
    /// <see cref="MapLayer.DataSource"/> property must be set to one of the objects in this collection's after the collection
    /// has been assigned to the XamGeographicMap.<see cref="XamGeographicMap.DataCollection"/> property. That <see cref="MapLayer"/> object must then be added as the <see cref="XamGeographicMap.DataLayer"/>. 
    /// </para>
    /// <para class="note">
    /// <b>Note:</b> unlike <see cref="MapElementCollection"/> the indexer select properties of <see cref="MapLayer"/> as opposed
    /// to a specified property of a <see cref="MapElement"/> object. <br />
    /// </para>
    /// </remarks>
    public class MapLayerCollection : ObservableCollection<MapLayer>
	{
		#region Properties

		/// <summary>
		/// Gets the <see cref="MapLayer"/> having a specified name.
		/// </summary>
		/// <value>The <see cref="MapLayer"/>, or null if not found.</value>
	    public MapLayer this[ string name ]
	    {
		    get
		    {
			    // Returns the first layer in collection order; a null name matches a layer whose
			    // LayerName is also null.
			    foreach ( MapLayer geoLayer in this )
			    {
				    if ((null == name && null == geoLayer.LayerName) ||
					    (null != name && name.Equals(geoLayer.LayerName)))
					    return geoLayer;
			    }
			    return null;
		    }
	    }

		#endregion // Properties

		#region Methods

		/// <summary>
		/// Finds the all layers of the <see cref="XamGeographicMap"/> control with
		/// the specified name.
		/// </summary>
		/// <param name="name">The layer name.</param>
		/// <returns>Enumerable object for layers.</returns>
		public IEnumerable<MapLayer> FindName( string name )
		{
			if ( null != name )
			{
				foreach ( MapLayer geoLayer in this )
				{
					// Unlike the indexer, a null name yields nothing instead of matching unnamed
					// layers.
					if ( name.Equals( geoLayer.LayerName ) )
						yield return geoLayer;
				}
			}
		}

		/// <summary>
		/// Finds the all layers of the <see cref="XamGeographicMap"/> control with names
		/// that match the regular expression.
		/// </summary>
		/// <param name="pattern">The <see cref="Regex"/> regular expression pattern.</param>
		/// <returns>Enumerable object for layers.</returns>
		public IEnumerable<MapLayer> FindName( Regex pattern )
		{
			if ( null != pattern )
			{
				foreach ( MapLayer geoLayer in this )
				{
					// Layers without a name are skipped so IsMatch never receives null.
					if ( null != geoLayer.LayerName && pattern.IsMatch( geoLayer.LayerName ) )
						yield return geoLayer;
				}
			}
		}

		#endregion // Methods

		#region Base class overrides

		internal void ThrowIfLayerNameIsDuplicated(MapLayer layer, string layerName)
		{
			// Null or empty names are exempt, so any number of unnamed layers may coexist.
			if (!string.IsNullOrEmpty(layerName))
			{
				var otherLayer = this[layerName];
				// The layer itself is excluded so re-checking an existing layer under its own name
				// does not throw.
				if (otherLayer != null && otherLayer != layer)
					throw new ArgumentException(string.Format(SR.GetString("Exception_LayerNameExists"), layerName));
			}
		}

		/// <summary>
		/// Inserts an element into the <see cref="MapLayerCollection"/> at the specified index.
		/// </summary>
		/// <param name="index">The zero-based index to insert the <see cref="MapLayer"/>.</param>
		/// <param name="item">The item to insert in the <see cref="MapLayerCollection"/>.</param>
		protected override void InsertItem(int index, MapLayer item)
		{
			// Only insertion is checked here; a name change on a layer already in the collection
			// must call ThrowIfLayerNameIsDuplicated itself.
			ThrowIfLayerNameIsDuplicated(item, item.LayerName);
			base.InsertItem(index, item);
		}

		#endregion // Base class overrides

	}

	/// <summary>
	/// Represents a collection of <see cref="System.Windows.Point"/> objects
	/// </summary>
	[TypeConverter( typeof( MapPolyline.Converter ) )]
	public class MapPolyline : List<System.Windows.Point>
	{	
		/// <summary>
		/// Returns a new <see cref="System.String"/> <see cref="MapPolyline"/> object like "1.00 2.00 3.00 4.00 "
		/// </summary>
		public override string ToString()
		{
			StringBuilder builder = new StringBuilder();

			foreach ( Point value in this )
			{
				// Each point is written as X and Y with two decimals and a trailing space, using
				// the current culture; for (1, 2.5) this gives "1.00 2.50 ".
				builder.Append( string.Format( "{0:F} {1:F} ", value.X, value.Y ) );
			}

			return builder.ToString();
		}

		// type converter for a MapPolyline class
		public class Converter : TypeConverter
		{
			#region Base class overrides

			/// <summary>
			/// Returns whether this converter can convert from string objects.
			/// </summary>
			/// <param name="context">The context.</param>
			/// <param name="sourceType">The source type.</param>
			/// <returns></returns>
			public override bool CanConvertFrom( ITypeDescriptorContext context, Type sourceType )
			{
				return sourceType == typeof( string ) ||
					typeof( IEnumerable<Point> ).IsAssignableFrom( sourceType ) ||
					base.CanConvertFrom( context, sourceType );
			}

			/// <summary>
			/// Returns whether this converter can convert an object to a given type.
			/// </summary>
			/// <param name="context">The context.</param>
			/// <param name="destinationType">The destination type.</param>
			/// <returns></returns>
			public override bool CanConvertTo( ITypeDescriptorContext context, Type destinationType )
			{
				return destinationType == typeof( string ) ||
				    typeof( ICollection<Point> ).IsAssignableFrom( destinationType ) ||
					base.CanConvertTo( context, destinationType );
			}

			/// <summary>
			/// Converts the specified object to a specified type.
			/// </summary>
			/// <param name="context">The type descriptor context.</param>
			/// <param name="culture">The culture info.</param>
			/// <param name="value">The value to convert.</param>
			/// <param name="destinationType">The destination type.</param>
			/// <returns>System.String or Nullable)</returns>
			public override object ConvertTo( ITypeDescriptorContext context, CultureInfo culture, object value, Type destinationType )
			{
				if ( null != value && destinationType == typeof( string ) )
				{
					// A value that is not a MapPolyline makes the cast produce null and the call
					// throw.
					return ( value as MapPolyline ).ToString();
				}
				else if ( null != value && typeof( ICollection<Point> ).IsAssignableFrom( destinationType ) )
				{
					// The destination type must have a public parameterless constructor, otherwise
					// GetConstructor returns null and Invoke throws.
					ICollection<Point> clone = destinationType.GetConstructor( Type.EmptyTypes ).Invoke( null ) as ICollection<Point>;

					// A constructed object that is not an ICollection of Point falls through to
					// the base conversion.
					if ( null != clone )
					{
						foreach ( Point point in value as MapPolyline )
						{
							clone.Add( point );
						}
						return clone;
					}
				}

				return base.ConvertTo( value, destinationType );
			}
			
			/// <summary>
			/// Converts the values.
			/// </summary>
			/// <param name="context">The type descriptor context.</param>
			/// <param name="culture">The culture info.</param>
			/// <param name="value">The value.</param>
			/// <returns></returns>
			public override object ConvertFrom( ITypeDescriptorContext context, CultureInfo culture, object value )
			{
				if ( null != value && value is string )
				{
					// The string is split on single spaces, but the method still returns null for
					// any string input.
					var polylinesStrList = ( value as string ).Split( ' ' );
					return null;
				}
				else
				{
					return base.ConvertFrom( context, culture, value );
				}
			}

			#endregion // Base class overrides
		}
	}

	/// <summary>
	/// A collection of <see cref="MapPolyline"/> objects
	/// </summary>
	[TypeConverter( typeof( MapPolylineCollection.Converter ) )]
	public class MapPolylineCollection : List<MapPolyline>
	{
		#region Methods

		/// <summary>
		/// Returns a new <see cref="System.String"/> <see cref="MapPolylineCollection"/> object with the polylines separated by "; "
		/// </summary>
		public override string ToString()
		{
			StringBuilder builder = new StringBuilder();

			foreach ( MapPolyline value in this )
			{
				// Each polyline's text already ends with a space, so two points per polyline give
				// "1.00 2.00 3.00 4.00 ; ".
				builder.Append( value.ToString() );
				// add separator
				builder.Append( "; " );
			}

			return builder.ToString();
		}

		/// <summary>
		/// Returns the bounding <see cref="Rect">rectangle</see> of all polylines in the collection.
		/// </summary>
		/// <returns></returns>
		public Rect GetWorldRect()
		{
			// Starting from Rect.Empty lets the first Union adopt the first bounds; an empty
			// collection returns Rect.Empty.
			Rect rect = Rect.Empty;
			foreach ( MapPolyline polyline in this )
				rect.Union( PointCollectionUtil.GetBounds( polyline ) );
			return rect;
		}

		#endregion // Methods

		// type converter for a MapPolylineCollection class
		// polylines are separated by a semicolon
		public class Converter : TypeConverter
		{
			#region Base class overrides

			/// <summary>
			/// Returns whether this converter can convert from string objects.
			/// </summary>
			/// <param name="context">The context.</param>
			/// <param name="sourceType">The source type.</param>
			/// <returns></returns>
			public override bool CanConvertFrom( ITypeDescriptorContext context, Type sourceType )
			{
				return sourceType == typeof( string ) ||
					base.CanConvertFrom( context, sourceType );
			}

			/// <summary>
			/// Returns whether this converter can convert an object to a given type.
			/// </summary>
			/// <param name="context">The context.</param>
			/// <param name="destinationType">The destination type.</param>
			/// <returns></returns>
			public override bool CanConvertTo( ITypeDescriptorContext context, Type destinationType )
			{
				return destinationType == typeof( string ) ||
					base.CanConvertTo( context, destinationType );
			}

			/// <summary>
			/// Converts the specified object to a specified type.
			/// </summary>
			/// <param name="context">The type descriptor context.</param>
			/// <param name="culture">The culture info.</param>
			/// <param name="value">The value to convert.</param>
			/// <param name="destinationType">The destination type.</param>
			/// <returns></returns>
			public override object ConvertTo( ITypeDescriptorContext context, CultureInfo culture, object value, Type destinationType )
			{
				if ( null != value && destinationType == typeof( string ) )
				{
					return ( value as MapPolylineCollection ).ToString();
				}

				return base.ConvertTo( value, destinationType );
			}

			/// <summary>
			/// Converts the values.
			/// </summary>
			/// <param name="context">The type descriptor context.</param>
			/// <param name="culture">The culture info.</param>
			/// <param name="value">The value.</param>
			/// <returns></returns>
			public override object ConvertFrom( ITypeDescriptorContext context, CultureInfo culture, object value )
			{
				if ( null != value && value is string )
				{
					MapPolylineCollection polylines = new MapPolylineCollection();
					// The trailing "; " written by ToString leaves a final segment after the last
					// semicolon, which is skipped along with any other blank segment.
					foreach ( string polylineStr in ( value as string ).Split( ';' ) )
					{
						if ( polylineStr.Trim().Length == 0 )
							continue;
						// Each segment goes through MapPolyline's type converter; its result is
						// added to the collection only when it is not null.
						MapPolyline polyline = ( MapPolyline )TypeUtil.ChangeType( typeof( MapPolyline ), polylineStr );
						if ( null != polyline )
							polylines.Add( polyline );
					}
					return polylines;
				}
				else
				{
					return base.ConvertFrom( context, culture, value );
				}
			}

			#endregion // Base class overrides
		}
	}
}
