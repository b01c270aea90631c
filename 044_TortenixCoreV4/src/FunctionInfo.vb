''' <summary>
''' Carries the settings of one function entry as plain read-write values. The constructor takes
''' every setting at once and routes each one through its property. No property checks or changes
''' its value, so whatever is passed is stored as given, including Nothing strings or negative
''' rights, and any value can be replaced later.
''' </summary>
Public Class FunctionInfo
    Private m_AccessRights As Integer
    Private m_Name As String
    Private m_AllowType As String
    Private m_IconName As String
    Private m_FunctionType As FunctionTypes
    Private m_Enabled As Boolean
    Private m_isTab As Boolean

    ''' <summary>
    ''' Only two distinct values exist: Maintain is 0 and Process is 1, and every other member is an
    ''' alias of one of them.
    ''' </summary>
    Public Enum FunctionTypes
        Maintain
        Process
        ' The names the dashboard's callers use.
        Form = Maintain
        Display = Maintain
        Tool = Process
    End Enum

    Public Property AllowType() As String
        Get
            Return m_AllowType
        End Get
        Set(ByVal value As String)
            m_AllowType = value
        End Set
    End Property

    Public Property AccessRights() As Integer
        Get
            Return m_AccessRights
        End Get
        Set(ByVal value As Integer)
            m_AccessRights = value
        End Set
    End Property

    Public Property Name() As String
        Get
            Return m_Name
        End Get
        Set(ByVal value As String)
            m_Name = value
        End Set
    End Property

    Public Property IconName() As String
        Get
            Return m_IconName
        End Get
        Set(ByVal value As String)
            m_IconName = value
        End Set
    End Property

    Public Property FunctionType() As FunctionTypes
        Get
            Return m_FunctionType
        End Get
        Set(ByVal value As FunctionTypes)
            m_FunctionType = value
        End Set
    End Property

    Public Property Enabled() As Boolean
        Get
            Return m_Enabled
        End Get
        Set(ByVal value As Boolean)
            m_Enabled = value
        End Set
    End Property

    Public Property isTab() As Boolean
        Get
            Return m_isTab
        End Get
        Set(ByVal value As Boolean)
            m_isTab = value
        End Set
    End Property

    ''' <summary>
    ''' The parameters have the same names as the properties, so Me. is needed to write to the
    ''' properties; without it each line would assign a parameter to itself.
    ''' </summary>
    Public Sub New(ByVal Name As String, ByVal AccessRights As Integer, ByVal AllowType As String, ByVal IconName As String, ByVal FunctionType As FunctionTypes, ByVal Enabled As Boolean, ByVal isTab As Boolean)
        Me.Name = Name
        Me.AccessRights = AccessRights
        Me.AllowType = AllowType
        Me.IconName = IconName
        Me.FunctionType = FunctionType
        Me.Enabled = Enabled
        Me.isTab = isTab
    End Sub

End Class
