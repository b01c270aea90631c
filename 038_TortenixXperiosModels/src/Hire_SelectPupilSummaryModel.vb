' Carries one flat summary row: pupil and debtor names, a venue, descriptions of activity,
' subject, subsidy, remission, rate and two bursaries, a duration, and an academic year as both a
' Guid and a number. Every property is a plain pass-through to its backing field, marked for
' data-contract serialization, so the class has no logic of its own. Only the constructor shapes
' its state. It gives some text fields empty strings and others Nothing, and it leaves the
' nullable id and date without a value.
Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

Public Class Hire_SelectPupilSummaryModel
    Inherits ListBaseModel

#Region "Declarations"

    Private _Status As String
    ''' <summary>
    ''' Nullable, so a row can exist with no pupil. Test HasValue before reading Value, which throws
    ''' InvalidOperationException when there is no value.
    ''' </summary>
    Private _PupilID As Guid?
    Private _PupilFirstName As String
    Private _PupilLastName As String
    ''' <summary>
    ''' Nullable, so an unknown start date stays distinct from Date's default minimum value.
    ''' </summary>
    Private _StartDate As DateTime?
    Private _VenueName As String
    Private _DebtorFirstName As String
    Private _DebtorLastName As String
    Private _ActivityDsc As String
    Private _SubjectDsc As String
    Private _SubsidyDsc As String
    Private _SubsidyFullDsc As String
    Private _RemissionDsc As String
    ''' <summary>
    ''' Starts at 0. The code places no range on it, so negative values are accepted.
    ''' </summary>
    Private _Duration As Integer
    Private _ActivityRateDsc As String
    Private _Bursary1Dsc As String
    Private _Bursary2Dsc As String
    ''' <summary>
    ''' AcademicYear and AcademicYearNo are stored independently. Nothing here keeps the Guid and
    ''' the number consistent with each other.
    ''' </summary>
    Private _AcademicYear As Guid
    Private _AcademicYearNo As Integer

#End Region

#Region "Properties"

    <DataMember()>
    Public Property Status As String
        Get
            Return _Status
        End Get
        Set(value As String)
            _Status = value
        End Set
    End Property

    <DataMember()>
    Public Property PupilID As Guid?
        Get
            Return _PupilID
        End Get
        Set(value As Guid?)
            _PupilID = value
        End Set
    End Property

    <DataMember()>
    Public Property PupilFirstName As String
        Get
            Return _PupilFirstName
        End Get
        Set(value As String)
            _PupilFirstName = value
        End Set
    End Property

    <DataMember()>
    Public Property PupilLastName As String
        Get
            Return _PupilLastName
        End Get
        Set(value As String)
            _PupilLastName = value
        End Set
    End Property

    <DataMember()>
    Public Property StartDate As DateTime?
        Get
            Return _StartDate
        End Get
        Set(value As DateTime?)
            _StartDate = value
        End Set
    End Property

    <DataMember()>
    Public Property VenueName As String
        Get
            Return _VenueName
        End Get
        Set(value As String)
            _VenueName = value
        End Set
    End Property

    <DataMember()>
    Public Property DebtorFirstName As String
        Get
            Return _DebtorFirstName
        End Get
        Set(value As String)
            _DebtorFirstName = value
        End Set
    End Property

    <DataMember()>
    Public Property DebtorLastName As String
        Get
            Return _DebtorLastName
        End Get
        Set(value As String)
            _DebtorLastName = value
        End Set
    End Property

    <DataMember()>
    Public Property ActivityDsc As String
        Get
            Return _ActivityDsc
        End Get
        Set(value As String)
            _ActivityDsc = value
        End Set
    End Property

    <DataMember()>
    Public Property SubjectDsc As String
        Get
            Return _SubjectDsc
        End Get
        Set(value As String)
            _SubjectDsc = value
        End Set
    End Property

    <DataMember()>
    Public Property SubsidyDsc As String
        Get
            Return _SubsidyDsc
        End Get
        Set(value As String)
            _SubsidyDsc = value
        End Set
    End Property

    <DataMember()>
    Public Property SubsidyFullDsc As String
        Get
            Return _SubsidyFullDsc
        End Get
        Set(value As String)
            _SubsidyFullDsc = value
        End Set
    End Property

    <DataMember()>
    Public Property RemissionDsc As String
        Get
            Return _RemissionDsc
        End Get
        Set(value As String)
            _RemissionDsc = value
        End Set
    End Property

    <DataMember()>
    Public Property Duration As Integer
        Get
            Return _Duration
        End Get
        Set(value As Integer)
            _Duration = value
        End Set
    End Property

    <DataMember()>
    Public Property ActivityRateDsc As String
        Get
            Return _ActivityRateDsc
        End Get
        Set(value As String)
            _ActivityRateDsc = value
        End Set
    End Property

    <DataMember()>
    Public Property Bursary1Dsc As String
        Get
            Return _Bursary1Dsc
        End Get
        Set(value As String)
            _Bursary1Dsc = value
        End Set
    End Property

    <DataMember()>
    Public Property Bursary2Dsc As String
        Get
            Return _Bursary2Dsc
        End Get
        Set(value As String)
            _Bursary2Dsc = value
        End Set
    End Property

    <DataMember()>
    Public Property AcademicYear As System.Guid
        Get
            Return _AcademicYear
        End Get
        Set(value As System.Guid)
            _AcademicYear = value
        End Set
    End Property

    <DataMember()>
    Public Property AcademicYearNo As Integer
        Get
            Return _AcademicYearNo
        End Get
        Set(value As Integer)
            _AcademicYearNo = value
        End Set
    End Property

#End Region

#Region "Ctor"

    Public Sub New()
        MyBase.New()
        ' Status and both pairs of names start as "", so string members such as Length can be
        ' called on them at once. VenueName and the description fields start as Nothing and throw
        ' NullReferenceException if used that way before being set.
        Status = ""
        ' Assigning Nothing to a Guid? or DateTime? gives HasValue = False, not Guid.Empty or
        ' Date.MinValue.
        PupilID = Nothing
        PupilFirstName = ""
        PupilLastName = ""
        StartDate = Nothing
        VenueName = Nothing
        DebtorFirstName = ""
        DebtorLastName = ""
        ActivityDsc = Nothing
        SubjectDsc = Nothing
        SubsidyDsc = Nothing
        SubsidyFullDsc = Nothing
        RemissionDsc = Nothing
        ' Like the Guid.Empty and 0 assigned below, this matches the language default and only
        ' makes the starting state explicit.
        Duration = 0
        ActivityRateDsc = Nothing
        Bursary1Dsc = Nothing
        Bursary2Dsc = Nothing
        AcademicYear = Guid.Empty
        AcademicYearNo = 0
    End Sub

#End Region

End Class
