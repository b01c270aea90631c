''' <summary>
''' Stores a single lookup value.
''' </summary>
<Serializable>
<Runtime.Serialization.DataContract>
Public Class dtoEventSectionLookup
    Inherits Tortenix.Manager.DataObject.DataObjectLookupRowBase

    ''' <summary>
    ''' The nullable Guid key overrides the base row key and is serialized through the DataMember
    ''' mark.
    ''' </summary>
    <Runtime.Serialization.DataMemberAttribute()>
    Public Overrides Property ID() As Nullable(Of Guid)

    ''' <summary>
    ''' Descriptor-reading components show "Event Section Description" rather than EventSectionDsc.
    ''' </summary>
    <Runtime.Serialization.DataMemberAttribute()>
    <ComponentModel.DisplayName("Event Section Description")>
    Public Property EventSectionDsc() As String

    ''' <summary>
    ''' Archive is serialized with the row and is False unless it is set.
    ''' </summary>
    <Runtime.Serialization.DataMemberAttribute()>
    Public Property Archive() As Boolean

End Class
