''' <summary>
''' Stores a single lookup value.
''' </summary>
<Serializable>
<Runtime.Serialization.DataContract>
Public Class dtoEventShortLookup
    Inherits Tortenix.Manager.DataObject.DataObjectLookupRowBase

    ''' <summary>
    ''' Overrides the base key as a nullable Guid and includes it in the data contract.
    ''' </summary>
    <Runtime.Serialization.DataMemberAttribute()>
    Public Overrides Property ID() As Nullable(Of Guid)

    ''' <summary>
    ''' The title and the code below are separate strings, each with its own display label.
    ''' </summary>
    <Runtime.Serialization.DataMemberAttribute()>
    <ComponentModel.DisplayName("Event Title")>
    Public Property EventTitle() As String

    ''' <summary>
    ''' The code is labelled "Event Code" in grids bound through property descriptors.
    ''' </summary>
    <Runtime.Serialization.DataMemberAttribute()>
    <ComponentModel.DisplayName("Event Code")>
    Public Property EventCode() As String

    ''' <summary>
    ''' Archive has no DisplayName, so it falls back to the property name.
    ''' </summary>
    <Runtime.Serialization.DataMemberAttribute()>
    Public Property Archive() As Boolean

    ''' <summary>
    ''' NextSchedule is nullable, so an event with no upcoming schedule can hold Nothing rather than
    ''' the Date default of 1 January 0001.
    ''' </summary>
    <Runtime.Serialization.DataMemberAttribute()>
    Public Property NextSchedule() As Nullable(Of Date)

End Class
