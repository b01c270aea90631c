' Carries one row of the parent model's term list: a term number and academic year, a term
' identifier and description, a date span, an optional break span and session counts, each marked
' DataMember. The constructor sets neutral defaults.
Imports Tortenix.Xperios.Core
Imports System.Runtime.Serialization

Public Class TuitionApplicant_FeeCalculation_TermNoModel
    Inherits BaseModel

#Region "Properties"
    <DataMember()>
    Public Property Debtor As Guid?
    <DataMember()>
    Public Property TermNo As Byte
    <DataMember()>
    Public Property AcademicYearNo As Integer
    <DataMember()>
    Public Property AcademicYearTermDsc As String
    <DataMember()>
    Public Property AcademicYearTerm As Guid
    <DataMember()>
    Public Property FromDate As Date
    <DataMember()>
    Public Property ToDate As Date
    <DataMember()>
    Public Property BreakFromDate As Date?
    <DataMember()>
    Public Property BreakToDate As Date?
    <DataMember()>
    Public Property NoOfSessions As Integer
    <DataMember()>
    Public Property DefaultSessions As Byte
#End Region

    Public Sub New()
        Me.Debtor = Nothing
        Me.TermNo = 0
        Me.AcademicYearNo = 0
        Me.AcademicYearTermDsc = ""
        Me.AcademicYearTerm = Guid.Empty
        ' Each date reads DateTime.Now separately, so the two can differ by a few ticks. Both hold
        ' the local creation time, not a real term boundary, until they are set.
        Me.FromDate = DateTime.Now
        Me.ToDate = DateTime.Now
        ' Nothing here means no break; both break dates start that way.
        Me.BreakFromDate = Nothing
        Me.BreakToDate = Nothing
        Me.NoOfSessions = 0
        Me.DefaultSessions = 0
    End Sub
End Class
