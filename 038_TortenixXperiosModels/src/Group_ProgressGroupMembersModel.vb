' Plain data holder, derived from ListBaseModel, for a group member's pupil and debtor details,
' business contact, sender addresses, two progression flags and academic-year keys, each property
' marked DataMember for data-contract serialization. Its only logic is the constructor, which
' gives each new instance a fresh key and blank defaults.
Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

Public Class Group_ProgressGroupMembersModel
    Inherits ListBaseModel

#Region "Properties"
    <DataMember()> Property GroupMemberID As Guid
    ''' <summary>
    ''' Nullable keys start as Nothing, while the plain Guid keys further down start as Guid.Empty,
    ''' so each kind needs its own check.
    ''' </summary>
    <DataMember()> Property PupilID As Guid?
    <DataMember()> Property Debtor As Guid?

    <DataMember()> Property FirstName As String
    <DataMember()> Property GroupDsc As String

    <DataMember()> Property DebtorTitle As String
    <DataMember()> Property DebtorFirstName As String
    <DataMember()> Property DebtorLastName As String
    <DataMember()> Property DebtorEmail As String
    <DataMember()> Property Remission As Guid?
    <DataMember()> Property Subsidy As Guid?
    <DataMember()> Property PupilSchoolYear As Integer?

    <DataMember()> Property BusinessName As String
    <DataMember()> Property BusinessTelNo As String

    <DataMember()> Property FromEmail As String
    <DataMember()> Property ReplyEmail As String

    <DataMember()> Property ProgressActivitiesDiscountsReApply As Boolean
    <DataMember()> Property ProgressActivitiesAutomatically As Boolean

    ''' <summary>
    ''' The constructor never sets this, so a new instance holds Date's default of 1 January of year
    ''' 1.
    ''' </summary>
    <DataMember()> Property StartAcademicYear As Date

    <DataMember()> Property AcademicYear As Guid
    <DataMember()> Property ServiceType As Guid

    <DataMember()> Property AcademicYearTerm As Guid

#End Region

    Public Sub New()
        Me.GroupMemberID = Guid.NewGuid
        Me.PupilID = Nothing
        Me.Debtor = Nothing

        Me.FirstName = ""
        Me.GroupDsc = ""

        Me.DebtorTitle = ""
        Me.DebtorFirstName = ""
        Me.DebtorLastName = ""
        Me.DebtorEmail = ""
        Me.Remission = Nothing
        Me.Subsidy = Nothing
        ' Though declared nullable, this is set to 0 here, so a fresh instance holds a value
        ' rather than Nothing.
        Me.PupilSchoolYear = 0

        Me.BusinessName = ""
        Me.BusinessTelNo = ""

        Me.FromEmail = ""
        Me.ReplyEmail = ""

        Me.ProgressActivitiesDiscountsReApply = False
        Me.ProgressActivitiesAutomatically = False

        Me.AcademicYear = Guid.Empty
        Me.ServiceType = Guid.Empty

        Me.AcademicYearTerm = Guid.Empty
    End Sub
End Class
