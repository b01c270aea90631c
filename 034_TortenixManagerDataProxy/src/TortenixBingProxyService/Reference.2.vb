' Defines data-contract classes for the DataContractSerializer that hold imagery metadata,
' elevation and sea-level results, compressed point lists, addresses, points, shapes, parsed query
' values and route paths. The first group inherits from Resource and reports edits through the
' inherited RaisePropertyChanged. Address, QueryParseValue, Shape and RoutePath implement change
' notification and extension data themselves, and Point gets both from Shape. Every data-member
' setter follows one pattern: it compares the new value with the stored one, stores it only when
' it differs, then raises a change event named after the property. KnownType entries let derived
' imagery metadata and points travel where a base type is declared.
Imports System.Runtime.Serialization

Namespace TortenixBingProxyService
    
    ''' <summary>
    ''' The serializer matches the data-contract Name and Namespace on the wire, not the VB class
    ''' name. Renaming the class is harmless, but changing Name or Namespace breaks exchange with
    ''' the other side. The two KnownType entries let a StaticMapMetadata or BirdseyeMetadata be
    ''' sent or received wherever ImageryMetadata is declared. A further subclass would need its own
    ''' entry here, or the serializer refuses that runtime type.
    ''' </summary>
    <System.Runtime.Serialization.DataContractAttribute(Name:="ImageryMetadata", [Namespace]:="http://schemas.microsoft.com/search/local/ws/rest/v1"),  _
     System.SerializableAttribute(),  _
     System.Runtime.Serialization.KnownTypeAttribute(GetType(StaticMapMetadata)),  _
     System.Runtime.Serialization.KnownTypeAttribute(GetType(BirdseyeMetadata)),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")>  _
    Public Class ImageryMetadata
        Inherits Resource
        
        ''' <summary>
        ''' OptionalField marks the field as possibly absent when the object goes through a
        ''' formatter under the Serializable attribute. A stream written without the field still
        ''' loads, and the field is left at Nothing or zero.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private imageHeightField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private imageUrlField As String
        
        ''' <summary>
        ''' Holds the array reference itself; the setter below assigns it directly, so the caller
        ''' and this object share the same elements.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private imageUrlSubdomainsField() As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private imageWidthField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private vintageEndField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private vintageStartField As String
        
        ''' <summary>
        ''' Value-type fields start at 0, so an instance that never received a zoom range reports
        ''' zoomMin and zoomMax both as 0 rather than as an absent value.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private zoomMaxField As Integer
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private zoomMinField As Integer
        
        ''' <summary>
        ''' With EmitDefaultValue set to False, a Nothing string is left out of the serialized
        ''' output instead of being written as an explicit null. The height is carried as text, so a
        ''' caller needing a number must parse it and handle Nothing.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false)>  _
        Public Property imageHeight() As String
            Get
                Return Me.imageHeightField
            End Get
            Set
                ' ReferenceEquals compares instances, not text. Assigning the same String object
                ' again does nothing, but assigning a different String holding equal characters
                ' still stores it and raises the notification. Assigning Nothing over Nothing is a
                ' no-op.
                If (Object.ReferenceEquals(Me.imageHeightField, value) <> true) Then
                    Me.imageHeightField = value
                    ' The name passed must match the property name exactly, because listeners that
                    ' bind by name look for that string; RaisePropertyChanged here is the one
                    ' inherited from Resource.
                    Me.RaisePropertyChanged("imageHeight")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false)>  _
        Public Property imageUrl() As String
            Get
                Return Me.imageUrlField
            End Get
            Set
                If (Object.ReferenceEquals(Me.imageUrlField, value) <> true) Then
                    Me.imageUrlField = value
                    Me.RaisePropertyChanged("imageUrl")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Replacing the whole array raises a notification. Changing an element of the returned
        ''' array does not, because the setter is never called and the stored reference stays the
        ''' same.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false)>  _
        Public Property imageUrlSubdomains() As String()
            Get
                Return Me.imageUrlSubdomainsField
            End Get
            Set
                If (Object.ReferenceEquals(Me.imageUrlSubdomainsField, value) <> true) Then
                    Me.imageUrlSubdomainsField = value
                    Me.RaisePropertyChanged("imageUrlSubdomains")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false)>  _
        Public Property imageWidth() As String
            Get
                Return Me.imageWidthField
            End Get
            Set
                If (Object.ReferenceEquals(Me.imageWidthField, value) <> true) Then
                    Me.imageWidthField = value
                    Me.RaisePropertyChanged("imageWidth")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false)>  _
        Public Property vintageEnd() As String
            Get
                Return Me.vintageEndField
            End Get
            Set
                If (Object.ReferenceEquals(Me.vintageEndField, value) <> true) Then
                    Me.vintageEndField = value
                    Me.RaisePropertyChanged("vintageEnd")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false)>  _
        Public Property vintageStart() As String
            Get
                Return Me.vintageStartField
            End Get
            Set
                If (Object.ReferenceEquals(Me.vintageStartField, value) <> true) Then
                    Me.vintageStartField = value
                    Me.RaisePropertyChanged("vintageStart")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' With EmitDefaultValue False, a zoom of 0 is not written at all. The receiver still ends
        ''' up with 0 because that is the field's default, so the omission disappears after a round
        ''' trip.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false)>  _
        Public Property zoomMax() As Integer
            Get
                Return Me.zoomMaxField
            End Get
            Set
                ' Integer.Equals compares by value. Setting zoomMax to 19 when it already holds 19
                ' raises nothing, while changing it from 0 to 19 stores 19 and fires exactly one
                ' event.
                If (Me.zoomMaxField.Equals(value) <> true) Then
                    Me.zoomMaxField = value
                    Me.RaisePropertyChanged("zoomMax")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false)>  _
        Public Property zoomMin() As Integer
            Get
                Return Me.zoomMinField
            End Get
            Set
                If (Me.zoomMinField.Equals(value) <> true) Then
                    Me.zoomMinField = value
                    Me.RaisePropertyChanged("zoomMin")
                End If
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Extends ImageryMetadata with map-centre, pushpin and zoom members. Because the base lists
    ''' this class as a known type, a StaticMapMetadata can arrive where ImageryMetadata is
    ''' declared. The inherited members are serialized before the members declared here.
    ''' </summary>
    <System.Runtime.Serialization.DataContractAttribute(Name:="StaticMapMetadata", [Namespace]:="http://schemas.microsoft.com/search/local/ws/rest/v1"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")>  _
    Public Class StaticMapMetadata
        Inherits ImageryMetadata
        
        ''' <summary>
        ''' References a Point, whose data contract sits in the other schema namespace used in this
        ''' file, so a single object graph mixes both namespaces.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private mapCenterField As Point
        
        ''' <summary>
        ''' Nothing and an empty PinInfo array are different states here; only Nothing is left out
        ''' on serialization, while an empty array is written.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private pushpinsField() As PinInfo
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private zoomField As String
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false)>  _
        Public Property mapCenter() As Point
            Get
                Return Me.mapCenterField
            End Get
            Set
                ' Compared by reference, so editing the coordinates of the Point already stored
                ' raises nothing on this object; the Point raises its own event through Shape.
                ' Only assigning a different Point instance counts as a change here.
                If (Object.ReferenceEquals(Me.mapCenterField, value) <> true) Then
                    Me.mapCenterField = value
                    Me.RaisePropertyChanged("mapCenter")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false)>  _
        Public Property pushpins() As PinInfo()
            Get
                Return Me.pushpinsField
            End Get
            Set
                If (Object.ReferenceEquals(Me.pushpinsField, value) <> true) Then
                    Me.pushpinsField = value
                    Me.RaisePropertyChanged("pushpins")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Zoom is a String here while ImageryMetadata keeps zoomMin and zoomMax as Integer, so the
        ''' values cannot be compared or copied across without parsing.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false)>  _
        Public Property zoom() As String
            Get
                Return Me.zoomField
            End Get
            Set
                If (Object.ReferenceEquals(Me.zoomField, value) <> true) Then
                    Me.zoomField = value
                    Me.RaisePropertyChanged("zoom")
                End If
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Adds an orientation and a tile grid to ImageryMetadata. Like StaticMapMetadata, it relies on
    ''' the base class's KnownType entry to be accepted where ImageryMetadata is declared.
    ''' </summary>
    <System.Runtime.Serialization.DataContractAttribute(Name:="BirdseyeMetadata", [Namespace]:="http://schemas.microsoft.com/search/local/ws/rest/v1"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")>  _
    Public Class BirdseyeMetadata
        Inherits ImageryMetadata
        
        ''' <summary>
        ''' Starts at 0.0, which the property's EmitDefaultValue False also keeps off the wire, so
        ''' an orientation of exactly 0 and one never set look the same to the receiver.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private orientationField As Double
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private tilesXField As Integer
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private tilesYField As Integer
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false)>  _
        Public Property orientation() As Double
            Get
                Return Me.orientationField
            End Get
            Set
                ' Double.Equals treats two NaN values as equal, unlike the = operator, so
                ' assigning NaN over NaN raises no event. 0.0 and -0.0 also compare equal, so
                ' switching between them is not reported.
                If (Me.orientationField.Equals(value) <> true) Then
                    Me.orientationField = value
                    Me.RaisePropertyChanged("orientation")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' tilesX and tilesY are independent integers with no check between them. Each setter fires
        ''' its own event, so updating both raises two notifications, in the order the caller
        ''' assigns them.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false)>  _
        Public Property tilesX() As Integer
            Get
                Return Me.tilesXField
            End Get
            Set
                If (Me.tilesXField.Equals(value) <> true) Then
                    Me.tilesXField = value
                    Me.RaisePropertyChanged("tilesX")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false)>  _
        Public Property tilesY() As Integer
            Get
                Return Me.tilesYField
            End Get
            Set
                If (Me.tilesYField.Equals(value) <> true) Then
                    Me.tilesYField = value
                    Me.RaisePropertyChanged("tilesY")
                End If
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Carries an integer elevation array together with a zoom level. It inherits from Resource
    ''' like the imagery classes and shares that notification path.
    ''' </summary>
    <System.Runtime.Serialization.DataContractAttribute(Name:="ElevationData", [Namespace]:="http://schemas.microsoft.com/search/local/ws/rest/v1"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")>  _
    Public Class ElevationData
        Inherits Resource
        
        ''' <summary>
        ''' The array is stored as given; no length is checked or tied to any other member.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private elevationsField() As Integer
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private zoomLevelField As Integer
        
        ''' <summary>
        ''' An empty array is still written, since only Nothing counts as the default to omit. A
        ''' zoomLevel of 0, by contrast, is dropped from the output.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false)>  _
        Public Property elevations() As Integer()
            Get
                Return Me.elevationsField
            End Get
            Set
                If (Object.ReferenceEquals(Me.elevationsField, value) <> true) Then
                    Me.elevationsField = value
                    Me.RaisePropertyChanged("elevations")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false)>  _
        Public Property zoomLevel() As Integer
            Get
                Return Me.zoomLevelField
            End Get
            Set
                If (Me.zoomLevelField.Equals(value) <> true) Then
                    Me.zoomLevelField = value
                    Me.RaisePropertyChanged("zoomLevel")
                End If
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Mirrors ElevationData member for member, except that the array is named offsets and the
    ''' contract name differs. The two classes are therefore not interchangeable on the wire even
    ''' though their shapes match.
    ''' </summary>
    <System.Runtime.Serialization.DataContractAttribute(Name:="SeaLevelData", [Namespace]:="http://schemas.microsoft.com/search/local/ws/rest/v1"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")>  _
    Public Class SeaLevelData
        Inherits Resource
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private offsetsField() As Integer
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private zoomLevelField As Integer
        
        ''' <summary>
        ''' Same reference-comparison rule as elevations: a fresh array with identical numbers still
        ''' counts as a change and raises the event.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false)>  _
        Public Property offsets() As Integer()
            Get
                Return Me.offsetsField
            End Get
            Set
                If (Object.ReferenceEquals(Me.offsetsField, value) <> true) Then
                    Me.offsetsField = value
                    Me.RaisePropertyChanged("offsets")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false)>  _
        Public Property zoomLevel() As Integer
            Get
                Return Me.zoomLevelField
            End Get
            Set
                ' Same value comparison as ElevationData.zoomLevel, but each class keeps its own
                ' field, so the two never share state.
                If (Me.zoomLevelField.Equals(value) <> true) Then
                    Me.zoomLevelField = value
                    Me.RaisePropertyChanged("zoomLevel")
                End If
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Wraps a single string in a Resource. Nothing in this class decodes or checks it, so
    ''' consumers receive the text exactly as it was deserialized.
    ''' </summary>
    <System.Runtime.Serialization.DataContractAttribute(Name:="CompressedPointList", [Namespace]:="http://schemas.microsoft.com/search/local/ws/rest/v1"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")>  _
    Public Class CompressedPointList
        Inherits Resource
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private valueField As String
        
        ''' <summary>
        ''' The property is named value, the same as the implicit setter parameter. Inside Set the
        ''' bare word refers to the incoming parameter, so the stored text is reached only through
        ''' Me.valueField, and the Me prefix must be kept.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false)>  _
        Public Property value() As String
            Get
                Return Me.valueField
            End Get
            Set
                If (Object.ReferenceEquals(Me.valueField, value) <> true) Then
                    Me.valueField = value
                    Me.RaisePropertyChanged("value")
                End If
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Unlike the Resource-derived classes, Address implements INotifyPropertyChanged and
    ''' IExtensibleDataObject itself, so it carries its own event and extension-data slot. Its
    ''' contract namespace is shared with Point, QueryParseValue, Shape and RoutePath. That
    ''' namespace is split across two string pieces joined with &amp;, and only the joined text must
    ''' match the remote contract.
    ''' </summary>
    <System.Runtime.Serialization.DataContractAttribute(Name:="Address", [Namespace]:="http://schemas.datacontract.org/2004/07/Tortenix.ManagerServices.BingMaps.Co"& _ 
        "mmon.JSON"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")>  _
    Public Class Address
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' NonSerialized keeps this out of formatter serialization under the Serializable
        ''' attribute. The data-contract serializer reaches it through ExtensionData to hold
        ''' incoming members it did not recognise, so writing the object back out includes them
        ''' again.
        ''' </summary>
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        ''' <summary>
        ''' All address parts are free text with no validation or length limit in this class, and
        ''' any of them may be Nothing.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private addressLineField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private adminDistrictField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private adminDistrict2Field As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private countryRegionField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private countryRegionIso2Field As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private formattedAddressField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private landmarkField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private localityField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private neighborhoodField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private postalCodeField As String
        
        ''' <summary>
        ''' Browsable False hides this member from property grids. It is not a data member and
        ''' raises no notification.
        ''' </summary>
        <Global.System.ComponentModel.BrowsableAttribute(false)>  _
        Public Property ExtensionData() As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
            Get
                Return Me.extensionDataField
            End Get
            Set
                ' Plain assignment with no comparison and no event, unlike the data members, so
                ' replacing extension data is never reported to listeners.
                Me.extensionDataField = value
            End Set
        End Property
        
        ''' <summary>
        ''' As with every string member here, a Nothing address line is omitted from output and
        ''' comes back as Nothing on the other side.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false)>  _
        Public Property addressLine() As String
            Get
                Return Me.addressLineField
            End Get
            Set
                If (Object.ReferenceEquals(Me.addressLineField, value) <> true) Then
                    Me.addressLineField = value
                    Me.RaisePropertyChanged("addressLine")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false)>  _
        Public Property adminDistrict() As String
            Get
                Return Me.adminDistrictField
            End Get
            Set
                If (Object.ReferenceEquals(Me.adminDistrictField, value) <> true) Then
                    Me.adminDistrictField = value
                    Me.RaisePropertyChanged("adminDistrict")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false)>  _
        Public Property adminDistrict2() As String
            Get
                Return Me.adminDistrict2Field
            End Get
            Set
                If (Object.ReferenceEquals(Me.adminDistrict2Field, value) <> true) Then
                    Me.adminDistrict2Field = value
                    Me.RaisePropertyChanged("adminDistrict2")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false)>  _
        Public Property countryRegion() As String
            Get
                Return Me.countryRegionField
            End Get
            Set
                If (Object.ReferenceEquals(Me.countryRegionField, value) <> true) Then
                    Me.countryRegionField = value
                    Me.RaisePropertyChanged("countryRegion")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Stored separately from countryRegion, and nothing in the class keeps the two consistent
        ''' with each other.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false)>  _
        Public Property countryRegionIso2() As String
            Get
                Return Me.countryRegionIso2Field
            End Get
            Set
                If (Object.ReferenceEquals(Me.countryRegionIso2Field, value) <> true) Then
                    Me.countryRegionIso2Field = value
                    Me.RaisePropertyChanged("countryRegionIso2")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Set independently of the component fields; changing locality, postalCode or any other
        ''' part leaves formattedAddress as it was.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false)>  _
        Public Property formattedAddress() As String
            Get
                Return Me.formattedAddressField
            End Get
            Set
                If (Object.ReferenceEquals(Me.formattedAddressField, value) <> true) Then
                    Me.formattedAddressField = value
                    Me.RaisePropertyChanged("formattedAddress")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false)>  _
        Public Property landmark() As String
            Get
                Return Me.landmarkField
            End Get
            Set
                If (Object.ReferenceEquals(Me.landmarkField, value) <> true) Then
                    Me.landmarkField = value
                    Me.RaisePropertyChanged("landmark")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false)>  _
        Public Property locality() As String
            Get
                Return Me.localityField
            End Get
            Set
                If (Object.ReferenceEquals(Me.localityField, value) <> true) Then
                    Me.localityField = value
                    Me.RaisePropertyChanged("locality")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false)>  _
        Public Property neighborhood() As String
            Get
                Return Me.neighborhoodField
            End Get
            Set
                If (Object.ReferenceEquals(Me.neighborhoodField, value) <> true) Then
                    Me.neighborhoodField = value
                    Me.RaisePropertyChanged("neighborhood")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false)>  _
        Public Property postalCode() As String
            Get
                Return Me.postalCodeField
            End Get
            Set
                If (Object.ReferenceEquals(Me.postalCodeField, value) <> true) Then
                    Me.postalCodeField = value
                    Me.RaisePropertyChanged("postalCode")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Handlers are not data members, so the data-contract serializer neither writes nor
        ''' restores them, and a deserialized Address starts with no listeners.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' Each data-member setter calls this only after storing the new value, so a handler that
        ''' reads the property back sees the updated value.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            ' RaiseEvent does nothing when no handler is attached, so no null check is needed.
            ' Handlers run synchronously on the caller's thread before the setter returns, and an
            ' exception thrown in a handler propagates out of the setter after the field has
            ' already changed.
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' Inherits Shape, so a Point carries boundingBox, extension data and the PropertyChanged event
    ''' from there, and its setters call Shape's RaisePropertyChanged. Shape lists Point as a known
    ''' type, which lets a Point be sent where a Shape is declared.
    ''' </summary>
    <System.Runtime.Serialization.DataContractAttribute(Name:="Point", [Namespace]:="http://schemas.datacontract.org/2004/07/Tortenix.ManagerServices.BingMaps.Co"& _ 
        "mmon.JSON"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")>  _
    Public Class Point
        Inherits Shape
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private calculationMethodField As String
        
        ''' <summary>
        ''' A plain Double array; this class enforces no length and gives no meaning to individual
        ''' positions.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private coordinatesField() As Double
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private typeField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private usageTypesField() As String
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false)>  _
        Public Property calculationMethod() As String
            Get
                Return Me.calculationMethodField
            End Get
            Set
                If (Object.ReferenceEquals(Me.calculationMethodField, value) <> true) Then
                    Me.calculationMethodField = value
                    Me.RaisePropertyChanged("calculationMethod")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false)>  _
        Public Property coordinates() As Double()
            Get
                Return Me.coordinatesField
            End Get
            Set
                ' Reference comparison again: a new array with the same numbers is treated as a
                ' change, while writing into the current array raises nothing.
                If (Object.ReferenceEquals(Me.coordinatesField, value) <> true) Then
                    Me.coordinatesField = value
                    Me.RaisePropertyChanged("coordinates")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Stored as free text; nothing ties it to the VB type of the object or to its
        ''' data-contract name.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false)>  _
        Public Property type() As String
            Get
                Return Me.typeField
            End Get
            Set
                If (Object.ReferenceEquals(Me.typeField, value) <> true) Then
                    Me.typeField = value
                    Me.RaisePropertyChanged("type")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false)>  _
        Public Property usageTypes() As String()
            Get
                Return Me.usageTypesField
            End Get
            Set
                If (Object.ReferenceEquals(Me.usageTypesField, value) <> true) Then
                    Me.usageTypesField = value
                    Me.RaisePropertyChanged("usageTypes")
                End If
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' A name/value pair of strings with its own change notification and extension data,
    ''' independent of both Resource and Shape.
    ''' </summary>
    <System.Runtime.Serialization.DataContractAttribute(Name:="QueryParseValue", [Namespace]:="http://schemas.datacontract.org/2004/07/Tortenix.ManagerServices.BingMaps.Co"& _ 
        "mmon.JSON"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")>  _
    Public Class QueryParseValue
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private propertyField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private valueField As String
        
        <Global.System.ComponentModel.BrowsableAttribute(false)>  _
        Public Property ExtensionData() As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
            Get
                Return Me.extensionDataField
            End Get
            Set
                Me.extensionDataField = value
            End Set
        End Property
        
        ''' <summary>
        ''' The brackets escape the reserved word Property so it can serve as a member name. The
        ''' data-member name and the event name are both the plain lowercase text property, which is
        ''' the string listeners must match.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false)>  _
        Public Property [property]() As String
            Get
                Return Me.propertyField
            End Get
            Set
                If (Object.ReferenceEquals(Me.propertyField, value) <> true) Then
                    Me.propertyField = value
                    Me.RaisePropertyChanged("property")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false)>  _
        Public Property value() As String
            Get
                Return Me.valueField
            End Get
            Set
                ' On the right, value is the setter parameter and Me.valueField is the stored
                ' text; the comparison is by reference, like the other string members.
                If (Object.ReferenceEquals(Me.valueField, value) <> true) Then
                    Me.valueField = value
                    Me.RaisePropertyChanged("value")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Declared separately from the identical events on Address, Shape and RoutePath; the
        ''' classes share no base, so each keeps its own handler list.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' Base of Point. The KnownType entry lets the serializer accept a Point wherever a Shape is
    ''' declared, and RaisePropertyChanged is Protected so Point's setters can use it.
    ''' </summary>
    <System.Runtime.Serialization.DataContractAttribute(Name:="Shape", [Namespace]:="http://schemas.datacontract.org/2004/07/Tortenix.ManagerServices.BingMaps.Co"& _ 
        "mmon.JSON"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Runtime.Serialization.KnownTypeAttribute(GetType(Point))>  _
    Public Class Shape
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        ''' <summary>
        ''' Double array with no length check. Nothing is left out of the output, while an empty
        ''' array is written.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private boundingBoxField() As Double
        
        <Global.System.ComponentModel.BrowsableAttribute(false)>  _
        Public Property ExtensionData() As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
            Get
                Return Me.extensionDataField
            End Get
            Set
                Me.extensionDataField = value
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false)>  _
        Public Property boundingBox() As Double()
            Get
                Return Me.boundingBoxField
            End Get
            Set
                ' Because Point inherits this setter, a boundingBox change on a Point raises the
                ' event with the name boundingBox from the Point instance.
                If (Object.ReferenceEquals(Me.boundingBoxField, value) <> true) Then
                    Me.boundingBoxField = value
                    Me.RaisePropertyChanged("boundingBox")
                End If
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' Groups a Line with an array of Generalization entries. Each member is compared by reference,
    ''' and each change through its setter raises one event named after the property.
    ''' </summary>
    <System.Runtime.Serialization.DataContractAttribute(Name:="RoutePath", [Namespace]:="http://schemas.datacontract.org/2004/07/Tortenix.ManagerServices.BingMaps.Co"& _ 
        "mmon.JSON"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")>  _
    Public Class RoutePath
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        ''' <summary>
        ''' Array reference held as given; element edits are not observed by this class.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private generalizationsField() As Generalization
        
        ''' <summary>
        ''' Holds a single Line reference, which may be Nothing and is then omitted when serialized.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private lineField As Line
        
        <Global.System.ComponentModel.BrowsableAttribute(false)>  _
        Public Property ExtensionData() As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
            Get
                Return Me.extensionDataField
            End Get
            Set
                Me.extensionDataField = value
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false)>  _
        Public Property generalizations() As Generalization()
            Get
                Return Me.generalizationsField
            End Get
            Set
                If (Object.ReferenceEquals(Me.generalizationsField, value) <> true) Then
                    Me.generalizationsField = value
                    Me.RaisePropertyChanged("generalizations")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false)>  _
        Public Property line() As Line
            Get
                Return Me.lineField
            End Get
            Set
                ' Edits to the contents of the Line already stored do not pass through this
                ' setter, so RoutePath raises nothing for them; only assigning another Line
                ' instance does.
                If (Object.ReferenceEquals(Me.lineField, value) <> true) Then
                    Me.lineField = value
                    Me.RaisePropertyChanged("line")
                End If
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' Sender is this RoutePath; the argument carries the property name exactly as passed, with
        ''' no check that such a property exists.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
End Namespace
