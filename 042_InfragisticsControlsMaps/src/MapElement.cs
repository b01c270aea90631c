using System;
using System.Collections.Generic;
using System.Windows;
using System.ComponentModel;
using System.Windows.Media;
using Infragistics.Controls.Interactions;
using System.Windows.Controls;
using System.Windows.Input;
using System.Reflection;
using System.Windows.Shapes;
using System.Windows.Automation;
using System.Windows.Documents;
namespace Infragistics.Controls.Maps
{
	/// <summary>
	/// An abstract class from which all map elements are inherited.
	/// </summary>
	public abstract class MapElement : DependencyObject, ILogicalObject, INotifyPropertyChanged
	{
		#region Members
		
		protected const double							FLATTENING_RESOLUTION = 0.25;
		
		/// <summary>
		/// Holds the template content of the last loaded value viewer, for reuse when
		/// RefreshValueViewer is called with useCache.
		/// </summary>
		private object									_mapValueViewerCache = null;
		
		private static								Random	random = new Random();
		/// <summary>
		/// Drawn once per element, in [0,1), and passed to the layer's random brush functions so
		/// the element keeps the same colour across re-renders. The Random instance is static and
		/// shared by all elements.
		/// </summary>
		private float number = (float)random.NextDouble();
		
		private ILogicalObject							logicalParent;
		
		private System.Collections.Generic.Dictionary<string, object>		customProperties = null;
		
		/// <summary>
		/// NaN in both coordinates means unset, and ActualSymbolOrigin then falls back to the
		/// centre of WorldRect.
		/// </summary>
		private System.Windows.Point					symbolOrigin = new System.Windows.Point(double.NaN, double.NaN);

		internal bool									IsRefreshTextBlockOriginsPending = false;
		#endregion // Members

		/// <summary>
		/// The part offsets added in RefreshVisibilityProperties run from 0 to 5, which is less
		/// than the gap of 10 between these bases.
		/// </summary>
		internal static readonly int							SurfaceZIndexBase = 10;
		internal static readonly int							PathZIndexBase = 20;
		internal static readonly int							SymbolZIndexBase = 30;
		#region Construction
		/// <summary>
		/// Constructor.
		/// </summary>
		protected MapElement()
		{
			// Elements start as Culled, so OnPropertyChanged leaves the visuals alone until Cull
			// has run.
			this.CullFlag = MapCullFlag.Culled;
			this.HoverBehavior = MapElementHoverBehavior.DefaultStoryboard;
		}
		#endregion // Construction
		
		#region Logical Hierarchy
		/// <summary>
		/// Gets/sets the logical parent of this element.
		/// </summary>
		public ILogicalObject LogicalParent
		{
			get
			{
				return this.logicalParent;
			}
			set
			{
				this.logicalParent = value;
			}
		}
		
		/// <summary>
		/// The layer that contains this element from the logical hierarchy.
		/// </summary>
		public MapLayer Layer
		{
			get
			{
				var lo = this.logicalParent;
				
				// Walks up the logical parents to the first MapLayer, or returns null if there is
				// none. The walk repeats on every read.
				while (lo != null && !(lo is MapLayer))
				{
					lo = lo.LogicalParent;
				}
				
				return lo as MapLayer;
			}
		}
		#endregion // Logical Hierarchy

		#region Unknown Properties
		/// <summary>
		/// A writable CLR property is set through TypeUtil.ChangeType, and any conversion or set
		/// exception is swallowed. A name with no property, or with only a read-only one, goes to
		/// the custom property bag. The only value ever returned is true.
		/// </summary>
		public bool SetProperty(string name, object value)
		{
			var pi = this.GetType().GetProperty(name);

			if (pi != null && pi.CanWrite)
			{
				try
				{
					value = Infragistics.TypeUtil.ChangeType(pi.PropertyType, value);

					pi.SetValue(this, value, null);
				}
				catch
				{
				}
			}
			else
			{
				if (this.customProperties == null)
				{
					this.customProperties = new Dictionary<string, object>();
				}
				object oldValue = null;
				this.customProperties.TryGetValue(name, out oldValue);

				this.customProperties[name] = value;

				// This fires even when the new value equals the old one. oldValue is null when the
				// key is new.
				this.OnPropertyChanged(null, name, oldValue, value);

			}

			return true;
		}
		public bool HasCustomProperty(string name)
		{
			return this.customProperties != null && this.customProperties.ContainsKey(name);
		}

		public bool HasCustomProperties
		{
			// This is true whenever the dictionary exists, which includes an empty one created by
			// the lazy CustomProperties getter.
			get { return this.customProperties != null; }
		}

		public bool RemoveCustomProperty(string name)
		{
			bool removed = false;
			if (this.customProperties != null)
			{
				object oldValue = null;
				this.customProperties.TryGetValue(name, out oldValue);
				removed = this.customProperties.Remove(name);

				if (removed)
				{
					this.OnPropertyChanged(null, name, oldValue, null);
					// The dictionary is dropped once its last key is removed, so
					// HasCustomProperties reports false again.
					if (this.customProperties.Count == 0)
					{
						this.customProperties = null;
					}
				}
			}
			return removed;
		}

		public object GetProperty(string name)
		{
			// The CLR property wins over a custom entry of the same name. A value that SetProperty
			// stored under a read-only property's name is therefore not returned here.
			var pi = this.GetType().GetProperty(name);
			object o = null;
			if (pi != null)
			{
				o = pi.GetValue(this, null);
			}
			else if (this.customProperties != null)
			{
				this.customProperties.TryGetValue(name, out o);
			}
			return o;
		}

		private Dictionary<string, object> CustomProperties { get { return this.customProperties ?? (this.customProperties = new Dictionary<string, object>()); } }

		#endregion
	
		#region Element/Presentation Properties
		public virtual System.Windows.Point ActualSymbolOrigin
		{
			get
			{
				// Both coordinates must be set. If either one is NaN, the centre of WorldRect is
				// used.
				if (!System.Double.IsNaN(this.SymbolOrigin.X) && !System.Double.IsNaN(this.SymbolOrigin.Y))
				{
					return this.SymbolOrigin;
				}
				
				return Infragistics.RectUtil.GetCenter(this.WorldRect);
			}
		}
		public virtual System.Windows.Point SymbolOrigin
		{
			get
			{
				return this.symbolOrigin;
			}
			
			set
			{
				this.symbolOrigin = value;
				
				// When attached to a layer, a new origin re-renders the element and re-places the
				// layer's labels.
				if (this.Layer != null)
				{
					this.Layer.RenderElement(this);
					this.Layer.PlaceWindow();
				}
			}
		}
		
		public virtual bool Contains(System.Windows.Point pt)
		{
			// Only the bounding rectangle is tested, so points in a shape's empty corners count as
			// inside unless a subclass overrides this.
			return this.WorldRect.Contains(pt);
		}

		public abstract System.Windows.Rect WorldRect
		{
			get;
			set;
		}

		internal abstract void RenderOverride();

		internal abstract System.Windows.Media.Geometry GetGeometry();
		#region Name
		
		/// <summary>
		/// Identifies the <see cref="Name"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty NameProperty = DependencyProperty.Register("Name", typeof(string), typeof(MapElement), new PropertyMetadata(delegate(DependencyObject sender, DependencyPropertyChangedEventArgs e)
		{
			(sender as MapElement).OnPropertyChanged(e.Property, "Name", e.OldValue, e.NewValue);
		}));
		
		/// <summary>
		/// Gets/sets the name of this element.
		/// </summary>
		public string Name
		{
			get
			{
				return (string)this.GetValue(NameProperty);
			}
			set
			{
				this.SetValue(NameProperty, value);
			}
		}
		#endregion // Name
		#region ToolTip

		/// <summary>
		/// Identifies the <see cref="ToolTip"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty ToolTipProperty = DependencyProperty.Register("ToolTip", typeof(object), typeof(MapElement), new PropertyMetadata(delegate(DependencyObject sender, DependencyPropertyChangedEventArgs e)
		{
			(sender as MapElement).OnPropertyChanged(e.Property, "ToolTip", e.OldValue, e.NewValue);
		}));

		/// <summary>
		/// Gets or sets a tool tip to be displayed when the user moves the mouse over this element.
		/// </summary>
		public object ToolTip
		{
			get
			{
				return this.GetValue(ToolTipProperty);
			}
			set
			{
				this.SetValue(ToolTipProperty, value);
			}
		}
		
		/// <summary>
		/// Gets the tool tip that will actually be used.
		/// </summary>
		public object ActualToolTip
		{
			get
			{
				if (this.ToolTip != null)
				{
					return this.ToolTip;
				}
				
				if (this.Layer == null)
				{
					return null;
				}
				
				return this.Layer.ToolTip;
			}
		}
		
		#endregion // ToolTip
		#region Visibility

		/// <summary>
		/// Identifies the <see cref="Visibility"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty VisibilityProperty = DependencyProperty.Register("Visibility", typeof(Visibility), typeof(MapElement), new PropertyMetadata(delegate(DependencyObject sender, DependencyPropertyChangedEventArgs e)
		{
			var me = sender as MapElement;

			// Visuals are updated before notifying, so the map and listeners see the new state.
			me.RefreshVisibilityProperties();
			me.OnPropertyChanged(e.Property, "Visibility", e.OldValue, e.NewValue);
		}));
		
		/// <summary>
		/// Gets/sets the visibility of this element.
		/// </summary>
		/// <remarks>
		/// <para class="note"><b>Note</b>: if the element should be hidden, set this property to: Collapsed</para>
		/// </remarks>
		public Visibility Visibility
		{
			get
			{
				return (Visibility)this.GetValue(VisibilityProperty);
			}
			set
			{
				this.SetValue(VisibilityProperty, value);
			}
		}
		
		/// <summary>
		/// Gets the visibility that will actually be used.
		/// </summary>
		public Visibility ActualVisibility
		{
			get
			{
				return this.Visibility;
			}
		}
		#endregion // Visibility
		#region ZIndex
		
		/// <summary>
		/// Identifies the <see cref="ZIndex"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty ZIndexProperty = DependencyProperty.Register("ZIndex", typeof(int), typeof(MapElement), new PropertyMetadata(delegate(DependencyObject sender, DependencyPropertyChangedEventArgs e)
		{
			var me = sender as MapElement;

			me.RefreshVisibilityProperties();
			me.OnPropertyChanged(e.Property, "ZIndex", e.OldValue, e.NewValue);
		}));
		
		/// <summary>
		/// Gets/sets the drawing order of this element inside its parent layer.
		/// </summary>
		public int ZIndex
		{
			get
			{
				return (int)this.GetValue(ZIndexProperty);
			}
			set
			{
				this.SetValue(ZIndexProperty, value);
			}
		}
		
		public virtual int ActualZIndex
		{
			get
			{
				return this.ZIndex;
			}
		}
		#endregion // ZIndex
		#region ValueTemplate
		internal static readonly DependencyProperty ValueTemplateProperty = DependencyProperty.Register("ValueTemplate", typeof(DataTemplate), typeof(MapElement), new PropertyMetadata(null, OnValueTemplateChanged));
		
		/// <summary>
		/// Gets the data template that will actually be used when generating a value viewer instance for this element.
		/// </summary>
		public DataTemplate ActualValueTemplate
		{
			get
			{
				object value = null;
				
				if (value == null || value == DependencyProperty.UnsetValue)
				{
					if (this.Layer == null)
					{
						return null;
					}
					
					return this.Layer.ValueTemplate;
				}
				
				return (DataTemplate)value;
			}
		}
		
		internal DataTemplate ValueTemplate
		{
			get
			{
				return (DataTemplate)this.GetValue(MapElement.ValueTemplateProperty);
			}
			set
			{
				this.SetValue(MapElement.ValueTemplateProperty, value);
			}
		}
		internal static void OnValueTemplateChanged(DependencyObject d, DependencyPropertyChangedEventArgs e)
		{
		}
		#endregion // ValueTemplate
		#region Value
		
		/// <summary>
		/// Identifies the <see cref="Value"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty ValueProperty = DependencyProperty.Register("Value", typeof(object), typeof(MapElement), new PropertyMetadata(double.NaN, delegate(DependencyObject sender, DependencyPropertyChangedEventArgs e)
		{
			MapElement me = sender as MapElement;

			me.OnPropertyChanged(e.Property, "Value", e.OldValue, e.NewValue);

			// The layer is told about the new value after the map and the listeners.
			if (me.Layer != null)
			{
				me.Layer.OnElementValueChanged(me);
			}
		}));
		
		/// <summary>
		/// Gets/sets the value of this element which affects which brush is chosen for rendering.
		/// </summary>
		public double Value
		{
			get
			{
				return (double)this.GetValue(MapElement.ValueProperty);
			}
			set
			{
				this.SetValue(MapElement.ValueProperty, value);
			}
		}
		#endregion // Value
		#region ScaledValue
		
		/// <summary>
		/// Identifies the <see cref="ScaledValue"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty ScaledValueProperty = DependencyProperty.Register("ScaledValue", typeof(double), typeof(MapElement), new PropertyMetadata(double.NaN, delegate(DependencyObject sender, DependencyPropertyChangedEventArgs e)
		{
			var me = sender as MapElement;

			// A ScaledValue change repaints the fill only in Choropleth mode.
			if (me.ActualFillMode == MapFillMode.Choropleth)
			{
				me.RefreshFillProperties();
			}

			me.OnPropertyChanged(e.Property, "ScaledValue", e.OldValue, e.NewValue);
		}));
		
		/// <summary>
		/// Gets/sets the scaled value of this element which affects which brush is chosen for rendering.
		/// </summary>
		public double ScaledValue
		{
			get
			{
				return (double)this.GetValue(MapElement.ScaledValueProperty);
			}


			internal set
			{
				this.SetValue(MapElement.ScaledValueProperty, value);
			}
		}
		#endregion // ScaledValue
		#region ActualFillMode
		/// <summary>
		/// Gets the fill mode that will actually be used.
		/// </summary>
		public MapFillMode ActualFillMode
		{
			get
			{
				if (this.Layer == null)
				{
					return MapFillMode.None;
				}
				
				return this.Layer.FillMode;
			}
		}
		#endregion // ActualFillMode
		#region Caption
		/// <summary>
		/// Identifies the <see cref="Caption"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty CaptionProperty = DependencyProperty.Register("Caption", typeof(string), typeof(MapElement), new PropertyMetadata(delegate(DependencyObject sender, DependencyPropertyChangedEventArgs e)
		{
			(sender as MapElement).OnPropertyChanged(e.Property, "Caption", e.OldValue, e.NewValue);
		}));
		
		/// <summary>
		/// Gets/sets the caption to display for this geographic map element.
		/// </summary>
		public string Caption
		{
			get
			{
				return this.GetValue(CaptionProperty) as string;
			}
			set
			{
				this.SetValue(CaptionProperty, value);
			}
		}
		
		/// <summary>
		/// Gets the caption that will actually be used.
		/// </summary>
		public virtual string ActualCaption
		{
			get
			{
				if (this.Caption != null)
				{
					return this.Caption;
				}
				
				if (this.Layer == null)
				{
					return null;
				}
				
				return this.Layer.Caption;
			}
		}
		#endregion // Caption
		#region IsSensitive
		/// <summary>
		/// Gets the IsSensitive setting that will actually be used.
		/// </summary>
		public virtual bool ActualIsSensitive
		{
			get
			{
				// True only when this element's setting and the layer's actual setting are both
				// true. With no layer, only the element's setting counts.
				return this.IsSensitive && (this.Layer == null || this.Layer.ActualIsSensitive);
			}
		}
		/// <summary>
		/// Identifies the <see cref="IsSensitive"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty IsSensitiveProperty = DependencyProperty.Register("IsSensitive", typeof(bool), typeof(MapElement), new PropertyMetadata(true, delegate(DependencyObject sender, DependencyPropertyChangedEventArgs e)
		{
			(sender as MapElement).RefreshInteractivityProperties();
			(sender as MapElement).OnPropertyChanged(e.Property, "IsSensitive", e.OldValue, e.NewValue);
		}));
		
		/// <summary>
		/// Gets/sets the IsSensitive setting.
		/// </summary>
		/// <remarks>
		/// <para class="note"><b>Note</b>: IsSensitive is a read-write dependency property of type bool with default value true, it serves as the basis of the <see cref="ActualIsSensitive"/> property.<br/></para>
		/// <para class="body">
		/// <para>The IsSensitive setting controls whether this element or all the elements within this layer or all elements in the map are sensitive to interaction.  Either the layer's IsSensitive setting or the map's IsSensitive setting must be true for this element to be sensitive to interaction.</para>
		/// <para>Setting IsSensitive to false also indirectly causes <see cref="ActualIsSelectable"/> and <see cref="ActualIsClickable"/> to return false.</para>
		/// </para>
		/// </remarks>
		public virtual bool IsSensitive
		{
			get
			{
				return (bool)this.GetValue(MapElement.IsSensitiveProperty);
			}
			set
			{
				this.SetValue(MapElement.IsSensitiveProperty, value);
			}
		}
		#endregion // IsSensitive
		#region IsSelectable
		/// <summary>
		/// Gets the IsSelectable setting that will actually be used.
		/// </summary>
		public virtual bool ActualIsSelectable
		{
			get
			{
				// Same rule as ActualIsSensitive, applied to selection.
				return this.IsSelectable && (this.Layer == null || this.Layer.ActualIsSelectable);
			}
		}
		/// <summary>
		/// Identifies the <see cref="IsSelectable"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty IsSelectableProperty = DependencyProperty.Register("IsSelectable", typeof(bool), typeof(MapElement), new PropertyMetadata(true, delegate(DependencyObject sender, DependencyPropertyChangedEventArgs e)
		{
			(sender as MapElement).RefreshInteractivityProperties();
			(sender as MapElement).OnPropertyChanged(e.Property, "IsSelectable", e.OldValue, e.NewValue);
		}));
		
		/// <summary>
		/// Gets/sets the IsSelectable setting.
		/// </summary>
		/// <remarks>
		/// <para class="note"><b>Note</b>: IsSelectable is a read-write dependency property of type bool with default value true, it serves as the basis of the <see cref="ActualIsSelectable"/> property.<br/></para>
		/// <para class="body">
		/// <para>The IsSelectable setting controls whether this element or all the elements within this layer or all elements in the map are selectable.  Either the layer's IsSelectable setting or the map's IsSelectable setting must be true for this element to be selectable.</para>
		/// </para>
		/// </remarks>
		public virtual bool IsSelectable
		{
			get
			{
				return (bool)this.GetValue(MapElement.IsSelectableProperty);
			}
			set
			{
				this.SetValue(MapElement.IsSelectableProperty, value);
			}
		}
		#endregion // IsSelectable
		#region IsClickable
		/// <summary>
		/// Gets the IsClickable setting that will actually be used.
		/// </summary>
		public virtual bool ActualIsClickable
		{
			get
			{
				// Same rule as ActualIsSensitive, applied to clicks.
				return this.IsClickable && (this.Layer == null || this.Layer.ActualIsClickable);
			}
		}
		/// <summary>
		/// Identifies the <see cref="IsClickable"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty IsClickableProperty = DependencyProperty.Register("IsClickable", typeof(bool), typeof(MapElement), new PropertyMetadata(true, delegate(DependencyObject sender, DependencyPropertyChangedEventArgs e)
		{
			(sender as MapElement).RefreshInteractivityProperties();
			(sender as MapElement).OnPropertyChanged(e.Property, "IsClickable", e.OldValue, e.NewValue);
		}));
		
		/// <summary>
		/// Gets/sets the IsClickable setting.
		/// </summary>
		/// <remarks>
		/// <para class="note"><b>Note</b>: IsClickable is a read-write dependency property of type bool with default value true, it serves as the basis of the <see cref="ActualIsClickable"/> property.<br/></para>
		/// <para class="body">
		/// <para>The IsClickable setting controls whether this element or all the elements within this layer or all elements in the map are clickable.  Either the layer's IsClickable setting or the map's IsClickable setting must be true for this element to be clickable.</para>
		/// </para>
		/// </remarks>
		public virtual bool IsClickable
		{
			get
			{
				return (bool)this.GetValue(MapElement.IsClickableProperty);
			}
			set
			{
				this.SetValue(MapElement.IsClickableProperty, value);
			}
		}
		#endregion // IsClickable
		#region FontFamily
		/// <summary>
		/// Identifies the <see cref="FontFamily"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty FontFamilyProperty = DependencyProperty.Register("FontFamily", typeof(System.Windows.Media.FontFamily), typeof(MapElement), new PropertyMetadata(delegate(DependencyObject sender, DependencyPropertyChangedEventArgs e)
		{
			(sender as MapElement).RefreshTextProperties(false);
			(sender as MapElement).OnPropertyChanged(e.Property, "FontFamily", e.OldValue, e.NewValue);
		}));
		
		/// <summary>
		/// Gets/sets the font family to use on the caption of this map element.
		/// </summary>
		/// <remarks>
		/// <para class="note"><b>Note</b>: this property returns null by default.<br/></para>
		/// </remarks>
		public System.Windows.Media.FontFamily FontFamily
		{
			get
			{
				return this.GetValue(FontFamilyProperty) as System.Windows.Media.FontFamily;
			}
			set
			{
				this.SetValue(FontFamilyProperty, value);
			}
		}
		
		/// <summary>
		/// Gets the font family that will actually be used on the caption of this map element.
		/// </summary>
		/// <returns>
		/// <para class="body">
		/// <para>If the FontFamily property has been set, that property setting will be used.  Otherwise, if parent element is not null, that property setting will be used.  Otherwise, null will be returned.</para>
		/// </para>
		/// </returns>
		/// <remarks>
		/// <para class="note"><b>Note</b>: this property returns the <see cref="FontFamily"/> setting if specified; otherwise it returns the containing <see cref="Infragistics.Controls.Maps.MapLayer.FontFamily">layer font family</see>.<br/></para>
		/// </remarks>
		public virtual System.Windows.Media.FontFamily ActualFontFamily
		{
			get
			{
				if (this.FontFamily != null)
				{
					return this.FontFamily;
				}
				
				if (this.Layer == null)
				{
					return null;
				}
				
				return this.Layer.FontFamily;
			}
		}
		#endregion // FontFamily
		#region FontSize
		/// <summary>
		/// Identifies the <see cref="FontSize"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty FontSizeProperty = DependencyProperty.Register("FontSize", typeof(double), typeof(MapElement), new PropertyMetadata(delegate(DependencyObject sender, DependencyPropertyChangedEventArgs e)
		{
			(sender as MapElement).RefreshTextProperties(false);
			(sender as MapElement).OnPropertyChanged(e.Property, "FontSize", e.OldValue, e.NewValue);
		}));
		
		/// <summary>
		/// Gets/sets the font size to use on the caption of this map element.
		/// </summary>
		/// <remarks>
		/// <para class="note"><b>Note</b>: by default this property returns 0.<br/></para>
		/// </remarks>
		public double FontSize
		{
			get
			{
				return (double)this.GetValue(MapElement.FontSizeProperty);
			}
			set
			{
				this.SetValue(MapElement.FontSizeProperty, value);
			}
		}
		
		/// <summary>
		/// Gets the font size that will actually be used on the caption of this map element.
		/// </summary>
		/// <returns>
		/// <para class="body">
		/// <para>If the FontSize property has been set, that property setting will be used.  Otherwise, if parent element is not null, that property setting will be used.  Otherwise, 10 will be returned.</para>
		/// </para>
		/// </returns>
		/// <remarks>
		/// <para class="note"><b>Note</b>: this property returns the <see cref="FontSize"/> setting if specified; otherwise it returns the containing <see cref="Infragistics.Controls.Maps.MapLayer.FontSize">layer font size</see>.<br/></para>
		/// </remarks>
		public virtual double ActualFontSize
		{
			get
			{
				// 0 is the default of the double property and is treated as unset. For example, a
				// FontSize of 0 with no layer gives 10.
				if (this.FontSize != 0)
				{
					return this.FontSize;
				}
				
				if (this.Layer == null)
				{
					return 10;
				}
				
				return this.Layer.FontSize;
			}
		}
		#endregion // FontSize
		#region FontStyle
		/// <summary>
		/// Identifies the <see cref="FontStyle"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty FontStyleProperty = DependencyProperty.Register("FontStyle", typeof(FontStyle), typeof(MapElement), new PropertyMetadata(delegate(DependencyObject sender, DependencyPropertyChangedEventArgs e)
		{
			(sender as MapElement).RefreshTextProperties(false);
			(sender as MapElement).OnPropertyChanged(e.Property, "FontStyle", e.OldValue, e.NewValue);
		}));
		
		/// <summary>
		/// Gets/sets the font style to use on the caption of this map element.
		/// </summary>
		/// <remarks>
		/// <para class="note"><b>Note</b>: if not specified, this Style property simply inherits the setting from the value of the <see cref="Infragistics.Controls.Maps.MapLayer.FontStyle">containing layer Style</see>.<br/></para>
		/// </remarks>
		public FontStyle FontStyle
		{
			get
			{
				return (FontStyle)this.GetValue(FontStyleProperty);
			}
			set
			{
				this.SetValue(FontStyleProperty, value);
			}
		}
		
		/// <summary>
		/// Gets the font style that will actually be used on the caption of this map element.
		/// </summary>
		/// <returns>
		/// <para class="body">
		/// <para>If the FontStyle property has been set, that property setting will be used.  Otherwise, if parent element is not null, that property setting will be used.  Otherwise, FontStyles.Normal will be returned.</para>
		/// </para>
		/// </returns>
		/// <remarks>
		/// <para class="note"><b>Note</b>: this property returns the <see cref="FontStyle"/> setting if specified; otherwise it returns the containing <see cref="Infragistics.Controls.Maps.MapLayer.FontStyle">layer font style</see>.<br/></para>
		/// </remarks>
		public virtual FontStyle ActualFontStyle
		{
			get
			{
				// A local value wins even when it is Normal. Otherwise a non-Normal effective
				// value, such as one from a style, wins. An effective value of Normal falls
				// through to the layer.
				object value = this.ReadLocalValue(MapElement.FontStyleProperty);
				
				if (value != DependencyProperty.UnsetValue)
				{
					return (FontStyle)value;
				}
				else if (this.FontStyle != FontStyles.Normal)
				{
					return this.FontStyle;
				}
				else if (this.Layer == null)
				{
					return FontStyles.Normal;
				}
				
				return this.Layer.FontStyle;
			}
		}
		#endregion // FontStyle
		#region FontWeight
		/// <summary>
		/// Identifies the <see cref="FontWeight"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty FontWeightProperty = DependencyProperty.Register("FontWeight", typeof(FontWeight), typeof(MapElement), new PropertyMetadata(delegate(DependencyObject sender, DependencyPropertyChangedEventArgs e)
		{
			(sender as MapElement).RefreshTextProperties(false);
			(sender as MapElement).OnPropertyChanged(e.Property, "FontWeight", e.OldValue, e.NewValue);
		}));
		
		/// <summary>
		/// Gets/sets the font weight to use on the caption of this map element.
		/// </summary>
		/// <remarks>
		/// <para class="note"><b>Note</b>: if not specified, this Weight property simply inherits the setting from the value of the <see cref="Infragistics.Controls.Maps.MapLayer.FontWeight">containing layer Weight</see>.<br/></para>
		/// </remarks>
		public FontWeight FontWeight
		{
			get
			{
				return (FontWeight)this.GetValue(FontWeightProperty);
			}
			set
			{
				this.SetValue(FontWeightProperty, value);
			}
		}
		
		/// <summary>
		/// Gets the font weight that will actually be used on the caption of this map element.
		/// </summary>
		/// <returns>
		/// <para class="body">
		/// <para>If the FontWeight property has been set, that property setting will be used.  Otherwise, if parent element is not null, that property setting will be used.  Otherwise, FontWeights.Normal will be returned.</para>
		/// </para>
		/// </returns>
		/// <remarks>
		/// <para class="note"><b>Note</b>: this property returns the <see cref="FontWeight"/> setting if specified; otherwise it returns the containing <see cref="Infragistics.Controls.Maps.MapLayer.FontWeight">layer font weight</see>.<br/></para>
		/// </remarks>
		public virtual FontWeight ActualFontWeight
		{
			get
			{
				// Same precedence as ActualFontStyle, with Normal as the neutral weight.
				object value = this.ReadLocalValue(MapElement.FontWeightProperty);
				
				if (value != DependencyProperty.UnsetValue)
				{
					return (FontWeight)value;
				}
				else if (this.FontWeight != FontWeights.Normal)
				{
					return this.FontWeight;
				}
				else if (this.Layer == null)
				{
					return FontWeights.Normal;
				}
				
				return this.Layer.FontWeight;
			}
		}
		#endregion // Weight
		#region Foreground
		/// <summary>
		/// Identifies the <see cref="Foreground"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty ForegroundProperty = DependencyProperty.Register("Foreground", typeof(System.Windows.Media.Brush), typeof(MapElement), new PropertyMetadata(delegate(DependencyObject sender, DependencyPropertyChangedEventArgs e)
		{
			(sender as MapElement).RefreshTextProperties(false);
			(sender as MapElement).OnPropertyChanged(e.Property, "Foreground", e.OldValue, e.NewValue);
		}));
		
		/// <summary>
		/// Gets/sets the brush used to fill the <see cref="Caption"/> of this map element.
		/// </summary>
		/// <remarks>
		/// <para class="note"><b>Note</b>: this property returns null by default.<br/></para>
		/// </remarks>
		public System.Windows.Media.Brush Foreground
		{
			get
			{
				return (System.Windows.Media.Brush)this.GetValue(ForegroundProperty);
			}
			set
			{
				this.SetValue(ForegroundProperty, value);
			}
		}
		
		/// <summary>
		/// Gets the brush that will actually be used to fill the <see cref="Caption"/> of this map element.
		/// </summary>
		/// <returns>
		/// <para class="body">
		/// <para>If the Foreground property has been set, that property setting will be used.  Otherwise, if parent element is not null, that property setting will be used.  Otherwise, null will be returned.</para>
		/// </para>
		/// </returns>
		/// <remarks>
		/// <para class="note"><b>Note</b>: this property returns the <see cref="Foreground"/> setting if specified; otherwise it returns the containing <see cref="Infragistics.Controls.Maps.MapLayer.Foreground">layer foreground</see>.<br/></para>
		/// </remarks>
		public virtual System.Windows.Media.Brush ActualForeground
		{
			get
			{
				if (this.Foreground != null)
				{
					return this.Foreground;
				}
				
				if (this.Layer == null)
				{
					return null;
				}
				
				return this.Layer.Foreground;
			}
		}
		#endregion // Foreground
		#region ShadowFill
		/// <summary>
		/// Identifies the <see cref="ShadowFill"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty ShadowFillProperty = DependencyProperty.Register("ShadowFill", typeof(System.Windows.Media.Brush), typeof(MapElement), new PropertyMetadata(delegate(DependencyObject sender, DependencyPropertyChangedEventArgs e)
		{
			(sender as MapElement).RefreshShadowProperties(false);
			(sender as MapElement).RefreshVisibilityProperties();
			(sender as MapElement).OnPropertyChanged(e.Property, "ShadowFill", e.OldValue, e.NewValue);
		}));
		
		/// <summary>
		/// Gets/sets the brush with which to fill the shadow of this map element.
		/// </summary>
		/// <remarks>
		/// <para class="note"><b>Note</b>: this property returns null by default.<br/></para>
		/// </remarks>
		public System.Windows.Media.Brush ShadowFill
		{
			get
			{
				return (System.Windows.Media.Brush)this.GetValue(MapElement.ShadowFillProperty);
			}
			set
			{
				this.SetValue(MapElement.ShadowFillProperty, value);
			}
		}
		
		/// <summary>
		/// Gets the brush that will actually be used to fill the shadow of this map element.
		/// </summary>
		/// <returns>
		/// <para class="body">
		/// <para>If a value has been set directly on this element, that brush will be returned.  Otherwise, if a parent layer is found, the value set on the parent layer will be returned.  Otherwise, null will be returned.</para>
		/// </para>
		/// </returns>
		/// <remarks>
		/// <para class="note"><b>Note</b>: this property returns the <see cref="ShadowFill"/> setting if specified; otherwise it returns the containing <see cref="Infragistics.Controls.Maps.MapLayer.ShadowFill">layer Fill</see>.<br/></para>
		/// </remarks>
		public virtual System.Windows.Media.Brush ActualShadowFill
		{
			get
			{
				if (this.ShadowFill != null)
				{
					return this.ShadowFill;
				}
				if (this.Layer == null)
				{
					return null;
				}
				
				return this.Layer.ShadowFill;
			}
		}
		/// <summary>
		/// Gets the brush that will actually be used to draw the shadow of this map element.
		/// </summary>
		/// <returns>
		/// <para class="body">
		/// <para>If a value has been set directly on this element, that brush will be returned with a different opacity.  Otherwise, if a parent layer is found, the value set on the parent layer will be returned.  Otherwise, null will be returned.</para>
		/// </para>
		/// </returns>
		/// <remarks>
		/// <para class="note"><b>Note</b>: this property returns a modified value based on the <see cref="ShadowFill"/> setting if specified; otherwise it returns the containing <see cref="Infragistics.Controls.Maps.MapLayer.ShadowStroke">layer shadow stroke</see>.<br/></para>
		/// </remarks>
		public virtual Brush ActualShadowStroke
		{
			get
			{
				Object fillVal	= this.ReadLocalValue(MapElement.ShadowFillProperty);
				Brush result	= null;
				
				// Only a locally set ShadowFill counts here. Its copy gets half the opacity, so
				// the caller's brush is never changed; for example, 0.8 becomes 0.4. The layer's
				// ShadowStroke is returned as it is.
				if ((fillVal != null) && (fillVal != DependencyProperty.UnsetValue))
				{
					result			= Infragistics.BrushUtil.Duplicate(fillVal as Brush);
					result.Opacity	= result.Opacity * 0.5;
				}
				else
				{
					// With no local ShadowFill, the layer's stroke is used, or null when there is
					// no layer.
					result			= (this.Layer != null) ? this.Layer.ShadowStroke : null;
				}
				
				return result;
			}
		}
		#endregion // ShadowFill
		#region ShadowOffset
		/// <summary>
		/// Identifies the <see cref="ShadowOffset"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty ShadowOffsetProperty = DependencyProperty.Register("ShadowOffset", typeof(System.Windows.Point), typeof(MapElement), new PropertyMetadata(delegate(DependencyObject sender, DependencyPropertyChangedEventArgs e)
		{
			(sender as MapElement).RefreshShadowProperties(false);
			(sender as MapElement).RefreshVisibilityProperties();
			(sender as MapElement).OnPropertyChanged(e.Property, "ShadowOffset", e.OldValue, e.NewValue);
		}));
		
		/// <summary>
		/// Gets/sets the offset with which to draw the shadow of this map element.
		/// </summary>
		/// <remarks>
		/// <para class="note"><b>Note</b>: this property returns (0, 0) by default.<br/></para>
		/// </remarks>
		public System.Windows.Point ShadowOffset
		{
			get
			{
				return (System.Windows.Point)this.GetValue(MapElement.ShadowOffsetProperty);
			}
			set
			{
				this.SetValue(MapElement.ShadowOffsetProperty, value);
			}
		}
		
		/// <summary>
		/// Gets the offset that will actually be used to draw the shadow of this map element.
		/// </summary>
		/// <returns>
		/// <para class="body">
		/// <para>If a value has been set directly on this element, that value will be returned.  Otherwise, if a parent layer is found, the value set on the parent layer will be returned.  Otherwise, Point(0, 0) will be returned.</para>
		/// </para>
		/// </returns>
		/// <remarks>
		/// <para class="note"><b>Note</b>: this property returns the <see cref="ShadowOffset"/> setting if specified; otherwise it returns the containing <see cref="Infragistics.Controls.Maps.MapLayer.ShadowOffset">layer shadow offset</see>.<br/></para>
		/// </remarks>
		public virtual System.Windows.Point ActualShadowOffset
		{
			get
			{
				object offsetVal = this.ReadLocalValue(MapElement.ShadowOffsetProperty);
				// A local (0,0) still wins over the layer. Because RefreshShadowProperties needs a
				// non-zero offset, this turns the shadow off for this element.
				if (offsetVal != DependencyProperty.UnsetValue)
				{
					return (System.Windows.Point)offsetVal;
				}
				else
				{
					if (this.ShadowOffset != new System.Windows.Point(0d, 0d))
						return this.ShadowOffset;
					if (this.Layer == null)
						return new System.Windows.Point(0d, 0d);
					return this.Layer.ShadowOffset;
				}
			}
		}
		#endregion // ShadowOffset
		#region Fill
		/// <summary>
		/// Identifies the <see cref="Fill"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty FillProperty = DependencyProperty.Register("Fill", typeof(System.Windows.Media.Brush), typeof(MapElement), new PropertyMetadata(delegate(DependencyObject sender, DependencyPropertyChangedEventArgs e)
		{
			(sender as MapElement).RefreshFillProperties();
			(sender as MapElement).OnPropertyChanged(e.Property, "Fill", e.OldValue, e.NewValue);
		}));
		
		/// <summary>
		/// Gets/sets the brush with which to fill this map element.
		/// </summary>
		/// <remarks>
		/// <para class="note"><b>Note</b>: this property returns null by default.<br/></para>
		/// </remarks>
		public System.Windows.Media.Brush Fill
		{
			get
			{
				return (System.Windows.Media.Brush)this.GetValue(MapElement.FillProperty);
			}
			set
			{
				this.SetValue(MapElement.FillProperty, value);
			}
		}
		
		/// <summary>
		/// Gets the brush that will actually be used to draw the inside of this map element.
		/// </summary>
		/// <returns>
		/// <para class="body">
		/// <para>If Fill is not null this property returns this value.  Otherwise, if a parent layer is found, it retrieves the FillMode from the layer.  If the layer FillMode is None, it returns the layer Fill.  If RandomInterpolate it returns a scaled random brush.  If RandomSelect it returns a random brush.  If Choropleth it returns a scaled brush.  Otherwise, (when no parent layer) it returns Fill.</para>
		/// </para>
		/// </returns>
		public virtual System.Windows.Media.Brush ActualFill
		{
			get
			{
				// A Fill set on the element bypasses every fill mode. The random modes share the
				// per-element number, and Choropleth reads Value, not ScaledValue. With no layer,
				// or with an unlisted mode, Fill itself is returned, even when it is null.
				if (this.Fill == null && this.Layer != null)
				{
					switch (this.ActualFillMode)
					{
						case MapFillMode.None:
							return this.Layer.Fill;
						case MapFillMode.RandomInterpolate:
							return this.Layer.GetRandomInterpolateBrush(this.number);
						case MapFillMode.RandomSelect:
							return this.Layer.GetRandomSelectBrush(this.number);
						case MapFillMode.Choropleth:
							return this.Layer.GetScaledBrush(Value);
						default:
							break;
					}
				}
				
				return this.Fill;
			}
		}
		#endregion // Fill
		#region Stroke
		/// <summary>
		/// Identifies the <see cref="Stroke"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty StrokeProperty = DependencyProperty.Register("Stroke", typeof(System.Windows.Media.Brush), typeof(MapElement), new PropertyMetadata(delegate(DependencyObject sender, DependencyPropertyChangedEventArgs e)
		{
			(sender as MapElement).RefreshStrokeProperties(false);
			(sender as MapElement).OnPropertyChanged(e.Property, "Stroke", e.OldValue, e.NewValue);
		}));
		
		/// <summary>
		/// Gets/sets the brush used to outline this map element.
		/// </summary>
		/// <remarks>
		/// <para class="note"><b>Note</b>: this property returns null by default.<br/></para>
		/// </remarks>
		public System.Windows.Media.Brush Stroke
		{
			get
			{
				return (System.Windows.Media.Brush)this.GetValue(MapElement.StrokeProperty);
			}
			set
			{
				this.SetValue(MapElement.StrokeProperty, value);
			}
		}
		
		/// <summary>
		/// Gets the brush that will actually be used to outline this map element.
		/// </summary>
		/// <returns>
		/// <para class="body">
		/// <para>If the Stroke property has been set, that property setting will be used.  Otherwise, if parent element is not null, that property setting will be used.  Otherwise, null will be returned.</para>
		/// </para>
		/// </returns>
		/// <remarks>
		/// <para class="note"><b>Note</b>: this property returns the <see cref="Stroke"/> setting if specified; otherwise it returns the containing <see cref="Infragistics.Controls.Maps.MapLayer.Stroke">layer stroke</see>.<br/></para>
		/// </remarks>
		public virtual System.Windows.Media.Brush ActualStroke
		{
			get
			{
				if (this.Stroke != null)
				{
					return this.Stroke;
				}
				
				if (this.Layer == null)
				{
					return null;
				}
				
				return this.Layer.Stroke;
			}
		}
		#endregion // Stroke
		#region StrokeDashArray
		/// <summary>
		/// Identifies the <see cref="StrokeDashArray"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty StrokeDashArrayProperty = DependencyProperty.Register("StrokeDashArray", typeof(System.Windows.Media.DoubleCollection), typeof(MapElement), new PropertyMetadata(delegate(DependencyObject sender, DependencyPropertyChangedEventArgs e)
		{
			(sender as MapElement).RefreshStrokeProperties(false);
			(sender as MapElement).OnPropertyChanged(e.Property, "StrokeDashArray", e.OldValue, e.NewValue);
		}));
		
		/// <summary>
		/// Gets/sets the DoubleCollection used to define the dashes of the line used to outline this map element.
		/// </summary>
		/// <remarks>
		/// <para class="note"><b>Note</b>: this property returns null by default.<br/></para>
		/// </remarks>
		public System.Windows.Media.DoubleCollection StrokeDashArray
		{
			get
			{
				return (System.Windows.Media.DoubleCollection)this.GetValue(MapElement.StrokeDashArrayProperty);
			}
			set
			{
				this.SetValue(MapElement.StrokeDashArrayProperty, value);
			}
		}
		
		/// <summary>
		/// Gets the DoubleCollection that will actually be used to define the dashes of the line used to outline this map element.
		/// </summary>
		/// <returns>
		/// <para class="body">
		/// <para>If the StrokeDashArray property has been set, that property setting will be used.  Otherwise, if parent element is not null, that property setting will be used.  Otherwise, null will be returned.</para>
		/// </para>
		/// </returns>
		/// <remarks>
		/// <para class="note"><b>Note</b>: this property returns the <see cref="StrokeDashArray"/> setting if specified; otherwise it returns the containing <see cref="Infragistics.Controls.Maps.MapLayer.StrokeDashArray">layer StrokeDashArray</see>.<br/></para>
		/// </remarks>
		public virtual System.Windows.Media.DoubleCollection ActualStrokeDashArray
		{
			get
			{
				if (this.StrokeDashArray != null)
				{
					return this.StrokeDashArray;
				}
				
				if (this.Layer == null)
				{
					return null;
				}
				
				// The layer's array goes through ShapeUtil.Duplicate for each element, while the
				// element's own array is returned as it is.
				return Infragistics.ShapeUtil.Duplicate(this.Layer.StrokeDashArray);
			}
		}
		#endregion // StrokeDashArray
		#region StrokeDashCap
		/// <summary>
		/// Identifies the <see cref="StrokeDashCap"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty StrokeDashCapProperty = DependencyProperty.Register("StrokeDashCap", typeof(System.Windows.Media.PenLineCap), typeof(MapElement), new PropertyMetadata(delegate(DependencyObject sender, DependencyPropertyChangedEventArgs e)
		{
			(sender as MapElement).RefreshStrokeProperties(false);
			(sender as MapElement).OnPropertyChanged(e.Property, "StrokeDashCap", e.OldValue, e.NewValue);
		}));
		/// <summary>
		/// Gets/sets the PenLineCap used to define the cap of all of the dashes of the line used to outline this map element.
		/// </summary>
		/// <remarks>
		/// <para class="note"><b>Note</b>: if not specified, this StrokeDashCap property simply inherits the setting from the value of the <see cref="Infragistics.Controls.Maps.MapLayer.StrokeDashCap">containing layer StrokeDashCap</see>.<br/></para>
		/// </remarks>
		public System.Windows.Media.PenLineCap StrokeDashCap
		{
			get
			{
				return (System.Windows.Media.PenLineCap)this.GetValue(MapElement.StrokeDashCapProperty);
			}
			set
			{
				this.SetValue(MapElement.StrokeDashCapProperty, value);
			}
		}
		/// <summary>
		/// Gets the PenLineCap that will actually be used to define the cap of all of the dashes of the line used to outline this map element.
		/// </summary>
		/// <returns>
		/// <para class="body">
		/// <para>If the StrokeDashCap property has been set, that property setting will be used.  Otherwise, if parent element is not null, that property setting will be used.  Otherwise, PenLineCap.Flat will be returned.</para>
		/// </para>
		/// </returns>
		/// <remarks>
		/// <para class="note"><b>Note</b>: this property returns the <see cref="StrokeDashCap"/> setting if specified; otherwise it returns the containing <see cref="Infragistics.Controls.Maps.MapLayer.StrokeDashCap">layer StrokeDashCap</see>.<br/></para>
		/// </remarks>
		public virtual System.Windows.Media.PenLineCap ActualStrokeDashCap
		{
			get
			{
				// Same precedence as ActualFontStyle, with Flat as the neutral cap.
				object value = this.ReadLocalValue(MapElement.StrokeDashCapProperty);
				
				if (value != DependencyProperty.UnsetValue)
				{
					return (System.Windows.Media.PenLineCap)value;
				}
				else if (this.StrokeDashCap != System.Windows.Media.PenLineCap.Flat)
				{
					return this.StrokeDashCap;
				}
				else if (this.Layer == null)
				{
					return System.Windows.Media.PenLineCap.Flat;
				}
				
				return this.Layer.StrokeDashCap;
			}
		}
		#endregion // StrokeDashCap
		#region StrokeStartLineCap
		/// <summary>
		/// Identifies the <see cref="StrokeStartLineCap"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty StrokeStartLineCapProperty = DependencyProperty.Register("StrokeStartLineCap", typeof(System.Windows.Media.PenLineCap), typeof(MapElement), new PropertyMetadata(delegate(DependencyObject sender, DependencyPropertyChangedEventArgs e)
		{
			(sender as MapElement).RefreshStrokeProperties(false);
			(sender as MapElement).OnPropertyChanged(e.Property, "StrokeStartLineCap", e.OldValue, e.NewValue);
		}));
		
		/// <summary>
		/// Gets/sets the PenLineCap used to define the cap at the start of the line used to outline this map element.
		/// </summary>
		/// <remarks>
		/// <para class="note"><b>Note</b>: if not specified, this StrokeStartLineCap property simply inherits the setting from the value of the <see cref="Infragistics.Controls.Maps.MapLayer.StrokeStartLineCap">containing layer StrokeStartLineCap</see>.<br/></para>
		/// </remarks>
		public System.Windows.Media.PenLineCap StrokeStartLineCap
		{
			get
			{
				return (System.Windows.Media.PenLineCap)this.GetValue(MapElement.StrokeStartLineCapProperty);
			}
			set
			{
				this.SetValue(MapElement.StrokeStartLineCapProperty, value);
			}
		}
		/// <summary>
		/// Gets the PenLineCap that will actually be used to define the cap at the start of the line used to outline this map element.
		/// </summary>
		/// <returns>
		/// <para class="body">
		/// <para>If the StrokeStartLineCap property has been set, that property setting will be used.  Otherwise, if parent element is not null, that property setting will be used.  Otherwise, PenLineCap.Flat will be returned.</para>
		/// </para>
		/// </returns>
		/// <remarks>
		/// <para class="note"><b>Note</b>: this property returns the <see cref="StrokeStartLineCap"/> setting if specified; otherwise it returns the containing <see cref="Infragistics.Controls.Maps.MapLayer.StrokeStartLineCap">layer StrokeStartLineCap</see>.<br/></para>
		/// </remarks>
		public virtual System.Windows.Media.PenLineCap ActualStrokeStartLineCap
		{
			get
			{
				// Same precedence as ActualFontStyle, with Flat as the neutral cap.
				object value = this.ReadLocalValue(MapElement.StrokeStartLineCapProperty);
				
				if (value != DependencyProperty.UnsetValue)
				{
					return (System.Windows.Media.PenLineCap)value;
				}
				else if (this.StrokeStartLineCap != System.Windows.Media.PenLineCap.Flat)
				{
					return this.StrokeStartLineCap;
				}
				else if (this.Layer == null)
				{
					return System.Windows.Media.PenLineCap.Flat;
				}
				
				return this.Layer.StrokeStartLineCap;
			}
		}
		#endregion // StrokeStartLineCap
		#region StrokeEndLineCap
		/// <summary>
		/// Identifies the <see cref="StrokeEndLineCap"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty StrokeEndLineCapProperty = DependencyProperty.Register("StrokeEndLineCap", typeof(System.Windows.Media.PenLineCap), typeof(MapElement), new PropertyMetadata(delegate(DependencyObject sender, DependencyPropertyChangedEventArgs e)
		{
			(sender as MapElement).RefreshStrokeProperties(false);
			(sender as MapElement).OnPropertyChanged(e.Property, "StrokeEndLineCap", e.OldValue, e.NewValue);
		}));
		
		/// <summary>
		/// Gets/sets the PenLineCap used to define the cap at the end of the line used to outline this map element.
		/// </summary>
		/// <remarks>
		/// <para class="note"><b>Note</b>: if not specified, this StrokeEndLineCap property simply inherits the setting from the value of the <see cref="Infragistics.Controls.Maps.MapLayer.StrokeEndLineCap">containing layer StrokeEndLineCap</see>.<br/></para>
		/// </remarks>
		public System.Windows.Media.PenLineCap StrokeEndLineCap
		{
			get
			{
				return (System.Windows.Media.PenLineCap)this.GetValue(MapElement.StrokeEndLineCapProperty);
			}
			set
			{
				this.SetValue(MapElement.StrokeEndLineCapProperty, value);
			}
		}
		/// <summary>
		/// Gets the PenLineCap that will actually be used to define the cap at the end of the line used to outline this map element.
		/// </summary>
		/// <returns>
		/// <para class="body">
		/// <para>If the StrokeEndLineCap property has been set, that property setting will be used.  Otherwise, if parent element is not null, that property setting will be used.  Otherwise, PenLineCap.Flat will be returned.</para>
		/// </para>
		/// </returns>
		/// <remarks>
		/// <para class="note"><b>Note</b>: this property returns the <see cref="StrokeEndLineCap"/> setting if specified; otherwise it returns the containing <see cref="Infragistics.Controls.Maps.MapLayer.StrokeEndLineCap">layer StrokeEndLineCap</see>.<br/></para>
		/// </remarks>
		public virtual System.Windows.Media.PenLineCap ActualStrokeEndLineCap
		{
			get
			{
				// Same precedence as ActualFontStyle, with Flat as the neutral cap.
				object value = this.ReadLocalValue(MapElement.StrokeEndLineCapProperty);
				
				if (value != DependencyProperty.UnsetValue)
				{
					return (System.Windows.Media.PenLineCap)value;
				}
				else if (this.StrokeEndLineCap != System.Windows.Media.PenLineCap.Flat)
				{
					return this.StrokeEndLineCap;
				}
				else if (this.Layer == null)
				{
					return System.Windows.Media.PenLineCap.Flat;
				}
				
				return this.Layer.StrokeEndLineCap;
			}
		}
		#endregion // StrokeEndLineCap
		#region StrokeLineJoin
		/// <summary>
		/// Identifies the <see cref="StrokeLineJoin"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty StrokeLineJoinProperty = DependencyProperty.Register("StrokeLineJoin", typeof(System.Windows.Media.PenLineJoin), typeof(MapElement), new PropertyMetadata(delegate(DependencyObject sender, DependencyPropertyChangedEventArgs e)
		{
			MapElement me = sender as MapElement;

			me.RefreshStrokeProperties(false);
			me.OnPropertyChanged(e.Property, "StrokeLineJoin", e.OldValue, e.NewValue);
		}));
		
		/// <summary>
		/// Gets/sets the PenLineJoin used to describe the characteristics of the joins at each vertex of the line used to outline this map element.
		/// </summary>
		/// <remarks>
		/// <para class="note"><b>Note</b>: if not specified, this StrokeLineJoin property simply inherits the setting from the value of the <see cref="Infragistics.Controls.Maps.MapLayer.StrokeLineJoin">containing layer StrokeLineJoin</see>.<br/></para>
		/// </remarks>
		public System.Windows.Media.PenLineJoin StrokeLineJoin
		{
			get
			{
				return (System.Windows.Media.PenLineJoin)this.GetValue(MapElement.StrokeLineJoinProperty);
			}
			set
			{
				this.SetValue(MapElement.StrokeLineJoinProperty, value);
			}
		}
		/// <summary>
		/// Gets the PenLineJoin that will actually be used to describe the characteristics of the joins at each vertex of the line used to outline this map element.
		/// </summary>
		/// <returns>
		/// <para class="body">
		/// <para>If the StrokeLineJoin property has been set, that property setting will be used.  Otherwise, if parent element is not null, that property setting will be used.  Otherwise, PenLineJoin.Miter will be returned.</para>
		/// </para>
		/// </returns>
		/// <remarks>
		/// <para class="note"><b>Note</b>: this property returns the <see cref="StrokeLineJoin"/> setting if specified; otherwise it returns the containing <see cref="Infragistics.Controls.Maps.MapLayer.StrokeLineJoin">layer StrokeLineJoin</see>.<br/></para>
		/// </remarks>
		public virtual System.Windows.Media.PenLineJoin ActualStrokeLineJoin
		{
			get
			{
				// Same precedence as ActualFontStyle, with Miter as the neutral join.
				object value = this.ReadLocalValue(MapElement.StrokeLineJoinProperty);
				
				if (value != DependencyProperty.UnsetValue)
				{
					return (System.Windows.Media.PenLineJoin)value;
				}
				else if (this.StrokeLineJoin != System.Windows.Media.PenLineJoin.Miter)
				{
					return this.StrokeLineJoin;
				}
				else if (this.Layer == null)
				{
					return System.Windows.Media.PenLineJoin.Miter;
				}
				
				return this.Layer.StrokeLineJoin;
			}
		}
		#endregion // StrokeLineJoin
		#region StrokeMiterLimit
		/// <summary>
		/// Identifies the <see cref="StrokeMiterLimit"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty StrokeMiterLimitProperty = DependencyProperty.Register("StrokeMiterLimit", typeof(double), typeof(MapElement), new PropertyMetadata(delegate(DependencyObject sender, DependencyPropertyChangedEventArgs e)
		{
			(sender as MapElement).RefreshStrokeProperties(false);
			(sender as MapElement).OnPropertyChanged(e.Property, "StrokeMiterLimit", e.OldValue, e.NewValue);
		}));
		
		/// <summary>
		/// Gets/sets the limit at which miter joints for the line used to outline this map element transition to bevel joints.
		/// </summary>
		/// <remarks>
		/// <para class="note"><b>Note</b>: this property returns 0 by default.<br/></para>
		/// </remarks>
		public double StrokeMiterLimit
		{
			get
			{
				return (double)this.GetValue(MapElement.StrokeMiterLimitProperty);
			}
			set
			{
				this.SetValue(MapElement.StrokeMiterLimitProperty, value);
			}
		}
		
		/// <summary>
		/// Gets the limit at which miter joints for the line used to outline this map element transition to bevel joints.
		/// </summary>
		/// <returns>
		/// <para class="body">
		/// <para>If the StrokeMiterLimit property has been set, that property setting will be used.  Otherwise, if parent element is not null, that property setting will be used.  Otherwise, 0 will be returned.</para>
		/// </para>
		/// </returns>
		/// <remarks>
		/// <para class="note"><b>Note</b>: this property returns the <see cref="StrokeMiterLimit"/> setting if specified; otherwise it returns the containing <see cref="Infragistics.Controls.Maps.MapLayer.StrokeMiterLimit">layer StrokeMiterLimit</see>.<br/></para>
		/// </remarks>
		public virtual double ActualStrokeMiterLimit
		{
			get
			{
				// 0 is treated as unset, so the layer's limit applies, or 0 when there is no
				// layer.
				if (this.StrokeMiterLimit != 0)
				{
					return StrokeMiterLimit;
				}
				
				if (this.Layer == null)
				{
					return 0;
				}
				
				return this.Layer.StrokeMiterLimit;
			}
		}
		#endregion // StrokeMiterLimit
		#region StrokeThickness
		/// <summary>
		/// Identifies the <see cref="StrokeThickness"/> dependency property.
		/// </summary>
		public static readonly DependencyProperty StrokeThicknessProperty = DependencyProperty.Register("StrokeThickness", typeof(double), typeof(MapElement), new PropertyMetadata(delegate(DependencyObject sender, DependencyPropertyChangedEventArgs e)
		{
			(sender as MapElement).RefreshStrokeProperties(false);
			(sender as MapElement).OnPropertyChanged(e.Property, "StrokeThickness", e.OldValue, e.NewValue);
		}));
		
		/// <summary>
		/// Gets/sets the width of the line with which this map element presents its outline on the Map control.
		/// </summary>
		/// <value>Must be non-negative (≥0). Default: 0</value>
		/// <remarks>
		/// <para class="note"><b>Note</b>: this property returns 0 by default.<br/></para>
		/// </remarks>
		public double StrokeThickness
		{
			get
			{
				return (double)this.GetValue(MapElement.StrokeThicknessProperty);
			}
			set
			{
				this.SetValue(MapElement.StrokeThicknessProperty, value);
			}
		}
		
		/// <summary>
		/// Gets the width of the line with which this map element presents its outline on the Map control.
		/// </summary>
		/// <returns>
		/// <para class="body">
		/// <para>If the StrokeThickness property has been set, that property setting will be used.  Otherwise, if parent element is not null, that property setting will be used.  Otherwise, 1 will be returned.</para>
		/// </para>
		/// </returns>
		/// <remarks>
		/// <para class="note"><b>Note</b>: this property returns the <see cref="StrokeThickness"/> setting if specified; otherwise it returns the containing <see cref="Infragistics.Controls.Maps.MapLayer.StrokeThickness">layer StrokeThickness</see>.<br/></para>
		/// </remarks>
		public virtual double ActualStrokeThickness
		{
			get
			{
				// 0 is treated as unset, so an element cannot ask for a thickness of 0 over a
				// layer's non-zero value. With no layer the result is 1.
				if (this.StrokeThickness != 0)
				{
					return this.StrokeThickness;
				}
				
				if (this.Layer == null)
				{
					return 1;
				}
				
				return this.Layer.StrokeThickness;
			}
		}
		#endregion // StrokeThickness
		#endregion // Element/Presentation Properties

		#region Events

		#region Visual

		internal void Visual_MouseLeftButtonUp(object sender, MouseButtonEventArgs e)
		{
			// These handlers assume Layer and Map are non-null. They are wired only in Render and
			// RefreshValueViewer, which already need a Layer.
			this.Layer.Map.StateMachine.Dispatch(MapStateTrigger.Element_MouseLeftButtonUp, this, e);
		}
		internal void Visual_MouseLeftButtonDown(object sender, MouseButtonEventArgs e)
		{
			this.Layer.Map.StateMachine.Dispatch(MapStateTrigger.Element_MouseLeftButtonDown, this, e);
		}
		internal void Visual_MouseLeave(object sender, MouseEventArgs e)
		{
			this.Layer.Map.StateMachine.Dispatch(MapStateTrigger.Element_MouseLeave, this, e);
		}
		internal void Visual_MouseEnter(object sender, MouseEventArgs e)
		{
			this.Layer.Map.StateMachine.Dispatch(MapStateTrigger.Element_MouseEnter, this, e);
		}
		internal void Visual_MouseMove(object sender, MouseEventArgs e)
		{
			this.Layer.Map.StateMachine.Dispatch(MapStateTrigger.Element_MouseMove, this, e);
		}
		internal void Visual_GotFocus(object sender, RoutedEventArgs e)
		{
			this.Layer.Map.StateMachine.Dispatch(MapStateTrigger.Element_GotFocus, this, e);
		}
		internal void Visual_LostFocus(object sender, RoutedEventArgs e)
		{
			this.Layer.Map.StateMachine.Dispatch(MapStateTrigger.Element_LostFocus, this, e);
		}
		internal void Visual_LostMouseCapture(object sender, RoutedEventArgs e)
		{
			this.Layer.Map.StateMachine.Dispatch(MapStateTrigger.Element_LostMouseCapture, this, e);
		}

		internal bool CaptureMouse()
		{
			// Capture is attempted only on a visible, hit-testable shape. Otherwise the method
			// returns false without calling CaptureMouse.
			return this.Visual != null
				&& this.Visual.Shape != null
				&& this.Visual.Shape.IsHitTestVisible
				&& this.Visual.Shape.Visibility == Visibility.Visible
				&& this.Visual.Shape.CaptureMouse();
		}

		#endregion // Visual
		internal void ReleaseMouseCapture()
		{
			if (this.Visual != null && this.Visual.Shape != null)
			{
				this.Visual.Shape.ReleaseMouseCapture();
			}
		}

		#endregion // Events

		#region Visual Management
		internal MapCullFlag CullFlag
		{
			get;
			set;
		}

		internal MapCullFlag Cull(Rect rect)
		{
			// The result is stored because OnPropertyChanged reads CullFlag to decide whether to
			// touch the visuals.
			return this.CullFlag = this.GetCull(rect);
		}

		internal virtual MapCullFlag GetCull(Rect rect)
		{
			// Full containment gives Visible and partial overlap gives Clipped. An empty WorldRect
			// is neither contained nor intersecting, so it is always Culled.
			if (rect.Contains(this.WorldRect))
			{
				return MapCullFlag.Visible;
			}
			else if (rect.IntersectsWith(this.WorldRect))
			{
				return MapCullFlag.Clipped;
			}

			return MapCullFlag.Culled;
		}

		internal MapElementVisual Visual
		{
			get;
			set;
		}

		internal void RefreshRenderTransformProperties()
		{
		}

		internal void RefreshInteractivityProperties()
		{
			if (this.Visual != null && this.Visual.Shape != null)
			{
				// Hit-testing follows ActualIsSensitive alone.
				this.Visual.Shape.IsHitTestVisible = this.ActualIsSensitive;
			}
		}

		internal void RefreshVisibilityProperties()
		{
			// Each part's z-index is the element's ZIndex plus an offset: shadow 0, shape 1, value
			// viewer 3, text shadow 4, text 5. For example, a ZIndex of 30 puts the shape at 31
			// and the caption at 35.
			var z = this.ActualZIndex;

			var zShadow = 0;
			var zShape = 1;
			var zValueViewer = 3;
			var zShadowTextBlock = 4;
			var zTextBlock = 5;
			

			// When the element stops being Visible, any running hover storyboard is ended first.
			if (this.Visual != null && this.Visual.HoverStoryboard != null
				&& this.ActualVisibility != Visibility.Visible)
			{
				this.Visual.HoverStoryboard.End();
			}

			if (this.Visual != null && this.Visual.Shape != null)
			{
				this.Visual.Shape.Visibility = this.ActualVisibility;
				Canvas.SetZIndex(this.Visual.Shape, z + zShape);
			}

			if (this.Visual != null && this.Visual.ShadowShape != null)
			{
				this.Visual.ShadowShape.Visibility = this.ActualVisibility;
				Canvas.SetZIndex(this.Visual.ShadowShape, z + zShadow);
			}

			if (this.Visual != null && this.Visual.ValueViewer != null)
			{
				this.Visual.ValueViewer.Visibility = this.ActualVisibility;
				Canvas.SetZIndex(this.Visual.ValueViewer, z + zValueViewer);
			}

			if (this.Visual != null && this.Visual.TextBlocks != null)
			{
				foreach (var tb in this.Visual.TextBlocks)
				{
					tb.Element.Visibility = this.ActualVisibility;
					Canvas.SetZIndex(tb.Element, z + zTextBlock);

					if (tb.ShadowElement != null)
					{
						tb.ShadowElement.Visibility = this.ActualVisibility;
						Canvas.SetZIndex(tb.ShadowElement, z + zShadowTextBlock);
					}
				}
			}

		}
		internal void RefreshTextProperties(bool onlyScalling)
		{
			if (this.Visual != null && this.Visual.TextBlocks != null)
			{
				//FontFamily, FontWeight, Foreground.
				double currentViewportScale = this.GetCurrentViewportScale();
				// A scale of zero, a negative scale or NaN skips the whole pass, so 1/scale never
				// divides by zero.
				if (currentViewportScale > 0)
				{
					foreach (SmartTextBlock tb in this.Visual.TextBlocks)
					{
						if (!onlyScalling)
						{
							// Labels never take hit tests, so mouse input reaches the shape
							// beneath them.
							tb.Element.IsHitTestVisible = false;

							tb.Element.FontFamily = this.ActualFontFamily;
							tb.Element.FontWeight = this.ActualFontWeight;
							tb.Element.Foreground = this.ActualForeground;
							tb.Element.FontSize = this.ActualFontSize;
						}

						var transform = new ScaleTransform();
						// The inverse of the viewport scale cancels the canvas zoom. For example,
						// at scale 4 the label is scaled by 0.25, so its font keeps its size on
						// screen. Centring the transform makes the label shrink about its middle
						// rather than its top-left corner.
						transform.ScaleX = transform.ScaleY = 1 / currentViewportScale;
						var size = tb.GetSmartElementSize();
						transform.CenterX = size.Width / 2; ;
						transform.CenterY = size.Height / 2;
						tb.Element.RenderTransform = transform;

						if (tb.ShadowElement != null)
						{
							if (!onlyScalling)
							{
								tb.ShadowElement.IsHitTestVisible = false;
								tb.ShadowElement.FontFamily = tb.Element.FontFamily;
								tb.ShadowElement.FontWeight = tb.Element.FontWeight;
								tb.ShadowElement.FontSize = this.ActualFontSize;
							}

							// The shadow text shares the same transform instance, so the two
							// always scale together.
							tb.ShadowElement.RenderTransform = transform;
						}
					}
				}
			}
		}
		internal void RefreshShadowProperties(bool onlyScalling)
		{
			if (this.Visual == null)
			{
				return;
			}

			//ShadowFill, ShadowOffset.

			Point actualShadowOffset = this.ActualShadowOffset;
			Brush actualShadowFill = this.ActualShadowFill;

			// A shadow needs a finite, non-zero offset and a fill whose opacity is not zero. In
			// any other case the else branch removes the existing shadow parts.
			bool hasShadow = !System.Double.IsNaN(actualShadowOffset.X) && !System.Double.IsNaN(actualShadowOffset.Y)
				&& (actualShadowOffset.X != 0.0 || actualShadowOffset.Y != 0.0)
				&& actualShadowFill != null && actualShadowFill.Opacity != 0.0;
			double currentViewportScale = this.GetCurrentViewportScale();

			if (hasShadow && currentViewportScale > 0)
			{
				// The offset is in screen units and is divided by the scale. For example, an
				// offset of (4,2) at scale 2 becomes a translate of (2,1) on the canvas, which
				// shows as (4,2) on screen.
				double zoomRatio = 1 / currentViewportScale;

				#region Text Block

				if (this.Visual.TextBlocks != null)
				{
					foreach (SmartTextBlock tb in this.Visual.TextBlocks)
					{
						// Shadow text blocks and shadow shapes are created only on a full refresh.
						// A scaling-only pass just rescales the ones that already exist.
						if (tb.ShadowElement == null && !onlyScalling)
						{
							tb.ShadowElement = new TextBlock();
							tb.ShadowElement.IsHitTestVisible = false;
							tb.ShadowElement.FontFamily = tb.Element.FontFamily;
							tb.ShadowElement.FontWeight = tb.Element.FontWeight;
							tb.ShadowElement.Text = tb.Element.Text;
							tb.ShadowElement.FontSize = tb.Element.FontSize;
							tb.ShadowElement.RenderTransform = tb.Element.RenderTransform;

							// Shadow text goes to the same canvas as the captions. Its z-order
							// relative to them is set by RefreshVisibilityProperties.
							this.Layer.TextCanvas.Children.Add(tb.ShadowElement);
						}

						if (tb.ShadowElement != null)
						{
							// The shadow text offset is scaled the same way as the shape's
							// translate.
							tb.ShadowOffset = new Point() { X = actualShadowOffset.X * zoomRatio, Y = actualShadowOffset.Y * zoomRatio };
							tb.ShadowElement.Foreground = actualShadowFill;
						}
					}
				}

				#endregion // Text Block

				#region Shape

				if (this.Visual.Shape != null)
				{
					if (this.Visual.ShadowShape == null && !onlyScalling)
					{
						if (this.Visual.Shape is Polygon)
						{
							this.Visual.ShadowShape = new Polygon()
							{
								Points = Infragistics.ShapeUtil.Duplicate((this.Visual.Shape as Polygon).Points)
							};
						}
						if (this.Visual.Shape is Polyline)
						{
							this.Visual.ShadowShape = new Polyline()
							{
								Points = Infragistics.ShapeUtil.Duplicate((this.Visual.Shape as Polyline).Points)
							};
						}
						if (this.Visual.Shape is System.Windows.Shapes.Path)
						{
							this.Visual.ShadowShape = new System.Windows.Shapes.Path()
							{
								Data = Infragistics.GeometryUtil.Duplicate((this.Visual.Shape as System.Windows.Shapes.Path).Data)
							};
						}

						if (this.Visual.ShadowShape != null)
						{
							// The shadow shape's miter limit is set to 0.
							this.Visual.ShadowShape.StrokeMiterLimit = 0;
						}

						// The shadow shape shares the shape canvas. It sits below the shape
						// because RefreshVisibilityProperties gives it the lower z offset.
						this.Layer.ShapeCanvas.Children.Add(this.Visual.ShadowShape);
					}

					if (this.Visual.ShadowShape != null)
					{
						// Path elements paint their body with Stroke (see RefreshFillProperties),
						// so their shadow is a stroke of the element's thickness. Other shapes get
						// a filled shadow with an outline that stays 3 pixels wide at any zoom.
						if (this is PathElement)
						{
							if (!onlyScalling)
							{
								this.Visual.ShadowShape.Fill = null;
								this.Visual.ShadowShape.Stroke = actualShadowFill;
							}
							this.Visual.ShadowShape.StrokeThickness = this.ActualStrokeThickness * zoomRatio;
						}
						else
						{
							if (!onlyScalling)
							{
								this.Visual.ShadowShape.Fill = actualShadowFill;
								this.Visual.ShadowShape.Stroke = this.ActualShadowStroke;
							}
							this.Visual.ShadowShape.StrokeThickness = 3.0 * zoomRatio;
						}

						this.Visual.ShadowShape.IsHitTestVisible = false;

						this.Visual.ShadowShape.RenderTransform = new TranslateTransform()
						{
							X = actualShadowOffset.X * zoomRatio,
							Y = actualShadowOffset.Y * zoomRatio
						};
					}
				}

				#endregion // Shape
			}
			else
			{
				if (this.Visual.TextBlocks != null)
				{
					foreach (SmartTextBlock tb in this.Visual.TextBlocks)
					{
						if (tb.ShadowElement != null)
						{
							// This removal path requires Layer to be non-null.
							this.Layer.TextCanvas.Children.Remove(tb.ShadowElement);
							tb.ShadowElement = null;
						}
					}
				}
				if (this.Visual.ShadowShape != null)
				{
					this.Layer.ShapeCanvas.Children.Remove(this.Visual.ShadowShape);
					this.Visual.ShadowShape = null;
				}
			}
		}
		internal void RefreshStrokeProperties(bool onlyScalling)
		{
			if (this.Visual != null && this.Visual.Shape != null)
			{
				//Stroke, StrokeDashArray, StrokeDashCap, StrokeEndLineCap via PolyLine and PolyGon, StrokeLineJoin, StrokeMiterLimit, StrokeStartLineCap via PolyLine and PolyGon, StrokeThickness

				double currentViewportScale = this.GetCurrentViewportScale();

				if (currentViewportScale > 0)
				{
					if (!onlyScalling)
					{
						// On a PathElement, Stroke holds the fill brush set by
						// RefreshFillProperties, so the outline brush must not overwrite it.
						if (!(this is PathElement))
						{
							this.Visual.Shape.Stroke = this.ActualStroke;
						}
						this.Visual.Shape.StrokeDashArray = this.ActualStrokeDashArray;
						this.Visual.Shape.StrokeDashCap = this.ActualStrokeDashCap;
						this.Visual.Shape.StrokeEndLineCap = this.ActualStrokeEndLineCap;
						this.Visual.Shape.StrokeLineJoin = this.ActualStrokeLineJoin;
						this.Visual.Shape.StrokeStartLineCap = this.ActualStrokeStartLineCap;
					}
					// Thickness and miter limit are given in screen units. For example, a
					// thickness of 2 at scale 4 becomes 0.5 on the canvas and so still shows 2
					// pixels wide.
					var zoomRatio = 1 / currentViewportScale;
					this.Visual.Shape.StrokeMiterLimit = this.ActualStrokeMiterLimit * zoomRatio;
					this.Visual.Shape.StrokeThickness = this.ActualStrokeThickness * zoomRatio;
				}
			}
		}
		internal void RefreshFillProperties()
		{
			//Fill.
			if (this.Visual != null && this.Visual.Shape != null)
			{
				// Path elements are open lines with no interior, so their "fill" colour is applied
				// as the stroke.
				if (this is PathElement)
				{
					this.Visual.Shape.Stroke = this.ActualFill;
				}
				else
				{
					this.Visual.Shape.Fill = this.ActualFill;
				}
			}
		}
		internal void RefreshValueViewer(bool onlyScalling, bool useCache, bool reuseCurrent)
		{
			if (!onlyScalling)
			{
				// A viewer exists only while the symbol origin lies inside the layer's window
				// rect, so moving out of it drops the viewer on the next full refresh. Because of
				// short-circuiting, Layer is read only once Visual and a template are present.
				bool shouldCreateValueViewer = this.Visual != null && this.ActualValueTemplate != null
					&& this.Layer.WindowRect.Contains(this.ActualSymbolOrigin);
				bool valueViewerExists = this.Visual != null && this.Visual.ValueViewer != null;

				// With reuseCurrent, an existing viewer is kept when one would be created anyway.
				// In every other case the old viewer is removed before a new one is built.
				if (reuseCurrent && shouldCreateValueViewer && valueViewerExists)
				{
					return;
				}

				if (valueViewerExists)
				{
					this.DerenderValueViewer();
				}
				if (shouldCreateValueViewer)
				{
					try
					{
						this.Visual.ValueViewer = new MapValueViewer(this);

						this.Visual.ValueViewer.DataContext = this;

						// With useCache, the template is loaded once and its content object is
						// reused for later viewers. The cache field is per instance, so elements
						// never share content.
						if (!useCache || _mapValueViewerCache == null)
						{
							this.Visual.ValueViewer.Content = this.ActualValueTemplate.LoadContent();
							_mapValueViewerCache = this.Visual.ValueViewer.Content;
						}
						else
						{
							this.Visual.ValueViewer.Content = _mapValueViewerCache;
						}

						this.Visual.ValueViewer.MouseLeftButtonUp += this.Visual_MouseLeftButtonUp;
						this.Visual.ValueViewer.MouseLeftButtonDown += this.Visual_MouseLeftButtonDown;
						this.Visual.ValueViewer.MouseMove += this.Visual_MouseMove;
						this.Visual.ValueViewer.MouseEnter += this.Visual_MouseEnter;
						this.Visual.ValueViewer.MouseLeave += this.Visual_MouseLeave;
						this.Visual.ValueViewer.LostMouseCapture += this.Visual_LostMouseCapture;
						
						this.Layer.TextCanvas.Children.Add(this.Visual.ValueViewer);
						this.Visual.ValueViewer.Origin = this.ActualSymbolOrigin;
						// Measuring against an unbounded size yields the natural size. The viewer
						// is arranged at 0,0 with that size, and Origin carries its map position.
						this.Visual.ValueViewer.Measure(new Size(double.PositiveInfinity, double.PositiveInfinity));
						this.Visual.ValueViewer.Arrange(new Rect(0d, 0d,
							this.Visual.ValueViewer.DesiredSize.Width, this.Visual.ValueViewer.DesiredSize.Height));

						// Viewers created while the layer is animating are given
						// SmartPosition.Static.
						if (this.Layer.IsAnimationRunning)
						{
							this.Visual.ValueViewer.SmartPosition = Infragistics.SmartPosition.Static;
						}
					}
					catch
					{
						// Any failure while loading the template or setting up the viewer leaves
						// Visual with no viewer.
						this.Visual.ValueViewer = null;
					}
				}
			}

			if (this.Visual != null && this.Visual.ValueViewer != null)
			{
				double currentViewportScale = this.GetCurrentViewportScale();
				if (currentViewportScale > 0)
				{
					// This is the same inverse scale used for captions, so the viewer keeps a
					// constant size on screen. For example, a scale of 2 gives 0.5.
					double zoomRatio = 1 / currentViewportScale;

					ScaleTransform transform = new ScaleTransform() { ScaleX = zoomRatio, ScaleY = zoomRatio };
					this.Visual.ValueViewer.RenderTransform = transform;
				}
			}

		}
		internal virtual void RefreshScaleDependentProperties()
		{
			// The zoom pass: only scale-dependent values are refreshed, and cached viewer content
			// is reused.
			this.RefreshTextProperties(true);
			this.RefreshStrokeProperties(true);
			this.RefreshShadowProperties(true);
			this.RefreshValueViewer(true, true, false);
		}

		/// <summary>
		/// Resolves placeholder names. A readable CLR property of obj is tried first, then this
		/// element's custom properties, never obj's. Going through CustomProperties creates the
		/// dictionary, which turns HasCustomProperties true.
		/// </summary>
		internal object ElementPropertyValue(object obj, string propertyName)
		{
			var pi = obj.GetType().GetProperty(propertyName);

			if (pi != null && pi.CanRead)
				return pi.GetValue(obj, null);

			if (this.CustomProperties.TryGetValue(propertyName, out obj))
				return obj;

			return null;
		}

		internal void RefreshToolTip()
		{
			if (this.Visual != null && this.Visual.Shape != null)
			{
				//ToolTip.
				var oldToolTip = ToolTipService.GetToolTip(this.Visual.Shape);
				object newToolTip = this.ActualToolTip;

				// String tooltips are formatted on every refresh. The comparison below is between
				// objects, so it tests references, and a freshly formatted string is normally set
				// again.
				if (newToolTip is string)
					newToolTip = Infragistics.StringFormatUtil.Format(newToolTip as string, this, (obj, propertyName) => { return ElementPropertyValue(obj, propertyName); });


				if (oldToolTip != newToolTip)
				{
					if (newToolTip is FrameworkElement)
					{
						var ui = newToolTip as FrameworkElement;
						// A FrameworkElement can have only one logical parent, so it is detached
						// from a ContentControl host before it becomes this shape's tooltip. A
						// ToolTip parent is left as it is.
						if (!(ui.Parent is ToolTip) && ui.Parent is ContentControl)
						{
							var cc = (ui.Parent as ContentControl);
							if (cc.Content == newToolTip)
								cc.Content = null;
						}

						ToolTipService.SetToolTip(this.Visual.Shape, newToolTip);
					}
					else if (newToolTip is DataTemplate)
					{
						// The template is loaded only when the shape has no ContentControl tooltip
						// yet. An existing one is reused with its current content.
						var ttContentControl = ToolTipService.GetToolTip(this.Visual.Shape) as ContentControl;
						if (ttContentControl == null)
						{
							ttContentControl = new ContentControl();
							ttContentControl.DataContext = this;
							ttContentControl.Content = (newToolTip as DataTemplate).LoadContent();
						}
						ToolTipService.SetToolTip(this.Visual.Shape, ttContentControl);
					}
					else
						ToolTipService.SetToolTip(this.Visual.Shape, newToolTip);
				}
			}
		}

		internal void RefreshCaptionText()
		{
			if (this.Visual != null && this.Visual.TextBlocks != null)
			{
				// The caption is formatted once and the same text goes to both the text and its
				// shadow.
				string caption = Infragistics.StringFormatUtil.Format(this.ActualCaption, this, this.ElementPropertyValue);

				foreach (var textBlock in this.Visual.TextBlocks)
				{
					textBlock.Element.Text = caption;

					if (textBlock.ShadowElement != null)
					{
						textBlock.ShadowElement.Text = caption;
					}
				}
			}
		}
		#endregion // Visual Management

		#region Common Tasks
		internal virtual void Render()
		{
			if (this.Visual != null)
			{
				// Derender runs first so the shape's handlers and the canvas children from the
				// previous render are not added a second time. It leaves Visual null, so
				// RenderOverride has to build a new one.
				this.Derender();
			}
			this.RenderOverride();
			if (this.Visual != null && this.Visual.Shape != null)
			{
				this.Visual.Shape.MouseLeftButtonUp += this.Visual_MouseLeftButtonUp;
				this.Visual.Shape.MouseLeftButtonDown += this.Visual_MouseLeftButtonDown;
				this.Visual.Shape.MouseMove += this.Visual_MouseMove;
				this.Visual.Shape.MouseEnter += this.Visual_MouseEnter;
				this.Visual.Shape.MouseLeave += this.Visual_MouseLeave;
				this.Visual.Shape.LostMouseCapture += this.Visual_LostMouseCapture;
				this.Layer.ShapeCanvas.Children.Add(this.Visual.Shape);
			}
			if (this.Visual != null && this.Visual.TextBlocks != null)
			{
				foreach (var textBlock in this.Visual.TextBlocks)
				{
					this.Layer.TextCanvas.Children.Add(textBlock.Element);
				}
				// Caption text is set before the text and shadow refreshes below. Shadow text
				// blocks copy their text, font and transform from the main text blocks when they
				// are created.
				this.RefreshCaptionText();
			}
			this.RefreshTextProperties(false);
			this.RefreshShadowProperties(false);
			this.RefreshStrokeProperties(false);
			this.RefreshFillProperties();
			this.RefreshInteractivityProperties();
			this.RefreshToolTip();
			this.RefreshValueViewer(false, true, false);
			// Visibility runs last so its z-indexes and visibility also reach the shadow shapes
			// and the value viewer created by the calls above.
			this.RefreshVisibilityProperties();
		}

		internal virtual void Derender()
		{
			if (this.Visual != null && this.Visual.HoverStoryboard != null)
			{
				this.Visual.HoverStoryboard.End();
				this.Visual.HoverStoryboard = null;
			}
			if (this.Visual != null && this.Visual.Shape != null)
			{
				if (ToolTipService.GetToolTip(this.Visual.Shape) != null)
				{
					ToolTipService.SetToolTip(this.Visual.Shape, "");
				}
				// The handlers are removed so a discarded shape can no longer dispatch input on
				// behalf of this element.
				this.Visual.Shape.MouseLeftButtonUp -= this.Visual_MouseLeftButtonUp;
				this.Visual.Shape.MouseLeftButtonDown -= this.Visual_MouseLeftButtonDown;
				this.Visual.Shape.MouseMove -= this.Visual_MouseMove;
				this.Visual.Shape.MouseEnter -= this.Visual_MouseEnter;
				this.Visual.Shape.MouseLeave -= this.Visual_MouseLeave;
				this.Visual.Shape.LostMouseCapture -= this.Visual_LostMouseCapture;
				this.Layer.ShapeCanvas.Children.Remove(this.Visual.Shape);
				this.Visual.Shape = null;
			}
			if (this.Visual != null && this.Visual.ShadowShape != null)
			{
				this.Layer.ShapeCanvas.Children.Remove(this.Visual.ShadowShape);
				this.Visual.ShadowShape = null;
			}
			this.DerenderTextBlocks();
			if (this.Visual != null && this.Visual.ValueViewer != null)
			{

				this.DerenderValueViewer();
			}
			// A null Visual marks the element as not rendered, and every refresh method checks for
			// it.
			this.Visual = null;
		}

		internal void DerenderTextBlocks()
		{
			if (this.Visual != null && this.Visual.TextBlocks != null)
			{
				foreach (var textBlock in this.Visual.TextBlocks)
				{
					this.DerenderTextBlock(textBlock);
				}
				this.Visual.TextBlocks = null;
			}
		}
		internal void DerenderTextBlock(SmartTextBlock textBlock)
		{
			if (textBlock.ShadowElement != null)
			{
				this.Layer.TextCanvas.Children.Remove(textBlock.ShadowElement);
			}
			this.Layer.TextCanvas.Children.Remove(textBlock.Element);
		}

		/// <summary>
		/// Requires Visual, ValueViewer and Layer to be non-null. Content is cleared first to
		/// detach the content object. With the cache, that same object is handed to the next
		/// viewer, and an element can have only one parent.
		/// </summary>
		private void DerenderValueViewer()
		{
			this.Visual.ValueViewer.DataContext = null;
			this.Visual.ValueViewer.Content = null;
			this.Visual.ValueViewer.MouseLeftButtonUp -= this.Visual_MouseLeftButtonUp;
			this.Visual.ValueViewer.MouseLeftButtonDown -= this.Visual_MouseLeftButtonDown;
			this.Visual.ValueViewer.MouseMove -= this.Visual_MouseMove;
			this.Visual.ValueViewer.MouseEnter -= this.Visual_MouseEnter;
			this.Visual.ValueViewer.MouseLeave -= this.Visual_MouseLeave;
			this.Visual.ValueViewer.LostMouseCapture -= this.Visual_LostMouseCapture;

			this.Layer.TextCanvas.Children.Remove(this.Visual.ValueViewer);
			this.Visual.ValueViewer = null;
		}
		#endregion // Common Tasks
		#region Placement
		internal virtual void Place(Infragistics.SmartPlacer placer)
		{
			if (this.Visual != null)
			{
				var visibility = this.ActualVisibility;
				// The placer can set a label's opacity to 0 to drop it. Such labels become Hidden,
				// which keeps their layout; the rest follow the element's visibility.
				if (this.Visual.ValueViewer != null && this.Visual.ValueViewer is Infragistics.ISmartPlaceable && (this.Visual.ValueViewer as Infragistics.ISmartPlaceable) != null)
				{
					var ph = this.Visual.ValueViewer as Infragistics.ISmartPlaceable;
					placer.Place(ph);
					if (this.Visual.ValueViewer.Opacity == 0d)
					{
						this.Visual.ValueViewer.Visibility = Visibility.Hidden;
					}
					else
					{
						this.Visual.ValueViewer.Visibility = visibility;
					}
				}
				if (this.Visual.TextBlocks != null)
				{
					foreach (SmartTextBlock tb in this.Visual.TextBlocks)
					{
						if (tb != null)
						{
							placer.Place(tb);
							if (tb.Opacity == 0f)
							{
								tb.Visibility = Visibility.Hidden;
							}
							else
							{
								tb.Visibility = visibility;
							}
						}
					}
				}
			}
		}
		#endregion // Placement

		#region Utilities
		/// <summary>
		/// CurrentViewportScale holds the scale during a zoom animation. NaN or 0 means no
		/// animation is running, so the settled ViewportScale is used. Layer must be non-null here.
		/// </summary>
		protected double GetCurrentViewportScale()
		{
			//Use the CurrentViewPortScale if set (zoom animation).
			if (double.IsNaN(this.Layer.CurrentViewportScale) || this.Layer.CurrentViewportScale == 0.0)
			{
				return this.Layer.ViewportScale;
			}
			else
			{
				return this.Layer.CurrentViewportScale;
			}
		}
		#endregion // Utilities
		#region Events
		public event PropertyChangedEventHandler PropertyChanged;
		#region Fire OnPropertyChanged
		private void OnPropertyChanged(DependencyProperty dp, string name, object oldValue, object newValue)
		{
			var layer = this.Layer;
			var map = layer == null ? null : layer.Map;

			if (map != null)
			{
				map.OnElementPropertyChanged(this, name, oldValue, newValue);
			}
			// Visuals are refreshed here only for elements that are rendered and not culled.
			// Elements start as Culled, so a change made before the first Cull reaches only the
			// map and the PropertyChanged listeners.
			if (this.CullFlag != MapCullFlag.Culled && layer != null && this.Visual != null)
			{
				if (dp == CaptionProperty)
				{
					// Both sides are negated, so this is true only when the caption switches
					// between empty and non-empty, which decides whether text blocks exist at all.
					// For example, null to "Paris" re-renders; "Paris" to "Rome" does not pass
					// this test.
					if (!System.String.IsNullOrEmpty(oldValue as string) != !System.String.IsNullOrEmpty(newValue as string))
					{
						this.Render();
						layer.PlaceWindow();
					}
					else
					{
						this.RefreshCaptionText();
						layer.PlaceWindow();
					}
				}
				else if (dp == MapElement.ValueProperty || dp == ScaledValueProperty || dp == ToolTipProperty
					|| (dp == null && this.HasCustomProperty(name)))
				{
					this.RefreshCaptionText();
					this.RefreshToolTip();
					layer.PlaceWindow();
				}
			}
			if (this.PropertyChanged != null)
			{
				this.PropertyChanged(this, new PropertyChangedEventArgs(name));
			}
		}
		#endregion // Fire OnPropertyChanged
		#endregion // Events
		#region MapElementHoverBehavior

		/// <summary>
		/// Determines how the <see cref="MapElement"/> responds to mouse hover events.
		/// </summary>
		public MapElementHoverBehavior HoverBehavior { get; set; }
		#endregion
	}
}
