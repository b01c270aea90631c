using System;
using System.ComponentModel;
using System.Runtime.CompilerServices;
using System.Windows;
using Infragistics;
using System.Windows.Media;
using System.Windows.Media.Effects;

namespace Infragistics.Controls.Maps
{
	/// <summary>
    /// Represents a relation between two nodes.
    /// </summary>
	/// <remarks>
	/// <p class="body">
    /// A connection is defined between two <see cref="XamNetworkNode.Nodes"/> of a <see cref="Infragistics.Controls.Maps.XamNetworkNode"/>. Each connection holds the source and target nodes.
    /// The <see cref="NetworkNodeConnection"/> class defines the properties for the connection.
	/// </p> 
	/// </remarks>
		
	public class NetworkNodeConnection : DependencyObjectNotifier
	{
		#region Constructors

		#region public NetworkNodeConnection ()

		/// <summary>
		/// Initializes a new instance of the <see cref="NetworkNodeConnection"/> class.
		/// </summary>
		public NetworkNodeConnection ()
		{
			// The reflection helper is made before anything else, because Weight reads the bound
			// data through it.
			this.ChildrenProperty = new FastReflectionHelper();
			// Starts invalid, so the first read of Weight takes the value from the bound data.
			this.IsWeightInvalid = true;
		}
		#endregion //Constructor

		#region public NetworkNodeConnection (NetworkNodeNode source, NetworkNodeNode target)

		/// <summary>
		/// Initializes a new instance of the <see cref="NetworkNodeConnection"/> class.
		/// </summary>
		/// <param name="source">Source of the connection</param>
		/// <param name="target">Target of the connection</param>
		public NetworkNodeConnection(NetworkNodeNode source, NetworkNodeNode target) : this()
		{
			this.Source = source;
			this.Target = target;
		}

		#endregion //Constructor
		#endregion

		#region Const

#region LineCapSize
		internal const string LineCapSizePropertyName = "LineCapSize";
#endregion //LineCapSize

#region LineStartCapSize
		private const string LineStartCapSizePropertyName = "LineStartCapSize";
#endregion //LineStartCapSize

#region LineEndCapSize
		private const string LineEndCapSizePropertyName = "LineEndCapSize";
#endregion //LineEndCapSize

#region LineStartCap
		internal const string LineStartCapPropertyName = "LineStartCap";
#endregion //LineStartCap

#region LineEndCap
		internal const string LineEndCapPropertyName = "LineEndCap";
#endregion //LineEndCap

#region LineStyle
		internal const string LineStylePropertyName = "LineStyle";
#endregion //LineStyle

#region LineStartCapStyle
		internal const string LineStartCapStylePropertyName = "LineStartCapStyle";
#endregion //LineStartCapStyle

#region LineEndCapStyle
		internal const string LineEndCapStylePropertyName = "LineEndCapStyle";
#endregion //LineEndCapStyle

#region DefineConnectionCallback
		private const string DefineConnectionCallbackPropertyName = "DefineConnectionCallback";
#endregion //DefineConnectionCallback

#region Line
		internal const string LinePropertyName = "Line";
#endregion //Line

#region LineThickness
		internal const string LineThicknessPropertyName = "LineThickness";
#endregion //LineThickness

#region LineEffect
		internal const string LineEffectPropertyName = "LineEffect";
#endregion //LineEffect

#region Weight
		/// <summary>
		/// Backing field for Weight, which is filled in lazily from Data or set directly.
		/// </summary>
		private double _weight;
#endregion //Weight

		#region Visibility

		private const string VisibilityPropertyName = "Visibility";

		#endregion Visibility

		#endregion //Const

		#region Private Members

		/// <summary>
		/// While this is true, reading Weight tries to reload the value from Data through the
		/// source node's ConnectionWeightMemberPath.
		/// </summary>
		internal bool IsWeightInvalid;

		#endregion

		#region Public Properties

		#region LineCapSize

		/// <summary>
		/// Identifies the <see cref="LineCapSize"/> dependency property
		/// </summary>
		/// <seealso cref="LineCapSize"/>
		public static readonly DependencyProperty LineCapSizeProperty = DependencyProperty.Register(LineCapSizePropertyName, typeof(double?), typeof(NetworkNodeConnection),
				new PropertyMetadata(null, (sender, e) => ((NetworkNodeConnection)sender).OnPropertyUpdated(LineCapSizePropertyName, e.OldValue, e.NewValue)));

		/// <summary>
		/// Gets or sets the LineCapSize that is applied to the start and end cap of the connections.  This value can be overridden by <see cref="NetworkNodeConnection.LineStartCapSize"/> or <see cref="NetworkNodeConnection.LineEndCapSize"/>.
		/// </summary>
		/// <seealso cref="LineCapSizeProperty"/>
		[InfragisticsProperty(ObsoleteFeatureInformation.NetworkMigrationObsoleteMessage)]
		[Obsolete(ObsoleteFeatureInformation.NetworkMigrationMessage)]
		public double? LineCapSize
		{
			get
			{
				return (double?)this.GetValue(NetworkNodeConnection.LineCapSizeProperty);
			}
			set
			{
				this.SetValue(NetworkNodeConnection.LineCapSizeProperty, value);
			}
		}

		#endregion //LineCapSize

		#region LineStartCapSize
		/// <summary>
		/// Identifies the <see cref="LineStartCapSize"/> dependency property
		/// </summary>
		/// <seealso cref="LineStartCapSize"/>
		public static readonly DependencyProperty LineStartCapSizeProperty = DependencyProperty.Register(LineStartCapSizePropertyName, typeof(double?), typeof(NetworkNodeConnection),
				new PropertyMetadata(null, (sender, e) => ((NetworkNodeConnection)sender).OnPropertyUpdated(LineStartCapSizePropertyName, e.OldValue, e.NewValue)));

		/// <summary>
		/// Gets or sets the LineStartCapSize that is applied to the start cap of the connections.  
		/// </summary>
		/// <seealso cref="LineStartCapSizeProperty"/>
		[InfragisticsProperty(ObsoleteFeatureInformation.NetworkMigrationObsoleteMessage)]
		[Obsolete(ObsoleteFeatureInformation.NetworkMigrationMessage)]
		public double? LineStartCapSize
		{
			get
			{
				return (double?)this.GetValue(NetworkNodeConnection.LineStartCapSizeProperty);
			}
			set
			{
				this.SetValue(NetworkNodeConnection.LineStartCapSizeProperty, value);
			}
		}

		#endregion //LineStartCapSize

		#region LineEndCapSize

		/// <summary>
		/// Identifies the <see cref="LineEndCapSize"/> dependency property
		/// </summary>
		/// <seealso cref="LineEndCapSize"/>
		public static readonly DependencyProperty LineEndCapSizeProperty = DependencyProperty.Register(LineEndCapSizePropertyName, typeof(double?), typeof(NetworkNodeConnection),
				new PropertyMetadata(null, (sender, e) => ((NetworkNodeConnection)sender).OnPropertyUpdated(LineEndCapSizePropertyName, e.OldValue, e.NewValue)));

		/// <summary>
		/// Gets or sets the LineEndCapSize that is applied to the end cap of the connections.  
		/// </summary>
		/// <seealso cref="LineEndCapSizeProperty"/>
		[InfragisticsProperty(ObsoleteFeatureInformation.NetworkMigrationObsoleteMessage)]
		[Obsolete(ObsoleteFeatureInformation.NetworkMigrationMessage)]
		public double? LineEndCapSize
		{
			get
			{
				return (double?)this.GetValue(NetworkNodeConnection.LineEndCapSizeProperty);
			}
			set
			{
				this.SetValue(NetworkNodeConnection.LineEndCapSizeProperty, value);
			}
		}

		#endregion //LineEndCapSize

		#region LineStartCap

		/// <summary>
		/// Identifies the <see cref="LineStartCap"/> dependency property
		/// </summary>
		/// <seealso cref="LineStartCap"/>
		public static readonly DependencyProperty LineStartCapProperty = DependencyProperty.Register(LineStartCapPropertyName, typeof(LineCap?), typeof(NetworkNodeConnection),
				new PropertyMetadata(null, (sender, e) => ((NetworkNodeConnection)sender).OnPropertyUpdated(LineStartCapPropertyName, e.OldValue, e.NewValue)));

		/// <summary>
		/// Gets or sets the LineStartCap that is applied to the start of the connections.  
		/// </summary>
		/// <seealso cref="LineStartCapProperty"/>
		[InfragisticsProperty(ObsoleteFeatureInformation.NetworkMigrationObsoleteMessage)]
		[Obsolete(ObsoleteFeatureInformation.NetworkMigrationMessage)]
		public LineCap? LineStartCap
		{
			get
			{
				return (LineCap?)this.GetValue(NetworkNodeConnection.LineStartCapProperty);
			}
			set
			{
				this.SetValue(NetworkNodeConnection.LineStartCapProperty, value);
			}
		}

		#endregion //LineStartCap

		#region LineEndCap

		/// <summary>
		/// Identifies the <see cref="LineEndCap"/> dependency property
		/// </summary>
		/// <seealso cref="LineEndCap"/>
		public static readonly DependencyProperty LineEndCapProperty = DependencyProperty.Register(LineEndCapPropertyName, typeof(LineCap?), typeof(NetworkNodeConnection),
				new PropertyMetadata(null, (sender, e) => ((NetworkNodeConnection)sender).OnPropertyUpdated(LineEndCapPropertyName, e.OldValue, e.NewValue)));

		/// <summary>
		/// Gets or sets the LineEndCap that is applied to the end of the connections.  
		/// </summary>
		/// <seealso cref="LineEndCapProperty"/>
		[InfragisticsProperty(ObsoleteFeatureInformation.NetworkMigrationObsoleteMessage)]
		[Obsolete(ObsoleteFeatureInformation.NetworkMigrationMessage)]
		public LineCap? LineEndCap
		{
			get
			{
				return (LineCap?)this.GetValue(NetworkNodeConnection.LineEndCapProperty);
			}
			set
			{
				this.SetValue(NetworkNodeConnection.LineEndCapProperty, value);
			}
		}

		#endregion //LineEndCap

		#region LineStyle

		/// <summary>
		/// Identifies the <see cref="LineStyle"/> dependency property
		/// </summary>
		/// <seealso cref="LineStyle"/>
		public static readonly DependencyProperty LineStyleProperty = DependencyProperty.Register(LineStylePropertyName, typeof(Style), typeof(NetworkNodeConnection),
				new PropertyMetadata(null, (sender, e) => ((NetworkNodeConnection)sender).OnPropertyUpdated(LineStylePropertyName, e.OldValue, e.NewValue)));

		/// <summary>
		/// Gets or sets the LineStyle that is applied to the connections.
		/// </summary>
		/// <remarks>
		/// <p class="body">
		/// The style's target type is a <b>Path</b> object. 
		/// </p>
		/// </remarks>
		/// <seealso cref="LineStyleProperty"/>
		[AllowNull]
		[TypeConverter(typeof(Infragistics.Shared.NullableTypeConverter<Style>))]
		[InfragisticsProperty(ObsoleteFeatureInformation.NetworkMigrationObsoleteMessage)]
		[Obsolete(ObsoleteFeatureInformation.NetworkMigrationMessage)]
		public Style LineStyle
		{
			get
			{
				return (Style)this.GetValue(NetworkNodeConnection.LineStyleProperty);
			}
			set
			{
				this.SetValue(NetworkNodeConnection.LineStyleProperty, value);
			}
		}

		#endregion //LineStyle

		#region LineStartCapStyle

		/// <summary>
		/// Identifies the <see cref="LineStartCapStyle"/> dependency property
		/// </summary>
		/// <seealso cref="LineStartCapStyle"/>
		public static readonly DependencyProperty LineStartCapStyleProperty = DependencyProperty.Register(LineStartCapStylePropertyName, typeof(Style), typeof(NetworkNodeConnection),
				new PropertyMetadata(null, (sender, e) => ((NetworkNodeConnection)sender).OnPropertyUpdated(LineStartCapStylePropertyName, e.OldValue, e.NewValue)));

		/// <summary>
		/// Gets or sets the LineStartCapStyle that is applied to the start cap of the connections.  
		/// </summary>
		/// <seealso cref="LineStartCapStyleProperty"/>
		[AllowNull]
		[TypeConverter(typeof(Infragistics.Shared.NullableTypeConverter<Style>))]
		[InfragisticsProperty(ObsoleteFeatureInformation.NetworkMigrationObsoleteMessage)]
		[Obsolete(ObsoleteFeatureInformation.NetworkMigrationMessage)]
		public Style LineStartCapStyle
		{
			get
			{
				return (Style)this.GetValue(NetworkNodeConnection.LineStartCapStyleProperty);
			}
			set
			{
				this.SetValue(NetworkNodeConnection.LineStartCapStyleProperty, value);
			}
		}

		#endregion //LineStartCapStyle

		#region LineEndCapStyle

		/// <summary>
		/// Identifies the <see cref="LineEndCapStyle"/> dependency property
		/// </summary>
		/// <seealso cref="LineEndCapStyle"/>
		public static readonly DependencyProperty LineEndCapStyleProperty = DependencyProperty.Register(LineEndCapStylePropertyName, typeof(Style), typeof(NetworkNodeConnection),
				new PropertyMetadata(null, (sender, e) => ((NetworkNodeConnection)sender).OnPropertyUpdated(LineEndCapStylePropertyName, e.OldValue, e.NewValue)));

		/// <summary>
		/// Gets or sets the LineEndCapStyle that is applied to the end cap of the connections.  
		/// </summary>
		/// <seealso cref="LineEndCapStyleProperty"/>
		[AllowNull]
		[TypeConverter(typeof(Infragistics.Shared.NullableTypeConverter<Style>))]
		[InfragisticsProperty(ObsoleteFeatureInformation.NetworkMigrationObsoleteMessage)]
		[Obsolete(ObsoleteFeatureInformation.NetworkMigrationMessage)]
		public Style LineEndCapStyle
		{
			get
			{
				return (Style)this.GetValue(NetworkNodeConnection.LineEndCapStyleProperty);
			}
			set
			{
				this.SetValue(NetworkNodeConnection.LineEndCapStyleProperty, value);
			}
		}

		#endregion //LineEndCapStyle

#region DefineConnectionCallbackProperty
		/// <summary>
		/// Identifies the <see cref="DefineConnectionCallback"/> dependency property
		/// </summary>
		/// <seealso cref="DefineConnectionCallback"/>
		public static readonly DependencyProperty DefineConnectionCallbackProperty = DependencyProperty.Register(DefineConnectionCallbackPropertyName, typeof(Func<NetworkNodeConnection, Point, Point, Point, Point, FrameworkElement>), typeof(NetworkNodeConnection),
				new PropertyMetadata(null, (sender, e) => ((NetworkNodeConnection)sender).OnPropertyUpdated(DefineConnectionCallbackPropertyName, e.OldValue, e.NewValue)));

		/// <summary>
		/// Gets or sets the DefineConnectionCallback that is applied to the connections.  
		/// </summary>
		/// <seealso cref="DefineConnectionCallbackProperty"/>
		[InfragisticsProperty(ObsoleteFeatureInformation.NetworkMigrationObsoleteMessage)]
		[Obsolete(ObsoleteFeatureInformation.NetworkMigrationMessage)]
		public Func<NetworkNodeConnection, Point, Point, Point, Point, FrameworkElement> DefineConnectionCallback
		{
			get
			{
				return (Func<NetworkNodeConnection, Point, Point, Point, Point, FrameworkElement>)this.GetValue(NetworkNodeConnection.DefineConnectionCallbackProperty);
			}
			set
			{
				this.SetValue(NetworkNodeConnection.DefineConnectionCallbackProperty, value);
			}
		}
#endregion //DefineConnectionCallback

		#region Line

		/// <summary>
		/// Identifies the <see cref="Line"/> dependency property
		/// </summary>
		/// <seealso cref="Line"/>
		public static readonly DependencyProperty LineProperty = DependencyProperty.Register(LinePropertyName, typeof(Brush), typeof(NetworkNodeConnection),
				new PropertyMetadata(null, (sender, e) => ((NetworkNodeConnection)sender).OnPropertyUpdated(LinePropertyName, e.OldValue, e.NewValue)));

		/// <summary>
		/// Gets or sets the Line that is applied to the connections.  
		/// </summary>
		/// <seealso cref="LineProperty"/>
		[AllowNull]
		[InfragisticsProperty(ObsoleteFeatureInformation.NetworkMigrationObsoleteMessage)]
		[Obsolete(ObsoleteFeatureInformation.NetworkMigrationMessage)]
		public Brush Line
		{
			get
			{
				return (Brush)this.GetValue(NetworkNodeConnection.LineProperty);
			}
			set
			{
				this.SetValue(NetworkNodeConnection.LineProperty, value);
			}
		}

		#endregion //Line

		#region LineThickness

		/// <summary>
		/// Identifies the <see cref="LineThickness"/> dependency property
		/// </summary>
		/// <seealso cref="LineThickness"/>
		public static readonly DependencyProperty LineThicknessProperty = DependencyProperty.Register(LineThicknessPropertyName, typeof(double?), typeof(NetworkNodeConnection),
				new PropertyMetadata(null, (sender, e) => ((NetworkNodeConnection)sender).OnPropertyUpdated(LineThicknessPropertyName, e.OldValue, e.NewValue)));

		/// <summary>
		/// Gets or sets the LineThickness that is applied to the connections.  
		/// </summary>
		/// <seealso cref="LineThicknessProperty"/>
		[InfragisticsProperty(ObsoleteFeatureInformation.NetworkMigrationObsoleteMessage)]
		[Obsolete(ObsoleteFeatureInformation.NetworkMigrationMessage)]
		public double? LineThickness
		{
			get
			{
				return (double?)this.GetValue(NetworkNodeConnection.LineThicknessProperty);
			}
			set
			{
				this.SetValue(NetworkNodeConnection.LineThicknessProperty, value);
			}
		}

		#endregion //LineThickness

		#region LineEffect

		/// <summary>
		/// Identifies the <see cref="LineEffect"/> dependency property
		/// </summary>
		/// <seealso cref="LineEffect"/>
		public static readonly DependencyProperty LineEffectProperty = DependencyProperty.Register(LineEffectPropertyName, typeof(Effect), typeof(NetworkNodeConnection),
				new PropertyMetadata(null, (sender, e) => ((NetworkNodeConnection)sender).OnPropertyUpdated(LineEffectPropertyName, e.OldValue, e.NewValue)));

		/// <summary>
		/// Gets or sets the LineEffect that is applied to the connections.  
		/// </summary>
		/// <seealso cref="LineEffectProperty"/>
		[AllowNull]
		[TypeConverter(typeof(Infragistics.Shared.NullableTypeConverter<Effect>))]
		[InfragisticsProperty(ObsoleteFeatureInformation.NetworkMigrationObsoleteMessage)]
		[Obsolete(ObsoleteFeatureInformation.NetworkMigrationMessage)]
		public Effect LineEffect
		{
			get
			{
				return (Effect)this.GetValue(NetworkNodeConnection.LineEffectProperty);
			}
			set
			{
				this.SetValue(NetworkNodeConnection.LineEffectProperty, value);
			}
		}

		#endregion //LineEffect

		#region Data

		/// <summary>
		/// Gets the underlying data bound item for this <see cref="NetworkNodeConnection"/>.
		/// </summary>
		/// <remarks>
		/// <p class="body">
		/// This property returns the data object that this connection is bound to.
		/// </p>
		/// </remarks>
		[InfragisticsProperty(ObsoleteFeatureInformation.NetworkMigrationObsoleteMessage)]
		[Obsolete(ObsoleteFeatureInformation.NetworkMigrationMessage)]
		public object Data { get; internal set; }

		#endregion //Data

		#region Weight
		/// <summary>
		/// Gets or sets the weight of the connection.
		/// </summary>
		/// <remarks>
		/// <p class="body">
		/// This property return weight for the specified <see cref="NetworkNodeConnection"/>.
		/// </p>
		/// </remarks>
		[InfragisticsProperty(ObsoleteFeatureInformation.NetworkMigrationObsoleteMessage)]
		[Obsolete(ObsoleteFeatureInformation.NetworkMigrationMessage)]
		public double Weight
		{
			get
			{
				// When the source node has no NodeLayout, the flag stays set and the cached value
				// is returned, which is 0 until it is set. The next read tries again.
				if (IsWeightInvalid)
				{
					if (this.Source.NodeLayout != null)
					{
                        _weight = Convert.ToDouble(this.GetMemberPathValue(this.Data, this.Source.NodeLayout.ConnectionWeightMemberPath));
						IsWeightInvalid = false;
					}
				}
				return _weight;
			}
			set
			{
				// Changes within 1e-5 are ignored, so no change is raised for a difference that
				// small. Setting a value also stops any later reload from Data.
				if (Math.Abs(_weight - value) > 1e-005)
				{
					var oldValue = _weight;
					_weight = value;
					IsWeightInvalid = false;
					OnPropertyUpdated("Weight", oldValue, value);
				}
			}
		}

		#endregion //Weight

		#region Source

		/// <summary>
		/// Gets the source <see cref="NetworkNodeNode"/> of the connection.
		/// </summary>
		/// <value>
		/// Source <see cref="NetworkNodeNode"/> of the connection.
		/// </value>
		/// <remarks>
		/// <p class="body">
		/// This property gets the reference for the source <see cref="NetworkNodeNode"/> of the <see cref="NetworkNodeConnection"/>.
		/// </p>
		/// </remarks>
		[InfragisticsProperty(ObsoleteFeatureInformation.NetworkMigrationObsoleteMessage)]
		[Obsolete(ObsoleteFeatureInformation.NetworkMigrationMessage)]
		public NetworkNodeNode Source { get; internal set; }

		#endregion //Source

		#region Target

		/// <summary>
		/// Gets the target <see cref="NetworkNodeNode"/> of the connection.
		/// </summary>
		/// <value>
		/// Target <see cref="NetworkNodeNode"/> of the connection.
		/// </value>
		/// <remarks>
		/// <p class="body">
		/// This property gets the target <see cref="NetworkNodeNode"/> of the <see cref="NetworkNodeConnection"/>.
		/// </p>
		/// </remarks>
		[InfragisticsProperty(ObsoleteFeatureInformation.NetworkMigrationObsoleteMessage)]
		[Obsolete(ObsoleteFeatureInformation.NetworkMigrationMessage)]
		public NetworkNodeNode Target { get; internal set; }

		#endregion //Target

		#region NetworkNode
		/// <summary>
		/// Gets the network node which contains specific connection.
		/// </summary>
		[InfragisticsProperty(ObsoleteFeatureInformation.NetworkMigrationObsoleteMessage)]
		[Obsolete(ObsoleteFeatureInformation.NetworkMigrationMessage)]
		public XamNetworkNode NetworkNode { get; internal set; }

		#endregion //NetworkNode

		#region Visibility

		/// <summary>
		/// Identifies the <see cref="Visibility"/> dependency property
		/// </summary>
		/// <seealso cref="Visibility"/>
		public static readonly DependencyProperty VisibilityProperty = DependencyProperty.Register(VisibilityPropertyName, typeof(Visibility), typeof(NetworkNodeConnection),
			new PropertyMetadata(Visibility.Visible, (sender, e) => ((NetworkNodeConnection)sender).OnPropertyUpdated(VisibilityPropertyName, e.OldValue, e.NewValue)));

		/// <summary>
		/// This specifies the visibility of the connection. 
		/// </summary>
		/// <remarks>
		/// <p class="body">
		/// When this property is set to <b>Visibility.Collapsed</b> the connection is not shown and 
		/// is not included for layout purposes.
		/// </p>
		/// </remarks>
		[InfragisticsProperty(ObsoleteFeatureInformation.NetworkMigrationObsoleteMessage)]
		[Obsolete(ObsoleteFeatureInformation.NetworkMigrationMessage)]
		public Visibility Visibility
		{
			get
			{
				return (Visibility)this.GetValue(NetworkNodeConnection.VisibilityProperty);
			}
			set
			{
				this.SetValue(NetworkNodeConnection.VisibilityProperty, value);
			}
		}

		#endregion Visibility

		#region FastReflectionHelper

		internal FastReflectionHelper ChildrenProperty { get; set; }

		#endregion //FastReflectionHelper

		[InfragisticsProperty(ObsoleteFeatureInformation.NetworkMigrationObsoleteMessage)]
		[Obsolete(ObsoleteFeatureInformation.NetworkMigrationMessage)]
		internal bool IsIncludedInLayout
		{
			// A connection without a target is left out of grouping and layout, even when it is
			// visible.
			get { return this.IsVisible && this.Target != null; }
		}

		internal bool IsVisible
		{
			// Both Hidden and Collapsed count as not visible here.
			get { return this.Visibility == Visibility.Visible; }
		}

		#endregion //Public Properties

		#region Private methods

		/// <summary>
		/// Raises the property change first, and then asks the owning control to refresh. A
		/// connection not yet attached to a control only raises the notification.
		/// </summary>
		private void OnPropertyUpdated(string propertyName, object oldValue, object newValue)
		{
			this.OnPropertyChanged(propertyName);
			switch (propertyName)
			{
				case LineStartCapPropertyName:
				case LineEndCapPropertyName:
				case LineCapSizePropertyName:
				case LineStartCapSizePropertyName:
				case LineEndCapSizePropertyName:
				case DefineConnectionCallbackPropertyName:
				
					// Cap and callback changes alter the connection's shape, so the elements are
					// re-arranged. The node positions stay where they are.
					NetworkNode?.ArrangeElements(false, false);
					break;
				case LineStylePropertyName:
				case LineStartCapStylePropertyName:
				case LineEndCapStylePropertyName:
				case LinePropertyName:
				case LineThicknessPropertyName:
				case LineEffectPropertyName:
					// Changes to look only, such as brush, style or effect, re-arrange the
					// elements and leave the layout alone.
					NetworkNode?.ArrangeElements(false, false);
					break;
				case VisibilityPropertyName:
					if (this.NetworkNode != null)
					{
						// Hiding or showing a link can split or join groups. Setting the trigger
						// first makes the next Layout.Apply rebuild the groups before the
						// re-arrange.
						this.NetworkNode.LayoutUpdateTrigger = LayoutUpdateTriggerType.GraphStructureChanged;
						this.NetworkNode.RearrangeElements(false, true);
					}
					break;
				default:
					break;
			}
		}
		
		/// <summary>
		/// The shared helper's property name is changed on every call, so each call reads whatever
		/// member path it was last given.
		/// </summary>
		private object GetMemberPathValue(object context, string propertyName)
		{
			this.ChildrenProperty.PropertyName = propertyName;
			return this.ChildrenProperty.GetPropertyValue(context);
		}

		#endregion //Private methods
	}
}
