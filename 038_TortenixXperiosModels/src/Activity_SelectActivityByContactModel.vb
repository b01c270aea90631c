' Holds a narrower view of a contact's activity: each of its DataMember properties also appears on
' Activity_SelectActivitiesByContactModel with the same name, type and default. Like that class,
' it only stores values set by callers or by deserialization.
Imports System
Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core
Public Class Activity_SelectActivityByContactModel
    Inherits ListBaseModel

    <DataMember> _
    Public Property ServiceTypeCategory As Integer = 0
    <DataMember> _
    Public Property Booker As Guid? = Nothing
    <DataMember> _
    Public Property Debtor As Guid? = Nothing
    ''' <summary>
    ''' ServiceType and ActivityID default to Guid.Empty, while Booker, Debtor and the other Guid?
    ''' members default to Nothing.
    ''' </summary>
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
End Class
