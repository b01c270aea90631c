''' <summary>
''' Holds one pupil waiting-list entry as a plain class whose properties read and write private
''' backing fields directly, with no validation and no serialization attributes. The parameterless
''' constructor leaves every field at its default, while the full constructor copies each argument
''' into its matching field. Three read-only properties format dates with the pattern "dd-MMM-yy": a
''' two-digit day, the month abbreviation for the current culture and a two-digit year, joined by
''' hyphens. DOBString returns an empty string when no birth date is set. The other two date strings
''' always format a value, because their dates are not nullable.
''' </summary>
Public Class dtoPupilWaitingList

#Region "Properties"

    Private m_PupilWaitingListID As Guid
    Private m_PupilID As Guid
    Private m_FirstName As String
    Private m_LastName As String
    Private m_DOB As Date?
    Private m_StartFromDate As Date
    Private m_ApplicationDate As Date
    Private m_Subject As Guid
    Private m_Assessment As Guid?
    Private m_VenueName As String
    Private m_ActivityDsc As String

#End Region

    Public Sub New() 'left available

    End Sub

    Public Sub New(ByVal PupilWaitingListID As Guid, ByVal PupilID As Guid, ByVal FirstName As String, ByVal LastName As String, ByVal DOB As Date?, ByVal StartFromDate As Date,
                    ByVal ApplicationDate As Date, ByVal Subject As Guid, ByVal Assessment As Guid?, ByVal VenueName As String,
                    ByVal ActivityDsc As String)
        m_PupilWaitingListID = PupilWaitingListID
        m_PupilID = PupilID
        m_FirstName = FirstName
        m_LastName = LastName
        m_DOB = DOB
        m_StartFromDate = StartFromDate
        m_ApplicationDate = ApplicationDate
        m_Subject = Subject
        m_Assessment = Assessment
        m_VenueName = VenueName
        m_ActivityDsc = ActivityDsc
    End Sub

    Public Property PupilWaitingListID As Guid
        Get
            Return m_PupilWaitingListID
        End Get
        Set(ByVal value As Guid)
            m_PupilWaitingListID = value
        End Set
    End Property

    Public Property PupilID As Guid
        Get
            Return m_PupilID
        End Get
        Set(ByVal value As Guid)
            m_PupilID = value
        End Set
    End Property

    Public Property FirstName As String
        Get
            Return m_FirstName
        End Get
        Set(ByVal value As String)
            m_FirstName = value
        End Set
    End Property

    Public Property LastName As String
        Get
            Return m_LastName
        End Get
        Set(ByVal value As String)
            m_LastName = value
        End Set
    End Property

    Public Property DOB As Date?
        Get
            Return m_DOB
        End Get
        Set(ByVal value As Date?)
            m_DOB = value
        End Set
    End Property

    Public Property StartFromDate As Date
        Get
            Return m_StartFromDate
        End Get
        Set(ByVal value As Date)
            m_StartFromDate = value
        End Set
    End Property

    Public Property ApplicationDate As Date
        Get
            Return m_ApplicationDate
        End Get
        Set(ByVal value As Date)
            m_ApplicationDate = value
        End Set
    End Property

    Public Property Subject As Guid
        Get
            Return m_Subject
        End Get
        Set(ByVal value As Guid)
            m_Subject = value
        End Set
    End Property

    Public Property Assessment As Guid?
        Get
            Return m_Assessment
        End Get
        Set(ByVal value As Guid?)
            m_Assessment = value
        End Set
    End Property

    Public ReadOnly Property DOBString As String
        Get
            If m_DOB.HasValue Then
                Return Format(m_DOB, "dd-MMM-yy")
            Else
                Return ""
            End If
        End Get
    End Property

    Public ReadOnly Property ApplicationDateString As String
        Get
            Return Format(m_ApplicationDate, "dd-MMM-yy")
        End Get
    End Property

    Public ReadOnly Property StartFromDateString As String
        Get
            Return Format(m_StartFromDate, "dd-MMM-yy")
        End Get
    End Property

    Public Property VenueName As String
        Get
            Return m_VenueName
        End Get
        Set(ByVal value As String)
            m_VenueName = value
        End Set
    End Property

    Public Property ActivityDsc As String
        Get
            Return m_ActivityDsc
        End Get
        Set(ByVal value As String)
            m_ActivityDsc = value
        End Set
    End Property

End Class
