''' <summary>
''' Stores a single lookup value.
''' </summary>
<Serializable>
<Runtime.Serialization.DataContract>
Public Class dtoJobRoleLookup
    Inherits Tortenix.Manager.DataObject.DataObjectLookupRowBase

    ''' <summary>
    ''' The nullable Guid key overrides the base row ID and is included in serialization.
    ''' </summary>
    <Runtime.Serialization.DataMemberAttribute()>
    Public Overrides Property ID() As Nullable(Of Guid)

    ''' <summary>
    ''' Descriptor-driven UI shows "Job Role Description" in place of the property name.
    ''' </summary>
    <Runtime.Serialization.DataMemberAttribute()>
    <ComponentModel.DisplayName("Job Role Description")>
    Public Property JobRoleDsc() As String

    ''' <summary>
    ''' Archive is serialized with no DisplayName and is False by default.
    ''' </summary>
    <Runtime.Serialization.DataMemberAttribute()>
    Public Property Archive() As Boolean

End Class
