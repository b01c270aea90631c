' Data-only model for one resource assignment row. It combines the assignment's dates and notes
' with the resource's identity, status, location and group, plus the debtor, pupil, school and
' hire it relates to.
Imports System.Runtime.Serialization

Public Class ResourceAssignment_SelectByTeacherIDModel
    Inherits Core.ListBaseModel

    <DataMember>
    Public Property ResourceRelationship() As Integer = 0

    ''' <summary>
    ''' Defaults to Guid.Empty rather than a new Guid, so an unfilled row shows an empty ID.
    ''' </summary>
    <DataMember>
    Public Property ResourceAssignment() As Guid = Guid.Empty

    <DataMember>
    Public Property DateProvided() As Date? = Nothing

    ''' <summary>
    ''' Non-nullable and set to Date.Now at construction, so an unset value reads as the creation
    ''' time. The other dates are nullable and start as Nothing.
    ''' </summary>
    <DataMember>
    Public Property DateAssigned() As Date = Date.Now

    <DataMember>
    Public Property DateReturnDue() As Date? = Nothing

    <DataMember>
    Public Property Notes() As String = ""

    <DataMember>
    Public Property ResourceID() As Guid = Guid.Empty

    <DataMember>
    Public Property ResourceDsc() As String = ""

    <DataMember>
    Public Property RefID() As String = ""

    <DataMember>
    Public Property Model() As String = ""

    <DataMember>
    Public Property Make() As String = ""

    <DataMember>
    Public Property Archive() As Boolean = False

    <DataMember>
    Public Property Variation() As String = ""

    <DataMember>
    Public Property ResourceStatus() As Integer = 0

    <DataMember>
    Public Property LocationSection() As String = ""

    <DataMember>
    Public Property DateLastStockTake() As Date? = Nothing

    ''' <summary>
    ''' Required Guid defaulting to Guid.Empty, whereas ResourceType below is optional and starts as
    ''' Nothing.
    ''' </summary>
    <DataMember>
    Public Property ResourceGroup() As Guid = Guid.Empty

    <DataMember>
    Public Property ResourceGroupDsc() As String = ""

    <DataMember>
    Public Property ResourceTypeDsc() As String = Nothing

    <DataMember>
    Public Property ResourceType() As Guid? = Nothing

    <DataMember>
    Public Property DebtorFirstName() As String = ""

    <DataMember>
    Public Property DebtorLastName() As String = ""

    <DataMember>
    Public Property PupilFirstName() As String = ""

    <DataMember>
    Public Property PupilLastName() As String = ""

    <DataMember>
    Public Property SchoolName() As String = Nothing

    ''' <summary>
    ''' Nullable, so a row with no hire keeps Nothing here.
    ''' </summary>
    <DataMember>
    Public Property HireID() As Guid? = Nothing

End Class
