''' <summary>
''' Describes one input of a query definition: its name and display title, the kind of input control
''' that shows it, the .NET type of its value, whether it may be left out, an optional SQL text with
''' its own command timeout, and min, max and empty values. All state sits in plain read/write
''' properties with defaults, and QueryDefinition fills most of them from XML attributes.
''' </summary>
<Serializable()> Public Class Parameter

    Public Sub New()

    End Sub

    ''' <summary>
    ''' Kept until a PARAMETERNAME attribute replaces it, and used by Title as its fallback.
    ''' </summary>
    Private m_ParameterName As String = "New Parameter"
    Public Property ParameterName() As String
        Get
            Return m_ParameterName
        End Get
        Set(ByVal Value As String)
            m_ParameterName = Value
        End Set
    End Property

    Private m_Title As String = ""
    Public Property Title() As String
        Get
            ' An empty or Nothing title (Nothing = "" is True in VB) returns ParameterName
            ' instead. For example, the name "CustomerID" with no title gives "CustomerID", and
            ' setting Title back to "" restores the fallback.
            If m_Title = "" Then Return Me.ParameterName
            Return m_Title
        End Get
        Set(ByVal value As String)
            m_Title = value
        End Set
    End Property

    Public Enum ControlTypeEnum
        TextBox
        DropDown
        OptionBox
        CheckBox
    End Enum

    Private m_ControlType As ControlTypeEnum = ControlTypeEnum.TextBox
    Public Property ControlType() As ControlTypeEnum
        Get
            Return m_ControlType
        End Get
        Set(ByVal Value As ControlTypeEnum)
            m_ControlType = Value
        End Set
    End Property

    ''' <summary>
    ''' String unless a DATATYPE attribute or a CheckBox control type changes it.
    ''' </summary>
    Private m_DataType As Type = GetType(String)
    Public Property DataType() As Type
        Get
            Return m_DataType
        End Get
        Set(ByVal Value As Type)
            m_DataType = Value
        End Set
    End Property

    Private m_OptionalParameter As Boolean = False
    'Optional is a VB reserved word so we must use OptionalParameter
    Public Property OptionalParameter() As Boolean
        Get
            Return m_OptionalParameter
        End Get
        Set(ByVal value As Boolean)
            m_OptionalParameter = value
        End Set
    End Property

    ''' <summary>
    ''' Built by joining every CDATA section of the parameter's QUERY element, so it stays "" when
    ''' there is none.
    ''' </summary>
    Private m_SQL As String = ""
    Public Property SQL() As String
        Get
            Return m_SQL
        End Get
        Set(ByVal Value As String)
            m_SQL = Value
        End Set
    End Property

    ''' <summary>
    ''' Both bounds start as a boxed Integer 0, whatever DataType is.
    ''' </summary>
    Private m_MinValue As Object = 0
    Public Property MinValue() As Object
        Get
            Return m_MinValue
        End Get
        Set(ByVal value As Object)
            m_MinValue = value
        End Set
    End Property

    Private m_MaxValue As Object = 0
    Public Property MaxValue() As Object
        Get
            Return m_MaxValue
        End Get
        Set(ByVal value As Object)
            m_MaxValue = value
        End Set
    End Property

    Private m_EmptyValue As Object = Nothing
    Public Property EmptyValue() As Object
        Get
            Return m_EmptyValue
        End Get
        Set(ByVal value As Object)
            m_EmptyValue = value
        End Set
    End Property

    ''' <summary>
    ''' QueryDefinition overwrites this from the TIMEOUT attribute of the parameter's own QUERY
    ''' element.
    ''' </summary>
    Private m_SQLCommandTimeout As Integer = 30
    ''' <summary>
    ''' I.e the time in seconds to wait for the command to execute
    ''' </summary>
    Public Property SQLCommandTimeout() As Integer
        Get
            Return m_SQLCommandTimeout
        End Get
        Set(value As Integer)
            m_SQLCommandTimeout = value
        End Set
    End Property
End Class
