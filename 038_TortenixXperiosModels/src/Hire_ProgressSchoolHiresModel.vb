' Holds one hire's Guid with a start date and Guid references to a year and a term. Each property
' passes straight through to its backing field and is marked for data-contract serialization.
Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

Public Class Hire_ProgressSchoolHiresModel
    Inherits ListBaseModel

#Region "Declarations"

    Private _HireID As Guid
    ''' <summary>
    ''' The constructor never sets this field, so a new instance keeps the Date default, 1 January
    ''' of year 1, until it is assigned.
    ''' </summary>
    Private _StartAcademicYear As Date
    Private _AcademicYear As Guid
    Private _AcademicYearTerm As Guid

#End Region

#Region "Properties"

    <DataMember()>
    Public Property HireID As Guid
        Get
            Return _HireID
        End Get
        Set(value As Guid)
            _HireID = value
        End Set
    End Property

    <DataMember()>
    Public Property StartAcademicYear As Date
        Get
            Return _StartAcademicYear
        End Get
        Set(value As Date)
            _StartAcademicYear = value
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
    Public Property AcademicYearTerm As System.Guid
        Get
            Return _AcademicYearTerm
        End Get
        Set(value As System.Guid)
            _AcademicYearTerm = value
        End Set
    End Property

#End Region

#Region "Ctor"

    Public Sub New()
        MyBase.New()
        ' Each instance gets a fresh random Guid, so two unassigned models never share an id. The
        ' year and term stay Guid.Empty, which callers can test for.
        HireID = Guid.NewGuid
        AcademicYear = Guid.Empty
        AcademicYearTerm = Guid.Empty
    End Sub

#End Region

End Class
