' User-group lookup row whose overridden nullable ID, description and archive flag are all data
' contract members.
Imports System.Runtime.Serialization

<Serializable()>
<DataContract()>
Public Class dtoUserGroupLookup
    Inherits Tortenix.Manager.DataObject.DataObjectLookupRowBase

    <DataMember()>
    Public Overrides Property ID() As System.Nullable(Of System.Guid)

    <DataMember()>
    Public Property UserGroupDsc() As String

    <DataMember()>
    Public Property Archive() As Boolean

End Class
