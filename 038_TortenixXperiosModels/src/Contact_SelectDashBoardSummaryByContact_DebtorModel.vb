' Carries one debtor-side row of a contact's dashboard summary: booking and application
' identifiers, activity and pupil details, status text, several date ranges and integer
' indicators. Each property is marked as a data member for serialization. The class holds no
' logic; the constructor sets a starting value for each property.
Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

Public Class Contact_SelectDashBoardSummaryByContact_DebtorModel
    Inherits BaseModel

    <DataMember()>
    Public Property ContactID As Guid?

    <DataMember()>
    Public Property Debtor As Guid?

    <DataMember()>
    Public Property ServiceTypeCategory As Integer

    <DataMember()>
    Public Property Booker As Guid?

    <DataMember()>
    Public Property ServiceType As Guid

    <DataMember()>
    Public Property ActivityID As Guid

    <DataMember()>
    Public Property ApplicationDateTime As DateTime?

    <DataMember()>
    Public Property ApplicationRef As String

    <DataMember()>
    Public Property ActivityStatus As String

    <DataMember()>
    Public Property TransferredTo As Guid?

    <DataMember()>
    Public Property LeaveReasonInfo As String

    <DataMember()>
    Public Property PupilFirstName As String

    <DataMember()>
    Public Property PupilLastName As String

    <DataMember()>
    Public Property PupilID As Guid?

    <DataMember()>
    Public Property InvoiceTransID As Guid?

    <DataMember()>
    Public Property ActivityDsc As String

    ''' <summary>
    ''' Unlike Duration in the activity-group model, this one is Integer? and starts without a
    ''' value, so a missing duration can be told apart from zero.
    ''' </summary>
    <DataMember()>
    Public Property Duration As Integer?

    <DataMember()>
    Public Property ActivityType As String

    <DataMember()>
    Public Property ParentStatus As String

    <DataMember()>
    Public Property StartDate As DateTime?

    ''' <summary>
    ''' ParentArchive, ApplicantsRequireApproval, EvidenceRequired and TestIndicator are plain
    ''' Integer rather than Boolean and start at 0, so checks on them compare numbers.
    ''' </summary>
    <DataMember()>
    Public Property ParentArchive As Integer

    <DataMember()>
    Public Property ApplicantsRequireApproval As Integer

    ''' <summary>
    ''' StartDate and EndDate, like the ActivityStartDate and ActivityEndDate pair, are independent
    ''' nullable values; nothing here requires both to be set or keeps the end after the start.
    ''' </summary>
    <DataMember()>
    Public Property EndDate As DateTime?

    <DataMember()>
    Public Property AssociatedHireID As Guid?

    ''' <summary>
    ''' Nullable, unlike the other integer indicators, so it can be absent rather than 0.
    ''' </summary>
    <DataMember()>
    Public Property HireAvailable As Integer?

    <DataMember()>
    Public Property AcademicYear As Guid?

    <DataMember()>
    Public Property AcademicYearNo As Integer?

    <DataMember()>
    Public Property VenueDsc As String

    <DataMember()>
    Public Property EvidenceRequired As Integer

    <DataMember()>
    Public Property AcceptedDate As DateTime?

    <DataMember()>
    Public Property ActivityStartDate As DateTime?

    <DataMember()>
    Public Property ActivityEndDate As DateTime?

    <DataMember()>
    Public Property TestIndicator As Integer

    ''' <summary>
    ''' Most strings start as "", but ActivityType and VenueDsc start as Nothing, so code reading a
    ''' fresh instance has to handle both.
    ''' </summary>
    Public Sub New()

        ContactID = Nothing
        Debtor = Nothing
        ServiceTypeCategory = 0
        Booker = Nothing
        ServiceType = Guid.Empty
        ActivityID = Guid.Empty
        ApplicationDateTime = Nothing
        ApplicationRef = ""
        ActivityStatus = ""
        TransferredTo = Nothing
        LeaveReasonInfo = ""
        PupilFirstName = ""
        PupilLastName = ""
        PupilID = Nothing
        InvoiceTransID = Nothing
        ActivityDsc = ""
        Duration = Nothing
        ActivityType = Nothing
        ParentStatus = ""
        StartDate = Nothing
        ParentArchive = 0
        ApplicantsRequireApproval = 0
        EndDate = Nothing
        AssociatedHireID = Nothing
        HireAvailable = Nothing
        AcademicYear = Nothing
        AcademicYearNo = Nothing
        VenueDsc = Nothing
        EvidenceRequired = 0
        AcceptedDate = Nothing
        ActivityStartDate = Nothing
        ActivityEndDate = Nothing
        TestIndicator = 0
    End Sub

End Class
