' Defines three data-contract classes that carry one step of a route itinerary between this
' program and a service: ItineraryItem holds the step, and it points to an Instruction, a
' TransitLine, another ItineraryItem and arrays of Detail, Hint and Warning objects. The
' serializer reads and writes only the properties marked as data members, and it stores any
' elements it does not recognize in ExtensionData so they survive being read and written again.
' Each property setter first compares the new value with the stored one. Only when they differ
' does it store the value and call RaisePropertyChanged, which raises PropertyChanged for bound
' listeners.
Imports System.ComponentModel
Imports System.Runtime.Serialization

Namespace TortenixBingProxyService
    
    ''' <summary>
    ''' The contract Name and Namespace must match what the other side sends, or incoming members
    ''' will not bind to these properties. The namespace literal is split across two source lines
    ''' with &amp;, and the two parts form one string, so any edit must keep them joined exactly.
    ''' SerializableAttribute, together with OptionalField on the fields, also lets formatters based
    ''' on [Serializable] handle instances, and those formatters tolerate missing fields.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="ItineraryItem", [Namespace]:="http://schemas.datacontract.org/2004/07/Tortenix.ManagerServices.BingMaps.Com"& _ 
        "mon.JSON"),  _
     System.SerializableAttribute()>  _
    Public Class ItineraryItem
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Marked NonSerialized so formatters based on [Serializable] skip it. It is filled and
        ''' read only through IExtensibleDataObject by the data-contract serializer.
        ''' </summary>
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        ''' <summary>
        ''' Despite the plural name, this holds a single ItineraryItem, not a collection. Nesting
        ''' can therefore form only a linear chain of child steps, and the serializer recurses down
        ''' that chain.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private childItineraryItemsField As ItineraryItem
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private compassDirectionField As String
        
        ''' <summary>
        ''' Array fields are compared by reference in their setters. Changing an element inside the
        ''' existing array raises no PropertyChanged; only assigning a different array does.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private detailsField() As Detail
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private exitField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private hintsField() As Hint
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private iconTypeField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private instructionField As Instruction
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private maneuverPointField As Point
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private sideOfStreetField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private signsField() As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private timeField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private tollZoneField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private towardsRoadNameField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private transitLineField As TransitLine
        
        ''' <summary>
        ''' This is a value type, so it starts at 0 rather than Nothing. Because its data member
        ''' uses EmitDefaultValue false, a stop id of 0 is left out of the output, and the receiver
        ''' cannot tell it apart from an absent value.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private transitStopIdField As Integer
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private transitTerminusField As String
        
        ''' <summary>
        ''' Doubles default to 0.0, and 0.0 is not emitted. A zero-length step therefore serializes
        ''' the same as one with no distance at all.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private travelDistanceField As Double
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private travelDurationField As Double
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private travelModeField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private warningField() As Warning
        
        ''' <summary>
        ''' Holds members from incoming data that match no property here, so that reading and then
        ''' writing an object keeps them. Browsable(false) hides it from property grids. Its setter
        ''' raises no PropertyChanged, unlike the data properties.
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
        ''' EmitDefaultValue false means a Nothing value is omitted from serialized output instead
        ''' of being written as an explicit null.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false)>  _
        Public Property childItineraryItems() As ItineraryItem
            Get
                Return Me.childItineraryItemsField
            End Get
            Set
                ' ReferenceEquals compares identity, not content. Assigning a new object or string
                ' with the same content still counts as a change, stores the new reference and
                ' raises the event. Assigning the very same instance, or Nothing when the field is
                ' already Nothing, does nothing.
                If (Object.ReferenceEquals(Me.childItineraryItemsField, value) <> true) Then
                    Me.childItineraryItemsField = value
                    Me.RaisePropertyChanged("childItineraryItems")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false)>  _
        Public Property compassDirection() As String
            Get
                Return Me.compassDirectionField
            End Get
            Set
                ' For strings this is also an identity check. If the field holds "NE" and a
                ' different String instance also containing "NE" is assigned, the event fires even
                ' though the text is unchanged.
                If (Object.ReferenceEquals(Me.compassDirectionField, value) <> true) Then
                    Me.compassDirectionField = value
                    Me.RaisePropertyChanged("compassDirection")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false)>  _
        Public Property details() As Detail()
            Get
                Return Me.detailsField
            End Get
            Set
                If (Object.ReferenceEquals(Me.detailsField, value) <> true) Then
                    Me.detailsField = value
                    Me.RaisePropertyChanged("details")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' The brackets escape the Visual Basic keyword Exit. The data member name stays "exit",
        ''' and the notification below passes "exit" without brackets.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false)>  _
        Public Property [exit]() As String
            Get
                Return Me.exitField
            End Get
            Set
                If (Object.ReferenceEquals(Me.exitField, value) <> true) Then
                    Me.exitField = value
                    Me.RaisePropertyChanged("exit")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false)>  _
        Public Property hints() As Hint()
            Get
                Return Me.hintsField
            End Get
            Set
                If (Object.ReferenceEquals(Me.hintsField, value) <> true) Then
                    Me.hintsField = value
                    Me.RaisePropertyChanged("hints")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false)>  _
        Public Property iconType() As String
            Get
                Return Me.iconTypeField
            End Get
            Set
                If (Object.ReferenceEquals(Me.iconTypeField, value) <> true) Then
                    Me.iconTypeField = value
                    Me.RaisePropertyChanged("iconType")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false)>  _
        Public Property instruction() As Instruction
            Get
                Return Me.instructionField
            End Get
            Set
                If (Object.ReferenceEquals(Me.instructionField, value) <> true) Then
                    Me.instructionField = value
                    Me.RaisePropertyChanged("instruction")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' maneuverPoint is a Point object compared by reference. Changing its members in place
        ''' does not raise PropertyChanged on this item.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false)>  _
        Public Property maneuverPoint() As Point
            Get
                Return Me.maneuverPointField
            End Get
            Set
                If (Object.ReferenceEquals(Me.maneuverPointField, value) <> true) Then
                    Me.maneuverPointField = value
                    Me.RaisePropertyChanged("maneuverPoint")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false)>  _
        Public Property sideOfStreet() As String
            Get
                Return Me.sideOfStreetField
            End Get
            Set
                If (Object.ReferenceEquals(Me.sideOfStreetField, value) <> true) Then
                    Me.sideOfStreetField = value
                    Me.RaisePropertyChanged("sideOfStreet")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false)>  _
        Public Property signs() As String()
            Get
                Return Me.signsField
            End Get
            Set
                If (Object.ReferenceEquals(Me.signsField, value) <> true) Then
                    Me.signsField = value
                    Me.RaisePropertyChanged("signs")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' The time is kept as plain text. No parsing or validation happens here, so whatever
        ''' string the service sends is stored as is.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false)>  _
        Public Property time() As String
            Get
                Return Me.timeField
            End Get
            Set
                If (Object.ReferenceEquals(Me.timeField, value) <> true) Then
                    Me.timeField = value
                    Me.RaisePropertyChanged("time")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false)>  _
        Public Property tollZone() As String
            Get
                Return Me.tollZoneField
            End Get
            Set
                If (Object.ReferenceEquals(Me.tollZoneField, value) <> true) Then
                    Me.tollZoneField = value
                    Me.RaisePropertyChanged("tollZone")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false)>  _
        Public Property towardsRoadName() As String
            Get
                Return Me.towardsRoadNameField
            End Get
            Set
                If (Object.ReferenceEquals(Me.towardsRoadNameField, value) <> true) Then
                    Me.towardsRoadNameField = value
                    Me.RaisePropertyChanged("towardsRoadName")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false)>  _
        Public Property transitLine() As TransitLine
            Get
                Return Me.transitLineField
            End Get
            Set
                If (Object.ReferenceEquals(Me.transitLineField, value) <> true) Then
                    Me.transitLineField = value
                    Me.RaisePropertyChanged("transitLine")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' transitStopId is an Integer, so 0 counts as the default and is omitted when serialized.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false)>  _
        Public Property transitStopId() As Integer
            Get
                Return Me.transitStopIdField
            End Get
            Set
                ' Value types use Equals instead of ReferenceEquals. If the field holds 5 and 5 is
                ' assigned again, nothing is stored or raised; if 7 is assigned, the field changes
                ' and the event fires once.
                If (Me.transitStopIdField.Equals(value) <> true) Then
                    Me.transitStopIdField = value
                    Me.RaisePropertyChanged("transitStopId")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false)>  _
        Public Property transitTerminus() As String
            Get
                Return Me.transitTerminusField
            End Get
            Set
                If (Object.ReferenceEquals(Me.transitTerminusField, value) <> true) Then
                    Me.transitTerminusField = value
                    Me.RaisePropertyChanged("transitTerminus")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false)>  _
        Public Property travelDistance() As Double
            Get
                Return Me.travelDistanceField
            End Get
            Set
                ' Double.Equals treats NaN as equal to NaN, unlike the = operator. Assigning NaN
                ' when NaN is already stored raises no event. It also treats 0.0 and -0.0 as
                ' equal, so switching between them raises nothing.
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
                ' travelDuration follows the same Double.Equals rule. A duration of 0.0 is omitted
                ' from serialized output because of EmitDefaultValue false.
                If (Me.travelDurationField.Equals(value) <> true) Then
                    Me.travelDurationField = value
                    Me.RaisePropertyChanged("travelDuration")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false)>  _
        Public Property travelMode() As String
            Get
                Return Me.travelModeField
            End Get
            Set
                If (Object.ReferenceEquals(Me.travelModeField, value) <> true) Then
                    Me.travelModeField = value
                    Me.RaisePropertyChanged("travelMode")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' The member is named warning but holds an array of Warning. As with the other arrays,
        ''' only replacing the array itself triggers notification.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false)>  _
        Public Property warning() As Warning()
            Get
                Return Me.warningField
            End Get
            Set
                If (Object.ReferenceEquals(Me.warningField, value) <> true) Then
                    Me.warningField = value
                    Me.RaisePropertyChanged("warning")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Visual Basic backs this event with a hidden delegate field named PropertyChangedEvent,
        ''' which RaisePropertyChanged reads directly.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' Every setter routes through here. The propertyName passed must match the public property
        ''' name exactly, because binding listeners match on that string and a typo would leave them
        ''' silently stale.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            ' The delegate is copied into a local before the null check. If another thread removes
            ' the last handler between the check and the call, the local copy still holds the old
            ' delegate, so no NullReferenceException occurs.
            Dim propertyChangedHandler As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            ' With no subscribers the delegate is Nothing and the call is skipped, so setting
            ' properties on an unbound object costs only the comparison and the store.
            If (Not (propertyChangedHandler) Is Nothing) Then
                propertyChangedHandler(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class
    
    ''' <summary>
    ''' Instruction is the object an ItineraryItem exposes through its instruction property. It uses
    ''' the same namespace, serialization attributes and change-notification pattern as
    ''' ItineraryItem.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="Instruction", [Namespace]:="http://schemas.datacontract.org/2004/07/Tortenix.ManagerServices.BingMaps.Com"& _ 
        "mon.JSON"),  _
     System.SerializableAttribute()>  _
    Public Class Instruction
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Excluded from [Serializable] formatting. It is populated through IExtensibleDataObject
        ''' with members that the Instruction contract does not define.
        ''' </summary>
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        ''' <summary>
        ''' Both fields are strings with OptionalField, so data without them still deserializes and
        ''' leaves them as Nothing.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private maneuverTypeField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private textField As String
        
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
        ''' A Nothing maneuverType is omitted on output. The setter raises the event only when a
        ''' different reference is assigned.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false)>  _
        Public Property maneuverType() As String
            Get
                Return Me.maneuverTypeField
            End Get
            Set
                If (Object.ReferenceEquals(Me.maneuverTypeField, value) <> true) Then
                    Me.maneuverTypeField = value
                    Me.RaisePropertyChanged("maneuverType")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Text is stored verbatim. Equal text held in a different String instance still counts as
        ''' a change and raises PropertyChanged("text").
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false)>  _
        Public Property text() As String
            Get
                Return Me.textField
            End Get
            Set
                If (Object.ReferenceEquals(Me.textField, value) <> true) Then
                    Me.textField = value
                    Me.RaisePropertyChanged("text")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' The event is backed by the hidden field PropertyChangedEvent, which each class declares
        ''' separately. Subscribing to an ItineraryItem does not report changes made inside its
        ''' Instruction or TransitLine.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' Uses the same local-copy pattern as in ItineraryItem. Each class keeps its own copy of
        ''' this method because the classes share no base type other than Object.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            Dim propertyChangedHandler As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            If (Not (propertyChangedHandler) Is Nothing) Then
                propertyChangedHandler(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class
    
    ''' <summary>
    ''' TransitLine is the object an ItineraryItem exposes through its transitLine property. Its
    ''' numeric fields are Long value types, so zero values follow the EmitDefaultValue rule
    ''' described for ItineraryItem.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="TransitLine", [Namespace]:="http://schemas.datacontract.org/2004/07/Tortenix.ManagerServices.BingMaps.Com"& _ 
        "mon.JSON"),  _
     System.SerializableAttribute()>  _
    Public Class TransitLine
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Excluded from [Serializable] formatting and filled only through IExtensibleDataObject
        ''' during data-contract deserialization.
        ''' </summary>
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private abbreviatedNameField As String
        
        ''' <summary>
        ''' A Long defaulting to 0. With EmitDefaultValue false, an agencyId of 0 is left out of
        ''' serialized output.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private agencyIdField As Long
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private agencyNameField As String
        
        ''' <summary>
        ''' Both colour fields hold the numbers exactly as received, and nothing here converts them.
        ''' A value of 0 in either is not written out, so it reads back as the default 0 rather than
        ''' as an explicit value.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private lineColorField As Long
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private lineTextColorField As Long
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private phoneNumberField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private providerInfoField As String
        
        ''' <summary>
        ''' The uri is kept as a String, so no URI parsing or validation happens on assignment or
        ''' deserialization.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private uriField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private verboseNameField As String
        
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
        Public Property abbreviatedName() As String
            Get
                Return Me.abbreviatedNameField
            End Get
            Set
                If (Object.ReferenceEquals(Me.abbreviatedNameField, value) <> true) Then
                    Me.abbreviatedNameField = value
                    Me.RaisePropertyChanged("abbreviatedName")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false)>  _
        Public Property agencyId() As Long
            Get
                Return Me.agencyIdField
            End Get
            Set
                ' Long.Equals compares by value. Assigning the current agencyId again is a no-op
                ' that raises no notification.
                If (Me.agencyIdField.Equals(value) <> true) Then
                    Me.agencyIdField = value
                    Me.RaisePropertyChanged("agencyId")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false)>  _
        Public Property agencyName() As String
            Get
                Return Me.agencyNameField
            End Get
            Set
                If (Object.ReferenceEquals(Me.agencyNameField, value) <> true) Then
                    Me.agencyNameField = value
                    Me.RaisePropertyChanged("agencyName")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false)>  _
        Public Property lineColor() As Long
            Get
                Return Me.lineColorField
            End Get
            Set
                ' Same value comparison as agencyId. A real change to lineColor fires
                ' PropertyChanged("lineColor") once.
                If (Me.lineColorField.Equals(value) <> true) Then
                    Me.lineColorField = value
                    Me.RaisePropertyChanged("lineColor")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false)>  _
        Public Property lineTextColor() As Long
            Get
                Return Me.lineTextColorField
            End Get
            Set
                If (Me.lineTextColorField.Equals(value) <> true) Then
                    Me.lineTextColorField = value
                    Me.RaisePropertyChanged("lineTextColor")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false)>  _
        Public Property phoneNumber() As String
            Get
                Return Me.phoneNumberField
            End Get
            Set
                If (Object.ReferenceEquals(Me.phoneNumberField, value) <> true) Then
                    Me.phoneNumberField = value
                    Me.RaisePropertyChanged("phoneNumber")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false)>  _
        Public Property providerInfo() As String
            Get
                Return Me.providerInfoField
            End Get
            Set
                If (Object.ReferenceEquals(Me.providerInfoField, value) <> true) Then
                    Me.providerInfoField = value
                    Me.RaisePropertyChanged("providerInfo")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' A Nothing uri is omitted on output. Assigning a new string instance raises the event
        ''' even when the text is the same.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false)>  _
        Public Property uri() As String
            Get
                Return Me.uriField
            End Get
            Set
                If (Object.ReferenceEquals(Me.uriField, value) <> true) Then
                    Me.uriField = value
                    Me.RaisePropertyChanged("uri")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false)>  _
        Public Property verboseName() As String
            Get
                Return Me.verboseNameField
            End Get
            Set
                If (Object.ReferenceEquals(Me.verboseNameField, value) <> true) Then
                    Me.verboseNameField = value
                    Me.RaisePropertyChanged("verboseName")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' The event is declared separately from those of the other two classes and reports only
        ''' changes to this TransitLine's own properties.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' Uses the same local-copy null check as the other two classes, so it is free of a
        ''' NullReferenceException race between checking and invoking the handler.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            Dim propertyChangedHandler As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            If (Not (propertyChangedHandler) Is Nothing) Then
                propertyChangedHandler(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class
    
End Namespace
