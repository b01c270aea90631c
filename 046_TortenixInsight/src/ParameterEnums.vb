''' <summary>
''' Describes one input parameter. It holds a name, a caption, the kind of input control, the
''' expected data type, an optional flag, SQL text, minimum and maximum values, an empty-value
''' placeholder and a command timeout. Each property is a plain read-write field with a default,
''' except Title, which falls back to the name. ParameterCollection is a CollectionBase wrapper that
''' adds Parameter objects and returns them by index. Both classes are marked Serializable.
''' </summary>
<Serializable()>
Public Class Parameter
    ''' <summary>
    ''' Explicit numbers keep each member's stored value fixed even if the members are reordered.
    ''' </summary>
    Enum ControlTypeEnum
        TextBox = 0
        DropDown = 1
        OptionBox = 2
        CheckBox = 3
    End Enum

    ''' <summary>
    ''' This default also appears as the Title until a title is set.
    ''' </summary>
    Private m_ParameterName As String = "New Parameter"
    Public Property ParameterName() As String
        Get
            Return m_ParameterName
        End Get
        Set(ByVal value As String)
            m_ParameterName = value
        End Set
    End Property

    Private m_Title As String = ""
    Public Property Title() As String
        Get
            ' In Visual Basic, Nothing = "" is True for strings, so setting Title to either "" or
            ' Nothing restores the fallback to ParameterName.
            If m_Title = "" Then
                Return m_ParameterName
            Else
                Return m_Title
            End If
        End Get
        Set(ByVal value As String)
            m_Title = value
        End Set
    End Property

    Private m_ControlType As ControlTypeEnum = Parameter.ControlTypeEnum.TextBox
    Public Property ControlType() As ControlTypeEnum
        Get
            Return m_ControlType
        End Get
        Set(ByVal value As ControlTypeEnum)
            m_ControlType = value
        End Set
    End Property

    ''' <summary>
    ''' When unset, the parameter is treated as text.
    ''' </summary>
    Private m_DataType As Type = GetType(String)
    Public Property DataType() As Type
        Get
            Return m_DataType
        End Get
        Set(ByVal value As Type)
            m_DataType = value
        End Set
    End Property

    Private m_OptionalParameter As Boolean = False
    Public Property OptionalParameter() As Boolean
        Get
            Return m_OptionalParameter
        End Get
        Set(ByVal value As Boolean)
            m_OptionalParameter = value
        End Set
    End Property

    Private m_SQL As String = ""
    Public Property SQL() As String
        Get
            Return m_SQL
        End Get
        Set(ByVal value As String)
            m_SQL = value
        End Set
    End Property

    ''' <summary>
    ''' MinValue and MaxValue default to a boxed Integer 0. This class never compares them, and it
    ''' does not enforce minimum below maximum.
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

    ''' <summary>
    ''' Defaults to Nothing.
    ''' </summary>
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
    ''' Defaults to 30, with no range check, so zero or negative values are stored as given.
    ''' </summary>
    Private m_SQLCommandTimeout As Integer = 30
    Public Property SQLCommandTimeout() As Integer
        Get
            Return m_SQLCommandTimeout
        End Get
        Set(ByVal value As Integer)
            m_SQLCommandTimeout = value
        End Set
    End Property

End Class

<Serializable()>
Public Class ParameterCollection
    Inherits CollectionBase

    ''' <summary>
    ''' Appends to the end. Duplicate parameters and duplicate names are not rejected.
    ''' </summary>
    Public Sub Add(ByVal Parameter As Parameter)
        List.Add(Parameter)
    End Sub

    Default Public ReadOnly Property Value(ByVal Index As Integer) As Parameter
        Get
            ' An index outside 0 to Count - 1 makes the underlying list throw
            ' ArgumentOutOfRangeException.
            Return CType(List(Index), Parameter)
        End Get
    End Property

End Class
