' Holds one record of activity, applicant, pupil, teacher and scheduling values, with every
' property marked DataMember so it takes part in data-contract serialization alongside what it
' inherits from ListBaseModel. It has no methods, only auto-implemented properties, so the
' initialisers alone decide what an unset instance reports.
Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

Public Class Activity_SelectSummaryByContactModel
    Inherits ListBaseModel

    ''' <summary>
    ''' Nullable(Of Guid) set to Nothing leaves HasValue False, so an unset ContactID reads as no
    ''' value rather than as any particular Guid.
    ''' </summary>
    <DataMember()> _
    Public Property ContactID As System.Nullable(Of Guid) = Nothing

    <DataMember()> _
    Public Property Debtor As System.Nullable(Of Guid) = Nothing

    ''' <summary>
    ''' Assigning Nothing to an Integer gives its default, so ServiceTypeCategory and the other
    ''' Integer properties below start at 0, not null.
    ''' </summary>
    <DataMember()> _
    Public Property ServiceTypeCategory As Integer = Nothing

    <DataMember()> _
    Public Property Booker As System.Nullable(Of Guid) = Nothing

    ''' <summary>
    ''' ServiceType and ActivityID are plain Guid, not nullable, so unlike ContactID they cannot
    ''' express absence as null.
    ''' </summary>
    <DataMember()> _
    Public Property ServiceType As Guid = Guid.Empty

    <DataMember()> _
    Public Property ActivityID As Guid = Guid.Empty

    <DataMember()> _
    Public Property ApplicationDateTime As System.Nullable(Of DateTime) = Nothing

    ''' <summary>
    ''' ApplicationRef, ActivityStatus, LeaveReasonInfo, pupil names and ParentStatus are never null
    ''' when unset, because they are initialised with a string literal.
    ''' </summary>
    <DataMember()> _
    Public Property ApplicationRef As String = ""

    <DataMember()> _
    Public Property ActivityStatus As String = ""

    <DataMember()> _
    Public Property TransferredTo As System.Nullable(Of Guid) = Nothing

    <DataMember()> _
    Public Property LeaveReasonInfo As String = ""

    <DataMember()> _
    Public Property PupilFirstName As String = ""

    <DataMember()> _
    Public Property PupilLastName As String = ""

    <DataMember()> _
    Public Property PupilID As System.Nullable(Of Guid) = Nothing

    <DataMember()> _
    Public Property InvoiceTransID As System.Nullable(Of Guid) = Nothing

    ''' <summary>
    ''' ActivityDsc starts as Nothing, so unlike ApplicationRef it is null until assigned;
    ''' ActivityType, VenueDsc, teacher names and TimeSlotInfo behave the same way.
    ''' </summary>
    <DataMember()> _
    Public Property ActivityDsc As String = Nothing

    <DataMember()> _
    Public Property Duration As Integer = Nothing

    <DataMember()> _
    Public Property ActivityType As String = Nothing

    <DataMember()> _
    Public Property ParentStatus As String = ""

    <DataMember()> _
    Public Property StartDate As System.Nullable(Of DateTime) = Nothing

    <DataMember()> _
    Public Property ParentArchive As Integer = Nothing

    <DataMember()> _
    Public Property ApplicantsRequireApproval As Integer = Nothing

    <DataMember()> _
    Public Property EndDate As System.Nullable(Of DateTime) = Nothing

    <DataMember()> _
    Public Property AssociatedHireID As System.Nullable(Of Guid) = Nothing

    <DataMember()> _
    Public Property HireAvailable As Integer = Nothing

    <DataMember()> _
    Public Property AcademicYear As System.Nullable(Of Guid) = Nothing

    <DataMember()> _
    Public Property AcademicYearNo As Integer = Nothing

    <DataMember()> _
    Public Property VenueDsc As String = Nothing

    <DataMember()> _
    Public Property EvidenceRequired As Integer = Nothing

    <DataMember()> _
    Public Property AcceptedDate As System.Nullable(Of DateTime) = Nothing

    <DataMember()> _
    Public Property ActivityStartDate As System.Nullable(Of DateTime) = Nothing

    <DataMember()> _
    Public Property ActivityEndDate As System.Nullable(Of DateTime) = Nothing

    <DataMember()> _
    Public Property TestIndicator As Integer = Nothing

    <DataMember()> _
    Public Property TeacherFirstName As String = Nothing

    <DataMember()> _
    Public Property TeacherLastName As String = Nothing

    <DataMember()> _
    Public Property TimeSlotInfo As String = Nothing

    ''' <summary>
    ''' Assigning Nothing to a Boolean gives False, so both request flags default to False.
    ''' </summary>
    <DataMember()> _
    Public Property AllowRequestWithdrawal As Boolean = Nothing

    <DataMember()> _
    Public Property AllowRequestModification As Boolean = Nothing

    <DataMember()> _
    Public Property Remission As System.Nullable(Of Guid) = Nothing

End Class
