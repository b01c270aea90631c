Imports Tortenix.Xperios.Core
Imports System.Runtime.Serialization

Public Class TuitionApplicant_SelectPupilSummaryModel
    Inherits ListBaseModel

#Region "Properties"

    <DataMember>
    Public Property Status As String = ""

    <DataMember>
    Public Property PupilID As Guid?

    <DataMember>
    Public Property HireID As Guid?

    <DataMember>
    Public Property PupilFirstName As String = ""

    <DataMember>
    Public Property PupilLastName As String = ""

    ''' <summary>
    ''' Decimal keeps the fee exact, but it defaults to 0, so an unset fee cannot be told apart from
    ''' a zero fee.
    ''' </summary>
    <DataMember>
    Public Property Fee As Decimal = 0

    <DataMember>
    Public Property OfferDetails As String = ""

    <DataMember>
    Public Property StartDate As DateTime?

    <DataMember>
    Public Property ApplicationRef As String = ""

    <DataMember>
    Public Property VenueName As String = ""

    ''' <summary>
    ''' Teacher names have no initializer and stay Nothing when unassigned, while debtor names start
    ''' as empty strings.
    ''' </summary>
    <DataMember>
    Public Property TeacherFirstName As String

    <DataMember>
    Public Property TeacherLastName As String

    <DataMember>
    Public Property DebtorFirstName As String = ""

    <DataMember>
    Public Property DebtorLastName As String = ""

    ''' <summary>
    ''' Every String property from here down except ActivityDsc defaults to Nothing.
    ''' </summary>
    <DataMember>
    Public Property SubjectDsc As String

    <DataMember>
    Public Property SubsidyDsc As String

    <DataMember>
    Public Property SubsidyFullDsc As String

    <DataMember>
    Public Property ActivityDsc As String = ""

    <DataMember>
    Public Property RemissionDsc As String

    <DataMember>
    Public Property Duration As Integer = 0

    <DataMember>
    Public Property ActivityRateDsc As String

    <DataMember>
    Public Property Bursary1Dsc As String

    <DataMember>
    Public Property Bursary2Dsc As String

    <DataMember>
    Public Property ResourceGroupDsc As String

    ''' <summary>
    ''' AcademicYear is a Guid (Guid.Empty when unset) and AcademicYearNo an Integer (0 when unset),
    ''' so neither can be Nothing.
    ''' </summary>
    <DataMember>
    Public Property AcademicYear As Guid = Guid.Empty

    <DataMember>
    Public Property AcademicYearNo As Integer = 0

#End Region

End Class
