' Holds one list row of activity plan, term and session data as auto-properties on ListBaseModel,
' with no logic. Its DataMember properties are carried through data-contract serialization.
Imports Tortenix.Xperios.Core.ListBaseModel
Imports System.Runtime.Serialization

Public Class Debtor_SelectSLATuitionModel
    Inherits Tortenix.Xperios.Core.ListBaseModel

    <DataMember()>
    Public Property SchoolID() As Guid? = Nothing

    ''' <summary>
    ''' Guid.Empty, not Nothing, marks an unset plan, so test against Guid.Empty rather than for a
    ''' missing value.
    ''' </summary>
    <DataMember()>
    Public Property ActivityPlan() As Guid = Guid.Empty

    <DataMember()>
    Public Property ActivityPlanYear() As Guid = Guid.Empty

    <DataMember()>
    Public Property AcademicYearTerm() As Guid? = Nothing

    <DataMember()>
    Public Property ActivityPlanDsc() As String = ""

    <DataMember()>
    Public Property AcademicYearNo() As Integer = 0

    <DataMember()>
    Public Property TermNo() As Integer = 0

    <DataMember()>
    Public Property AcademicYearTermDsc() As String = ""

    <DataMember()>
    Public Property FromDate() As DateTime? = Nothing

    <DataMember()>
    Public Property ToDate() As DateTime? = Nothing

    <DataMember()>
    Public Property Cost() As Decimal = 0D

    <DataMember()>
    Public Property NoOfSessions() As Integer = 0

    <DataMember()>
    Public Property TeacherNames() As String = Nothing

    <DataMember()>
    Public Property DiaryID() As Guid = Guid.Empty

    <DataMember()>
    Public Property Duration() As Integer = 0

    <DataMember()>
    Public Property Subject() As String = ""

    <DataMember()>
    Public Property StartDateTime() As DateTime? = Nothing

    <DataMember()>
    Public Property SessionNo() As Integer = 0

    <DataMember()>
    Public Property SLARequestChange() As Guid? = Nothing

End Class
