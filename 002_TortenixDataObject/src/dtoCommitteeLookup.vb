' Holds one committee row for lookup lists as a serializable data contract. Its members marked
' DataMember, the nullable key, the description and the archive flag, make up that contract.
Imports System.ComponentModel
Imports System.Runtime.Serialization

<Serializable()>
<DataContract()>
Public Class dtoCommitteeLookup
    Inherits Tortenix.Manager.DataObject.DataObjectLookupRowBase
    ''' <summary>
    ''' Committee Primary key
    ''' </summary>
    <DataMember()>
    Public Overrides Property ID As Guid?
    <DataMember()>
    <DisplayName("Committee Description")>
    Public Property CommitteeDsc As String
    ''' <summary>
    ''' Archive
    ''' </summary>
    <DataMember()>
    Public Property Archive As Boolean
End Class
