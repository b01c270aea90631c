' Holds one school service agreement line as a settable data object, with each value kept in a
' private backing field behind a property whose getter and setter only read and write it. No
' property validates, converts or derives anything, so keys, descriptions, dates and counts stay
' exactly as assigned, and related pairs such as a term key and its description stay in step only
' if the caller sets both. The constructor gives a fresh key and starting values to the first
' thirteen properties, and the rest keep language defaults.
Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

''' <summary>
''' A service agreement line for a school, carrying its term, dates, cost, session counts, duration
''' and teacher names.
''' </summary>
Public Class School_SelectSLAModel
    Inherits ListBaseModel

    ''' <summary>
    ''' A Guid is a value type and can never be Nothing, so this key always holds a value; the
    ''' constructor replaces the Guid.Empty default with a new Guid.
    ''' </summary>
    Private _SLAEntityID As Guid
    <DataMember>
    Public Property SLAEntityID() As Guid
        Get
            Return _SLAEntityID
        End Get
        Set(ByVal value As Guid)
            _SLAEntityID = value
        End Set
    End Property

    ''' <summary>
    ''' This key and AcademicYearTermDsc are stored separately, so setting one leaves the other
    ''' unchanged and a caller that changes the term must set both.
    ''' </summary>
    Private _AcademicYearTerm As Guid?
    <DataMember>
    Public Property AcademicYearTerm() As Guid?
        Get
            Return _AcademicYearTerm
        End Get
        Set(ByVal value As Guid?)
            _AcademicYearTerm = value
        End Set
    End Property

    Private _SLALineDsc As String
    <DataMember>
    Public Property SLALineDsc() As String
        Get
            Return _SLALineDsc
        End Get
        Set(ByVal value As String)
            _SLALineDsc = value
        End Set
    End Property

    Private _AcademicYearTermDsc As String
    <DataMember>
    Public Property AcademicYearTermDsc() As String
        Get
            Return _AcademicYearTermDsc
        End Get
        Set(ByVal value As String)
            _AcademicYearTermDsc = value
        End Set
    End Property

    ''' <summary>
    ''' FromDate and ToDate are stored independently with no check on their order, and either may be
    ''' Nothing.
    ''' </summary>
    Private _FromDate As Date?
    <DataMember>
    Public Property FromDate() As Date?
        Get
            Return _FromDate
        End Get
        Set(ByVal value As Date?)
            _FromDate = value
        End Set
    End Property

    Private _ToDate As Date?
    <DataMember>
    Public Property ToDate() As Date?
        Get
            Return _ToDate
        End Get
        Set(ByVal value As Date?)
            _ToDate = value
        End Set
    End Property

    ''' <summary>
    ''' Not nullable, unlike Cost on the hire and purchase lines, so a missing cost reads as 0.
    ''' </summary>
    Private _Cost As Decimal
    <DataMember>
    Public Property Cost() As Decimal
        Get
            Return _Cost
        End Get
        Set(ByVal value As Decimal)
            _Cost = value
        End Set
    End Property

    ''' <summary>
    ''' NoOfSessions and SessionNo are plain integers with no range check, so zero or negative
    ''' values are stored as given.
    ''' </summary>
    Private _NoOfSessions As Integer
    <DataMember>
    Public Property NoOfSessions() As Integer
        Get
            Return _NoOfSessions
        End Get
        Set(ByVal value As Integer)
            _NoOfSessions = value
        End Set
    End Property

    Private _TeacherNames As String
    <DataMember>
    Public Property TeacherNames() As String
        Get
            Return _TeacherNames
        End Get
        Set(ByVal value As String)
            _TeacherNames = value
        End Set
    End Property

    ''' <summary>
    ''' No unit is fixed here, and 0 is both the default and a possible stored value.
    ''' </summary>
    Private _Duration As Integer
    <DataMember>
    Public Property Duration() As Integer
        Get
            Return _Duration
        End Get
        Set(ByVal value As Integer)
            _Duration = value
        End Set
    End Property

    Private _StartDateTime As Date?
    <DataMember>
    Public Property StartDateTime() As Date?
        Get
            Return _StartDateTime
        End Get
        Set(ByVal value As Date?)
            _StartDateTime = value
        End Set
    End Property

    Private _SessionNo As Integer
    <DataMember>
    Public Property SessionNo() As Integer
        Get
            Return _SessionNo
        End Get
        Set(ByVal value As Integer)
            _SessionNo = value
        End Set
    End Property

    ''' <summary>
    ''' Stays Nothing unless a value is assigned, because the constructor links no change.
    ''' </summary>
    Private _SLARequestChange As Guid?
    <DataMember>
    Public Property SLARequestChange() As Guid?
        Get
            Return _SLARequestChange
        End Get
        Set(ByVal value As Guid?)
            _SLARequestChange = value
        End Set
    End Property

    ''' <summary>
    ''' The constructor sets nothing from here down, so AcademicYearNo starts at 0 and
    ''' ShowSLAsByTerm at False.
    ''' </summary>
    Private _AcademicYearNo As Integer
    <DataMember>
    Public Property AcademicYearNo() As Integer
        Get
            Return _AcademicYearNo
        End Get
        Set(ByVal value As Integer)
            _AcademicYearNo = value
        End Set
    End Property

    ''' <summary>
    ''' ActivityPlan, ActivityPlanYear and DiaryID are non-nullable Guids, so when unset they read
    ''' as Guid.Empty, and an unset link looks the same as an assigned Guid.Empty.
    ''' </summary>
    Private _ActivityPlan As Guid
    <DataMember>
    Public Property ActivityPlan() As Guid
        Get
            Return _ActivityPlan
        End Get
        Set(ByVal value As Guid)
            _ActivityPlan = value
        End Set
    End Property

    ''' <summary>
    ''' ActivityPlanDsc and Subject start as Nothing, not "", because the constructor never assigns
    ''' them.
    ''' </summary>
    Private _ActivityPlanDsc As String
    <DataMember>
    Public Property ActivityPlanDsc() As String
        Get
            Return _ActivityPlanDsc
        End Get
        Set(ByVal value As String)
            _ActivityPlanDsc = value
        End Set
    End Property

    Private _ActivityPlanYear As Guid
    <DataMember>
    Public Property ActivityPlanYear() As Guid
        Get
            Return _ActivityPlanYear
        End Get
        Set(ByVal value As Guid)
            _ActivityPlanYear = value
        End Set
    End Property

    Private _DiaryID As Guid
    <DataMember>
    Public Property DiaryID() As Guid
        Get
            Return _DiaryID
        End Get
        Set(ByVal value As Guid)
            _DiaryID = value
        End Set
    End Property

    Private _ShowSLAsByTerm As Boolean
    <DataMember>
    Public Property ShowSLAsByTerm() As Boolean
        Get
            Return _ShowSLAsByTerm
        End Get
        Set(ByVal value As Boolean)
            _ShowSLAsByTerm = value
        End Set
    End Property

    Private _Subject As String
    <DataMember>
    Public Property Subject() As String
        Get
            Return _Subject
        End Get
        Set(ByVal value As String)
            _Subject = value
        End Set
    End Property

    ''' <summary>
    ''' Byte? holds 0 through 255 or Nothing, and Nothing is its starting value because the
    ''' constructor leaves it unset.
    ''' </summary>
    Private _TermNo As Byte?
    <DataMember>
    Public Property TermNo() As Byte?
        Get
            Return _TermNo
        End Get
        Set(ByVal value As Byte?)
            _TermNo = value
        End Set
    End Property

    ''' <summary>
    ''' SLAEntityID gets a fresh Guid, so a new line has a distinct key until a stored value
    ''' overwrites it. TeacherNames starts as Nothing while the other strings start as "", so
    ''' joining or displaying it needs a null check.
    ''' </summary>
    Public Sub New()
        ' Assigning through the properties runs their setters, which here only store the value, so
        ' the result is the same as writing the fields directly.
        SLAEntityID = Guid.NewGuid()
        ' Nothing for the nullable members and 0 for the numbers are the values these fields
        ' already hold before the constructor runs, so these lines state the starting state rather
        ' than change it.
        AcademicYearTerm = Nothing
        SLALineDsc = ""
        AcademicYearTermDsc = ""
        FromDate = Nothing
        ToDate = Nothing
        Cost = 0
        NoOfSessions = 0
        TeacherNames = Nothing
        Duration = 0
        StartDateTime = Nothing
        SessionNo = 0
        SLARequestChange = Nothing
    End Sub

End Class
