' Holds one row of a contact's activity data as a flat set of auto-properties, each marked with
' DataMember for data contract serialization, with list behaviour coming from ListBaseModel. No
' logic runs here: each property starts at its initializer and keeps whatever value the code that
' builds or deserializes the model assigns.
Imports System
Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core
Public Class Activity_SelectActivitiesByContactModel
    Inherits ListBaseModel
    ' Properties
    <DataMember> _
    Public Property ContactID As Guid? = Nothing
    <DataMember> _
    Public Property Debtor As Guid? = Nothing
    <DataMember> _
    Public Property ServiceTypeCategory As Integer = 0
    <DataMember> _
    Public Property Booker As Guid? = Nothing
    <DataMember> _
    Public Property ServiceType As Guid = Guid.Empty
    <DataMember> _
    Public Property ActivityID As Guid = Guid.Empty
    <DataMember> _
    Public Property ApplicationDateTime As DateTime? = Nothing
    <DataMember> _
    Public Property ApplicationRef As String = ""
    <DataMember> _
    Public Property ActivityStatus As String = ""
    <DataMember> _
    Public Property TransferredTo As Guid? = Nothing
    <DataMember> _
    Public Property LeaveReasonInfo As String = ""
    <DataMember> _
    Public Property PupilFirstName As String = ""
    <DataMember> _
    Public Property PupilLastName As String = ""
    <DataMember> _
    Public Property PupilID As Guid? = Nothing
    <DataMember> _
    Public Property InvoiceTransID As Guid? = Nothing
    <DataMember> _
    Public Property ActivityDsc As String = ""
    <DataMember> _
    Public Property Duration As Integer? = Nothing
    <DataMember> _
    Public Property ActivityType As String = Nothing
    <DataMember> _
    Public Property ParentStatus As String = ""
    <DataMember> _
    Public Property StartDate As DateTime? = Nothing
    <DataMember> _
    Public Property ParentArchive As Integer = 0
    <DataMember> _
    Public Property ApplicantsRequireApproval As Integer = 0
    <DataMember> _
    Public Property EndDate As DateTime? = Nothing
    <DataMember> _
    Public Property AssociatedHireID As Guid? = Nothing
    <DataMember> _
    Public Property HireAvailable As Integer? = Nothing
    <DataMember> _
    Public Property AcademicYear As Guid? = Nothing
    <DataMember> _
    Public Property AcademicYearNo As Integer? = Nothing
    <DataMember> _
    Public Property VenueDsc As String = Nothing
    <DataMember> _
    Public Property EvidenceRequired As Integer = 0
    <DataMember> _
    Public Property AcceptedDate As DateTime? = Nothing
    <DataMember> _
    Public Property ActivityStartDate As DateTime? = Nothing
    <DataMember> _
    Public Property ActivityEndDate As DateTime? = Nothing
    <DataMember> _
    Public Property TestIndicator As Integer = 0


End Class
