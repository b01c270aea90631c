' Holds one provision lookup row: a nullable ID, start and end dates, an activity plan key and a
' captioned description.
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports Tortenix.Manager.DataObject

<Serializable>
<DataContract>
Public Class dtoProvisionLookup
    Inherits DataObjectLookupRowBase

    <DataMember>
    Public Overrides Property ID As Guid?

    ''' <summary>
    ''' StartDate and EndDate are not nullable, so an unset date serializes as Date.MinValue.
    ''' </summary>
    <DataMember>
    Public Property StartDate As Date

    <DataMember>
    Public Property EndDate As Date

    <DataMember>
    Public Property ActivityPlan As Guid

    <DataMember>
    <DisplayName("Provision Description")>
    Public Property ProvisionDsc As String

End Class
