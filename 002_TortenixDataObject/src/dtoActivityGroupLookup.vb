' Carries one activity group lookup row for data-contract serialization. Beside its own
' description, it carries the classification description, contract type and activity type code and
' description, with a Boolean archive flag.
Imports Tortenix.Manager.DataObject
Imports System.Runtime.Serialization
Imports System.ComponentModel
<Serializable()>
<DataContract()>
Public Class dtoActivityGroupLookup
    Inherits DataObjectLookupRowBase
#Region "DTO Properties"
    <DataMember()> Public Overrides Property ID As Guid?
    ''' <summary>
    ''' DisplayName supplies the caption that property-descriptor based binding, such as a grid,
    ''' shows instead of the raw property name.
    ''' </summary>
    <DisplayName("Activity Group Description")>
    <DataMember()> Public Property ActivityGroupDsc As String
    <DisplayName("Activity Classification Description")>
    <DataMember()> Public Property ActivityClassificationDsc As String
    <DataMember()> Public Property ContractType As String
    <DisplayName("Activity Type Description")>
    <DataMember()> Public Property ActivityTypeDsc As String
    <DataMember()> Public Property ActivityType As String
    <DataMember()> Public Property Archive As Boolean
#End Region

End Class
