' Holds one committee member type row for lookup lists as a serializable data contract. It has a
' nullable key that overrides the base row's ID, a description labelled through DisplayName, and
' an archive flag.
Imports System.ComponentModel
Imports System.Runtime.Serialization

<Serializable()>
<DataContract()>
Public Class dtoCommitteeMemberTypeLookup
    Inherits Tortenix.Manager.DataObject.DataObjectLookupRowBase
    ''' <summary>
    ''' CommitteeMemberType Primary key
    ''' </summary>
    <DataMember()>
    Public Overrides Property ID As Guid?
    <DataMember()>
    <DisplayName("Committee Member Type Description")>
    Public Property CommitteeMemberTypeDsc As String

    ''' <summary>
    ''' Archive
    ''' </summary>
    <DataMember()>
    Public Property Archive As Boolean

End Class
