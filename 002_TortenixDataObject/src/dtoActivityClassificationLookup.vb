' Carries one activity classification row for lookup lists and data-contract serialization: the
' inherited ID is overridden as a nullable Guid, and the description and archive flag are both
' held as strings.
Imports Tortenix.Manager.DataObject
Imports System.Runtime.Serialization
Imports System.ComponentModel
<Serializable()>
<DataContract()>
Public Class dtoActivityClassificationLookup
    Inherits DataObjectLookupRowBase
#Region "DTO Properties"
    <DataMember()> Public Overrides Property ID As Guid?
    <DisplayName("Activity Classification Description")>
    <DataMember()> Public Property ActivityClassificationDsc As String
    <DataMember()> Public Property Archive As String

#End Region

End Class
