' Defines the serializable data contracts for a service response whose resources include
' locations, routes and traffic incidents. A Response sits at the top and holds an array of
' ResourceSet objects, and each ResourceSet holds an array of Resource objects. Resource is the
' shared base for the concrete resource kinds, and its KnownType list lets the serializer place a
' Location, Route or TrafficIncident where a Resource is declared. Each class keeps incoming
' members it does not recognise in ExtensionData, so they survive a read-then-write round trip.
' Each data member setter raises PropertyChanged only when the stored value changes, comparing by
' reference for strings, arrays and objects and by value for numbers and booleans.
Option Strict On
Option Explicit On

Imports System


Namespace TortenixBingProxyService
''' <summary>
''' The serializer matches payloads against the contract name and namespace given here, not against
''' the class name. Renaming the class is harmless, but changing either string stops payloads that
''' use the old names from matching. DebuggerStepThrough makes the debugger step over the trivial
''' accessors below.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.Runtime.Serialization.DataContractAttribute(Name:="Response", [Namespace]:="http://schemas.datacontract.org/2004/07/Tortenix.ManagerServices.BingMaps.Co"& _ 
    "mmon.JSON"),  _
 System.SerializableAttribute()>  _
Public Class Response
    Inherits Object
    Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
    
    ''' <summary>
    ''' Holds members from an incoming payload that no DataMember here describes. NonSerialized
    ''' keeps it out of the field-by-field serialization that the Serializable attribute enables, so
    ''' only the data contract path carries those extra members.
    ''' </summary>
    <System.NonSerializedAttribute()>  _
    Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
    
    ''' <summary>
    ''' OptionalField on each backing field lets field-based deserialization accept a stream that
    ''' lacks the field. The field is then left at Nothing, zero or False instead of failing.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private authenticationResultCodeField As String
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private brandLogoUriField As String
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private copyrightField As String
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private errorDetailsField As String()
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private resourceSetsField() As ResourceSet
    
    ''' <summary>
    ''' statusCode is a value type, so a payload without it reads as 0. Because the property does
    ''' not emit defaults, a status code of 0 is also left out when writing, and after a round trip
    ''' 0 and absent cannot be told apart.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private statusCodeField As Integer
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private statusDescriptionField As String
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private traceIdField As String
    
    ''' <summary>
    ''' Required by IExtensibleDataObject: the serializer fills it on read and writes its contents
    ''' back on write. Browsable false hides it from property grids. Unlike the data members, its
    ''' setter raises no change notification.
    ''' </summary>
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
    ''' With EmitDefaultValue false, a Nothing string is left out of the written payload instead of
    ''' being written as null.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false)>  _
    Public Property authenticationResultCode() As String
        Get
            Return Me.authenticationResultCodeField
        End Get
        Set
            ' The comparison is by reference. Assigning a different String instance with the same
            ' text still stores it and raises PropertyChanged, while assigning the very same
            ' instance, or Nothing over Nothing, does neither.
            If (Object.ReferenceEquals(Me.authenticationResultCodeField, value) <> true) Then
                Me.authenticationResultCodeField = value
                Me.RaisePropertyChanged("authenticationResultCode")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false)>  _
    Public Property brandLogoUri() As String
        Get
            Return Me.brandLogoUriField
        End Get
        Set
            If (Object.ReferenceEquals(Me.brandLogoUriField, value) <> true) Then
                Me.brandLogoUriField = value
                Me.RaisePropertyChanged("brandLogoUri")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false)>  _
    Public Property copyright() As String
        Get
            Return Me.copyrightField
        End Get
        Set
            If (Object.ReferenceEquals(Me.copyrightField, value) <> true) Then
                Me.copyrightField = value
                Me.RaisePropertyChanged("copyright")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false)>  _
    Public Property errorDetails() As String()
        Get
            Return Me.errorDetailsField
        End Get
        Set
            ' The same array reference is stored and returned. Replacing an element inside it
            ' bypasses this setter and raises no notification, so listeners hear only about
            ' assignments of a whole new array.
            If (Object.ReferenceEquals(Me.errorDetailsField, value) <> true) Then
                Me.errorDetailsField = value
                Me.RaisePropertyChanged("errorDetails")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false)>  _
    Public Property resourceSets() As ResourceSet()
        Get
            Return Me.resourceSetsField
        End Get
        Set
            ' Each ResourceSet here may hold Resource subclasses, which the serializer resolves
            ' through the KnownType list on Resource.
            If (Object.ReferenceEquals(Me.resourceSetsField, value) <> true) Then
                Me.resourceSetsField = value
                Me.RaisePropertyChanged("resourceSets")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false)>  _
    Public Property statusCode() As Integer
        Get
            Return Me.statusCodeField
        End Get
        Set
            ' Value types compare with Equals. Setting statusCode to the value it already holds,
            ' say 200 over 200, skips both the store and the event. Setting 200 over 0 stores it
            ' and raises one PropertyChanged for "statusCode".
            If (Me.statusCodeField.Equals(value) <> true) Then
                Me.statusCodeField = value
                Me.RaisePropertyChanged("statusCode")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false)>  _
    Public Property statusDescription() As String
        Get
            Return Me.statusDescriptionField
        End Get
        Set
            If (Object.ReferenceEquals(Me.statusDescriptionField, value) <> true) Then
                Me.statusDescriptionField = value
                Me.RaisePropertyChanged("statusDescription")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false)>  _
    Public Property traceId() As String
        Get
            Return Me.traceIdField
        End Get
        Set
            If (Object.ReferenceEquals(Me.traceIdField, value) <> true) Then
                Me.traceIdField = value
                Me.RaisePropertyChanged("traceId")
            End If
        End Set
    End Property
    
    ''' <summary>
    ''' Every property of this class raises this one event, and handlers tell the changes apart by
    ''' PropertyName.
    ''' </summary>
    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
    
    ''' <summary>
    ''' Raises the event with whatever name it is given. Each setter passes its property name as a
    ''' literal, which must be kept in step if the property is renamed or bound listeners stop
    ''' seeing the change. When no handlers are attached, RaiseEvent does nothing.
    ''' </summary>
    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
    End Sub
End Class

''' <summary>
''' Sits between Response and Resource: each element of Response.resourceSets is one of these,
''' wrapping an array of resources plus a total.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.Runtime.Serialization.DataContractAttribute(Name:="ResourceSet", [Namespace]:="http://schemas.datacontract.org/2004/07/Tortenix.ManagerServices.BingMaps.Co"& _ 
    "mmon.JSON"),  _
 System.SerializableAttribute()>  _
Public Class ResourceSet
    Inherits Object
    Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
    
    <System.NonSerializedAttribute()>  _
    Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
    
    ''' <summary>
    ''' Declared as Long, so an absent estimatedTotal reads as 0. Because its property does not emit
    ''' defaults, a total of 0 is dropped when written.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private estimatedTotalField As Long
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private resourcesField() As Resource
    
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
    ''' The value is only stored. Nothing in this class checks it against the length of resources,
    ''' so the two can differ.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false)>  _
    Public Property estimatedTotal() As Long
        Get
            Return Me.estimatedTotalField
        End Get
        Set
            If (Me.estimatedTotalField.Equals(value) <> true) Then
                Me.estimatedTotalField = value
                Me.RaisePropertyChanged("estimatedTotal")
            End If
        End Set
    End Property
    
    ''' <summary>
    ''' Declared as Resource(), yet elements may be a Location, a Route, a TrafficIncident or
    ''' another type listed on Resource. Callers need a type check or TryCast to reach the subclass
    ''' members.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false)>  _
    Public Property resources() As Resource()
        Get
            Return Me.resourcesField
        End Get
        Set
            ' Comparison is by reference here too, so reassigning the same array instance after
            ' editing it in place raises no event.
            If (Object.ReferenceEquals(Me.resourcesField, value) <> true) Then
                Me.resourcesField = value
                Me.RaisePropertyChanged("resources")
            End If
        End Set
    End Property
    
    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
    
    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
    End Sub
End Class

''' <summary>
''' Each KnownType entry adds a type the serializer may put where a Resource is declared, such as an
''' element of ResourceSet.resources. A subclass left off this list cannot be serialized or
''' deserialized in that position. The three subclasses below use a different contract namespace
''' from this base, and the serializer matches each one by its own name and namespace.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.Runtime.Serialization.DataContractAttribute(Name:="Resource", [Namespace]:="http://schemas.datacontract.org/2004/07/Tortenix.ManagerServices.BingMaps.Co"& _ 
    "mmon.JSON"),  _
 System.Runtime.Serialization.KnownTypeAttribute(GetType(Location)),  _
 System.Runtime.Serialization.KnownTypeAttribute(GetType(Route)),  _
 System.Runtime.Serialization.KnownTypeAttribute(GetType(TrafficIncident)),  _
 System.Runtime.Serialization.KnownTypeAttribute(GetType(ImageryMetadata)),  _
 System.Runtime.Serialization.KnownTypeAttribute(GetType(StaticMapMetadata)),  _
 System.Runtime.Serialization.KnownTypeAttribute(GetType(BirdseyeMetadata)),  _
 System.Runtime.Serialization.KnownTypeAttribute(GetType(ElevationData)),  _
 System.Runtime.Serialization.KnownTypeAttribute(GetType(SeaLevelData)),  _
 System.Runtime.Serialization.KnownTypeAttribute(GetType(CompressedPointList)),  _
 System.SerializableAttribute()>  _
Public Class Resource
    Inherits Object
    Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
    
    ''' <summary>
    ''' Subclasses inherit ExtensionData from here, so unknown members of a Location or a Route land
    ''' in this one field.
    ''' </summary>
    <System.NonSerializedAttribute()>  _
    Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
    
    ''' <summary>
    ''' Holds __type as an ordinary string member that is read from and written to the payload.
    ''' Nothing in this class uses it to choose a subclass.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private __typeField As String
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private bboxField() As Double
    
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
    Public Property __type() As String
        Get
            Return Me.__typeField
        End Get
        Set
            If (Object.ReferenceEquals(Me.__typeField, value) <> true) Then
                Me.__typeField = value
                Me.RaisePropertyChanged("__type")
            End If
        End Set
    End Property
    
    ''' <summary>
    ''' Stored as a bare Double array with no check on its length or order, so whatever count of
    ''' numbers the payload holds is kept as it is.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false)>  _
    Public Property bbox() As Double()
        Get
            Return Me.bboxField
        End Get
        Set
            If (Object.ReferenceEquals(Me.bboxField, value) <> true) Then
                Me.bboxField = value
                Me.RaisePropertyChanged("bbox")
            End If
        End Set
    End Property
    
    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
    
    ''' <summary>
    ''' Protected so that the subclasses below, which declare no event of their own, can raise this
    ''' class's PropertyChanged for their own properties. A listener on a Location therefore
    ''' receives both base and subclass changes through one event.
    ''' </summary>
    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
    End Sub
End Class

''' <summary>
''' Adds location members on top of the inherited __type and bbox. ExtensionData and change
''' notification both come from Resource, so this class declares neither.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.Runtime.Serialization.DataContractAttribute(Name:="Location", [Namespace]:="http://schemas.microsoft.com/search/local/ws/rest/v1"),  _
 System.SerializableAttribute()>  _
Public Class Location
    Inherits Resource
    
    ''' <summary>
    ''' Address, Point and QueryParseValue values are held by reference. The setters compare them by
    ''' reference, and edits made through a held object raise no event on this Location.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private addressField As Address
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private confidenceField As String
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private entityTypeField As String
    
    ''' <summary>
    ''' geocodePoints is an array kept separately from the single point member below. The two are
    ''' stored independently, and nothing here keeps them consistent.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private geocodePointsField() As Point
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private matchCodesField() As String
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private nameField As String
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private pointField As Point
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private queryParseValuesField() As QueryParseValue
    
    <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false)>  _
    Public Property address() As Address
        Get
            Return Me.addressField
        End Get
        Set
            ' Because the comparison is by reference, assigning a new Address whose contents equal
            ' the current one still raises PropertyChanged for "address".
            If (Object.ReferenceEquals(Me.addressField, value) <> true) Then
                Me.addressField = value
                Me.RaisePropertyChanged("address")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false)>  _
    Public Property confidence() As String
        Get
            Return Me.confidenceField
        End Get
        Set
            If (Object.ReferenceEquals(Me.confidenceField, value) <> true) Then
                Me.confidenceField = value
                Me.RaisePropertyChanged("confidence")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false)>  _
    Public Property entityType() As String
        Get
            Return Me.entityTypeField
        End Get
        Set
            If (Object.ReferenceEquals(Me.entityTypeField, value) <> true) Then
                Me.entityTypeField = value
                Me.RaisePropertyChanged("entityType")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false)>  _
    Public Property geocodePoints() As Point()
        Get
            Return Me.geocodePointsField
        End Get
        Set
            If (Object.ReferenceEquals(Me.geocodePointsField, value) <> true) Then
                Me.geocodePointsField = value
                Me.RaisePropertyChanged("geocodePoints")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false)>  _
    Public Property matchCodes() As String()
        Get
            Return Me.matchCodesField
        End Get
        Set
            If (Object.ReferenceEquals(Me.matchCodesField, value) <> true) Then
                Me.matchCodesField = value
                Me.RaisePropertyChanged("matchCodes")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false)>  _
    Public Property name() As String
        Get
            Return Me.nameField
        End Get
        Set
            If (Object.ReferenceEquals(Me.nameField, value) <> true) Then
                Me.nameField = value
                Me.RaisePropertyChanged("name")
            End If
        End Set
    End Property
    
    ''' <summary>
    ''' This point has its own backing field, apart from TrafficIncident.point. Both raise the name
    ''' "point" through the shared base event, so a handler must check the sender's type to tell
    ''' them apart.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false)>  _
    Public Property point() As Point
        Get
            Return Me.pointField
        End Get
        Set
            If (Object.ReferenceEquals(Me.pointField, value) <> true) Then
                Me.pointField = value
                Me.RaisePropertyChanged("point")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false)>  _
    Public Property queryParseValues() As QueryParseValue()
        Get
            Return Me.queryParseValuesField
        End Get
        Set
            If (Object.ReferenceEquals(Me.queryParseValuesField, value) <> true) Then
                Me.queryParseValuesField = value
                Me.RaisePropertyChanged("queryParseValues")
            End If
        End Set
    End Property
End Class

''' <summary>
''' Adds route members to Resource. The numeric travel totals sit beside the unit strings taken from
''' the payload, and no unit conversion happens here.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.Runtime.Serialization.DataContractAttribute(Name:="Route", [Namespace]:="http://schemas.microsoft.com/search/local/ws/rest/v1"),  _
 System.SerializableAttribute()>  _
Public Class Route
    Inherits Resource
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private distanceUnitField As String
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private durationUnitField As String
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private idField As String
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private routeLegsField() As RouteLeg
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private routePathField As RoutePath
    
    ''' <summary>
    ''' Double fields start at 0.0. With EmitDefaultValue false, a travelDistance of exactly 0.0 is
    ''' left out when written.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private travelDistanceField As Double
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private travelDurationField As Double
    
    <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false)>  _
    Public Property distanceUnit() As String
        Get
            Return Me.distanceUnitField
        End Get
        Set
            If (Object.ReferenceEquals(Me.distanceUnitField, value) <> true) Then
                Me.distanceUnitField = value
                Me.RaisePropertyChanged("distanceUnit")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false)>  _
    Public Property durationUnit() As String
        Get
            Return Me.durationUnitField
        End Get
        Set
            If (Object.ReferenceEquals(Me.durationUnitField, value) <> true) Then
                Me.durationUnitField = value
                Me.RaisePropertyChanged("durationUnit")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false)>  _
    Public Property id() As String
        Get
            Return Me.idField
        End Get
        Set
            If (Object.ReferenceEquals(Me.idField, value) <> true) Then
                Me.idField = value
                Me.RaisePropertyChanged("id")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false)>  _
    Public Property routeLegs() As RouteLeg()
        Get
            Return Me.routeLegsField
        End Get
        Set
            If (Object.ReferenceEquals(Me.routeLegsField, value) <> true) Then
                Me.routeLegsField = value
                Me.RaisePropertyChanged("routeLegs")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false)>  _
    Public Property routePath() As RoutePath
        Get
            Return Me.routePathField
        End Get
        Set
            If (Object.ReferenceEquals(Me.routePathField, value) <> true) Then
                Me.routePathField = value
                Me.RaisePropertyChanged("routePath")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false)>  _
    Public Property travelDistance() As Double
        Get
            Return Me.travelDistanceField
        End Get
        Set
            ' Double.Equals treats NaN as equal to NaN and 0.0 as equal to -0.0. Assigning NaN
            ' over a stored NaN, or switching between 0.0 and -0.0, therefore stores nothing and
            ' raises nothing.
            If (Me.travelDistanceField.Equals(value) <> true) Then
                Me.travelDistanceField = value
                Me.RaisePropertyChanged("travelDistance")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false)>  _
    Public Property travelDuration() As Double
        Get
            Return Me.travelDurationField
        End Get
        Set
            ' The same rule applies to travelDuration: 120.5 over 120.5 is skipped, while 120.5
            ' over 0 stores the value and raises "travelDuration".
            If (Me.travelDurationField.Equals(value) <> true) Then
                Me.travelDurationField = value
                Me.RaisePropertyChanged("travelDuration")
            End If
        End Set
    End Property
End Class

''' <summary>
''' Adds incident members to Resource. start, end and lastModified stay as the strings carried in
''' the payload and are not parsed into dates here.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.Runtime.Serialization.DataContractAttribute(Name:="TrafficIncident", [Namespace]:="http://schemas.microsoft.com/search/local/ws/rest/v1"),  _
 System.SerializableAttribute()>  _
Public Class TrafficIncident
    Inherits Resource
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private congestionField As String
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private descriptionField As String
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private detourField As String
    
    ''' <summary>
    ''' Named endField because End is a Visual Basic keyword; the matching property is declared as
    ''' [end] in brackets.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private endField As String
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private incidentIdField As Long
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private laneField As String
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private lastModifiedField As String
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private locationCodesField() As String
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private pointField As Point
    
    ''' <summary>
    ''' Boolean with EmitDefaultValue false, so a roadClosed of False is omitted when written. A
    ''' reader then cannot tell False from a missing value, and the same holds for verified.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private roadClosedField As Boolean
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private severityField As Integer
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private startField As String
    
    ''' <summary>
    ''' toPoint is a second Point held apart from point, and this class does not relate the two.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private toPointField As Point
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private typeField As Integer
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private verifiedField As Boolean
    
    <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false)>  _
    Public Property congestion() As String
        Get
            Return Me.congestionField
        End Get
        Set
            If (Object.ReferenceEquals(Me.congestionField, value) <> true) Then
                Me.congestionField = value
                Me.RaisePropertyChanged("congestion")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false)>  _
    Public Property description() As String
        Get
            Return Me.descriptionField
        End Get
        Set
            If (Object.ReferenceEquals(Me.descriptionField, value) <> true) Then
                Me.descriptionField = value
                Me.RaisePropertyChanged("description")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false)>  _
    Public Property detour() As String
        Get
            Return Me.detourField
        End Get
        Set
            If (Object.ReferenceEquals(Me.detourField, value) <> true) Then
                Me.detourField = value
                Me.RaisePropertyChanged("detour")
            End If
        End Set
    End Property
    
    ''' <summary>
    ''' The brackets only escape the keyword. The DataMember takes its name from the property, so
    ''' the member is read and written as "end", and the setter raises "end" to match.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false)>  _
    Public Property [end]() As String
        Get
            Return Me.endField
        End Get
        Set
            If (Object.ReferenceEquals(Me.endField, value) <> true) Then
                Me.endField = value
                Me.RaisePropertyChanged("end")
            End If
        End Set
    End Property
    
    ''' <summary>
    ''' incidentId is a Long, so an incident without one reads as 0, and an id of 0 is omitted when
    ''' written.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false)>  _
    Public Property incidentId() As Long
        Get
            Return Me.incidentIdField
        End Get
        Set
            If (Me.incidentIdField.Equals(value) <> true) Then
                Me.incidentIdField = value
                Me.RaisePropertyChanged("incidentId")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false)>  _
    Public Property lane() As String
        Get
            Return Me.laneField
        End Get
        Set
            If (Object.ReferenceEquals(Me.laneField, value) <> true) Then
                Me.laneField = value
                Me.RaisePropertyChanged("lane")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false)>  _
    Public Property lastModified() As String
        Get
            Return Me.lastModifiedField
        End Get
        Set
            If (Object.ReferenceEquals(Me.lastModifiedField, value) <> true) Then
                Me.lastModifiedField = value
                Me.RaisePropertyChanged("lastModified")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false)>  _
    Public Property locationCodes() As String()
        Get
            Return Me.locationCodesField
        End Get
        Set
            If (Object.ReferenceEquals(Me.locationCodesField, value) <> true) Then
                Me.locationCodesField = value
                Me.RaisePropertyChanged("locationCodes")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false)>  _
    Public Property point() As Point
        Get
            Return Me.pointField
        End Get
        Set
            If (Object.ReferenceEquals(Me.pointField, value) <> true) Then
                Me.pointField = value
                Me.RaisePropertyChanged("point")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false)>  _
    Public Property roadClosed() As Boolean
        Get
            Return Me.roadClosedField
        End Get
        Set
            If (Me.roadClosedField.Equals(value) <> true) Then
                Me.roadClosedField = value
                Me.RaisePropertyChanged("roadClosed")
            End If
        End Set
    End Property
    
    ''' <summary>
    ''' severity is stored as a raw Integer with no range enforced, so any value from the payload,
    ''' including 0 or a negative, is kept. Because 0 is the default, it is also dropped when
    ''' written.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false)>  _
    Public Property severity() As Integer
        Get
            Return Me.severityField
        End Get
        Set
            If (Me.severityField.Equals(value) <> true) Then
                Me.severityField = value
                Me.RaisePropertyChanged("severity")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false)>  _
    Public Property start() As String
        Get
            Return Me.startField
        End Get
        Set
            If (Object.ReferenceEquals(Me.startField, value) <> true) Then
                Me.startField = value
                Me.RaisePropertyChanged("start")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false)>  _
    Public Property toPoint() As Point
        Get
            Return Me.toPointField
        End Get
        Set
            If (Object.ReferenceEquals(Me.toPointField, value) <> true) Then
                Me.toPointField = value
                Me.RaisePropertyChanged("toPoint")
            End If
        End Set
    End Property
    
    ''' <summary>
    ''' This Integer property named type is separate from the __type string inherited from Resource,
    ''' and both exist side by side on a TrafficIncident.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false)>  _
    Public Property type() As Integer
        Get
            Return Me.typeField
        End Get
        Set
            If (Me.typeField.Equals(value) <> true) Then
                Me.typeField = value
                Me.RaisePropertyChanged("type")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false)>  _
    Public Property verified() As Boolean
        Get
            Return Me.verifiedField
        End Get
        Set
            ' Setting verified to True when it is False raises "verified" once; setting True again
            ' raises nothing.
            If (Me.verifiedField.Equals(value) <> true) Then
                Me.verifiedField = value
                Me.RaisePropertyChanged("verified")
            End If
        End Set
    End Property
End Class

End Namespace
