Option Strict On
Option Explicit On

Imports System

' Route parts of the Bing Maps REST reply that the other pieces of this service reference name:
' legs, path generalizations and lines, itinerary details, hints and warnings.
Namespace TortenixBingProxyService

    <System.Runtime.Serialization.DataContractAttribute(Name:="RouteLeg", [Namespace]:="http://schemas.datacontract.org/2004/07/Tortenix.ManagerServices.BingMaps.Common.JSON"),  _
     System.SerializableAttribute()>  _
    Partial Public Class RouteLeg
        Implements System.Runtime.Serialization.IExtensibleDataObject

        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject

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
        Public Property [actualEnd]() As Point

        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false)>  _
        Public Property [actualStart]() As Point

        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false)>  _
        Public Property [cost]() As Double

        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false)>  _
        Public Property [endLocation]() As Location

        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false)>  _
        Public Property [endTime]() As String

        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false)>  _
        Public Property [itineraryItems]() As ItineraryItem()

        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false)>  _
        Public Property [routeRegion]() As String

        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false)>  _
        Public Property [startLocation]() As Location

        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false)>  _
        Public Property [startTime]() As String

        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false)>  _
        Public Property [travelDistance]() As Double

        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false)>  _
        Public Property [travelDuration]() As Double
    End Class

    <System.Runtime.Serialization.DataContractAttribute(Name:="Generalization", [Namespace]:="http://schemas.datacontract.org/2004/07/Tortenix.ManagerServices.BingMaps.Common.JSON"),  _
     System.SerializableAttribute()>  _
    Partial Public Class Generalization
        Implements System.Runtime.Serialization.IExtensibleDataObject

        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject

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
        Public Property [latLongTolerance]() As Double

        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false)>  _
        Public Property [pathIndices]() As Integer()
    End Class

    <System.Runtime.Serialization.DataContractAttribute(Name:="Line", [Namespace]:="http://schemas.datacontract.org/2004/07/Tortenix.ManagerServices.BingMaps.Common.JSON"),  _
     System.SerializableAttribute()>  _
    Partial Public Class Line
        Implements System.Runtime.Serialization.IExtensibleDataObject

        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject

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
        Public Property [coordinates]() As Double()()

        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false)>  _
        Public Property [type]() As String
    End Class

    <System.Runtime.Serialization.DataContractAttribute(Name:="Detail", [Namespace]:="http://schemas.datacontract.org/2004/07/Tortenix.ManagerServices.BingMaps.Common.JSON"),  _
     System.SerializableAttribute()>  _
    Partial Public Class Detail
        Implements System.Runtime.Serialization.IExtensibleDataObject

        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject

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
        Public Property [compassDegrees]() As Integer

        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false)>  _
        Public Property [endPathIndices]() As Integer()

        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false)>  _
        Public Property [locationCodes]() As String()

        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false)>  _
        Public Property [maneuverType]() As String

        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false)>  _
        Public Property [mode]() As String

        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false)>  _
        Public Property [names]() As String()

        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false)>  _
        Public Property [roadType]() As String

        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false)>  _
        Public Property [startPathIndices]() As Integer()
    End Class

    <System.Runtime.Serialization.DataContractAttribute(Name:="Hint", [Namespace]:="http://schemas.datacontract.org/2004/07/Tortenix.ManagerServices.BingMaps.Common.JSON"),  _
     System.SerializableAttribute()>  _
    Partial Public Class Hint
        Implements System.Runtime.Serialization.IExtensibleDataObject

        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject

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
        Public Property [hintType]() As String

        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false)>  _
        Public Property [text]() As String
    End Class

    <System.Runtime.Serialization.DataContractAttribute(Name:="Warning", [Namespace]:="http://schemas.datacontract.org/2004/07/Tortenix.ManagerServices.BingMaps.Common.JSON"),  _
     System.SerializableAttribute()>  _
    Partial Public Class Warning
        Implements System.Runtime.Serialization.IExtensibleDataObject

        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject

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
        Public Property [origin]() As String

        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false)>  _
        Public Property [severity]() As String

        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false)>  _
        Public Property [text]() As String

        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false)>  _
        Public Property [to]() As String

        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false)>  _
        Public Property [warningType]() As String
    End Class
End Namespace
