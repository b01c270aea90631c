' Loads a query description from an XML file into serializable objects. The root element's
' attributes give the title, products, description and version numbers. A QUERY child gives the
' SQL text and timeout, and a PARAMETERS child yields one Parameter per PARAMETER element. All
' parsing happens in the QueryDefinition constructor, which fills the properties and the
' ParameterCollection in document order. Each Parameter records its input control, its .NET type,
' whether it may be left out, and optionally its own SQL with a command timeout. Names are
' compared case-insensitively, and unknown ones are ignored everywhere except directly under
' PARAMETERS.
Imports System.Xml

<Serializable()> _
Public Class QueryDefinition
    ''' <summary>
    ''' DefinitionName is passed to XmlDocument.Load. Load and parse errors, non-numeric values for
    ''' numeric properties, and invalid PARAMETERS children all reach the caller as exceptions.
    ''' </summary>
    Sub New(ByVal DefinitionName As String)
        Try
            Me.DefinitionFileName = DefinitionName

            Dim doc As New XmlDocument

            doc.Load(DefinitionName)

            'representation
            Dim xnaAttribute As XmlAttribute
            ' Attribute names are upper-cased before matching, so Title, TITLE and title all set
            ' the same property.
            For Each xnaAttribute In doc.DocumentElement.Attributes
                Select Case xnaAttribute.Name.ToUpper
                    Case "TITLE"
                        Me.Title = xnaAttribute.Value
                    Case "PRODUCTS"
                        Me.Products = xnaAttribute.Value
                    Case "DESCRIPTION"
                        Me.Description = xnaAttribute.Value
                    Case "MAJORVERSION"
                        ' MajorVersion, MinorVersion and the timeouts are Integer, so the
                        ' attribute text is converted when assigned. Text that is not a number
                        ' raises an exception and ends the constructor.
                        Me.MajorVersion = xnaAttribute.Value
                    Case "MINORVERSION"
                        Me.MinorVersion = xnaAttribute.Value
                End Select
            Next

            ' Only QUERY and PARAMETERS children are acted on. If several QUERY elements appear,
            ' their SQL is appended together and the last TIMEOUT read wins.
            For Each xndChildNode As XmlNode In doc.DocumentElement.ChildNodes
                Select Case xndChildNode.Name.ToUpper
                    Case "QUERY"
                        For Each xnaAttribute In xndChildNode.Attributes
                            Select Case xnaAttribute.Name.ToUpper
                                Case "TIMEOUT"
                                    Me.Timeout = xnaAttribute.Value
                            End Select
                        Next
                        ' Only CDATA sections add SQL, appended in document order; plain text
                        ' inside QUERY is skipped. SQLcmdText starts as Nothing and & treats that
                        ' as empty, so a QUERY with no CDATA leaves it Nothing.
                        For Each xndCDataNode As XmlNode In xndChildNode.ChildNodes
                            If xndCDataNode.NodeType = XmlNodeType.CDATA Then
                                Me.SQLcmdText = Me.SQLcmdText & xndCDataNode.Value
                            End If
                        Next
                    Case "PARAMETERS"
                        For Each xndParameterNode As XmlNode In xndChildNode.ChildNodes
                            Select Case xndParameterNode.Name.ToUpper
                                Case "PARAMETER"
                                    Dim objParameter As New Parameter
                                    ' The Parameter is added before its attributes are read. The
                                    ' collection holds the same reference, so the values set below
                                    ' are visible through it.
                                    Me.Parameters.Add(objParameter)

                                    For Each xnaAttribute In xndParameterNode.Attributes
                                        Select Case xnaAttribute.Name.ToUpper
                                            Case "PARAMETERNAME"
                                                objParameter.ParameterName = xnaAttribute.Value
                                            Case "TITLE"
                                                objParameter.Title = xnaAttribute.Value
                                            ' An unknown CONTROLTYPE value keeps the default,
                                            ' TextBox.
                                            Case "CONTROLTYPE"
                                                Select Case xnaAttribute.Value.ToUpper
                                                    Case "DROPDOWN"
                                                        objParameter.ControlType = Parameter.ControlTypeEnum.DropDown
                                                    Case "TEXTBOX"
                                                        objParameter.ControlType = Parameter.ControlTypeEnum.TextBox
                                                    Case "OPTIONBOX"
                                                        objParameter.ControlType = Parameter.ControlTypeEnum.OptionBox
                                                    Case "CHECKBOX"
                                                        objParameter.ControlType = Parameter.ControlTypeEnum.CheckBox
                                                        ' CHECKBOX also sets Boolean, but attributes are
                                                        ' applied in the order they appear in the file. So
                                                        ' CONTROLTYPE="CheckBox" followed by
                                                        ' DATATYPE="Integer" ends as Integer.
                                                        objParameter.DataType = GetType(Boolean)
                                                End Select
                                            ' An unknown DATATYPE value keeps whatever type was
                                            ' set before, which is String by default.
                                            Case "DATATYPE"
                                                Select Case xnaAttribute.Value.ToUpper
                                                    Case "STRING"
                                                        objParameter.DataType = GetType(String)
                                                    Case "INTEGER"
                                                        objParameter.DataType = GetType(Integer)
                                                    Case "DECIMAL"
                                                        objParameter.DataType = GetType(Decimal)
                                                    Case "DATE"
                                                        objParameter.DataType = GetType(Date)
                                                    Case "GUID"
                                                        objParameter.DataType = GetType(Guid)
                                                End Select
                                            ' Only the text YES, in any letter case, makes the
                                            ' parameter optional; any other value, such as TRUE,
                                            ' gives False.
                                            Case "OPTIONAL"
                                                objParameter.OptionalParameter = (xnaAttribute.Value.ToUpper = "YES")
                                        End Select
                                    Next

                                    ' A parameter's QUERY child is read like the top-level one,
                                    ' but its CDATA goes to the Parameter's SQL, which starts
                                    ' empty, and its TIMEOUT to SQLCommandTimeout. Other child
                                    ' elements are ignored here.
                                    For Each xndSQLNode As XmlNode In xndParameterNode.ChildNodes
                                        Select Case xndSQLNode.Name.ToUpper
                                            Case "QUERY"
                                                For Each xnaAttribute In xndSQLNode.Attributes
                                                    Select Case xnaAttribute.Name.ToUpper
                                                        Case "TIMEOUT"
                                                            objParameter.SQLCommandTimeout = xnaAttribute.Value
                                                    End Select
                                                Next
                                                For Each xndCDataNode As XmlNode In xndSQLNode.ChildNodes
                                                    If xndCDataNode.NodeType = XmlNodeType.CDATA Then
                                                        objParameter.SQL = objParameter.SQL & xndCDataNode.Value
                                                    End If
                                                Next
                                        End Select
                                    Next

                                ' Any node under PARAMETERS that is not a PARAMETER element stops
                                ' loading with this exception. That includes an XML comment, whose
                                ' Name is #comment.
                                Case Else
                                    Throw New Exception("The Parameters collection within the Query Definition " & DefinitionName & " contains an invalid Element")
                            End Select
                        Next
                End Select
            Next
        Catch ex As Exception
            ' Throw with no argument rethrows the same exception, keeping its original stack
            ' trace.
            Throw
        End Try
    End Sub

    Private m_DefinitionFileName As String
    Public Property DefinitionFileName() As String
        Get
            Return m_DefinitionFileName
        End Get
        Set(ByVal Value As String)
            m_DefinitionFileName = Value
        End Set
    End Property

    Private m_Products As String
    Public Property Products() As String
        Get
            Return m_Products
        End Get
        Set(ByVal Value As String)
            m_Products = Value
        End Set
    End Property

    Private m_Title As String
    Public Property Title() As String
        Get
            Return m_Title
        End Get
        Set(ByVal Value As String)
            m_Title = Value
        End Set
    End Property

    Private m_Description As String
    Public Property Description() As String
        Get
            Return m_Description
        End Get
        Set(ByVal Value As String)
            m_Description = Value
        End Set
    End Property

    Private m_MajorVersion As Integer
    Public Property MajorVersion() As Integer
        Get
            Return m_MajorVersion
        End Get
        Set(ByVal Value As Integer)
            m_MajorVersion = Value
        End Set
    End Property

    Private m_MinorVersion As Integer
    Public Property MinorVersion() As Integer
        Get
            Return m_MinorVersion
        End Get
        Set(ByVal Value As Integer)
            m_MinorVersion = Value
        End Set
    End Property

    'Sql
    Private m_SQLcmdText As String
    Public Property SQLcmdText() As String
        Get
            Return m_SQLcmdText
        End Get
        Set(ByVal Value As String)
            m_SQLcmdText = Value
        End Set
    End Property

    ''' <summary>
    ''' -1 remains when no TIMEOUT attribute is read on a top-level QUERY element.
    ''' </summary>
    Private m_Timeout As Integer = -1
    Public Property Timeout() As Integer
        Get
            Return m_Timeout
        End Get
        Set(ByVal Value As Integer)
            m_Timeout = Value
        End Set
    End Property

    'Parameters
    Private m_Parameters As New ParameterCollection
    ''' <summary>
    ''' Only the reference is read-only: the collection itself cannot be replaced, but items are
    ''' added through it.
    ''' </summary>
    Public ReadOnly Property Parameters() As ParameterCollection
        Get
            Return m_Parameters
        End Get
    End Property
End Class

<Serializable()> _
Public Class Parameter
    Public Enum ControlTypeEnum
        TextBox
        DropDown
        OptionBox
        CheckBox
    End Enum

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
            ' Nothing also compares equal to "" in Visual Basic, so setting Title to either value
            ' makes it fall back to ParameterName.
            If m_Title = "" Then
                Return m_ParameterName
            Else
                Return m_Title
            End If
        End Get
        Set(ByVal Value As String)
            m_Title = Value
        End Set
    End Property

    Private m_ControlType As ControlTypeEnum = ControlTypeEnum.TextBox
    Public Property ControlType() As ControlTypeEnum
        Get
            Return m_ControlType
        End Get
        Set(ByVal Value As ControlTypeEnum)
            m_ControlType = Value
        End Set
    End Property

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
    Public Property OptionalParameter() As Boolean
        Get
            Return m_OptionalParameter
        End Get
        Set(ByVal Value As Boolean)
            m_OptionalParameter = Value
        End Set
    End Property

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
    ''' The QueryDefinition loader never sets MinValue, MaxValue or EmptyValue, so parameters read
    ''' from a file keep 0, 0 and Nothing.
    ''' </summary>
    Private m_MinValue As Object = 0
    Public Property MinValue() As Object
        Get
            Return m_MinValue
        End Get
        Set(ByVal Value As Object)
            m_MinValue = Value
        End Set
    End Property

    Private m_MaxValue As Object = 0
    Public Property MaxValue() As Object
        Get
            Return m_MaxValue
        End Get
        Set(ByVal Value As Object)
            m_MaxValue = Value
        End Set
    End Property

    Private m_EmptyValue As Object = Nothing
    Public Property EmptyValue() As Object
        Get
            Return m_EmptyValue
        End Get
        Set(ByVal Value As Object)
            m_EmptyValue = Value
        End Set
    End Property


    Private m_SQLCommandTimeout As Integer = 30 '30 seconds is default
    Public Property SQLCommandTimeout() As Integer
        Get
            Return m_SQLCommandTimeout
        End Get
        Set(ByVal Value As Integer)
            m_SQLCommandTimeout = Value
        End Set
    End Property
End Class

''' <summary>
''' Typed list of Parameter objects over CollectionBase. Items keep insertion order, which for
''' loaded definitions is the order of the PARAMETER elements in the file.
''' </summary>
<Serializable()> _
Public Class ParameterCollection
    Inherits CollectionBase
    Public Sub Add(ByVal Parameter As Parameter)
        List.Add(Parameter)
    End Sub

    Default Public ReadOnly Property Item(ByVal Index As Integer) As Parameter
        Get
            ' Index is zero-based. An index outside 0 to Count - 1 makes the underlying list throw
            ' ArgumentOutOfRangeException.
            Return CType(List.Item(Index), Parameter)
        End Get
    End Property
End Class
