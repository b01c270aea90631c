' Serializable lookup row pairing a credit submission record ID with its contact name for
' transfer.
Imports System.Runtime.Serialization
Imports Tortenix.Manager.DataObject

<Serializable>
<DataContract>
Public Class dtoDLCreditSubmissionLookup
    Inherits DataObjectLookupRowBase
    <DataMember> Public Overrides Property ID As Guid?
    <DataMember> Public Property ContactName As String
End Class
