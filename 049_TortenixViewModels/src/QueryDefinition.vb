' Loads a query definition from an XML file in its constructor and exposes what it read as
' properties. Attributes of the root element give the title, products, description and version
' numbers. A QUERY child supplies the command timeout and SQL text, and a PARAMETERS child yields
' one Parameter per PARAMETER element, each with an optional QUERY of its own. Names are matched
' case-insensitively and unknown ones are skipped, except inside PARAMETERS, where any other child
' stops loading. Every failure, including bad numeric text, propagates out of the constructor.
Imports System.Xml

<Serializable()> Public Class QueryDefinition

    ''' <summary>
    ''' DefinitionName is used both as the stored file name and as the path or URI passed to
    ''' XmlDocument.Load.
    ''' </summary>
    Public Sub New(DefinitionName As String)
        Try
            Me.DefinitionFileName = DefinitionName

            'Open the xmlDoc
            Dim xmlDoc As New XmlDocument
            ' With no resolver, external DTDs and entities referenced by the file are not fetched
            ' while loading.
            xmlDoc.XmlResolver = Nothing
            xmlDoc.Load(DefinitionName)

            Dim node As XmlAttribute
            'use the first node to setup the QueryDefinition Properties
            For Each node In xmlDoc.DocumentElement.Attributes
                Select Case node.Name.ToUpper
                    Case "TITLE"
                        Me.Title = node.Value
                    Case "PRODUCTS"
                        Me.Products = node.Value
                    Case "DESCRIPTION"
                        Me.Description = node.Value
                    Case "MAJORVERSION"
                        ' The string is converted implicitly to Integer, so text such as "2"
                        ' works, but a non-numeric value throws and fails the constructor.
                        Me.MajorVersion = node.Value
                    Case "MINORVERSION"
                        Me.MinorVersion = node.Value
                End Select
            Next

            Dim cNode As XmlNode
            ' Children are handled in document order, so repeated QUERY elements add more SQL text
            ' and a later TIMEOUT wins.
            For Each cNode In xmlDoc.DocumentElement.ChildNodes
                Select Case cNode.Name.ToUpper
                    Case "QUERY"
                        'setup the properties of the SQLcmdText
                        For Each node In cNode.Attributes
                            Select Case node.Name.ToUpper
                                Case "TIMEOUT"
                                    ' Uses the same implicit Integer conversion; without a TIMEOUT
                                    ' attribute, Timeout keeps its default of -1.
                                    Me.Timeout = node.Value
                            End Select
                        Next

                        'get the SQL text
                        For Each textNode As XmlNode In cNode.ChildNodes
                            ' Only CDATA sections count, joined in order with no separator. Plain
                            ' text nodes are skipped, and with no CDATA at all SQLcmdText stays
                            ' Nothing.
                            If textNode.NodeType = XmlNodeType.CDATA Then
                                Me.SQLcmdText += textNode.Value
                            End If
                        Next
                    Case "PARAMETERS"
                        'Loop through the parameters defined inside the parameters node
                        For Each paramNode As XmlNode In cNode.ChildNodes
                            Select Case paramNode.Name.ToUpper
                                Case "PARAMETER"
                                    'setup the properties of the parameter
                                    Dim Param As New Parameter
                                    ' The parameter is added before its attributes are read. The
                                    ' collection holds the same object, so the settings below
                                    ' still show up in it.
                                    Me.Parameters.Add(Param)

                                    For Each node In paramNode.Attributes
                                        Select Case node.Name.ToUpper
                                            Case "PARAMETERNAME"
                                                Param.ParameterName = node.Value
                                            Case "TITLE"
                                                Param.Title = node.Value
                                            Case "CONTROLTYPE"
                                                ' Matched case-insensitively; an unrecognised
                                                ' control type leaves the TextBox default.
                                                Select Case node.Value.ToUpper
                                                    Case "DROPDOWN"
                                                        Param.ControlType = Parameter.ControlTypeEnum.DropDown
                                                    Case "TEXTBOX"
                                                        Param.ControlType = Parameter.ControlTypeEnum.TextBox
                                                    Case "OPTIONBOX"
                                                        Param.ControlType = Parameter.ControlTypeEnum.OptionBox
                                                    Case "CHECKBOX"
                                                        Param.ControlType = Parameter.ControlTypeEnum.CheckBox
                                                        ' Attributes are applied in document order, so
                                                        ' CONTROLTYPE="CheckBox" followed by
                                                        ' DATATYPE="String" ends as String, while the
                                                        ' reverse order ends as Boolean.
                                                        Param.DataType = GetType(Boolean)
                                                End Select
                                            Case "DATATYPE"
                                                ' An unrecognised data type leaves whatever DataType
                                                ' was set before.
                                                Select Case node.Value.ToUpper
                                                    Case "STRING"
                                                        Param.DataType = GetType(String)
                                                    Case "INTEGER"
                                                        Param.DataType = GetType(Int32)
                                                    Case "DECIMAL"
                                                        Param.DataType = GetType(Decimal)
                                                    Case "DATE"
                                                        Param.DataType = GetType(Date)
                                                    Case "GUID"
                                                        Param.DataType = GetType(Guid)
                                                End Select
                                            Case "OPTIONAL"
                                                ' Only "yes", in any letter case, makes the
                                                ' parameter optional; every other value, including
                                                ' "true", makes it required.
                                                Param.OptionalParameter = (node.Value.ToUpper = "YES")
                                        End Select
                                    Next

                                    'get the SQL of the parameter
                                    For Each queryNode As XmlNode In paramNode.ChildNodes
                                        Select Case queryNode.Name.ToUpper
                                            Case "QUERY"
                                                For Each node In queryNode.Attributes
                                                    Select Case node.Name.ToUpper
                                                        Case "TIMEOUT"
                                                            ' Implicit Integer conversion, so a non-numeric
                                                            ' value throws.
                                                            Param.SQLCommandTimeout = node.Value
                                                    End Select
                                                Next

                                                For Each sqlNode As XmlNode In queryNode.ChildNodes
                                                    If sqlNode.NodeType = XmlNodeType.CDATA Then
                                                        Param.SQL += sqlNode.Value
                                                    End If
                                                Next
                                        End Select
                                    Next
                                Case Else
                                    Throw New Exception("The Parameters collection within the Query Definition " & DefinitionName & " contains an invalid Element")
                            End Select
                        Next
                End Select
            Next
        Catch ex As Exception
            ' Rethrows the original exception unchanged, keeping its stack trace.
            Throw
        End Try
    End Sub

    Private m_DefinitionFileName As String
    Public Property DefinitionFileName As String
        Get
            Return m_DefinitionFileName
        End Get
        Set(value As String)
            m_DefinitionFileName = value
        End Set
    End Property

    Private m_Products As String
    Public Property Products() As String
        Get
            Return m_Products
        End Get
        Set(ByVal value As String)
            m_Products = value
        End Set
    End Property

    Private m_Title As String
    Public Property Title() As String
        Get
            Return m_Title
        End Get
        Set(ByVal value As String)
            m_Title = value
        End Set
    End Property

    Private m_Description As String
    Public Property Description() As String
        Get
            Return m_Description
        End Get
        Set(ByVal value As String)
            m_Description = value
        End Set
    End Property

    Private m_MajorVersion As Integer
    Public Property MajorVersion() As Integer
        Get
            Return m_MajorVersion
        End Get
        Set(ByVal value As Integer)
            m_MajorVersion = value
        End Set
    End Property

    Private m_MinorVersion As Integer
    Public Property MinorVersion() As Integer
        Get
            Return m_MinorVersion
        End Get
        Set(ByVal value As Integer)
            m_MinorVersion = value
        End Set
    End Property

    Private m_SQLcmdText As String
    Public Property SQLcmdText() As String
        Get
            Return m_SQLcmdText
        End Get
        Set(ByVal value As String)
            m_SQLcmdText = value
        End Set
    End Property

    ''' <summary>
    ''' Stays -1 when there is no QUERY element or it has no TIMEOUT attribute.
    ''' </summary>
    Private m_Timeout As Integer = -1
    Public Property Timeout() As Integer
        Get
            Return m_Timeout
        End Get
        Set(ByVal value As Integer)
            m_Timeout = value
        End Set
    End Property

    ''' <summary>
    ''' Created with the object, so Parameters is never Nothing and is simply empty when the file
    ''' has no PARAMETER elements.
    ''' </summary>
    Private m_Parameters As New ParameterCollection
    Public ReadOnly Property Parameters() As ParameterCollection
        Get
            Return m_Parameters
        End Get
    End Property
End Class
