' Carries the filter choices for a teacher extract as a data contract and has no logic of its own:
' each property only reads or writes its private field. Most filters are nullable, so Nothing is a
' state separate from False, Guid.Empty or any date. The settings fall into School, Centre, Group
' and Event sets, plus availability and status dates, and each value is set on its own. Nothing
' here checks or relates values, so range order and consistency are left to the code that reads
' the object.
#Region " Imports "

Imports System.Runtime.Serialization
Imports System.Collections.Generic

#End Region

#Region "dtoExtractTeacherParameters"

''' <summary>
''' Every property carries DataMember, so each one is serialized. Data contract deserialization
''' skips field initializers, so a received object takes its values from the message, and a member
''' left out of the message keeps its type default.
''' </summary>
<DataContract()> _
Public Class dtoExtractTeacherParameters

#Region " Class Level Variables "

    ''' <summary>
    ''' The three lesson-detail fields are not nullable, so they always hold a value: False and
    ''' Date.MinValue until assigned, unlike the nullable filters below.
    ''' </summary>
    Private _IncludeLessonDetail As Boolean
    Private _LessonDetailFromDate As Date
    Private _LessonDetailToDate As Date
    ''' <summary>
    ''' Nullable fields start as Nothing, so each Boolean? filter has three states; for example,
    ''' Archive can be Nothing, True or False, and a reader must use HasValue to tell Nothing from
    ''' False.
    ''' </summary>
    Private _Archive As Boolean?
    Private _ContractBasis As Short?
    Private _Area As Guid?
    Private _Department As Guid?
    Private _Faculty As Guid?
    Private _Payscale As Guid?
    Private _Qualified As Boolean?
    Private _SchoolLessons As Boolean?
    Private _SchoolLessonsToDate As Date?
    Private _SchoolLessonsFromDate As Date?
    Private _SchoolVenue As Guid?
    Private _SchoolLessonActivity As Guid?
    Private _SchoolArea As Guid?
    Private _SchoolDepartment As Guid?
    Private _SchoolProvisionType As Guid?
    Private _CentreLessons As Boolean?
    Private _CentreLessonsToDate As Date?
    Private _CentreLessonsFromDate As Date?
    Private _CentreVenue As Guid?
    Private _CentreLessonActivity As Guid?
    Private _CentreProvisionType As Guid?
    ''' <summary>
    ''' The two attendance strings and the three lists are reference types with no initializer, so
    ''' they start as Nothing, not empty; calling Count on an unassigned list throws a
    ''' NullReferenceException.
    ''' </summary>
    Private _GroupAttendence As String
    Private _SpecificGroups As List(Of Guid)
    Private _GroupToDate As Date?
    Private _GroupFromDate As Date?
    Private _GroupProvisionType As Guid?
    Private _EventAttendence As String
    Private _SpecificEvents As List(Of Guid)
    Private _EventToDate As Date?
    Private _EventFromDate As Date?
    Private _ActivityList As List(Of Guid)
    Private _AvailableFrom As Date?
    Private _AvailableTo As Date?
    Private _StatusAsAt As Date?
    ''' <summary>
    ''' Both flags are set to False here, which is also the Boolean default, so a new object leaves
    ''' notes and user fields switched off.
    ''' </summary>
    Private _IncludeNotes As Boolean = False
    Private _IncludeUserFields As Boolean = False

#End Region

#Region " Public Properties "

    <DataMember()>
    Public Property IncludeLessonDetail As Boolean
        Get
            Return _IncludeLessonDetail
        End Get
        Set(value As Boolean)
            _IncludeLessonDetail = value
        End Set
    End Property

    ''' <summary>
    ''' No check ties this date to LessonDetailToDate; a from date later than the to date is stored
    ''' as given.
    ''' </summary>
    <DataMember()>
    Public Property LessonDetailFromDate As Date
        Get
            Return _LessonDetailFromDate
        End Get
        Set(value As Date)
            _LessonDetailFromDate = value
        End Set
    End Property

    <DataMember()>
    Public Property LessonDetailToDate As Date
        Get
            Return _LessonDetailToDate
        End Get
        Set(value As Date)
            _LessonDetailToDate = value
        End Set
    End Property

    ''' <summary>
    ''' The getter returns the stored Boolean? unchanged; it does not turn Nothing into False.
    ''' </summary>
    <DataMember()>
    Public Property Archive As Boolean?
        Get
            Return _Archive
        End Get
        Set(value As Boolean?)
            _Archive = value
        End Set
    End Property

    <DataMember()>
    Public Property ContractBasis As Short?
        Get
            Return _ContractBasis
        End Get
        Set(value As Short?)
            _ContractBasis = value
        End Set
    End Property

    <DataMember()>
    Public Property Area As Guid?
        Get
            Return _Area
        End Get
        Set(value As Guid?)
            _Area = value
        End Set
    End Property

    <DataMember()>
    Public Property Department As Guid?
        Get
            Return _Department
        End Get
        Set(value As Guid?)
            _Department = value
        End Set
    End Property

    <DataMember()>
    Public Property Faculty As Guid?
        Get
            Return _Faculty
        End Get
        Set(value As Guid?)
            _Faculty = value
        End Set
    End Property

    <DataMember()>
    Public Property Payscale As Guid?
        Get
            Return _Payscale
        End Get
        Set(value As Guid?)
            _Payscale = value
        End Set
    End Property

    <DataMember()>
    Public Property Qualified As Boolean?
        Get
            Return _Qualified
        End Get
        Set(value As Boolean?)
            _Qualified = value
        End Set
    End Property

    <DataMember()>
    Public Property SchoolLessons As Boolean?
        Get
            Return _SchoolLessons
        End Get
        Set(value As Boolean?)
            _SchoolLessons = value
        End Set
    End Property

    ''' <summary>
    ''' The School lessons pair is declared To before From, as are the Centre, Group and Event
    ''' pairs; serialization matches members by name, so this order does not affect which value
    ''' lands where.
    ''' </summary>
    <DataMember()>
    Public Property SchoolLessonsToDate As Date?
        Get
            Return _SchoolLessonsToDate
        End Get
        Set(value As Date?)
            _SchoolLessonsToDate = value
        End Set
    End Property

    <DataMember()>
    Public Property SchoolLessonsFromDate As Date?
        Get
            Return _SchoolLessonsFromDate
        End Get
        Set(value As Date?)
            _SchoolLessonsFromDate = value
        End Set
    End Property

    <DataMember()>
    Public Property SchoolVenue As Guid?
        Get
            Return _SchoolVenue
        End Get
        Set(value As Guid?)
            _SchoolVenue = value
        End Set
    End Property

    <DataMember()>
    Public Property SchoolLessonActivity As Guid?
        Get
            Return _SchoolLessonActivity
        End Get
        Set(value As Guid?)
            _SchoolLessonActivity = value
        End Set
    End Property

    <DataMember()>
    Public Property SchoolArea As Guid?
        Get
            Return _SchoolArea
        End Get
        Set(value As Guid?)
            _SchoolArea = value
        End Set
    End Property

    <DataMember()>
    Public Property SchoolDepartment As Guid?
        Get
            Return _SchoolDepartment
        End Get
        Set(value As Guid?)
            _SchoolDepartment = value
        End Set
    End Property

    <DataMember()>
    Public Property SchoolProvisionType As Guid?
        Get
            Return _SchoolProvisionType
        End Get
        Set(value As Guid?)
            _SchoolProvisionType = value
        End Set
    End Property

    ''' <summary>
    ''' CentreLessons and its dates are stored separately from the School values, so setting one set
    ''' leaves the other unchanged.
    ''' </summary>
    <DataMember()>
    Public Property CentreLessons As Boolean?
        Get
            Return _CentreLessons
        End Get
        Set(value As Boolean?)
            _CentreLessons = value
        End Set
    End Property

    <DataMember()>
    Public Property CentreLessonsToDate As Date?
        Get
            Return _CentreLessonsToDate
        End Get
        Set(value As Date?)
            _CentreLessonsToDate = value
        End Set
    End Property

    <DataMember()>
    Public Property CentreLessonsFromDate As Date?
        Get
            Return _CentreLessonsFromDate
        End Get
        Set(value As Date?)
            _CentreLessonsFromDate = value
        End Set
    End Property

    <DataMember()>
    Public Property CentreVenue As Guid?
        Get
            Return _CentreVenue
        End Get
        Set(value As Guid?)
            _CentreVenue = value
        End Set
    End Property

    <DataMember()>
    Public Property CentreLessonActivity As Guid?
        Get
            Return _CentreLessonActivity
        End Get
        Set(value As Guid?)
            _CentreLessonActivity = value
        End Set
    End Property

    <DataMember()>
    Public Property CentreProvisionType As Guid?
        Get
            Return _CentreProvisionType
        End Get
        Set(value As Guid?)
            _CentreProvisionType = value
        End Set
    End Property

    ''' <summary>
    ''' Any string is stored here, including Nothing, because the setter checks for no allowed
    ''' values.
    ''' </summary>
    <DataMember()>
    Public Property GroupAttendence As String
        Get
            Return _GroupAttendence
        End Get
        Set(value As String)
            _GroupAttendence = value
        End Set
    End Property

    ''' <summary>
    ''' The setter keeps the caller's list instead of copying it, and the getter hands back that
    ''' same instance, so adding or removing items after assignment also changes this filter.
    ''' </summary>
    <DataMember()>
    Public Property SpecificGroups As List(Of Guid)
        Get
            Return _SpecificGroups
        End Get
        Set(value As List(Of Guid))
            _SpecificGroups = value
        End Set
    End Property

    <DataMember()>
    Public Property GroupToDate As Date?
        Get
            Return _GroupToDate
        End Get
        Set(value As Date?)
            _GroupToDate = value
        End Set
    End Property

    <DataMember()>
    Public Property GroupFromDate As Date?
        Get
            Return _GroupFromDate
        End Get
        Set(value As Date?)
            _GroupFromDate = value
        End Set
    End Property

    <DataMember()>
    Public Property GroupProvisionType As Guid?
        Get
            Return _GroupProvisionType
        End Get
        Set(value As Guid?)
            _GroupProvisionType = value
        End Set
    End Property

    ''' <summary>
    ''' EventAttendence behaves like GroupAttendence: free text, stored as given, Nothing until
    ''' assigned.
    ''' </summary>
    <DataMember()>
    Public Property EventAttendence As String
        Get
            Return _EventAttendence
        End Get
        Set(value As String)
            _EventAttendence = value
        End Set
    End Property

    ''' <summary>
    ''' SpecificEvents shares its list with the caller in the same way as SpecificGroups.
    ''' </summary>
    <DataMember()>
    Public Property SpecificEvents As List(Of Guid)
        Get
            Return _SpecificEvents
        End Get
        Set(value As List(Of Guid))
            _SpecificEvents = value
        End Set
    End Property

    <DataMember()>
    Public Property EventToDate As Date?
        Get
            Return _EventToDate
        End Get
        Set(value As Date?)
            _EventToDate = value
        End Set
    End Property

    <DataMember()>
    Public Property EventFromDate As Date?
        Get
            Return _EventFromDate
        End Get
        Set(value As Date?)
            _EventFromDate = value
        End Set
    End Property

    ''' <summary>
    ''' ActivityList is also stored by reference, so a caller reusing one list for two extracts
    ''' makes both share the same activities.
    ''' </summary>
    <DataMember()>
    Public Property ActivityList As List(Of Guid)
        Get
            Return _ActivityList
        End Get
        Set(value As List(Of Guid))
            _ActivityList = value
        End Set
    End Property

    ''' <summary>
    ''' AvailableFrom and AvailableTo form one more independent pair; either may be Nothing while
    ''' the other is set.
    ''' </summary>
    <DataMember()>
    Public Property AvailableFrom As Date?
        Get
            Return _AvailableFrom
        End Get
        Set(value As Date?)
            _AvailableFrom = value
        End Set
    End Property

    <DataMember()>
    Public Property AvailableTo As Date?
        Get
            Return _AvailableTo
        End Get
        Set(value As Date?)
            _AvailableTo = value
        End Set
    End Property

    ''' <summary>
    ''' StatusAsAt is a single nullable date with no paired bound; it stays Nothing until assigned.
    ''' </summary>
    <DataMember()>
    Public Property StatusAsAt As Date?
        Get
            Return _StatusAsAt
        End Get
        Set(value As Date?)
            _StatusAsAt = value
        End Set
    End Property

    ''' <summary>
    ''' IncludeNotes and IncludeUserFields are plain Booleans, so unlike the nullable filters they
    ''' always answer True or False.
    ''' </summary>
    <DataMember()>
    Public Property IncludeNotes As Boolean
        Get
            Return _IncludeNotes
        End Get
        Set(value As Boolean)
            _IncludeNotes = value
        End Set
    End Property

    <DataMember()>
    Public Property IncludeUserFields As Boolean
        Get
            Return _IncludeUserFields
        End Get
        Set(value As Boolean)
            _IncludeUserFields = value
        End Set
    End Property

#End Region

End Class

#End Region
