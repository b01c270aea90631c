' Carries one activity plan row for lookup lists as a serializable data contract. It joins the
' plan description with its activity, billing type, group, date range, current teacher, day and
' time, course module and venue details. Several keys sit beside a description for the same item,
' such as Activity with ActivityDsc and VenueID with VenueDsc.
Imports System.ComponentModel
Imports System.Runtime.Serialization

<Serializable()>
<DataContract()>
Public Class dtoActivityPlanLookup
    Inherits Tortenix.Manager.DataObject.DataObjectLookupRowBase

    <DataMember()>
    Public Overrides Property ID As Guid?
    <DataMember()>
    <DisplayName("Activity Plan Description")>
    Public Property ActivityPlanDsc As String
    <DataMember()>
    Public Property Activity As Guid
    <DataMember()>
    <DisplayName("Activity Description")>
    Public Property ActivityDsc As String
    <DataMember()>
    Public Property BillingType As Guid
    <DataMember()>
    <DisplayName("Charge Basis")>
    Public Property ChargeBasis As String
    <DataMember()>
    Public Property ActivityGroup As Guid
    <DataMember()>
    <DisplayName("Activity Group Description")>
    Public Property ActivityGroupDsc As String
    ''' <summary>
    ''' StartDate and EndDate are plain Date values, and nothing here checks their order.
    ''' </summary>
    <DataMember()>
    Public Property StartDate As Date
    <DataMember()>
    Public Property EndDate As Date
    <DataMember()>
    <DisplayName("Current Teacher")>
    Public Property CurrentTeacher As String
    <DataMember()>
    <DisplayName("Current Day")>
    Public Property CurrentDay As String
    <DataMember()>
    Public Property CurrentTime As Date
    ''' <summary>
    ''' CourseModuleID, VenueID and VenueRoom may be Nothing, whereas Activity, BillingType and
    ''' ActivityGroup are non-nullable Guids.
    ''' </summary>
    <DataMember()>
    Public Property CourseModuleID As Guid?
    <DataMember()>
    Public Property VenueID As Guid?
    <DataMember()>
    <DisplayName("Venue Description")>
    Public Property VenueDsc As String
    <DataMember()>
    Public Property VenueRoom As Guid?
    <DataMember()>
    <DisplayName("Venue Room Description")>
    Public Property VenueRoomDsc As String
End Class
