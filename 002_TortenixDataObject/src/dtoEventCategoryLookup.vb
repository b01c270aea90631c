''' <summary>
''' Stores a single lookup value.
''' </summary>
<Serializable>
<Runtime.Serialization.DataContract>
Public Class dtoEventCategoryLookup
    Inherits Tortenix.Manager.DataObject.DataObjectLookupRowBase

    ''' <summary>
    ''' The key is a nullable Guid that can hold Nothing, and it is a DataMember so it travels with
    ''' the serialized row.
    ''' </summary>
    <Runtime.Serialization.DataMemberAttribute()>
    Public Overrides Property ID() As Nullable(Of Guid)

    ''' <summary>
    ''' DisplayName supplies the label "Event Category Description" to descriptor-driven UI such as
    ''' bound grids.
    ''' </summary>
    <Runtime.Serialization.DataMemberAttribute()>
    <ComponentModel.DisplayName("Event Category Description")>
    Public Property EventCategoryDsc() As String

    ''' <summary>
    ''' Archive is a serialized Boolean that defaults to False when it is not set.
    ''' </summary>
    <Runtime.Serialization.DataMemberAttribute()>
    Public Property Archive() As Boolean

End Class
