' Row model for one diary entry in the dashboard's diary list, holding a session number, a start
' time, a dispute date and reason, a person's name and an activity plan description. It inherits
' BaseModel, not ListBaseModel, and every property is a serializable data member.
#Region " Imports "

Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

#End Region

''' <summary>
''' Contact_SelectSchoolDashboardActions Model
''' </summary>
Public Class Contact_SelectSchoolDashboardActions_DiaryIDModel
    Inherits BaseModel

    Public Sub New()
        MyBase.new()
        ' ContactID is optional and starts with no value.
        ContactID = Nothing
        DiaryID = Guid.Empty
        SessionNo = 0
        StartDateTime = Nothing
        ' CustomerDisputed holds a date, not a flag, and it starts as Nothing alongside an empty
        ' reason string.
        CustomerDisputed = Nothing
        CustomerDisputedReason = ""
        FirstName = ""
        LastName = ""
        ActivityPlanDsc = ""
    End Sub

#Region " Parameters "

    <DataMember()> _
    Public Property ContactID() As Guid?
    <DataMember()> _
    Public Property DiaryID() As Guid
    <DataMember()> _
    Public Property SessionNo() As Integer
    <DataMember()> _
    Public Property StartDateTime() As Date?
    <DataMember()> _
    Public Property CustomerDisputed() As Date?
    <DataMember()> _
    Public Property CustomerDisputedReason() As String
    <DataMember()> _
    Public Property FirstName() As String
    <DataMember()> _
    Public Property LastName() As String
    <DataMember()> _
    Public Property ActivityPlanDsc() As String


#End Region

End Class
