''' <summary>
''' Stores a single lookup value.
''' </summary>
<Serializable>
<Runtime.Serialization.DataContract>
Public Class dtoGovDisclosureDocTypeLookup
    Inherits Tortenix.Manager.DataObject.DataObjectLookupRowBase

    ''' <summary>
    ''' The nullable Guid key overrides the base row ID and is serialized as a data member.
    ''' </summary>
    <Runtime.Serialization.DataMemberAttribute()>
    Public Overrides Property ID() As Nullable(Of Guid)

    ''' <summary>
    ''' The description and the name are stored as two distinct strings, and each gets its own label
    ''' for display.
    ''' </summary>
    <Runtime.Serialization.DataMemberAttribute()>
    <ComponentModel.DisplayName("Governor Disclosure Document Type Description")>
    Public Property GovDisclosureDocTypeDsc() As String

    ''' <summary>
    ''' Bound grids label this "Governor Disclosure Document Type Name".
    ''' </summary>
    <Runtime.Serialization.DataMemberAttribute()>
    <ComponentModel.DisplayName("Governor Disclosure Document Type Name")>
    Public Property GovDisclosureDocTypeName() As String

    ''' <summary>
    ''' Archive is serialized and defaults to False.
    ''' </summary>
    <Runtime.Serialization.DataMemberAttribute()>
    Public Property Archive() As Boolean

End Class
