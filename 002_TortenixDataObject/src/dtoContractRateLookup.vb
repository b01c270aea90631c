' Describes one contract rate lookup row with its description and archive flag, serialized through
' the DataMember properties and captioned for bound views by DisplayName.
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports Tortenix.Manager.DataObject

<Serializable()>
<DataContract()>
Public Class dtoContractRateLookup
    Inherits DataObjectLookupRowBase

#Region "Constructor"

    Public Sub New()
    End Sub

#End Region

#Region "Properties"

    <DataMember()>
    Overrides Property [ID] As Guid?

    <DataMember()>
    <DisplayName("Contract Rate Description")>
    Property [ContractRateDsc] As String

    <DataMember()>
    Property [Archive] As Boolean

#End Region

End Class
