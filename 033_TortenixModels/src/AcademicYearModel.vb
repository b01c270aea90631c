' Holds an academic year and its terms as serializable data models. AcademicYearModel carries the
' year's key, description, number and session defaults. Its record-card overrides return the
' description, the table name "tblAcademicYear" and the year's Guid. Terms are created through
' AddAcademicYearTerm, which stamps each new AcademicYearTermModel with the year's Guid and
' appends it to the year's list, so every term added this way points back to its owning year.
Imports System.Runtime.Serialization
Imports Tortenix.Core
Public Class AcademicYearModel
    Inherits RecordCardBaseModel


#Region "Model"

    <DataMember()>
    Public Property AcademicYear() As Guid

    <DataMember()>
    Public Property AcademicYearDsc() As String

    <DataMember()>
    Public Property AcademicYearNo() As Integer

    <DataMember()>
    Public Property DefaultFirstSession() As Date

    <DataMember()>
    Public Property DefaultSessions() As Byte

    <DataMember()>
    Public Property DefaultMaxSessions() As Integer

    <DataMember()>
    Public Property AcademicYearTermModels() As List(Of AcademicYearTermModel)

#End Region

#Region "Record Card Base"

    Public Overrides ReadOnly Property RecordTypeDsc() As String
        Get
            ' This mirrors the description, so it is an empty string until AcademicYearDsc is set.
            Return Me.AcademicYearDsc
        End Get
    End Property

    Public Overrides ReadOnly Property RecordTypeTable() As String
        Get
            Return "tblAcademicYear"
        End Get
    End Property

    Public Overrides ReadOnly Property RecordUniqueID() As Guid
        Get
            Return Me.AcademicYear
        End Get
    End Property

#End Region


    Public Sub New()
        ' Each new instance gets its own key at construction, and RecordUniqueID returns it.
        Me.AcademicYear = Guid.NewGuid
        Me.AcademicYearDsc = ""
        Me.AcademicYearNo = 0
        ' The default first session starts at the current local date and time, not at midnight.
        Me.DefaultFirstSession = Date.Now
        Me.DefaultSessions = 0
        Me.DefaultMaxSessions = 0
        Me.Archive = False
        ' The list starts empty rather than Nothing, so AddAcademicYearTerm can add to it straight
        ' away.
        Me.AcademicYearTermModels = New List(Of AcademicYearTermModel)
    End Sub

    Public Function AddAcademicYearTerm() As AcademicYearTermModel

        Dim oData As New AcademicYearTermModel
        ' The term copies the year's Guid as it is now, so changing AcademicYear afterwards leaves
        ' terms already added holding the old key.
        oData.AcademicYear = Me.AcademicYear
        Me.AcademicYearTermModels.Add(oData)
        Return oData

    End Function

End Class

Public Class AcademicYearTermModel
    Inherits ListBaseModel

    <DataMember()>
    Public Property AcademicYearTerm() As Guid

    <DataMember()>
    Public Property AcademicYearTermDsc() As String

    <DataMember()>
    Public Property AcademicYear() As Guid

    <DataMember()>
    Public Property TermNo() As Byte

    <DataMember()>
    Public Property FromDate() As Date

    <DataMember()>
    Public Property ToDate() As Date

    <DataMember()>
    Public Property BreakFromDate() As Date?

    <DataMember()>
    Public Property BreakToDate() As Date?

    <DataMember()>
    Public Property DefaultFirstSession() As Date

    <DataMember()>
    Public Property DefaultSessions() As Byte

    <DataMember()>
    Public Property OpenReporting() As Boolean

    Public Sub New()
        Me.AcademicYearTerm = Guid.NewGuid
        Me.AcademicYearTermDsc = ""
        ' This stays Guid.Empty until a parent year is assigned, as AddAcademicYearTerm does.
        Me.AcademicYear = Guid.Empty
        Me.TermNo = 0
        Me.FromDate = Date.Now
        Me.ToDate = Date.Now
        ' The break dates are nullable, and Nothing here means no break is set for the term.
        Me.BreakFromDate = Nothing
        Me.BreakToDate = Nothing
        Me.DefaultFirstSession = Date.Now
        Me.DefaultSessions = 0
        Me.OpenReporting = False
    End Sub

End Class
